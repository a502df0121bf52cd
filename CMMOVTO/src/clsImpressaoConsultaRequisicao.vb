' Prints a requisition query report with Stimulsoft. The caller fills ListaRequisicao, Orgaos and
' the filter text properties, then calls Imprime. Imprime builds four containers: requisition rows
' copied from the list, item totals loaded by an SQL query built from the same list, one row of
' filter texts, and the caller's Orgaos. It names each container, registers it with the report,
' sets the inImprimeItens variable and shows the report. ListaRequisicao and Orgaos must be
' assigned first, since Imprime reads Orgaos.Name and the builders read glfListaRequisicao.Count.
Imports CM.Comum
Imports SULibrary
Imports [AS].Comum

Public Class clsImpressaoConsultaRequisicao
    ''' <summary>
    ''' Requisitions chosen by the caller; they supply both the report's requisition rows and every
    ''' filter the items query applies.
    ''' </summary>
    Private glfListaRequisicao As List(Of typConRequisicao)
    Public Property ListaRequisicao() As List(Of typConRequisicao)
        Get
            Return glfListaRequisicao
        End Get
        Set(ByVal value As List(Of typConRequisicao))
            glfListaRequisicao = value
        End Set
    End Property
    Private glfAno As String
    Public Property Ano() As String
        Get
            Return glfAno
        End Get
        Set(ByVal value As String)
            glfAno = value
        End Set
    End Property
    Private glfUnidadegestora As String
    Public Property Unidadegestora() As String
        Get
            Return glfUnidadegestora
        End Get
        Set(ByVal value As String)
            glfUnidadegestora = value
        End Set
    End Property
    Private glfAlmoxarifado As String
    Public Property Almoxarifado() As String
        Get
            Return glfAlmoxarifado
        End Get
        Set(ByVal value As String)
            glfAlmoxarifado = value
        End Set
    End Property
    Private glfPeriodo As String
    Public Property Periodo() As String
        Get
            Return glfPeriodo
        End Get
        Set(ByVal value As String)
            glfPeriodo = value
        End Set
    End Property
    Private glfVinculadoPC As String
    Public Property VinculadoPC() As String
        Get
            Return glfVinculadoPC
        End Get
        Set(ByVal value As String)
            glfVinculadoPC = value
        End Set
    End Property
    Private glfSituacao As String
    Public Property Situacao() As String
        Get
            Return glfSituacao
        End Get
        Set(ByVal value As String)
            glfSituacao = value
        End Set
    End Property
    ''' <summary>
    ''' Container supplied by the caller and passed to the report as it is, apart from having its
    ''' Name set to ORGAO.
    ''' </summary>
    Private glfOrgaos As SULibrary.clsContainer
    Public Property Orgaos() As SULibrary.clsContainer
        Get
            Return glfOrgaos
        End Get
        Set(ByVal value As SULibrary.clsContainer)
            glfOrgaos = value
        End Set
    End Property
    ''' <summary>
    ''' parImprimeItens decides both whether the items query can return rows and the value of the
    ''' report's inImprimeItens variable; parPendentes and parAtendidas only shape the HAVING clause
    ''' of that query.
    ''' </summary>
    Public Sub Imprime(ByVal parImprimeItens As Boolean, ByVal parPendentes As Boolean, ByVal parAtendidas As Boolean)

        Dim loRelCM As New clsRelatorioStimulsoftCM("ImpressaoConsultaRequisicao.mrt")
        Const subNomeRotina As String = "Imprime"


        loRelCM.MontaCabecalho("Consulta de Requisição")
        Dim lcRequisicao As clsContainer = funRetornaContainerRequisicoes()
        lcRequisicao.Name = "REQUISICAO"

        Dim lcItensRequisicao As clsContainer = funRetornaContainerItensRequisicoes(parPendentes, parAtendidas, parImprimeItens)
        lcItensRequisicao.Name = "ITENSREQUISICAO"

        Dim lcFiltros As clsContainer = funRetornaContainerFiltros()
        lcFiltros.Name = "FILTRO"
        Orgaos.Name = "ORGAO"


        loRelCM.AdicionaContainer("XML_REQUISICAO", lcRequisicao)
        loRelCM.AdicionaContainer("XML_ITENSREQUISICAO", lcItensRequisicao)
        loRelCM.AdicionaContainer("XML_FILTRO", lcFiltros)
        loRelCM.AdicionaContainer("XML_ORGAO", Orgaos)


        ' The variable is passed as the text "true" or "false", not as a Boolean.
        If parImprimeItens Then
            loRelCM.ConfiguraVariavel("inImprimeItens", "true")
        Else
            loRelCM.ConfiguraVariavel("inImprimeItens", "false")
        End If
        loRelCM.MostraRelatorio()


    End Sub
    ''' <summary>
    ''' Adds one container row per entry of ListaRequisicao, in list order, copying the structure's
    ''' fields by name; an empty list yields the declared columns with no rows.
    ''' </summary>
    Private Function funRetornaContainerRequisicoes() As SULibrary.clsContainer
        Dim lcContainer As New clsContainer
        lcContainer.AddField("cdUnidadeGestora", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("cdAlmoxarifado", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dsAlmoxarifado", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("cdOrgao", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dsOrgao", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("nrRequisicao", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dtMovimento", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dsRequisitante", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dsObservacao", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("cdProjeto", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("dsProjeto", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("qtdeRequisitada", enuContainerDataType.cdtCURRENCY)
        lcContainer.AddField("qtdeEntregue", enuContainerDataType.cdtCURRENCY)
        For lcItem As Integer = 0 To glfListaRequisicao.Count - 1
            Dim lcRequisicao As typConRequisicao = glfListaRequisicao(lcItem)
            lcContainer.Insert()
            lcContainer.FieldByName("cdUnidadeGestora").Value = lcRequisicao.cdUnidadeGestora
            lcContainer.FieldByName("cdAlmoxarifado").Value = lcRequisicao.cdAlmoxarifado
            lcContainer.FieldByName("dsAlmoxarifado").Value = lcRequisicao.dsAlmoxarifado
            lcContainer.FieldByName("cdOrgao").Value = lcRequisicao.cdOrgao
            lcContainer.FieldByName("dsOrgao").Value = lcRequisicao.dsOrgao
            lcContainer.FieldByName("nrRequisicao").Value = lcRequisicao.nrRequisicao
            lcContainer.FieldByName("dtMovimento").Value = lcRequisicao.dtMovimento
            lcContainer.FieldByName("dsRequisitante").Value = lcRequisicao.dsRequisitante
            lcContainer.FieldByName("dsObservacao").Value = lcRequisicao.dsObservacao
            lcContainer.FieldByName("cdProjeto").Value = lcRequisicao.cdProjeto
            lcContainer.FieldByName("dsProjeto").Value = lcRequisicao.dsProjeto
            lcContainer.FieldByName("qtdeRequisitada").Value = lcRequisicao.qtdeRequisitada
            lcContainer.FieldByName("qtdeEntregue").Value = lcRequisicao.qtdeEntregue

        Next
        Return lcContainer
    End Function
    ''' <summary>
    ''' Rows come only from the SQL built below; with items off, the (1=2) filter makes that query
    ''' return none.
    ''' </summary>
    Private Function funRetornaContainerItensRequisicoes(ByVal parPendentes As Boolean, ByVal parAtendidas As Boolean, ByVal parCarregaItens As Boolean) As SULibrary.clsContainer
        Dim lcContainer As New clsContainer

        Dim lcSQL As String = funRetornaSQLItensRequisicao(parPendentes, parAtendidas, parCarregaItens)
        lcContainer.LoadFromSQL(lcSQL)

        Return lcContainer
    End Function
    Private Function funRetornaSQLItensRequisicao(ByVal parPendentes As Boolean, ByVal parAtendidas As Boolean, Optional ByVal parCarregaItens As Boolean = True) As String
        Dim lcSQL As String
        ' Every column that is not aggregated, including both CAST expressions, is repeated
        ' exactly in the GROUP BY, as SQL requires. Quantities are summed per material, document,
        ' storage code and unit, so several movimento lines for one material on one requisition
        ' become a single row.
        lcSQL = " SELECT movimento.cdMaterial, sum(qtdeRequisitada) as qtdeRequisitada, sum(qtdeFornecida) As qtdeFornecida, nrDocumento, cast(cdAlmoxarifado as varchar(5)) as cdAlmoxarifado"
        lcSQL &= " ,Cast(produto.dsMaterial as varchar(50)) as dsMaterial "
        lcSQL &= " ,UnidadeMedida.dsUnidadeMedida "
        lcSQL &= " FROM movimento"
        lcSQL &= " inner Join produto on Produto.cdmaterial = movimento.cdmaterial "
        lcSQL &= " inner Join unidademedida on unidademedida.cdUnidadeMedida = produto.cdUnidadeMedida "
        lcSQL &= "  WHERE "
        ' When items are not loaded, or there are no requisitions, (1=2) keeps the statement valid
        ' while matching no rows.
        If parCarregaItens And glfListaRequisicao.Count > 0 Then
            ' The storage codes and the document numbers are filtered against the values taken from
            ' the selected requisitions, and also as pairs, so each document matches its own storage code.
            lcSQL &= "           cdoperacao IN ( 1, 2)"
            lcSQL &= "       AND cdAlmoxarifado IN " & funRetornaAlmoxarifadoRequisicoes()
            lcSQL &= "       AND nrdocumento IN " & funRetornaNrDocumentoRequisicoes()
            lcSQL &= "       AND " & funRetornaParesRequisicoes()
        Else
            lcSQL &= " (1=2) "
        End If

        lcSQL &= " GROUP BY Movimento.cdmaterial, movimento.nrDocumento ,UnidadeMedida.dsUnidadeMedida ,Cast(produto.dsMaterial as varchar(50)), cast(cdAlmoxarifado as varchar(5)) "
        ' Pendentes alone keeps rows where the requested total exceeds the supplied one, e.g. 10
        ' requested and 4 supplied. Atendidas alone keeps rows with something requested and fully
        ' supplied, e.g. 10 and 10 or 10 and 12. With both flags or neither set, no HAVING is
        ' added and every grouped row is kept.
        If parPendentes And Not parAtendidas Then
            lcSQL &= " HAVING (SUM(qtdeRequisitada) > SUM(qtdeFornecida) ) "
        ElseIf Not parPendentes And parAtendidas Then
            lcSQL &= " HAVING (SUM(qtdeRequisitada) > 0 and SUM(qtdeRequisitada) <= SUM(qtdeFornecida) ) "
        End If

        lcSQL &= " ORDER  BY cdmaterial"
        Return lcSQL

    End Function


    ''' <summary>
    ''' Adds one entry per requisition in list order, keeping duplicates, each number formatted by
    ''' fugAjustaCampoSQL as a string-typed SQL value; two requisitions give "(v1,v2)", where v1 and
    ''' v2 are those formatted numbers. An empty list would give "()", which the Count &gt; 0 check
    ''' in funRetornaSQLItensRequisicao keeps out of the query.
    ''' </summary>
    Private Function funRetornaNrDocumentoRequisicoes() As String
        Dim lcNrDocumento As String = ""
        Dim lcSeparador As String = ""
        For i As Integer = 0 To Me.glfListaRequisicao.Count - 1
            lcNrDocumento &= lcSeparador & fugAjustaCampoSQL(glfListaRequisicao(i).nrRequisicao, enuContainerDataType.cdtSTRING, True)
            lcSeparador = ","
        Next
        Return "(" & lcNrDocumento & ")"
    End Function

    ''' <summary>
    ''' Builds one parenthesised condition per requisition and joins them with OR, e.g.
    ''' "((cdAlmoxarifado = 1 AND nrdocumento = ...) OR (cdAlmoxarifado = 3 AND nrdocumento =
    ''' ...))". The storage code is an Integer and goes in unquoted, while the number goes through
    ''' fugAjustaCampoSQL.
    ''' </summary>
    Private Function funRetornaParesRequisicoes() As String
        Dim lcPares As String = ""
        Dim lcSeparador As String = ""
        For i As Integer = 0 To Me.glfListaRequisicao.Count - 1
            lcPares &= lcSeparador & "(cdAlmoxarifado = " & CStr(glfListaRequisicao(i).cdAlmoxarifado) & " AND nrdocumento = " & fugAjustaCampoSQL(glfListaRequisicao(i).nrRequisicao, enuContainerDataType.cdtSTRING, True) & ")"
            lcSeparador = " OR "
        Next
        Return "(" & lcPares & ")"
    End Function

    ''' <summary>
    ''' Row filled by the caller for one requisition; funRetornaContainerRequisicoes copies every
    ''' field into the container column of the same name, and the quantity strings land in CURRENCY
    ''' columns.
    ''' </summary>
    Public Structure typConRequisicao
        Dim cdUnidadeGestora As String
        Dim cdAlmoxarifado As Integer
        Dim dsAlmoxarifado As String
        Dim cdOrgao As String
        Dim dsOrgao As String
        Dim nrRequisicao As String
        Dim dtMovimento As String
        Dim dsRequisitante As String
        Dim dsObservacao As String
        Dim cdProjeto As Short
        Dim dsProjeto As String
        Dim qtdeRequisitada As String
        Dim qtdeEntregue As String
    End Structure
    Public Structure typConItemRequisicao
        Dim cdItem As Integer
        Dim dsItem As String
        Dim dsUnidadeMedida As String
        Dim qtdeRequisitada As String
        Dim qtdeEntregue As String
        Dim nrDocumento As String
    End Structure

    ''' <summary>
    ''' Groups the requisitions by storage code and orders the groups, so the list is distinct and
    ''' ascending: codes 3, 1, 3 produce "(1,3)".
    ''' </summary>
    Private Function funRetornaAlmoxarifadoRequisicoes() As String
        Dim Retorno As String = ""
        Dim lcSeparador As String = ""
        For Each Grupo In From Requisicao In glfListaRequisicao Group By Requisicao.cdAlmoxarifado Into Group Order By cdAlmoxarifado
            Retorno &= lcSeparador & CStr(Grupo.cdAlmoxarifado)
            lcSeparador = ","
        Next
        Return "(" & Retorno & ")"
    End Function

    ''' <summary>
    ''' Always produces exactly one row, holding the caller's filter texts as they were set; an
    ''' unset property is passed as Nothing.
    ''' </summary>
    Private Function funRetornaContainerFiltros() As SULibrary.clsContainer
        Dim lcContainer As New clsContainer

        lcContainer.AddField("Ano", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("UnidadeGestora", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("Almoxarifado", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("Periodo", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("VinculadoPC", enuContainerDataType.cdtSTRING)
        lcContainer.AddField("Situacao", enuContainerDataType.cdtSTRING)

        lcContainer.Insert()
        lcContainer.FieldByName("Ano").Value = Ano
        lcContainer.FieldByName("UnidadeGestora").Value = Unidadegestora
        lcContainer.FieldByName("Almoxarifado").Value = Almoxarifado
        lcContainer.FieldByName("Periodo").Value = Periodo
        lcContainer.FieldByName("VinculadoPC").Value = VinculadoPC
        lcContainer.FieldByName("Situacao").Value = Situacao
        Return lcContainer

    End Function

End Class
