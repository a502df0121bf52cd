' Drives a screen that looks up stock requisitions for a year, filtered by managing unit,
' warehouse, date range, requesting bodies picked in a tree, purchase-order link and fulfilment
' status. Each query builds SQL text, copies the recordset into glfListaRequisicao and sizes the
' virtual grid trgRequisicoes, which pulls cell text from that list through its Fetch handler.
' Choosing a row runs a second query for that requisition's items into glfListaItensRequisicao,
' read the same way by trgItensRequisicao. Header clicks re-run the main query with a new sort,
' printing hands the list and filter texts to clsImpressaoConsultaRequisicao, and double-click or
' Enter leaves the chosen key in glbItemSelect and closes the form. The tree's node Image values
' (2 chosen, 1 not) are shared state read by the SQL builder, the select-all box and the print
' summary.
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary

Public Class clrConsultaRequisicoes
    Inherits SUControlador

    ''' <summary>
    ''' Sort direction passed to subConsultaRequisicoes; only Decrescente changes the SQL, by
    ''' appending DESC after the ORDER BY expression.
    ''' </summary>
    Friend Enum enuOrdem
        Crescente
        Decrescente
    End Enum

    ''' <summary>
    ''' Remembers the last header column clicked and its direction, so that a second click on the
    ''' same column in trgRequisicoes_ClickOnPoint flips the order instead of restarting it.
    ''' </summary>
    Friend Structure typMarcaOrdem
        Dim coluna As Short
        Dim ordem As enuOrdem
    End Structure

    ''' <summary>
    ''' Chooses which status checkbox funChkTipoRequisicao returns: Atendidas maps to
    ''' chkTipoRequisicao0 and Pendentes to chkTipoRequisicao1.
    ''' </summary>
    Friend Enum enuSituacao
        Atendidas
        Pendentes
    End Enum

    ''' <summary>
    ''' Used as the True value when setting locSelecionaTodos and locflgTodosMarcados.
    ''' </summary>
    Private Const locMarcado = True
    Private Const locDesmarcado = True

    ''' <summary>
    ''' Start and end dates as filled in by supValidaData from the date masks; the main query
    ''' formats these, not the mask text, into its date filter, and subLimpaForm resets both to
    ''' empty.
    ''' </summary>
    Private locdtInicio As String = ""
    Private locdtFim As String = ""
    ''' <summary>
    ''' Set True when the last key pressed in the tree was an arrow key, so trwOrgao_NodeClick
    ''' ignores the node change caused by keyboard navigation; mouse down, click and any other key
    ''' set it back to False.
    ''' </summary>
    Private locMarcarTeclado As Boolean
    ''' <summary>
    ''' Item recordset for the currently selected requisition; it stays open after loading and is
    ''' closed at the start of the next subExecutaConsultaItem call.
    ''' </summary>
    Private snpConsultaItem As DAORecordset

    ''' <summary>
    ''' Set by Form_Load so that only the first entry into mskAno centres the form and fills in the
    ''' current year.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    ''' <summary>
    ''' Guard between trwOrgao_NodeClick and chkSelecionaTudo_Click: while False, the checkbox
    ''' handler only restores it to True and leaves the node images alone.
    ''' </summary>
    Private locSelecionaTodos As Boolean
    ''' <summary>
    ''' Year last accepted in mskAno; mskAno_Leave clears the form and reloads the tree only when
    ''' the typed year differs from it.
    ''' </summary>
    Private locDtAno As Integer
    ''' <summary>
    ''' Receives the value supValidaData produces when checking mskAno.
    ''' </summary>
    Private locData As Date

    ''' <summary>
    ''' Rows of the requisition grid, zero-based: grid row N (1-based) reads element N-1. Rebuilt by
    ''' subCarregaVariaveisRequisicao and handed as-is to the print class.
    ''' </summary>
    Private glfListaRequisicao As New List(Of clsImpressaoConsultaRequisicao.typConRequisicao)
    ''' <summary>
    ''' Item rows of the requisition currently selected in trgRequisicoes, read by
    ''' trgItensRequisicao_Fetch and its tooltip handler.
    ''' </summary>
    Private glfListaItensRequisicao As New List(Of clsImpressaoConsultaRequisicao.typConItemRequisicao)
    ''' <summary>
    ''' Current sort state of the requisition grid; sbbButtonBar_Consulta resets only the direction
    ''' and sorts by expression 8 without touching coluna.
    ''' </summary>
    Private locReqOrdem As typMarcaOrdem

    Public WithEvents trgRequisicoes As ISUGrid
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents trgItensRequisicao As ISUGrid
    Public WithEvents trwOrgao As ISUTreeView
    Public WithEvents mskDtInicio As ISUMask
    Public WithEvents mskDtFim As ISUMask
    Public WithEvents chkPedidoCompra As ISUCheckBox
    Public WithEvents mskPesquisar As ISUMask
    Public WithEvents chkSelecionaTudo As ISUCheckBox
    Public WithEvents chkTipoRequisicao0 As ISUCheckBox
    Public WithEvents chkTipoRequisicao1 As ISUCheckBox
    Public WithEvents mskAno As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents frmMaterial As ISUFrame
    Public WithEvents frmSelecao As ISUFrame

    ''' <summary>
    ''' Hands the form to the SUControlador base, which the inherited helpers such as
    ''' supFechaForm(Form) then work against.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Sizes the requisition grid from the upper bound of the first dimension of an array and
    ''' refreshes it so the grid asks trgRequisicoes_Fetch for cell text; errors are shown as a
    ''' translated critical message.
    ''' </summary>
    Private Sub subCarregaRequisicao(ByRef locConRequisicao() As clsImpressaoConsultaRequisicao.typConRequisicao)
        On Error GoTo TrataErro

        trgRequisicoes.Rows = VB6ArrayMethods.UBound6(locConRequisicao, 1)
        trgRequisicoes.Refresh(0)
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Runs the main search. It first clears both grids and validates the tree and status choices,
    ''' then builds one aggregate SQL statement from the filters, sort column parColOrdem (1 to 8)
    ''' and direction, loads the rows into glfListaRequisicao and sizes the grid from that list.
    ''' With rows it focuses the grid on row 1, shows the print button and disables both filter
    ''' frames; with none it only warns.
    ''' </summary>
    Private Sub subConsultaRequisicoes(ByVal parColOrdem As Short, ByVal parOrdem As enuOrdem)
        Dim snpRequisicao As DAORecordset = Nothing
        Dim locAchouOrgao As Boolean
        Dim locContador As Short
        Dim locOrderBy As String = ""
        Dim locSQL As String

        Try
            'Data		:	19-01-2018
            'Ajuste		:	Permitir seleciona almoxarifado e UG vazia
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                ' An empty warehouse or managing-unit field adds no filter below, so its
                ' description is set to show that all values are included.
                mskcdAlmoxarifado.Description = "Todos"
            End If
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskUnidadeGestora.Description = "Todas"
            End If

            ' Clearing results and hiding the print button before the checks means a search that
            ' fails validation leaves no stale rows or print option behind.
            trgRequisicoes.Clear()
            trgItensRequisicao.Clear()

            sbbButtonBar.Buttons("Imprime").Visible = False

            ' Filter frames are unlocked here and locked again only when rows are found, so
            ' filters cannot change while a result list is on screen until Limpa runs.
            frmMaterial.Enabled = True
            frmSelecao.Enabled = True

            locAchouOrgao = False

            ' At least one tree node must carry Image 2, the chosen mark that funCarregaOrgaos
            ' turns into the IN list.
            For locContador = 1 To trwOrgao.Nodes.Count
                If trwOrgao.Nodes(locContador).Image = 2 Then
                    locAchouOrgao = True
                    Exit For
                End If
            Next

            If locAchouOrgao = False Then
                Call supSMsgBox("Escolha ao menos um Órgão Requisitante.", vbExclamation)
                Call supVoltaCampo(trwOrgao)
                Exit Sub
            End If

            ' A checkbox Value of 0 is unchecked; with both statuses off the HAVING logic below
            ' could not express a selection, so the search stops here.
            If funChkTipoRequisicao(enuSituacao.Atendidas).Value = 0 And funChkTipoRequisicao(enuSituacao.Pendentes).Value = 0 Then
                Call supSMsgBox("Escolha ao menos uma Situação.", vbExclamation)
                Call supVoltaCampo(funChkTipoRequisicao(enuSituacao.Atendidas))
                Exit Sub
            End If

            ' One output row per warehouse, location, document, project and managing unit, with
            ' requested and supplied quantities summed across its Movimento rows and the latest
            ' movement date. The unit code is left-padded to four digits, so 12 becomes '0012',
            ' and the observation is cast to varchar(600) so it can appear in GROUP BY.
            locSQL = "          SELECT M.cdAlmoxarifado, A.dsAlmoxarifado, L.cdLocalizacao,"
            locSQL = locSQL & "        L.dsLocalizacao, M.nrDocumento, MAX(R.dtMovimento) AS dtMovimento,"
            locSQL = locSQL & "        cast(R.DsObservacao as varchar(600)) as dsObservacao,"
            locSQL = locSQL & "        P.cdProjeto, P.dsProjeto, RIGHT('0000' + CAST(A.cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora,"
            locSQL = locSQL & "        SUM(M.qtdeRequisitada) as qtdeRequisitada,"
            locSQL = locSQL & "        SUM(M.qtdeFornecida) as qtdeFornecida"
            locSQL = locSQL & " FROM Movimento M"
            locSQL = locSQL & " INNER JOIN Requisicao R ON"
            locSQL = locSQL & "            R.nrRequisicao = M.nrDocumento"
            locSQL = locSQL & " INNER JOIN Projeto P ON"
            locSQL = locSQL & "            P.cdProjeto = R.cdProjeto"
            locSQL = locSQL & " INNER JOIN Localizacao L ON"
            locSQL = locSQL & "            L.cdLocalReduzido = M.cdOrgaoReduzido"
            ' The warehouse join only takes rows with idsituacao -1 whose dtvigencia equals the
            ' value from the TOP 1 subquery. Because the WHERE clause later compares R and A
            ' warehouse codes, a row reaches the result only when such a warehouse row was joined.
            locSQL = locSQL & " LEFT JOIN Almoxarifado A ON "
            locSQL = locSQL & "            A.cdAlmoxarifado = M.cdAlmoxarifado"
            locSQL = locSQL & "        AND A.idsituacao = -1"
            locSQL = locSQL & "        AND A.dtvigencia = (SELECT TOP 1 dtvigencia"
            locSQL = locSQL & "                                              FROM   almoxarifado AA"
            locSQL = locSQL & "                                              Where AA.cdAlmoxarifado = A.cdAlmoxarifado"
            locSQL = locSQL & "                                                     AND AA.idsituacao = -1)"
            ' Limits rows to warehouses listed in PermissaoAlmoxarifado for glbCdUsuario, or to
            ' warehouse code 0.
            locSQL = locSQL & " WHERE (M.cdAlmoxarifado IN (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
            locSQL = locSQL & "                              FROM PermissaoAlmoxarifado"
            locSQL = locSQL & "                              WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
            locSQL = locSQL & " OR M.cdAlmoxarifado = 0)"
            locSQL = locSQL & " AND r.cdAlmoxarifado = a.cdAlmoxarifado"
            ' The item query uses the same cdOperacao set, so the item sums shown under a
            ' requisition come from the same movements as its header totals.
            locSQL = locSQL & " AND cdOperacao IN (1,2)"

            ' CLng raises on non-numeric text; that error lands in the Catch below and the search
            ' shows a translated message instead of running.
            If mskUnidadeGestora.Text <> "" Then
                locSQL = locSQL & " AND A.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text)
            End If

            If mskcdAlmoxarifado.Text <> "" Then
                locSQL = locSQL & " AND M.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            End If

            ' The date literal is written month first between # delimiters, taken from the
            ' validated locdtInicio and locdtFim rather than from the dd/mm/yyyy mask text.
            If mskDtInicio.Text <> "" Then
                locSQL = locSQL & " AND R.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskDtFim.Text <> "" Then
                locSQL = locSQL & " AND R.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If
            ' funCarregaOrgaos returns quoted codes of every chosen node; the check at the top
            ' ensures at least one is chosen, so the list is not empty here.
            If trwOrgao.Nodes.Count <> 0 Then
                locSQL = locSQL & " AND L.cdLocalizacao in(" & funCarregaOrgaos() & ")"
            End If

            ' With the purchase-order box checked, requisitions referenced by any ITEMPEDIDO row
            ' of the same warehouse are left out.
            If chkPedidoCompra.Value = 1 Then
                locSQL = locSQL & "	AND NOT EXISTS ( "
                locSQL = locSQL & "        SELECT TOP 1 I.NRPEDIDO FROM ITEMPEDIDO I WHERE I.CDALMOXARIFADO = A.CDALMOXARIFADO	"
                locSQL = locSQL & "            AND I.NRREQUISICAO = M.NRDOCUMENTO "
                locSQL = locSQL & "        ) "
            End If

            ' GROUP BY repeats each non-aggregated SELECT expression verbatim, including the
            ' padded unit code and the cast observation, as the database requires.
            locSQL = locSQL & " GROUP BY M.cdAlmoxarifado, A.dsAlmoxarifado,L.cdLocalizacao, L.dslocalizacao, M.nrDocumento, P.cdprojeto, P.dsprojeto, RIGHT('0000' + CAST(A.cdUnidadeGestora as VARCHAR(4)),4), cast(R.DsObservacao as varchar(600)) "

            ' Maps the clicked header column to a sort expression; column 5 sorts by
            ' MAX(R.dtMovimento) because the date is aggregated, and 1 and 8 both sort by the
            ' padded unit code.
            Select Case parColOrdem
                Case 1
                    locOrderBy = " RIGHT ( '0000' + CAST ( A.cdUnidadeGestora as VARCHAR ( 4 ) ) , 4 ) "
                Case 2
                    locOrderBy = " A.dsAlmoxarifado "
                Case 3
                    locOrderBy = " L.dslocalizacao "
                Case 4
                    locOrderBy = " M.nrDocumento "
                Case 5
                    locOrderBy = " MAX ( R.dtMovimento ) "
                Case 6
                    locOrderBy = " cast ( R.DsObservacao as VARCHAR ( 600 ) ) "
                Case 7
                    locOrderBy = " P.dsProjeto "
                Case 8
                    locOrderBy = " RIGHT ( '0000' + CAST ( A.cdUnidadeGestora as VARCHAR ( 4 ) ) , 4 )"
            End Select
            ' HAVING is added only when exactly one status is checked; with both checked every
            ' group is kept. Pending keeps requested above supplied (10 requested, 4 supplied);
            ' attended keeps positive requests fully supplied (10 requested, 10 supplied). The
            ' GROUP BY text ends in a space, so no separator is needed before HAVING.
            If funChkTipoRequisicao(enuSituacao.Pendentes).Value = 1 And funChkTipoRequisicao(enuSituacao.Atendidas).Value = 0 Then
                locSQL = locSQL & "HAVING (SUM(M.qtdeRequisitada) > SUM(M.qtdeFornecida) ) "
            ElseIf funChkTipoRequisicao(enuSituacao.Pendentes).Value = 0 And funChkTipoRequisicao(enuSituacao.Atendidas).Value = 1 Then
                locSQL = locSQL & "HAVING (SUM(M.qtdeRequisitada) > 0 and SUM(M.qtdeRequisitada) <= SUM(M.qtdeFornecida) ) "
            End If
            ' ORDER BY has to come after the optional HAVING clause, which is why the sort
            ' expression was kept aside until now.
            locSQL = locSQL & " ORDER BY " & locOrderBy

            If parOrdem = enuOrdem.Decrescente Then
                locSQL = locSQL & " DESC"
            End If

            ' If the recordset cannot be opened the method returns with both grids already cleared
            ' and the print button hidden.
            If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, supOpenRecordset, glbPlataforma, snpRequisicao) Then Exit Sub

            ' The grid reads from glfListaRequisicao, not from the recordset, so the recordset can
            ' be closed as soon as the list is filled.
            Call subCarregaVariaveisRequisicao(snpRequisicao)
            snpRequisicao.Close()

            ' Setting Rows and calling Refresh makes the virtual grid request each visible cell
            ' through trgRequisicoes_Fetch.
            trgRequisicoes.Rows = glfListaRequisicao.Count
            trgRequisicoes.Refresh(0)

            If trgRequisicoes.Rows = 0 Then
                Call supSMsgBox("Não foi possível encontrar registros conforme parâmetros estabelecidos.", vbExclamation)
            Else

                Call supVoltaCampo(trgRequisicoes)

                ' RowIndex is 1-based, so row 1 corresponds to glfListaRequisicao(0).
                trgRequisicoes.RowIndex = 1

                sbbButtonBar.Buttons("Imprime").Visible = True

                ' Locks the filters while results are displayed; sbbButtonBar_Limpa and the start
                ' of the next search unlock them.
                frmMaterial.Enabled = False
                frmSelecao.Enabled = False
            End If

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Restores defaults: text filters and grids empty, select-all checked, purchase-order
    ''' exclusion checked, only Pendentes checked, stored dates and result lists emptied. It then
    ''' reloads the tree, which marks every node chosen, and returns focus to the year field.
    ''' </summary>
    Private Sub subLimpaForm()

        Try

            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Clear()
            mskDtInicio.Clear()
            mskDtFim.Clear()
            mskPesquisar.Clear()
            trgRequisicoes.Clear()
            trgItensRequisicao.Clear()

            chkSelecionaTudo.Value = 1
            chkPedidoCompra.Value = 1
            funChkTipoRequisicao(enuSituacao.Atendidas).Value = 0
            funChkTipoRequisicao(enuSituacao.Pendentes).Value = 1

            locdtInicio = ""
            locdtFim = ""

            glfListaRequisicao.Clear()
            glfListaItensRequisicao.Clear()

            ' Ensures the next chkSelecionaTudo click is acted on rather than swallowed by the
            ' NodeClick guard.
            locSelecionaTodos = locMarcado

            ' The tree is rebuilt for the year currently typed in mskAno, or glbdtAnoCorrente when
            ' it is empty.
            Call subReCarregaTreeView()
            Call supVoltaCampo(mskAno)
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Item-grid counterpart of subCarregaRequisicao: sizes trgItensRequisicao from the array's
    ''' upper bound and refreshes it.
    ''' </summary>
    Private Sub subCarregaItensRequisicao(ByRef locConItemRequisicao() As clsImpressaoConsultaRequisicao.typConItemRequisicao)
        On Error GoTo TrataErro

        trgItensRequisicao.Rows = VB6ArrayMethods.UBound6(locConItemRequisicao, 1)
        trgItensRequisicao.Refresh(0)
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Copies each recordset row into a typConRequisicao structure and appends it; being a
    ''' Structure, each Add stores its own copy, so the one local variable can be reused across
    ''' rows.
    ''' </summary>
    Private Sub subCarregaVariaveisRequisicao(ByVal SnpRequisicao As DAORecordset)
        Dim locConRequisicao As clsImpressaoConsultaRequisicao.typConRequisicao

        glfListaRequisicao.Clear()

        While Not SnpRequisicao.EOF
            locConRequisicao.cdUnidadeGestora = SnpRequisicao("cdUnidadeGestora").Value
            locConRequisicao.cdAlmoxarifado = SnpRequisicao("cdAlmoxarifado").Value
            locConRequisicao.cdOrgao = SnpRequisicao("cdLocalizacao").Value
            locConRequisicao.cdProjeto = SnpRequisicao("cdProjeto").Value
            locConRequisicao.dsAlmoxarifado = SnpRequisicao("dsAlmoxarifado").Value
            ' dsObservacao may be NULL, so it becomes an empty string; the other columns are
            ' assigned as they come.
            locConRequisicao.dsObservacao = If(IsNull(SnpRequisicao("dsObservacao")), "", SnpRequisicao("dsObservacao").Value)
            locConRequisicao.dsOrgao = SnpRequisicao("dsLocalizacao").Value
            locConRequisicao.dsProjeto = SnpRequisicao("dsProjeto").Value
            locConRequisicao.dtMovimento = SnpRequisicao("dtMovimento").Value
            locConRequisicao.nrRequisicao = SnpRequisicao("nrDocumento").Value
            locConRequisicao.qtdeRequisitada = SnpRequisicao("qtdeRequisitada").Value
            locConRequisicao.qtdeEntregue = SnpRequisicao("qtdeFornecida").Value
            glfListaRequisicao.Add(locConRequisicao)
            SnpRequisicao.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Single point that maps a status to its checkbox, used by the search, the item SQL, the form
    ''' reset and printing.
    ''' </summary>
    Private Function funChkTipoRequisicao(ByVal situacao As enuSituacao) As ISUCheckBox
        If situacao = enuSituacao.Atendidas Then Return chkTipoRequisicao0 Else Return chkTipoRequisicao1
    End Function

    ''' <summary>
    ''' Fills glfListaItensRequisicao from the item recordset, replacing whatever the previous
    ''' selection loaded.
    ''' </summary>
    Private Sub subCarregaVariaveisItensRequisicao(ByVal snpItemRequisicao As DAORecordset)
        Dim locConItemRequisicao As clsImpressaoConsultaRequisicao.typConItemRequisicao

        glfListaItensRequisicao.Clear()

        While Not snpItemRequisicao.EOF
            locConItemRequisicao.cdItem = snpItemRequisicao("cdMaterial").Value
            locConItemRequisicao.dsItem = snpItemRequisicao("dsMaterial").Value
            locConItemRequisicao.dsUnidadeMedida = snpItemRequisicao("dsUnidadeMedida").Value
            ' Quantities are stored already formatted with the display mask;
            ' trgItensRequisicao_Fetch formats them again with the same mask when drawing.
            locConItemRequisicao.qtdeRequisitada = VB6Methods.Format6(snpItemRequisicao("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            locConItemRequisicao.qtdeEntregue = VB6Methods.Format6(snpItemRequisicao("qtdeFornecida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            locConItemRequisicao.nrDocumento = snpItemRequisicao("nrDocumento").Value
            Call glfListaItensRequisicao.Add(locConItemRequisicao)
            snpItemRequisicao.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Rebuilds the requesting-body tree from localizacao rows whose description contains the
    ''' search text, for the chosen year or with an empty dtano. Each node gets key "T" plus the
    ''' code and text "code - description", and is marked chosen (Image 2), so after any reload
    ''' every body is selected and the select-all box is checked.
    ''' </summary>
    Private Sub subReCarregaTreeView()
        Dim snpLocalizacao As DAORecordset = Nothing
        Dim nodNo As Object
        Dim locNumNo As Short

        Try

            glbSQL = "SELECT distinct cdLocalizacao, dsLocalizacao, nrNivel, cdLocalizacao + ' - ' + dsLocalizacao "
            glbSQL = glbSQL & " FROM localizacao WHERE dsLocalizacao like '%" & supDuplicaAspas(mskPesquisar.Text) & "%' "

            ' An empty year field falls back to glbdtAnoCorrente; CLng turns a non-numeric year
            ' into an error caught below.
            glbSQL = glbSQL & " AND (dtano = " & CLng(If(String.IsNullOrEmpty(mskAno.Text), glbdtAnoCorrente, mskAno.Text)) & ""
            glbSQL = glbSQL & " OR dtano = '') order by cdlocalizacao"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, supOpenRecordset, glbPlataforma, snpLocalizacao) Then
                Call supVoltaCampo(mskPesquisar)
                Exit Sub
            End If

            ' Nodes are cleared only after the query opened, so a failed query keeps the previous
            ' tree.
            trwOrgao.Nodes.Clear()

            Do While Not snpLocalizacao.EOF
                ' The "T" prefix is stripped again wherever the code is needed: a location "0102"
                ' gets key "T0102", and funCarregaOrgaos and trwOrgao_NodeClick drop the first
                ' character to read back "0102".
                nodNo = trwOrgao.Nodes.Add(, , "T" & snpLocalizacao("cdLocalizacao").Value, snpLocalizacao("cdLocalizacao").Value & " - " & Trim(snpLocalizacao("dsLocalizacao").Value))
                locNumNo = locNumNo + 1
                trwOrgao.Nodes(nodNo.Index).Image = 2
                snpLocalizacao.MoveNext()
            Loop
            snpLocalizacao.Close()

            ' Keeps the select-all box consistent with every node having just been marked chosen.
            chkSelecionaTudo.Value = 1

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected requisition to the caller: RowIndex 0 means nothing is selected;
    ''' otherwise glbItemSelect becomes warehouse and number joined by "@", so warehouse 3 and
    ''' requisition 000123 give "3@000123", and the form is closed.
    ''' </summary>
    Private Sub subExecutaItemRequisicao()
        On Error GoTo TrataErro

        If trgRequisicoes.RowIndex = 0 Then Exit Sub

        glbItemSelect = String.Format("{0}@{1}", glfListaRequisicao(trgRequisicoes.RowIndex - 1).cdAlmoxarifado, glfListaRequisicao(trgRequisicoes.RowIndex - 1).nrRequisicao)

        Call supFechaForm(Form)

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Builds the item SQL for the selected grid row and opens it into snpConsultaItem, closing any
    ''' previously opened item recordset first so only one stays open; the caller then reads the
    ''' recordset.
    ''' </summary>
    Private Sub subExecutaConsultaItem()

        Try
            glbSQL = funRetornaSQLItensRequisicao(trgRequisicoes.RowIndex - 1)

            If snpConsultaItem IsNot Nothing Then
                snpConsultaItem.Close()
                snpConsultaItem = Nothing
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supOpenRecordset, glbPlataforma, snpConsultaItem) Then Exit Sub

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the item query for glfListaRequisicao(locPosicao), a zero-based index: one row per
    ''' material of that warehouse and document with summed quantities, ordered by material code.
    ''' </summary>
    Private Function funRetornaSQLItensRequisicao(ByVal locPosicao As Integer) As String
        Dim locItensRequisicaoSQL As String = ""

        locItensRequisicaoSQL = " SELECT movimento.cdMaterial, sum(qtdeRequisitada) as qtdeRequisitada, sum(qtdeFornecida) As qtdeFornecida, nrDocumento, cdAlmoxarifado"
        locItensRequisicaoSQL = locItensRequisicaoSQL & " ,Cast(produto.dsMaterial as varchar(50)) as dsMaterial "
        locItensRequisicaoSQL = locItensRequisicaoSQL & " ,UnidadeMedida.dsUnidadeMedida "
        locItensRequisicaoSQL = locItensRequisicaoSQL & " FROM movimento"
        locItensRequisicaoSQL = locItensRequisicaoSQL & " inner Join produto on Produto.cdmaterial = movimento.cdmaterial "
        locItensRequisicaoSQL = locItensRequisicaoSQL & " inner Join unidademedida on unidademedida.cdUnidadeMedida = produto.cdUnidadeMedida "
        ' (1=1) lets every following condition begin with AND.
        locItensRequisicaoSQL = locItensRequisicaoSQL & " WHERE (1=1)"
        locItensRequisicaoSQL = locItensRequisicaoSQL & "       AND cdoperacao IN ( 1, 2)"
        locItensRequisicaoSQL = locItensRequisicaoSQL & "       AND cdAlmoxarifado = " & glfListaRequisicao(locPosicao).cdAlmoxarifado
        ' The document number is escaped with supDuplicaAspas and written between double quotes.
        locItensRequisicaoSQL = locItensRequisicaoSQL & "       AND nrdocumento = """ & supDuplicaAspas(glfListaRequisicao(locPosicao).nrRequisicao) & """"
        locItensRequisicaoSQL = locItensRequisicaoSQL & " GROUP BY Movimento.cdmaterial, movimento.nrDocumento ,UnidadeMedida.dsUnidadeMedida ,Cast(produto.dsMaterial as varchar(50)), cdAlmoxarifado "

        ' Same status filter as the main query, so a requisition listed as pending shows only its
        ' items that are still pending.
        If funChkTipoRequisicao(enuSituacao.Pendentes).Value = 1 And funChkTipoRequisicao(enuSituacao.Atendidas).Value = 0 Then
            locItensRequisicaoSQL = locItensRequisicaoSQL & " HAVING (SUM(qtdeRequisitada) > SUM(qtdeFornecida) ) "
        ElseIf funChkTipoRequisicao(enuSituacao.Pendentes).Value = 0 And funChkTipoRequisicao(enuSituacao.Atendidas).Value = 1 Then
            locItensRequisicaoSQL = locItensRequisicaoSQL & " HAVING (SUM(qtdeRequisitada) > 0 and SUM(qtdeRequisitada) <= SUM(qtdeFornecida) ) "
        End If

        locItensRequisicaoSQL = locItensRequisicaoSQL & " ORDER  BY cdmaterial"

        Return locItensRequisicaoSQL
    End Function

    ''' <summary>
    ''' Returns the codes of every chosen tree node as a comma-separated list of quoted strings for
    ''' an SQL IN clause, such as "'01','0102'"; with no chosen nodes it returns an empty string.
    ''' </summary>
    Private Function funCarregaOrgaos() As String
        Dim locContador As Short
        Dim locMaxNo As Short

        Try
            locContador = 0
            funCarregaOrgaos = ""

            locMaxNo = trwOrgao.Nodes.Count

            For locContador = 1 To locMaxNo
                If trwOrgao.Nodes(locContador).Image = 2 Then
                    ' Right(key, Len - 1) removes the "T" prefix added when the node was created.
                    funCarregaOrgaos = funCarregaOrgaos & "'" & supDuplicaAspas(Right(trwOrgao.Nodes(locContador).Key, VB6Methods.Len6(trwOrgao.Nodes(locContador).Key) - 1)) & "',"
                End If
            Next

            ' Each code was written with a trailing comma, so the last one is cut off.
            If Right(funCarregaOrgaos, 1) = "," Then
                funCarregaOrgaos = Left(funCarregaOrgaos, VB6Methods.Len6(funCarregaOrgaos) - 1)
            End If

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Marks every node chosen (Image 2) when the box becomes checked and unchosen (Image 1) when
    ''' it becomes unchecked.
    ''' </summary>
    Public Sub chkSelecionaTudo_Click() Handles chkSelecionaTudo.Click
        Dim locNode As Short

        Try
            ' When trwOrgao_NodeClick unchecks this box, the flag arrives False; the handler only
            ' resets it, so the node the user just toggled and the others keep their marks.
            If locSelecionaTodos = False Then
                locSelecionaTodos = locMarcado
                Exit Sub
            End If

            If chkSelecionaTudo.Value = 1 Then
                For locNode = 1 To trwOrgao.Nodes.Count
                    trwOrgao.Nodes(locNode).Image = 2
                Next
            Else
                For locNode = 1 To trwOrgao.Nodes.Count
                    trwOrgao.Nodes(locNode).Image = 1

                Next
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form, applies the default filters and arms the first-entry logic of mskAno,
    ''' showing only the filter frames without the print button.
    ''' </summary>
    Public Sub Form_Load()

        Try
            Call subInicializaForm(Form)
            Call subLimpaForm()

            locPrimeiraVez = True

            sbbButtonBar.Buttons("Imprime").Visible = False
            frmMaterial.Enabled = True
            frmSelecao.Enabled = True

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' On the first entry only: centres the form, fills in the current year and records it in
    ''' locDtAno so leaving the field unchanged does not clear the form.
    ''' </summary>
    Public Sub mskAno_Enter()
        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                Call supCentralizaForm(Form)
                mskAno.Text = Year(Today)
                locDtAno = mskAno.Text
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' After the year passes field, filled and date validation, a changed year clears the form and
    ''' reloads the tree for it; an empty tree stops with a warning. The period is then set to the
    ''' whole year, so 2024 gives 01/01/2024 to 31/12/2024, and both dates are validated into
    ''' locdtInicio and locdtFim.
    ''' </summary>
    Public Sub mskAno_Leave()

        Try
            If supValidaCampo(mskAno) Then
                If supCampoPreenchido(mskAno) Then
                    If supValidaData(mskAno, locData) Then
                        ' locDtAno still holds the year from before this edit, so equality means
                        ' the tree and filters already match it.
                        If locDtAno <> mskAno.Text Then

                            locDtAno = mskAno.Text
                            Call subLimpaForm()

                        End If
                    Else
                        Exit Sub
                    End If

                    ' Reached both after a reload and with an unchanged year, so an empty tree
                    ' blocks leaving the field either way.
                    If trwOrgao.Nodes.Count = 0 Then
                        Call supSMsgBox("Não há Órgãos Requisitantes cadastrados para o ano de " & mskAno.Text, MsgBoxStyle.Exclamation)
                        Call supVoltaCampo(mskAno)
                        Exit Sub
                    End If

                    ' Leaving a valid year always overwrites any period typed earlier with the
                    ' full year.
                    mskDtInicio.Text = "01/01/" & Val(mskAno.Text)
                    mskDtFim.Text = "31/12/" & Val(mskAno.Text)

                    If supValidaData(mskDtInicio, locdtInicio) = False Then
                        Exit Sub
                    End If

                    If supValidaData(mskDtFim, locdtFim) = False Then
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the managing-unit text through glbCondicaoSQL to the lookup opened by
    ''' funConsultaTabela; a chosen code comes back in glbItemSelect.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)

            ' glbItemSelect is reset after use so a later lookup does not reuse this code, and the
            ' TAB moves focus on, which fires mskcdAlmoxarifado_Leave to validate it.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the warehouse code on leaving: empty means all warehouses; otherwise it must exist
    ''' (and, with certain unit codes, belong to the managing unit) and the user must hold
    ''' permission for it, or focus returns to the field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim locMsg As String = ""

        Try
            If supValidaCampo(mskcdAlmoxarifado) Then
                If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                    mskcdAlmoxarifado.Description = "Todos"
                Else
                    locMsg = ""
                    If mskUnidadeGestora.Text <> "" Then
                        ' Below 9990 the unit/warehouse pair is checked by
                        ' fugValidaAlmoxarifadoPorUGInformada; otherwise, as with no unit, only
                        ' the warehouse's description lookup decides whether it exists.
                        If Val(mskUnidadeGestora.Text) < 9990 Then
                            If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMsg) Then
                                supSMsgBox(locMsg, vbExclamation)
                                supVoltaCampo(mskcdAlmoxarifado)
                                Exit Sub
                            Else
                                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                            End If
                        Else
                            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                            If mskcdAlmoxarifado.Description = "" Then
                                supSMsgBox("Almoxarifado não cadastrado.", MsgBoxStyle.Exclamation)
                                supVoltaCampo(mskcdAlmoxarifado)
                                Exit Sub
                            End If
                        End If
                    Else
                        mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                        If mskcdAlmoxarifado.Description = "" Then
                            supSMsgBox("Almoxarifado não cadastrado.", MsgBoxStyle.Exclamation)
                            supVoltaCampo(mskcdAlmoxarifado)
                            Exit Sub
                        End If
                    End If

                    ' Permission is checked after existence, so an unknown code gets the
                    ' not-registered message rather than the access message.
                    If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                        supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                    End If
                End If
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The end date must validate, fall in the year in mskAno (with 2024 entered, 15/03/2023 is
    ''' refused) and, when both dates are present, be compared with the start date by
    ''' funComparaData.
    ''' </summary>
    Public Sub mskDtFim_Leave()

        Try
            If supValidaCampo(mskDtFim) Then
                If Not String.IsNullOrEmpty(mskDtFim.Text) Then
                    If supValidaData(mskDtFim, locdtFim) = False Then
                        Exit Sub
                    End If

                    ' Year reads the year from the mask text while Val reads the number from the
                    ' year field.
                    If Year(mskDtFim.Text) <> Val(mskAno.Text) Then
                        supSMsgBox("O ano informado no período difere do ano informado no campo Ano.", vbExclamation)
                        supVoltaCampo(mskDtFim)
                        Exit Sub
                    End If
                    If mskDtInicio.Text <> "" And mskDtFim.Text <> "" Then
                        Call funComparaData(mskDtInicio, mskDtFim)
                    End If
                End If
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as mskDtFim_Leave for the start date: valid date, same year as mskAno, then
    ''' ordering against the end date when both are filled.
    ''' </summary>
    Public Sub MskDtInicio_Leave()

        Try
            If supValidaCampo(mskDtInicio) Then
                If Not String.IsNullOrEmpty(mskDtInicio.Text) Then
                    If supValidaData(mskDtInicio, locdtInicio) = False Then
                        Exit Sub
                    End If

                    If Year(mskDtInicio.Text) <> Val(mskAno.Text) Then
                        supSMsgBox("O ano informado no período difere do ano informado no campo Ano.", vbExclamation)
                        supVoltaCampo(mskDtInicio)
                        Exit Sub
                    End If

                    If mskDtInicio.Text <> "" And mskDtFim.Text <> "" Then
                        Call funComparaData(mskDtInicio, mskDtFim)
                    End If
                End If
            End If

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the tree filtered by the search text, which also re-marks every node chosen; with no
    ''' matches the user is warned and sent back to the search field.
    ''' </summary>
    Public Sub mskPesquisar_Leave()

        Try
            If supValidaCampo(mskPesquisar) = False Then
                Exit Sub
            End If

            Call subReCarregaTreeView()

            If trwOrgao.Nodes.Count = 0 Then
                Call supSMsgBox("Não foi encontrada nenhuma ocorrência.", vbExclamation)
                Call supVoltaCampo(mskPesquisar)
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Empty means all managing units; otherwise the user's permission for the unit is checked with
    ''' fugValidaPermissaoUG and, when it passes, its description is fetched for display.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        Try
            If supValidaCampo(mskUnidadeGestora) Then
                If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                    mskUnidadeGestora.Description = "Todas"
                Else
                    If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                        supVoltaCampo(mskUnidadeGestora)
                    Else
                        mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                    End If
                End If
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Requires the year and both dates, shows a non-cancellable progress window, runs an ascending
    ''' search sorted by the padded unit code, then hides the window.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Try
            Dim locProgresso As New clsProgresso

            If Not supCampoPreenchido(mskAno) Then Exit Sub
            If Not supCampoPreenchido(mskDtInicio) Then Exit Sub
            If Not supCampoPreenchido(mskDtFim) Then Exit Sub

            locProgresso.Mensagem(1) = "Consultando..."
            locProgresso.TipoImagem = enuImagemProgresso.enuConsultando
            locProgresso.BotaoCancela = False
            locProgresso.MostraJanela()
            ' Only the direction is reset; locReqOrdem.coluna keeps the last header clicked, so a
            ' later click on that same header flips to descending.
            locReqOrdem.ordem = enuOrdem.Crescente
            Call subConsultaRequisicoes(8, locReqOrdem.ordem)
            locProgresso.EscondeJanela()

            ' Outside the desktop environment the item grid for the first row is loaded here by
            ' calling trgRequisicoes_RowChange directly.
            If supAmbienteDesktop() = False Then
                If trgRequisicoes.Rows > 0 Then
                    Call trgRequisicoes_RowChange()
                End If
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets filters as subLimpaForm does, then puts the current year back into mskAno and unlocks
    ''' the filter frames.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try
            Call subLimpaForm()
            mskAno.Text = Year(Today)
            Call supVoltaCampo(mskAno)
            sbbButtonBar.Buttons("Imprime").Visible = False

            frmMaterial.Enabled = True
            frmSelecao.Enabled = True

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies cell text for the item grid: Row is 1-based, so row 1 reads
    ''' glfListaItensRequisicao(0); columns 1 to 5 are code, description, unit, requested and
    ''' supplied quantities, and any other column is left blank.
    ''' </summary>
    Public Sub trgItensRequisicao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItensRequisicao.Fetch
        On Error GoTo TrataErro

        If glfListaRequisicao.Count = 0 Then
            Exit Sub
        End If

        Select Case col
            Case 1
                Value = glfListaItensRequisicao(Row - 1).cdItem
            Case 2
                Value = glfListaItensRequisicao(Row - 1).dsItem
            Case 3
                Value = glfListaItensRequisicao(Row - 1).dsUnidadeMedida
            Case 4
                ' The stored quantity is already a masked string; it is passed through the same
                ' display mask again.
                Value = VB6Methods.Format6(glfListaItensRequisicao(Row - 1).qtdeRequisitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            Case 5
                Value = VB6Methods.Format6(glfListaItensRequisicao(Row - 1).qtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
        End Select
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Tooltip for the item grid's description column only: the full material description, followed
    ''' by the linked purchase order number when funProcuraPedidoRequisicao finds one for the
    ''' requisition selected in the upper grid.
    ''' </summary>
    Public Sub trgItensRequisicao_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Dim locNumPC As String = ""

        Try
            Select Case col
                Case 2
                    Value = glfListaItensRequisicao(Row - 1).dsItem
                    ' The order is looked up by the selected requisition (RowIndex - 1 into
                    ' glfListaRequisicao), not by the item row under the pointer.
                    locNumPC = funProcuraPedidoRequisicao(glfListaRequisicao(trgRequisicoes.RowIndex - 1).cdAlmoxarifado, glfListaRequisicao(trgRequisicoes.RowIndex - 1).nrRequisicao)
                    If locNumPC <> "" Then Value = Value & vbCrLf & vbCrLf & "Vinculado ao Pedido de Compra: " & locNumPC
            End Select
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the items of the selected requisition: opens the item recordset, copies it into
    ''' glfListaItensRequisicao, sizes and refreshes the item grid, and restores the default mouse
    ''' pointer.
    ''' </summary>
    Public Sub trgRequisicoes_Click()

        Try
            Call subExecutaConsultaItem()
            Call subCarregaVariaveisItensRequisicao(snpConsultaItem)

            trgItensRequisicao.Rows = glfListaItensRequisicao.Count
            trgItensRequisicao.Refresh(0)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A click on the header row (Row 0) re-sorts the results by running the search again: the same
    ''' column flips direction, a new column starts ascending, so clicking column 4 twice gives
    ''' ascending then descending. Ignored when the grid is empty.
    ''' </summary>
    Public Sub trgRequisicoes_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean)
        If trgRequisicoes.Rows = 0 Then Exit Sub

        If Row = 0 Then
            If locReqOrdem.coluna = col Then
                If locReqOrdem.ordem = enuOrdem.Decrescente Then
                    locReqOrdem.ordem = enuOrdem.Crescente
                Else
                    locReqOrdem.ordem = enuOrdem.Decrescente
                End If
            Else
                locReqOrdem.ordem = enuOrdem.Crescente
            End If
            locReqOrdem.coluna = col
            Call subConsultaRequisicoes(col, locReqOrdem.ordem)
        End If
    End Sub

    ''' <summary>
    ''' Double-click returns the selected requisition to the caller through
    ''' subExecutaItemRequisicao.
    ''' </summary>
    Public Sub trgRequisicoes_DblClick()
        On Error GoTo TrataErro

        Call subExecutaItemRequisicao()
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Supplies cell text for the requisition grid from glfListaRequisicao(Row - 1): columns 1 to 7
    ''' are unit, warehouse, requesting body, number, date, observation and project, with code and
    ''' description joined by " - " where both exist.
    ''' </summary>
    Public Sub trgRequisicoes_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgRequisicoes.Fetch
        On Error GoTo TrataErro

        If glfListaRequisicao.Count = 0 Then Exit Sub

        Select Case col
            Case 1
                Value = glfListaRequisicao(Row - 1).cdUnidadeGestora
            Case 2
                Value = glfListaRequisicao(Row - 1).cdAlmoxarifado & " - " & glfListaRequisicao(Row - 1).dsAlmoxarifado
            Case 3
                Value = glfListaRequisicao(Row - 1).cdOrgao & " - " & glfListaRequisicao(Row - 1).dsOrgao
            Case 4
                Value = glfListaRequisicao(Row - 1).nrRequisicao
            Case 5
                Value = glfListaRequisicao(Row - 1).dtMovimento
            Case 6
                Value = glfListaRequisicao(Row - 1).dsObservacao
            Case 7
                Value = glfListaRequisicao(Row - 1).cdProjeto & " - " & glfListaRequisicao(Row - 1).dsProjeto
        End Select
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Enter does what a double-click does.
    ''' </summary>
    Public Sub trgRequisicoes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            If KeyCode = vbKeyReturn Then
                Call subExecutaItemRequisicao()
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same item reload as trgRequisicoes_Click, run when the selected row changes and, outside the
    ''' desktop environment, after each search.
    ''' </summary>
    Public Sub trgRequisicoes_RowChange()

        Try
            Call subExecutaConsultaItem()
            Call subCarregaVariaveisItensRequisicao(snpConsultaItem)

            trgItensRequisicao.Rows = glfListaItensRequisicao.Count
            trgItensRequisicao.Refresh(0)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A mouse click means the next node click is deliberate, so keyboard suppression is turned
    ''' off.
    ''' </summary>
    Public Sub trwOrgao_Click()
        Try
            locMarcarTeclado = False
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Arrow keys only move the highlight, so they set the flag that makes trwOrgao_NodeClick
    ''' ignore the resulting node change; any other key clears it.
    ''' </summary>
    Public Sub trwOrgao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            If KeyCode = Keys.Up Or KeyCode = Keys.Down Or KeyCode = Keys.Left Or KeyCode = Keys.Right Then
                locMarcarTeclado = True
            Else
                locMarcarTeclado = False
            End If
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trwOrgao_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try
            locMarcarTeclado = False
        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the clicked node between chosen (Image 2) and unchosen (Image 1), unchecks the
    ''' select-all box without firing its bulk action, rechecks it when no node is left unchosen,
    ''' then copies the new mark to later nodes whose code starts with the clicked code.
    ''' </summary>
    Public Sub trwOrgao_NodeClick(ByVal Node As Object)
        Dim locContador As Short
        Dim locNo As Short
        Dim locIndex As Integer
        Dim locNomeNo As Short
        Dim locTemp As Short
        Dim locflgTodosMarcados As Boolean

        Try

            ' Node changes caused by arrow-key navigation do not toggle anything.
            If locMarcarTeclado Then Exit Sub  '4.3.4

            ' The node index is read as a property on the desktop and by name lookup in other
            ' environments.
            If supAmbienteDesktop() Then
                locIndex = Node.Index
            Else
                locIndex = Node("Index")
            End If

            ' The flag is dropped while the checkbox is set to 0 so chkSelecionaTudo_Click
            ' swallows that change instead of unmarking every node, then restored.
            If locSelecionaTodos = True Then
                locSelecionaTodos = False
                chkSelecionaTudo.Value = 0
                locSelecionaTodos = True
            End If

            locNomeNo = locIndex

            'Verifica a quantidade de dígitos do código da localização
            locNo = VB6Methods.Len6(trwOrgao.Nodes(locNomeNo).Key) - 1

            ' The key length minus the "T" prefix gives the code length, which decides below
            ' whether the mark spreads to other nodes.
            If trwOrgao.Nodes(locNomeNo).Image = 1 Then
                locTemp = 2
            Else
                locTemp = 1
            End If

            trwOrgao.Nodes(locNomeNo).Image = locTemp

            ' The all-chosen test runs after toggling the clicked node but before the mark is
            ' spread to the nodes that follow.
            locflgTodosMarcados = locMarcado

            For locContador = 1 To trwOrgao.Nodes.Count
                If trwOrgao.Nodes(locContador).Image = 1 Then
                    locflgTodosMarcados = False
                    Exit For
                End If
            Next

            If locflgTodosMarcados = locMarcado Then
                chkSelecionaTudo.Value = 1
            End If

            ' Only codes of length 2 or 4 spread their mark. The tree is ordered by code, so the
            ' nodes that follow are checked; clicking "01" sets every later node whose code begins
            ' "01", such as "0102" or "010203". The loop runs to the last node rather than
            ' stopping at the first non-match.
            For locContador = locIndex + 1 To trwOrgao.Nodes.Count
                If locNo = 2 Then
                    If Right(trwOrgao.Nodes(locNomeNo).Key, VB6Methods.Len6(trwOrgao.Nodes(locNomeNo).Key) - 1) = Left(Right(trwOrgao.Nodes(locContador).Key, VB6Methods.Len6(trwOrgao.Nodes(locContador).Key) - 1), 2) Then
                        trwOrgao.Nodes(locContador).Image = locTemp
                    End If
                ElseIf locNo = 4 Then
                    If Right(trwOrgao.Nodes(locNomeNo).Key, VB6Methods.Len6(trwOrgao.Nodes(locNomeNo).Key) - 1) = Left(Right(trwOrgao.Nodes(locContador).Key, VB6Methods.Len6(trwOrgao.Nodes(locContador).Key) - 1), 4) Then
                        trwOrgao.Nodes(locContador).Image = locTemp
                    End If
                End If
            Next

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether items should be printed with the requisitions, fills the print object with the
    ''' result list and readable versions of each filter, and calls Imprime with the detail choice
    ''' and both status flags.
    ''' </summary>
    Private Sub subImprime()
        Dim impressaoRequisicao As New clsImpressaoConsultaRequisicao
        Dim imprimeDetalhado As Boolean = False

        Try

            If supFMsgBox("Deseja imprimir os itens junto com as requisições?", vbYesNo + vbQuestion, 0) = vbYes Then
                imprimeDetalhado = True
            End If

            impressaoRequisicao.ListaRequisicao = glfListaRequisicao
            impressaoRequisicao.Ano = mskAno.Text
            impressaoRequisicao.Unidadegestora = IIf(mskUnidadeGestora.Text = vbNullString, "Todas", mskUnidadeGestora.FormattedText & " - " & mskUnidadeGestora.Description)
            impressaoRequisicao.Almoxarifado = IIf(mskcdAlmoxarifado.Text = vbNullString, "Todos", mskcdAlmoxarifado.FormattedText & " - " & mskcdAlmoxarifado.Description)
            impressaoRequisicao.Periodo = IIf(mskDtInicio.Text = vbNullString, Nothing, mskDtInicio.Text)
            impressaoRequisicao.Periodo &= IIf(mskDtFim.Text = vbNullString, Nothing, " até " & mskDtFim.Text)
            impressaoRequisicao.VinculadoPC = IIf(chkPedidoCompra.Value = 1, "Sim", "Não")
            ' Builds the status label: both checked gives "Atendidas e Pendentes", only pending
            ' gives "Pendentes".
            impressaoRequisicao.Situacao = IIf(funChkTipoRequisicao(enuSituacao.Atendidas).Value = 1, "Atendidas", "")
            impressaoRequisicao.Situacao &= IIf(funChkTipoRequisicao(enuSituacao.Pendentes).Value = 1, IIf(funChkTipoRequisicao(enuSituacao.Atendidas).Value = 1, " e ", "") & "Pendentes", "")
            impressaoRequisicao.Orgaos = funMontaContainerOrgaos()

            Call impressaoRequisicao.Imprime(imprimeDetalhado, funChkTipoRequisicao(enuSituacao.Pendentes).Value = 1, funChkTipoRequisicao(enuSituacao.Atendidas).Value = 1)

        Catch ex As System.Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The print button is visible only after a search that returned rows.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Call subImprime()
    End Sub

    ''' <summary>
    ''' Builds a container with a single "Nome" field and one record per chosen tree node holding
    ''' its displayed "code - description" text, for the print summary of requesting bodies.
    ''' </summary>
    Private Function funMontaContainerOrgaos() As clsContainer
        Dim locContainerOrgao As New clsContainer
        Dim locContador As Short = 0

        'Preparando o container com a lista de órgãos
        locContainerOrgao.AddField("Nome", enuContainerDataType.String)
        ' Uses the same Image 2 test as funCarregaOrgaos, so the printed list matches the bodies
        ' sent to the query.
        For locContador = 1 To trwOrgao.Nodes.Count
            If trwOrgao.Nodes(locContador).Image = 2 Then
                locContainerOrgao.Insert()
                locContainerOrgao.FieldByName("Nome").Value = trwOrgao.Nodes(locContador).Text
            End If
        Next

        Return locContainerOrgao
    End Function


End Class
