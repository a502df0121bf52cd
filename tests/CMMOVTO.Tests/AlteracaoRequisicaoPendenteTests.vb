Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Requisições\Alteração de Requisição Pendente (frmAlteraReqPendente): with pending requisitions,
''' a requisition typed in the requisition screen is found by the filters (storeroom, period, órgão,
''' project), chosen in the list, and the pending quantity of one item lowered: its requested
''' quantity becomes what was delivered plus what stays pending.
''' </summary>
Public Class AlteracaoRequisicaoPendenteTests

    <Fact>
    Public Sub LowersThePendingQuantityOfAnItem()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' Two materials, each starting at 10 units at 2.5.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locProjeto As Integer = locCadastros.Projeto()
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  ' The requisition asks for 3 of the first material and 4 of the
                                  ' second, and its number is given back for the checks.
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locOrgao, locProjeto, locMateriais, {3, 4})

                                  ' The helper is built with DialogResult.No, so any question is
                                  ' answered No.
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = DirectCast(Telas.Abre("mnuAltReqPen"), Torravo.CM.frmAlteraReqPendente)
                                      ' The first call ends on mskdtEmissaoIni and the second on
                                      ' mskcdMaterial, neither of which is given a value.
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                         locTela.mskdtMovtoIni, Today.ToString("dd/MM/yyyy"),
                                                         locTela.mskdtMovtoFim, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissaoIni)
                                      Cadastros.Preenche(locTela, locTela.mskcdOrgao, CStr(locOrgao), locTela.mskcdProjeto, CStr(locProjeto), locTela.mskcdMaterial)
                                      ' The list's tab, the requisition clicked, then the items' tab.
                                      locTela.tabPrincipal.Tab = 1
                                      Programa.ProcessaEventos()
                                      Dim locLista = Telas.Grade(locTela, "trgRequisicoesSelecionadas")
                                      ' Row 0, cell 0 of the list holds the requisition number.
                                      Assert.Equal(locRequisicao, CStr(locLista.Rows(0).Cells(0).Value))
                                      ' The current cell is set first so the click below acts on
                                      ' row 0.
                                      locLista.CurrentCell = locLista.Rows(0).Cells(0)
                                      ' OnClick is a protected member of Control, so it is reached
                                      ' by reflection with Instance and NonPublic flags. Invoking
                                      ' it raises the grid's Click as a mouse click would.
                                      GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(locTela.trgRequisicoesSelecionadas, {EventArgs.Empty})
                                      Programa.ProcessaEventos()
                                      locTela.tabPrincipal.Tab = 2
                                      Programa.ProcessaEventos()
                                      ' The first item's pending quantity goes from 3 to 1. With
                                      ' nothing delivered, its requested quantity becomes 0 + 1 =
                                      ' 1.
                                      Telas.DigitaCelula(Telas.Grade(locTela, "trgItensRequisicao"), 1, 6, "1")
                                      locTela.cmdGrava.PerformClick()
                                      Programa.ProcessaEventos()
                                      locTela.Close()
                                      ' The save shows no message at all.
                                      Assert.Empty(locMensagens.Textos)
                                  End Using

                                  ' Rows are ordered by material code: the first now asks for 1
                                  ' and the second still asks for 4, with nothing delivered for
                                  ' either.
                                  Assert.Equal({locMateriais(0) & "|1|0", locMateriais(1) & "|4|0"},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeRequisitada, qtdeFornecida FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial", locAlmox, locRequisicao))
                              End Sub)
    End Sub

    ''' <summary>
    ''' The project is an optional filter: left empty it is not looked up, and the requisition is
    ''' listed whatever its project.
    ''' </summary>
    <Fact>
    Public Sub ListsTheRequisitionWithTheProjectLeftEmpty()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D})
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {3})

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = DirectCast(Telas.Abre("mnuAltReqPen"), Torravo.CM.frmAlteraReqPendente)
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                         locTela.mskdtMovtoIni, Today.ToString("dd/MM/yyyy"),
                                                         locTela.mskdtMovtoFim, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissaoIni)
                                      ' The project is blanked and its text read back to confirm
                                      ' it stays empty when the list is built.
                                      Cadastros.Preenche(locTela, locTela.mskcdProjeto, "", locTela.mskcdMaterial)
                                      Dim locProjeto As String = locTela.mskcdProjeto.Text
                                      locTela.tabPrincipal.Tab = 1
                                      Programa.ProcessaEventos()
                                      ' The listed numbers are collected before the screen closes.
                                      Dim locListadas = Telas.Grade(locTela, "trgRequisicoesSelecionadas").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                                      locTela.Close()
                                      Assert.Empty(locMensagens.Textos)
                                      Assert.Equal("", locProjeto)
                                      ' The requisition must be the first listed.
                                      Assert.Equal(locRequisicao, locListadas.First())
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>
    ''' Opens the screen, types the storeroom and today's movement period, lists the pending
    ''' requisitions (second tab) and shows the items of the one listed (third tab).
    ''' </summary>
    Friend Shared Function AbreItens(parAlmox As Integer) As Torravo.CM.frmAlteraReqPendente
        Dim locTela = DirectCast(Telas.Abre("mnuAltReqPen"), Torravo.CM.frmAlteraReqPendente)
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtMovtoIni, Today.ToString("dd/MM/yyyy"),
                           locTela.mskdtMovtoFim, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissaoIni)
        ' Each tab change is followed by event processing, so the list is filled before the items
        ' tab reads the requisition listed. The second tab must come before the third.
        locTela.tabPrincipal.SelectedIndex = 1
        Programa.ProcessaEventos()
        locTela.tabPrincipal.SelectedIndex = 2
        Programa.ProcessaEventos()
        Return locTela
    End Function

    ''' <summary>
    ''' More than is pending is refused; with nothing delivered and every pending quantity zeroed,
    ''' the requisition is deleted (after the screen says so and the deletion is confirmed).
    ''' </summary>
    <Fact>
    Public Sub RefusesMoreThanPendingAndDeletesARequisitionWithAllPendingZeroed()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {3, 4})

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreItens(locAlmox)
                                      Dim locGrade = Telas.Grade(locTela, "trgItensRequisicao")
                                      ' 5 is more than the 3 pending on the first item.
                                      Telas.DigitaCelula(locGrade, 1, 6, "5")
                                      Assert.Equal({"Quantidade informada não pode ser maior que a quantidade pendente."}, locMensagens.Textos)
                                      ' The cell stays in edit for the quantity to be typed again.
                                      locMensagens.Textos.Clear()
                                      ' The edit is finished through the editing control, and
                                      ' EndEdit commits the 0.
                                      locGrade.EditingControl.Text = "0"
                                      locGrade.EndEdit()
                                      Programa.ProcessaEventos()
                                      ' With the second item also zeroed, no item has any quantity
                                      ' pending or delivered.
                                      Telas.DigitaCelula(locGrade, 2, 6, "0")
                                      locTela.cmdGrava.PerformClick()
                                      Programa.ProcessaEventos()
                                      ' First() is used because the deletion notice may be
                                      ' followed by other messages.
                                      Assert.Equal("A requisição será excluída porque nenhum item foi entregue ainda e as pendências estão zeradas.", locMensagens.Textos.First())
                                      locTela.Close()
                                  End Using

                                  ' Both the requisition and its movement rows are gone.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Requisicao WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1", locAlmox)))
                              End Sub)
    End Sub

End Class
