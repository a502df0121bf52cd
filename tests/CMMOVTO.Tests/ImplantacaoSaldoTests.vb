Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Implantação do Saldo end to end: the menu entry opens frmSaldo, the opening balance
''' of two materials typed into it, in a storeroom the test writes, is recorded by clrSaldo, and the
''' balances are read back from the database.
''' </summary>
Public Class ImplantacaoSaldoTests

    Private Shared Function Valor(parSQL As String, ParamArray parValores() As Object) As Object
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Dim locValor As Object = If(locRs.EOF, Nothing, locRs(0).Value)
        locRs.Close()
        Return locValor
    End Function

    Private Shared Function Proximo(parTabela As String, parCampo As String) As Integer
        Return CInt(Valor("SELECT COALESCE(MAX(" & parCampo & "), 0) + 1 FROM " & parTabela))
    End Function

    ''' <summary>Types text into a field and leaves it, as the user does with Tab.</summary>
    Private Shared Sub Digita(parTela As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parTela.ActiveControl = parCampo
        parCampo.Text = parTexto
        parTela.ActiveControl = parProximo
        Programa.ProcessaEventos()
    End Sub

    <Fact>
    Public Sub RecordsTheOpeningBalanceOfTwoMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' A storeroom of the test, open for the session's user, with its movement date;
                             ' two consumption materials without lots or places; a reason.
                             Dim locAlmox As Integer = Proximo("Almoxarifado", "cdAlmoxarifado")
                             Dim locUnidade As Integer = Proximo("UnidadeMedida", "cdUnidadeMedida")
                             Dim locMotivo As Integer = Proximo("Motivo", "cdMotivo")
                             Dim locMaterial1 As Integer = Proximo("Produto", "cdMaterial")
                             Dim locMaterial2 As Integer = locMaterial1 + 1
                             Dim locHoje As Date = Today
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, inTransferencia) VALUES (@p0, @p1, 0)", locAlmox, "Almoxarifado de teste " & locAlmox)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", SULibrary.modSULIB.glbCdUsuario, locAlmox)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1)", locAlmox, locHoje)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Unidade de teste', 'UT')", locUnidade)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Implantação de teste')", locMotivo)
                             For Each locMaterial In {locMaterial1, locMaterial2}
                                 SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida, inControleLocalFisico, inControleVencimento, cdLocalFisico, inBloqueio, inEstocavel)" &
                                                                         " VALUES (@p0, @p1, @p1, 1, @p2, 0, 0, 0, 0, -1)", locMaterial, "Material de teste " & locMaterial, locUnidade)
                             Next

                             Try
                                 Dim locDigitados = {New Object() {locMaterial1, "10", "2,50"}, New Object() {locMaterial2, "4", "1,25"}}
                                 Using locMensagens As New Mensagens()
                                     Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                     locMdi.mnuImplantaSaldo.PerformClick()
                                     Programa.ProcessaEventos()
                                     Dim locTela = Torravo.CM.My.MyProject.Forms.frmSaldo
                                     locTela.Refresh()
                                     Programa.ProcessaEventos()
                                     Assert.True(locTela.Visible)
                                     For Each locItem In locDigitados
                                         Digita(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovimento)
                                         Digita(locTela, locTela.mskdtMovimento, locHoje.ToString("dd/MM/yyyy"), locTela.mskcdMaterial)
                                         Digita(locTela, locTela.mskcdMaterial, CStr(locItem(0)), locTela.txtqtdeMaterial)
                                         Digita(locTela, locTela.txtqtdeMaterial, CStr(locItem(1)), locTela.txtvlCustoMedio)
                                         Digita(locTela, locTela.txtvlCustoMedio, CStr(locItem(2)), locTela.mskcdMotivo)
                                         Digita(locTela, locTela.mskcdMotivo, CStr(locMotivo), locTela.mskcdAlmoxarifado)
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
                                 Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                             Finally
                                 ' The test's rows go.
                                 For Each locTabela In {"Movimento", "Saldo", "MovimentoLocalFisico", "SaldoLocalFisico", "SaldoMensal", "DataMovimento", "PermissaoAlmoxarifado", "Almoxarifado"}
                                     SULibrary.modSUSQL.supExecutaParametros("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado = @p0", locAlmox)
                                 Next
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Produto WHERE cdMaterial IN (@p0, @p1)", locMaterial1, locMaterial2)
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locUnidade)
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Motivo WHERE cdMotivo = @p0", locMotivo)
                             End Try
                         End Sub)
    End Sub

End Class
