Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Implantação do Saldo end to end: the menu entry opens frmSaldo, the opening balance
''' of two materials typed into it, in a storeroom the test writes, is recorded by clrSaldo, and the
''' balances are read back from the database.
''' </summary>
Public Class ImplantacaoSaldoTests

    <Fact>
    Public Sub RecordsTheOpeningBalanceOfTwoMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' A storeroom of the test, open for the session's user, with its movement date;
                             ' two consumption materials without lots or places; a reason.
                             Dim locCadastros As New Cadastros()
                             Dim locAlmox As Integer = locCadastros.Almoxarifado()
                             Dim locUnidade As Integer = locCadastros.Unidade()
                             Dim locMotivo As Integer = locCadastros.Motivo()
                             Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                             Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                             Dim locHoje As Date = Today
                             Try
                                 Dim locDigitados = {New Object() {locMaterial1, "10", "2,50"}, New Object() {locMaterial2, "4", "1,25"}}
                                 Using locMensagens As New Mensagens()
                                     Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                     Dim locTela = DirectCast(Telas.Abre("mnuImplantaSaldo"), Torravo.CM.frmSaldo)
                                     Assert.True(locTela.Visible)
                                     For Each locItem In locDigitados
                                         Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                            locTela.mskdtMovimento, locHoje.ToString("dd/MM/yyyy"),
                                                            locTela.mskcdMaterial, CStr(locItem(0)), locTela.txtqtdeMaterial, CStr(locItem(1)),
                                                            locTela.txtvlCustoMedio, CStr(locItem(2)), locTela.mskcdMotivo, CStr(locMotivo),
                                                            locTela.mskcdAlmoxarifado)
                                         locTela.sbbButtonBar.Buttons("Grava").PerformClick()
                                         Programa.ProcessaEventos()
                                     Next
                                     Assert.Empty(locMensagens.Textos)
                                     locTela.Close()
                                 End Using

                                 ' The balances recorded in the storeroom.
                                 Dim locRs As VBLibrary.DAORecordset = Nothing
                                 Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros("SELECT cdMaterial, sldQuantidade, sldValor, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locRs, locAlmox))
                                 Dim locSaldos As New List(Of String)
                                 Do Until locRs.EOF
                                     locSaldos.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1:0.00}|{2:0.00}|{3:0.0000}", locRs("cdMaterial").Value, CDec(locRs("sldQuantidade").Value), CDec(locRs("sldValor").Value), CDec(locRs("vlCustoMedio").Value)))
                                     locRs.MoveNext()
                                 Loop
                                 locRs.Close()
                                 Assert.Equal({locMaterial1 & "|10.00|25.00|2.5000", locMaterial2 & "|4.00|5.00|1.2500"}, locSaldos)
                                 ' Each implantation is one movement of operation 0.
                                 Assert.Equal(2, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                             Finally
                                 locCadastros.Dispose()
                             End Try
                         End Sub)
    End Sub

End Class
