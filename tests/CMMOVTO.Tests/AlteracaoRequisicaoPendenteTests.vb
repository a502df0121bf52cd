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
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                 Dim locOrgao As Integer = locCadastros.Orgao()
                                 Dim locProjeto As Integer = locCadastros.Projeto()
                                 For Each locMaterial In locMateriais
                                     locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                 Next
                                 locCadastros.Parametro("inRequisicaoPendente", -1)
                                 Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locOrgao, locProjeto, locMateriais, {3, 4})

                                 Using locMensagens As New Mensagens(DialogResult.No)
                                     Torravo.CM.My.MyProject.Forms.mdiPrincipal.mnuAltReqPen.PerformClick()
                                     Programa.ProcessaEventos()
                                     Dim locTela = Torravo.CM.My.MyProject.Forms.frmAlteraReqPendente
                                     locTela.Refresh()
                                     Programa.ProcessaEventos()
                                     Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovtoIni)
                                     Cadastros.Digita(locTela, locTela.mskdtMovtoIni, Today.ToString("dd/MM/yyyy"), locTela.mskdtMovtoFim)
                                     Cadastros.Digita(locTela, locTela.mskdtMovtoFim, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissaoIni)
                                     Cadastros.Digita(locTela, locTela.mskcdOrgao, CStr(locOrgao), locTela.mskcdProjeto)
                                     Cadastros.Digita(locTela, locTela.mskcdProjeto, CStr(locProjeto), locTela.mskcdMaterial)
                                     ' The list's tab, the requisition clicked, then the items' tab.
                                     locTela.tabPrincipal.Tab = 1
                                     Programa.ProcessaEventos()
                                     Dim locLista = Cadastros.Grade(locTela, locTela.trgRequisicoesSelecionadas)
                                     Assert.Equal(locRequisicao, CStr(locLista.Rows(0).Cells(0).Value))
                                     locLista.CurrentCell = locLista.Rows(0).Cells(0)
                                     GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(locTela.trgRequisicoesSelecionadas, {EventArgs.Empty})
                                     Programa.ProcessaEventos()
                                     locTela.tabPrincipal.Tab = 2
                                     Programa.ProcessaEventos()
                                     Cadastros.DigitaCelula(Cadastros.Grade(locTela, locTela.trgItensRequisicao), 1, 6, "1")
                                     locTela.cmdGrava.PerformClick()
                                     Programa.ProcessaEventos()
                                     locTela.Close()
                                     Assert.Empty(locMensagens.Textos)
                                 End Using

                                 Assert.Equal({locMateriais(0) & "|1|0", locMateriais(1) & "|4|0"},
                                              Cadastros.Linhas("SELECT cdMaterial, qtdeRequisitada, qtdeFornecida FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial", locAlmox, locRequisicao))
                             End Using
                         End Sub)
    End Sub

End Class
