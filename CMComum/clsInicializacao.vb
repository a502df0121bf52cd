' Part of CMComum, the product's shared code: the start-up objects of the product's layers.
' CM.Comum.clsInicializacao (the CM layer: global parameters, menus of the Movimentações and
' Informações modules adjusted to the entity) and Torravo.CM.clsInicializacao (the program layer:
' menu of the main program, database update), which the three programs create unqualified and the
' web API creates beside the AS layer's.
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Global.CM.Comum

    Public Class clsInicializacao
        Inherits Global.AS.Comum.clsInicializacao

        ''' <summary>Menus do módulo de Informações que dependem da entidade (relatórios do tribunal de contas de cada UF).</summary>
        Private Shared ReadOnly glfMenusInformacao() As String = {"mnu20TCERJ", "mnu21TCERJ", "mnu22_26TCERJ", "mnuAnexosTCERJ_2017", "mnuTCERJ_2017", "mnuTCERJ_revogada", "mnuTCERO", "mnuTCEES_Configura", "mnuTCEES_Geracao", "mnuFichaMovimentacaoTCMCE"}

        ''' <summary>Menus do módulo de Movimentações que dependem da entidade (integração com o AFcetil).</summary>
        Private Shared ReadOnly glfMenusMovimento() As String = {"mnuAFcetil", "mnuDReqAFcetil", "mnuEntregaAFcetil"}

        ''' <summary>
        ''' Prepara a camada CM sobre a camada AS (entidade, sistema, máscaras): carrega os parâmetros
        ''' globais do banco de dados. InicializarSistema, chamado pelos programas, passa por aqui.
        ''' </summary>
        Public Overrides Function Inicializar(ByVal nomeSistema As String) As Boolean
            Return MyBase.Inicializar(nomeSistema) AndAlso modCMLIB.fugCarregaParametrosGlobais()
        End Function

        ''' <summary>Desabilita no módulo de Movimentações os menus que a entidade não usa.</summary>
        Public Sub AjustaMenuPorClienteMovimento(ByVal parMdi As Object)
            subDesabilitaMenus(parMdi, funMenusDesabilitados(glfMenusMovimento))
        End Sub

        ''' <summary>Acrescenta à lista (API web) os menus do módulo de Movimentações que a entidade não usa.</summary>
        Public Sub AjustaMenuPorClienteMovimento(ByRef parListaMenuDesabilitado As List(Of String))
            subAcrescentaLista(parListaMenuDesabilitado, funMenusDesabilitados(glfMenusMovimento))
        End Sub

        ''' <summary>
        ''' Desabilita no módulo de Informações os menus que a entidade não usa; com parLista, os nomes
        ''' também são acrescentados a ela.
        ''' </summary>
        Public Sub AjustaMenuPorClienteInformacao(ByVal parMdi As Object, ByVal parLista As List(Of String))
            Dim vlMenus As List(Of String) = funMenusDesabilitados(glfMenusInformacao)
            subDesabilitaMenus(parMdi, vlMenus)
            If parLista IsNot Nothing Then subAcrescentaLista(parLista, vlMenus)
        End Sub

        ''' <summary>Acrescenta à lista (API web) os menus do módulo de Informações que a entidade não usa.</summary>
        Public Sub AjustaMenuPorClienteInformacao(ByRef parListaMenuDesabilitado As List(Of String))
            subAcrescentaLista(parListaMenuDesabilitado, funMenusDesabilitados(glfMenusInformacao))
        End Sub

        ''' <summary>
        ''' Dos menus informados, os que a entidade não usa: os de tribunal de contas de outra UF
        ''' (nome com TCE/TCM seguido da sigla da UF) e os da integração com o AFcetil quando ela não
        ''' está ligada.
        ''' </summary>
        Protected Shared Function funMenusDesabilitados(ByVal parMenus As IEnumerable(Of String)) As List(Of String)
            Dim vlLista As New List(Of String)
            Dim vlUF As String = ""
            If Global.AS.Comum.modXLIB.glbPrefeitura IsNot Nothing Then vlUF = UCase(Trim(Global.AS.Comum.modXLIB.glbPrefeitura.sgUF))
            For Each vlMenu As String In parMenus
                Dim vlTribunal As Match = Regex.Match(vlMenu, "TC[EM](AC|AL|AP|AM|BA|CE|DF|ES|GO|MA|MT|MS|MG|PA|PB|PR|PE|PI|RJ|RN|RS|RO|RR|SC|SP|SE|TO)", RegexOptions.IgnoreCase)
                If vlTribunal.Success Then
                    If UCase(vlTribunal.Groups(1).Value) <> vlUF Then vlLista.Add(vlMenu)
                ElseIf vlMenu.IndexOf("AFcetil", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    If Not modCMLIB.glbParInIntegradoAF Then vlLista.Add(vlMenu)
                End If
            Next
            Return vlLista
        End Function

        ''' <summary>Desabilita, na janela principal, cada menu cujo nome está na lista.</summary>
        Protected Shared Sub subDesabilitaMenus(ByVal parMdi As Object, ByVal parMenus As List(Of String))
            If parMdi Is Nothing Then Exit Sub
            Const vlFlags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
            For Each vlNome As String In parMenus
                Dim vlMenu As Object = Nothing
                Dim vlPropriedade As PropertyInfo = parMdi.GetType().GetProperty(vlNome, vlFlags)
                If vlPropriedade IsNot Nothing AndAlso vlPropriedade.GetIndexParameters().Length = 0 Then
                    vlMenu = vlPropriedade.GetValue(parMdi, Nothing)
                Else
                    Dim vlCampo As FieldInfo = parMdi.GetType().GetField(vlNome, vlFlags)
                    If vlCampo IsNot Nothing Then vlMenu = vlCampo.GetValue(parMdi)
                End If
                If vlMenu IsNot Nothing Then CallByName(vlMenu, "Enabled", CallType.Let, False)
            Next
        End Sub

        Protected Shared Sub subAcrescentaLista(ByRef parLista As List(Of String), ByVal parMenus As List(Of String))
            If parLista Is Nothing Then parLista = New List(Of String)
            For Each vlNome As String In parMenus
                If Not parLista.Contains(vlNome) Then parLista.Add(vlNome)
            Next
        End Sub

    End Class

End Namespace

Namespace Global.Torravo.CM

    ''' <summary>
    ''' Inicialização no nível do programa: o que a camada CM faz, mais o menu do programa principal e
    ''' a atualização do banco de dados.
    ''' </summary>
    Public Class clsInicializacao
        Inherits Global.CM.Comum.clsInicializacao

        ''' <summary>A exclusão de fornecedores sem CPF/CNPJ fica disponível até esta data (como diz o próprio menu).</summary>
        Private Shared ReadOnly glfDtLimiteExclusaoFornecedor As Date = New Date(2018, 1, 29)

        ''' <summary>Menus do programa principal que a entidade não usa ou cujo prazo passou.</summary>
        Private Shared Function funMenusPrincipal() As List(Of String)
            Dim vlLista As New List(Of String)
            If Today > glfDtLimiteExclusaoFornecedor Then vlLista.Add("mnuExclusaoFornecedor")
            Return vlLista
        End Function

        ''' <summary>Desabilita no programa principal os menus que a entidade não usa.</summary>
        Public Sub AjustaMenuPorClientePrincipal(ByVal parMdi As Object, ByVal parLista As List(Of String))
            Dim vlMenus As List(Of String) = funMenusPrincipal()
            subDesabilitaMenus(parMdi, vlMenus)
            If parLista IsNot Nothing Then subAcrescentaLista(parLista, vlMenus)
        End Sub

        ''' <summary>Acrescenta à lista (API web) os menus do programa principal que a entidade não usa.</summary>
        Public Sub AjustaMenuPorClientePrincipal(ByRef parListaMenuDesabilitado As List(Of String))
            subAcrescentaLista(parListaMenuDesabilitado, funMenusPrincipal())
        End Sub

        ''' <summary>Atualiza o banco de dados para esta versão (recria as stored procedures do sistema).</summary>
        Public Function AtualizaAplicacao() As Boolean
            Return Global.CM.Comum.modRECALC.fun_RecriaStore()
        End Function

    End Class

End Namespace
