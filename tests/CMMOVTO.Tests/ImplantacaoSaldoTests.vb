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

    ''' <summary>
    ''' A material under lot and place control: in the lots' dialog (frmLoteLocal) two lots are typed,
    ''' each put at the place, and the second lot deleted before the dialog is confirmed; only the
    ''' first lot is recorded at the place, with its quantity.
    ''' </summary>
    <Fact>
    Public Sub ALotDeletedInTheLotsDialogLeavesNoQuantityAtItsPlace()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                  Dim locLocal As Integer = locCadastros.LocalFisico
                                  SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET inControleLocalFisico = -1, inControleVencimento = -1 WHERE cdMaterial = @p0", locMaterial)
                                  Dim locValidade As String = Today.AddYears(1).ToString("dd/MM/yyyy")
                                  Using locMensagens As New Mensagens()
                                      Dim locTela = DirectCast(Telas.Abre("mnuImplantaSaldo"), Torravo.CM.frmSaldo)
                                      ' Leaving the value field opens the lots' dialog.
                                      Programa.NaTelaModal(Of Torravo.CM.frmLoteLocal)(
                                          Sub() Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                                   locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeMaterial, "10", locTela.txtvlCustoMedio),
                                          Sub(locDialogo)
                                              Dim locAbas = DirectCast(Telas.Campo(locDialogo, "picTabs"), TabControl)
                                              For Each locLote In {New String() {"A", "10"}, New String() {"B", "5"}}
                                                  Telas.Preenche(locDialogo, "mskLote", locLote(0), "mskdtValidade", locValidade, "txtqtdeMaterial", locLote(1), "mskLote")
                                              Next
                                              ' Each lot (its row chosen on the first tab) put at the place, on the second.
                                              For i As Integer = 0 To 1
                                                  locAbas.SelectedIndex = 0
                                                  Programa.ProcessaEventos()
                                                  Dim locLotes = Telas.Grade(locDialogo, "trgMaterial")
                                                  locLotes.CurrentCell = locLotes.Rows(i).Cells(0)
                                                  Programa.ProcessaEventos()
                                                  Telas.Preenche(locDialogo, "mskcdLocalFisico", CStr(locLocal), "txtqtdeMaterialL", {"10", "5"}(i), "sbbButtonBar")
                                              Next
                                              ' The second lot deleted, then the dialog confirmed.
                                              locAbas.SelectedIndex = 0
                                              Programa.ProcessaEventos()
                                              Dim locGrade = Telas.Grade(locDialogo, "trgMaterial")
                                              locGrade.CurrentCell = locGrade.Rows(1).Cells(0)
                                              Telas.Tecla(locGrade, Keys.Delete)
                                              Telas.Clica(locDialogo, "Grava")
                                          End Sub)
                                      Cadastros.Preenche(locTela, locTela.txtvlCustoMedio, "2,50", locTela.mskcdMotivo, CStr(locMotivo), locTela.mskcdAlmoxarifado)
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Empty(locMensagens.Textos)
                                      locTela.Close()
                                  End Using

                                  Assert.Equal({locLocal & "|A|10"}, Cadastros.Linhas("SELECT cdLocalFisicoReduzido, nrLote, qtdeMovimentada FROM MovimentoLoteLocal WHERE cdAlmoxarifado = @p0 ORDER BY nrLote", locAlmox))
                                  Assert.Equal({locLocal & "|10"}, Cadastros.Linhas("SELECT cdLocalFisicoReduzido, sldQuantidade FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0", locAlmox))
                              End Sub)
    End Sub

End Class
