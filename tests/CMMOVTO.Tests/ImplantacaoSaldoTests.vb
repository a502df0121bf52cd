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
        Programa.ComCadastros(Sub(locCadastros)
                                  ' A storeroom of the test, open for the session's user, with its movement date;
                                  ' two consumption materials without lots or places; a reason.
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                                  Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                                  Dim locHoje As Date = Today
                                  Dim locDigitados = {New Object() {locMaterial1, "10", "2,50"}, New Object() {locMaterial2, "4", "1,25"}}
                                  Using locMensagens As New Mensagens()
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
                                  Assert.Equal({locMaterial1 & "|10|25|2.5", locMaterial2 & "|4|5|1.25"}, Cadastros.Saldos(locAlmox))
                                  ' Each implantation is one movement of operation 0.
                                  Assert.Equal(2, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                              End Sub)
    End Sub

End Class
