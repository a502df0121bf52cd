Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Requisições\Requisição de Materiais de Consumo (frmRequisicao, clrRequisicao): two materials of
''' a storeroom typed in for an órgão and a project are requested; without pending requisitions
''' (the parameter's default) the requisition is delivered at once: its movements of operation 1
''' take the quantities out of the balances.
''' </summary>
Public Class RequisicaoTests

    ''' <summary>
    ''' Opens a requisition screen of consumption materials (Requisição de Materiais de Consumo, or
    ''' Digitação da Requisição of the AF integration) and types the header: storeroom, today's dates,
    ''' órgão and project (with parEntregaImediata the box ticked first, and no number typed).
    ''' </summary>
    Friend Shared Function AbreRequisicao(parAF As Boolean, parAlmox As Integer, parOrgao As Integer, parProjeto As Integer, Optional parEntregaImediata As Boolean = False) As Object
        Dim locTela As Object = Telas.Abre(If(parAF, "mnuDReqAFcetil", "mnuDReqMaterial"))
        If parEntregaImediata Then
            ' The box comes before the storeroom in the screen's order.
            locTela.ActiveControl = locTela.chkEntregaImediata
            locTela.chkEntregaImediata.Checked = True
            Programa.ProcessaEventos()
        End If
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           If(parEntregaImediata, locTela.mskdtEmissao, locTela.txtnrRequisicao))
        If Not parEntregaImediata Then Cadastros.Digita(locTela, locTela.txtnrRequisicao, "", locTela.mskdtEmissao)
        Cadastros.Preenche(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdLocalReduzido, CStr(parOrgao),
                           locTela.mskcdProjeto, CStr(parProjeto), locTela.mskcdMaterial)
        Return locTela
    End Function

    ''' <summary>
    ''' Types a requisition of consumption materials into its screen (Requisição de Materiais de
    ''' Consumo, or Digitação da Requisição of the AF integration) and records it; returns the
    ''' number the screen's message gives.
    ''' </summary>
    Friend Shared Function DigitaRequisicao(parAF As Boolean, parAlmox As Integer, parOrgao As Integer, parProjeto As Integer, parMateriais As Integer(), parQuantidades As Integer()) As String
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = AbreRequisicao(parAF, parAlmox, parOrgao, parProjeto)
            For i As Integer = 0 To parMateriais.Length - 1
                Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(parMateriais(i)), locTela.txtqtdePedida, CStr(parQuantidades(i)), locTela.mskcdMaterial)
            Next
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Dim locTexto As String = locMensagens.Textos.Single()
            Dim locInicio As String = If(parAF, "Requisição gravada sob número ", "Requisição cadastrada sob número ")
            Assert.StartsWith(locInicio, locTexto)
            Return locTexto.Substring(locInicio.Length).TrimEnd("."c)
        End Using
    End Function

    ''' <summary>
    ''' In a session with the AF integration switched on as Parâmetros Gerais does (the parameters
    ''' restored by the register's Dispose; with pending requisitions when parPendente) and the AF
    ''' menu entries a start with it on leaves enabled: a storeroom with two materials released to AF
    ''' (inLiberaAF; 10 of each at 2,5) and a requisition of 3 and 4 of them typed in Digitação da
    ''' Requisição. parAcao gets the storeroom, the materials, the órgão and the requisition's number;
    ''' the menu is then put back as a start without the integration leaves it.
    ''' </summary>
    Friend Shared Sub ComRequisicaoAF(parPendente As Boolean, parAcao As Action(Of Integer, Integer(), Integer, String))
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Try
                                 Using locCadastros As New Cadastros()
                                     Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                     Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                     Dim locOrgao As Integer = locCadastros.Orgao()
                                     For Each locMaterial In locMateriais
                                         SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET inLiberaAF = -1 WHERE cdMaterial = @p0", locMaterial)
                                     Next
                                     locCadastros.Parametro("inIntegradoAF", -1)
                                     If parPendente Then locCadastros.Parametro("inRequisicaoPendente", -1)
                                     For Each locMenu In {locMdi.mnuAFcetil, locMdi.mnuDReqAFcetil, locMdi.mnuEntregaAFcetil}
                                         locMenu.Enabled = True
                                     Next
                                     parAcao(locAlmox, locMateriais, locOrgao, DigitaRequisicao(True, locAlmox, locOrgao, locCadastros.Projeto(), locMateriais, {3, 4}))
                                 End Using
                             Finally
                                 Call New CM.Comum.clsInicializacao().AjustaMenuPorClienteMovimento(locMdi)
                             End Try
                         End Sub)
    End Sub


    <Fact>
    Public Sub RecordsARequisitionOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locProjeto As Integer = locCadastros.Projeto()

                                  Dim locNumero As String = DigitaRequisicao(False, locAlmox, locOrgao, locProjeto, locMateriais, {3, 4})
                                  Assert.Equal("1/" & Today.Year, locNumero)

                                  Assert.Equal(locOrgao & "|" & locProjeto & "|E", Cadastros.Linhas("SELECT cdLocalReduzido, cdProjeto, inAplicacao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmox, locNumero).Single())
                                  Assert.Equal({locMateriais(0) & "|3|3|3|7", locMateriais(1) & "|4|4|4|6"},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeRequisitada, qtdeFornecida, qtdeSaida, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial", locAlmox, locNumero))
                                  Assert.Equal({locMateriais(0) & "|7|17.5|2.5", locMateriais(1) & "|6|15|2.5"}, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    ''' <summary>
    ''' Requisições of goods (Bens Patrimoniais) and of works and services (Obras e Serviços): not a
    ''' storeroom's; recorded with their movements of operation 10 (goods) or 11 (works).
    ''' </summary>
    <Theory>
    <InlineData(2, "B", 10)>
    <InlineData(3, "O", 11)>
    Public Sub RecordsARequisitionOfGoodsOrWorks(parTipo As Integer, parAplicacao As String, parOperacao As Integer)
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMateriais = {locCadastros.Material(locUnidade, parTipo), locCadastros.Material(locUnidade, parTipo)}
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locProjeto As Integer = locCadastros.Projeto()
                                  Dim locNumero As String = Nothing
                                  Try
                                      Using locMensagens As New Mensagens(DialogResult.No)
                                          Dim locTela As Object = Telas.Abre(If(parTipo = 2, "mnuDReqBens", "mnuDReqObras"))
                                          Cadastros.Preenche(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.txtnrRequisicao, "",
                                                             locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"),
                                                             locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdProjeto, CStr(locProjeto),
                                                             locTela.mskcdProduto)
                                          For i As Integer = 0 To 1
                                              Cadastros.Preenche(locTela, locTela.mskcdProduto, CStr(locMateriais(i)),
                                                                 locTela.txtqtdePedida, CStr(3 + i), locTela.mskcdProduto)
                                          Next
                                          Telas.Clica(locTela, "Grava")
                                          Dim locTexto As String = locMensagens.Textos.Single()
                                          Assert.StartsWith("Requisição gravada sob número ", locTexto)
                                          locNumero = locTexto.Substring("Requisição gravada sob número ".Length).TrimEnd("."c)
                                          locTela.Close()
                                      End Using

                                      Assert.Equal(locOrgao & "|" & locProjeto, Cadastros.Linhas("SELECT cdLocalReduzido, cdProjeto FROM Requisicao WHERE nrRequisicao = @p0 AND inAplicacao = @p1", locNumero, parAplicacao).Single())
                                      Assert.Equal({locMateriais(0) & "|" & parOperacao & "|3|" & locOrgao, locMateriais(1) & "|" & parOperacao & "|4|" & locOrgao},
                                                   Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeRequisitada, cdOrgaoReduzido FROM Movimento WHERE nrDocumento = @p0 AND cdMaterial IN (@p1, @p2) ORDER BY cdMaterial", locNumero, locMateriais(0), locMateriais(1)))
                                  Finally
                                      If locNumero IsNot Nothing Then SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Requisicao WHERE nrRequisicao = @p0 AND inAplicacao = @p1", locNumero, parAplicacao)
                                  End Try
                              End Sub)
    End Sub

    ''' <summary>
    ''' GOVBR AF\Digitação da Requisição (frmRequisicaoAF), with the AF integration on: a requisition
    ''' of two materials released to AF is recorded as the AF system's (dsSistemaDestino) and, without
    ''' pending requisitions, delivered at once.
    ''' </summary>
    <Fact>
    Public Sub RecordsARequisitionOfTheAFSystem()
        ComRequisicaoAF(False, Sub(locAlmox, locMateriais, locOrgao, locNumero)
                                   Assert.Equal("AF|" & locOrgao, Cadastros.Linhas("SELECT dsSistemaDestino, cdLocalReduzido FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmox, locNumero).Single())
                                   Assert.Equal({locMateriais(0) & "|3|3|7", locMateriais(1) & "|4|4|6"},
                                                Cadastros.Linhas("SELECT cdMaterial, qtdeRequisitada, qtdeSaida, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial", locAlmox, locNumero))
                               End Sub)
    End Sub

    ''' <summary>
    ''' GOVBR AF\Digitação da Requisição: a pending requisition from which Pedido de Compra made an
    ''' order is typed in again: the screen says it can't be changed and Estorna stays disabled.
    ''' </summary>
    <Fact>
    Public Sub AnAFRequisitionWithAPurchaseOrderCannotBeReversed()
        ComRequisicaoAF(True, Sub(locAlmox, locMateriais, locOrgao, locNumero)
                                  PedidoTests.GravaPedidoDaRequisicao(locAlmox, locNumero)
                                  Using locMensagens As New Mensagens(DialogResult.Yes)
                                      Dim locTela As Object = Telas.Abre("mnuDReqAFcetil")
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                         locTela.txtnrRequisicao, locNumero, locTela.mskdtEmissao)
                                      Assert.Contains("Existe pedido de compra para esta requisição. A alteração ou exclusão não são permitidas.", locMensagens.Textos)
                                      Assert.False(locTela.sbbButtonBar.Buttons("Estorna").Enabled)
                                      locTela.Close()
                                  End Using
                              End Sub)
    End Sub

End Class
