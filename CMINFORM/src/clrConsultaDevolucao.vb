' Controller for a screen that queries material returns: either returns to suppliers (option 0,
' operation code 4) or returns between warehouses (option 1, operation code 3). The Unidade
' Gestora field must validate before the tabs unlock. Consulta then builds a grouped SQL over
' Movimento and fills the returns grid. The grids form a master-detail chain: clicking a return
' loads its items by document number, and clicking an item loads its lot and expiry rows. After a
' query the filter fields stay locked until Limpa runs subInicializaCampos. The SQL text is built
' in the shared global glbSQL, and unbound grid columns are filled through lookup functions in the
' FetchUnBound handlers.
Option Strict Off
Option Explicit On

Imports CM.Comum.modCMLIB
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Public Class clrConsultaDevolucao
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Start and end date holders passed to supValidaData; Consulta formats them as mm/dd/yyyy into
    ''' the movement date filters.
    ''' </summary>
    Dim locdtInicio As String = ""
    Dim locdtFim As String = ""
    ''' <summary>
    ''' Tab captions; after the ReDim in Form_Load, slots 1 to 3 hold text and slot 0 is left unset.
    ''' </summary>
    Dim locTabItens() As String
    ''' <summary>
    ''' Makes Form_Paint clear the form only on the first paint, not on every repaint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True
    ''' <summary>
    ''' Receives the text that fugValidaAlmoxarifadoPorUGInformada returns, which is then shown when
    ''' the warehouse does not belong to the Unidade Gestora.
    ''' </summary>
    Dim glfMensagem As String = ""

    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents mskdtFim As SUControls.ISUMask
    Public WithEvents trgDevolucao As SUControls.ISUGrid
    Public WithEvents trgItemDevolucao As SUControls.ISUGrid
    Public WithEvents trgDetalhesMaterial As SUControls.ISUGrid
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents tabDevolucoes As SUControls.ISUSSTab
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lblDevolucao As SUControls.ISULabel
    Public WithEvents lbldsMaterial As SUControls.ISULabel
    Public WithEvents optDevolucao0 As SUControls.ISUOptionButton
    Public WithEvents optDevolucao1 As SUControls.ISUOptionButton
    Public WithEvents tabDevolucoes_TabPage0 As SUControls.ISUControl
    Public WithEvents tabDevolucoes_TabPage1 As SUControls.ISUControl
    Public WithEvents tabDevolucoes_TabPage2 As SUControls.ISUControl

    ''' <summary>
    ''' Applies the material quantity mask to item-grid columns 4 to 6 and detail-grid column 4,
    ''' which hold quantities. It also keeps the tabs disabled until mskUnidadeGestora_Leave accepts
    ''' a Unidade Gestora.
    ''' </summary>
    Public Sub Form_Load()
        Try
            supCentralizaForm(Form)
            supTornaLabelTransparente(Form)

            supAtribuiPermissaoBotoes(Form)

            trgItemDevolucao.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial)
            trgItemDevolucao.Column(5).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial)
            trgItemDevolucao.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial)

            trgDetalhesMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial)

            ReDim locTabItens(3)

            locTabItens(1) = "&Devoluções"
            locTabItens(2) = "&Itens da devolução"
            locTabItens(3) = "Detalhes do &material"

            tabDevolucoes.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs three checks in order: generic field validation, a required-value check, then existence
    ''' and user permission for the Unidade Gestora. Any failure returns focus to the field. On
    ''' success the description is shown, the field is locked and the tab control is enabled.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo TrataErro

        If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

        If Trim(mskUnidadeGestora.Text) = "" Then

            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)

            Call supVoltaCampo(mskUnidadeGestora)

            Exit Sub
        Else
            ' Val tolerates non-numeric text here, but CInt on the description lookup raises on
            ' it, which sends control to TrataErro.
            If funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), True) Then
                If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                    mskUnidadeGestora.Enabled = False

                    tabDevolucoes.Enabled = True

                Else    '--> Unidade Gestora pode ser diferente do Trecho de acesso do Usuário
                    supVoltaCampo(mskUnidadeGestora)
                End If
            Else
                supVoltaCampo(mskUnidadeGestora)
            End If
        End If

        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Validates both dates and their order, then builds the query in glbSQL from the option,
    ''' dates, Unidade Gestora, warehouse and user permissions. It fills trgDevolucao, sets which
    ''' columns suit the return kind, locks the filters and loads the items of the current row.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Try
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub

            ' A True result from funComparaData stops the query before any SQL is built.
            If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub
            '--------------------------------------------------------------------------
            'ALTERADO EM 26/09/2003 - inclusão da coluna cdOrgaoReduzido
            '--------------------------------------------------------------------------
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            trgDevolucao.Enabled = True
            trgItemDevolucao.Enabled = True
            trgDetalhesMaterial.Enabled = True

            ' Pads the Unidade Gestora code to four digits, e.g. 12 becomes '0000'+'12' =
            ' '000012', and RIGHT(...,4) gives '0012'. The join keeps only warehouse rows with
            ' idSituacao = -1 whose dtVigencia equals the one the correlated subquery picks for
            ' that warehouse.
            glbSQL = "SELECT (RIGHT('0000' + CAST(A.cdUnidadeGestora as VARCHAR(4)),4)) as cdUnidadeGestora," _
                   & " M.cdAlmoxarifado, M.cdFornecedor, M.cdOrgaoReduzido, " _
                   & " M.nrDocumento, M.nrNota, M.nrSerie, M.nrRequisicao, M.dtMovimento " _
                   & " FROM Movimento M INNER JOIN ALMOXARIFADO A" _
                   & " ON M.cdAlmoxarifado = A.cdAlmoxarifado" _
                   & " AND A.idSituacao = -1" _
                   & " AND A.dtVigencia = (SELECT TOP 1 dtVigencia FROM ALMOXARIFADO AA" _
                   & "                                            WHERE AA.cdAlmoxarifado = A.cdAlmoxarifado" _
                   & "                                              AND AA.idSituacao = -1)"


            ' The WHERE clause begins here with the operation code, so every later filter can be
            ' appended with AND.
            If optDevolucao0.Value Then
                glbSQL = glbSQL & " WHERE M.cdOperacao = 4 " ' --> Devolução de Fornecedor
            Else
                glbSQL = glbSQL & " WHERE M.cdOperacao = 3 " ' --> Devolução de Almoxarifado
            End If

            ' Each date bound is added only when its mask has text, so an empty field leaves that
            ' side of the range open.
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND M.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND M.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' Codes of 9990 or more add no Unidade Gestora filter; e.g. 15 adds "AND
            ' A.cdUnidadeGestora = 15", while 9995 adds nothing.
            If mskUnidadeGestora.Text <> "" AndAlso CDbl(mskUnidadeGestora.Text) < 9990 Then
                glbSQL = glbSQL & " AND A.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
            End If

            ' A typed warehouse filters by that code alone. Otherwise the rows are limited to
            ' warehouses listed for glbCdUsuario in PermissaoAlmoxarifado, narrowed to the Unidade
            ' Gestora when its code is below 9990.
            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            Else
                If mskUnidadeGestora.Text <> "" AndAlso CDbl(mskUnidadeGestora.Text) < 9990 Then
                    glbSQL = glbSQL & " AND M.cdAlmoxarifado IN "
                    glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                    glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario
                    glbSQL = glbSQL & "   AND cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                Else
                    glbSQL = glbSQL & " AND M.cdAlmoxarifado IN "
                    glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                    glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
                End If
            End If

            ' The requisitioner-organ restriction applies only to warehouse returns, and only when
            ' user/organ control is on and the user lacks total query rights.
            If optDevolucao1.Value Then
                If (glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(True)) Then
                    glbSQL = glbSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
                End If
            End If

            ' Grouping on every selected column collapses the many Movimento rows of one document
            ' into a single row per return.
            glbSQL = glbSQL & " GROUP BY  A.cdUnidadeGestora, M.cdAlmoxarifado, M.nrDocumento, M.cdFornecedor," _
                   & " M.cdOrgaoReduzido, M.dtMovimento, M.nrNota, M.nrSerie, M.nrRequisicao"

            ' An empty result shows a message, clears the form and restores the cursor before
            ' leaving. Without the cursor reset here it would stay as an hourglass.
            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgDevolucao) Then
                supSMsgBox("Dentro dos parâmetros selecionados, não existem devoluções a consultar !", vbExclamation)
                supLimpaForm(Form)

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' Supplier mode shows columns 5, 6 and 9 (supplier name) and the purchased-quantity
            ' item column 5. Warehouse mode shows columns 7 and 11 (requisitioner) and the
            ' supplied-quantity item column 4. This matches the columns the FetchUnBound handlers
            ' leave blank in each mode.
            If optDevolucao0.Value Then
                trgDevolucao.ColumnVisible(5) = True
                trgDevolucao.ColumnVisible(6) = True
                trgDevolucao.ColumnVisible(9) = True

                trgDevolucao.ColumnVisible(7) = False
                trgDevolucao.ColumnVisible(11) = False

                trgItemDevolucao.ColumnVisible(4) = False
                trgItemDevolucao.ColumnVisible(5) = True
            Else
                trgDevolucao.ColumnVisible(5) = False
                trgDevolucao.ColumnVisible(6) = False
                trgDevolucao.ColumnVisible(9) = False

                trgDevolucao.ColumnVisible(7) = True
                trgDevolucao.ColumnVisible(11) = True

                trgItemDevolucao.ColumnVisible(4) = True
                trgItemDevolucao.ColumnVisible(5) = False
            End If

            trgDevolucao.Refresh(0)

            ' Filters stay locked so the shown results match the inputs; sbbButtonBar_Limpa
            ' re-enables them.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdAlmoxarifado.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False

            optDevolucao0.Enabled = False
            optDevolucao1.Enabled = False

            mskUnidadeGestora.Enabled = False

            ' Loads the items of the first return at once instead of waiting for a user click.
            trgDevolucao_Click()

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens lookup 16 with glbCondicaoSQL set to the Unidade Gestora code, so a Unidade Gestora is
    ''' required first. The chosen code comes back in glbItemSelect, which is reset after it is
    ''' copied so a later lookup does not reuse it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)

                Call supVoltaCampo(mskUnidadeGestora)

                Exit Sub
            Else
                If mskUnidadeGestora.Text <> "" Then
                    glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
                End If
                funConsultaTabela(16, "", False)
                If glbItemSelect <> "" Then
                    mskcdAlmoxarifado.Text = glbItemSelect
                    glbItemSelect = Null6

                    ' esta linha foi adicionada para não prejudicar o andamento do tabindex
                    modRotinas.SendKeys("{TAB}", False)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets all fields and grids, then returns focus to the Unidade Gestora, which must be
    ''' validated again before the tabs unlock.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            subInicializaCampos()
            Call supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The warehouse is optional, so empty or zero text exits without a message. Otherwise it must
    ''' belong to the typed Unidade Gestora, have a description and be permitted to the user. Only
    ''' then are the warehouse and Unidade Gestora fields locked.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then Exit Sub

        If mskUnidadeGestora.Text <> "" Then
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), glfMensagem) Then
                supSMsgBox(glfMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If
        ' An empty description from this lookup is taken as a warehouse that does not exist.
        ' CShort raises on codes above 32767, which goes to TrataErro.
        mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

        If mskcdAlmoxarifado.Description = "" Then
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            Call supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If
        If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
            Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
            Call supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        mskcdAlmoxarifado.Enabled = False
        mskUnidadeGestora.Enabled = False

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Besides checking its own format, the end date is compared with the start date each time
    ''' focus leaves it.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        Try
            If Not supValidaCampo(mskdtFim) Then Exit Sub
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub
            If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub MskDtInicio_Leave()
        Try
            If Not supValidaCampo(mskdtInicio) Then Exit Sub
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub optDevolucao_Leave(ByVal optDevolucao As SUControls.ISUOptionButton)
        Try
            Call supValidaCampo(optDevolucao)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to its state before a query: supplier mode, filters enabled, optional
    ''' columns hidden, grids emptied, first tab selected and tabs disabled.
    ''' </summary>
    Private Sub subInicializaCampos()

        On Error GoTo TrataErro

        mskcdAlmoxarifado.Clear()
        mskcdAlmoxarifado.Description = ""

        optDevolucao0.Value = True
        optDevolucao1.Value = False

        sbbButtonBar.Buttons("Consulta").Enabled = True
        mskcdAlmoxarifado.Enabled = True
        mskdtInicio.Enabled = True
        mskdtFim.Enabled = True

        optDevolucao0.Enabled = True
        optDevolucao1.Enabled = True

        trgDevolucao.ColumnVisible(5) = False
        trgDevolucao.ColumnVisible(6) = False
        trgDevolucao.ColumnVisible(9) = False

        trgDevolucao.ColumnVisible(7) = False
        trgDevolucao.ColumnVisible(11) = False

        ' Default dates are filled only when the fields are empty. Start becomes day 01 of the
        ' current month. End is start plus one month minus one day, e.g. 01/02/yyyy gives
        ' 01/03/yyyy minus one day, i.e. the last day of February.
        If String.IsNullOrEmpty(mskdtInicio.Text) Then mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
        If String.IsNullOrEmpty(mskdtFim.Text) Then mskdtFim.Text = CStr(DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText)))

        ' Each grid gets its row index, contents and row count reset, then a redraw, so no stale
        ' rows from the previous query remain.
        trgDevolucao.RowIndex = 0
        trgDevolucao.Clear()
        trgDevolucao.Rows = 0
        trgDevolucao.Refresh(0)

        trgItemDevolucao.RowIndex = 0
        trgItemDevolucao.Clear()
        trgItemDevolucao.Rows = 0
        trgItemDevolucao.Refresh(0)

        trgDetalhesMaterial.RowIndex = 0
        trgDetalhesMaterial.Clear()
        trgDetalhesMaterial.Rows = 0
        trgDetalhesMaterial.Refresh(0)

        trgDevolucao.Enabled = True
        trgItemDevolucao.Enabled = True
        trgDetalhesMaterial.Enabled = True

        mskUnidadeGestora.Clear()
        mskUnidadeGestora.Enabled = True

        ' Goes back to the first tab and disables the tabs until a Unidade Gestora is accepted
        ' again.
        tabDevolucoes.Tab = 0
        tabDevolucoes.Enabled = False

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
        Resume
    End Sub

    ''' <summary>
    ''' For the selected tab, builds its header label from the current row of the grid before it,
    ''' then focuses that tab's grid if it is enabled.
    ''' </summary>
    Public Sub tabDevolucoes_Click()

        On Error GoTo TrataErro

        Select Case tabDevolucoes.Tab
            Case 0
                If trgDevolucao.Enabled Then
                    Call supVoltaCampo(trgDevolucao)
                End If

            Case 1
                If Not trgDevolucao.Recordset Is Nothing Then
                    If Not trgDevolucao.Recordset.EOF Then
                        ' The header always shows the document; it then adds the supplier trade
                        ' name in supplier mode, or the requisitioner looked up with the movement
                        ' year in warehouse mode.
                        lblDevolucao.Caption = "Documento: " & trgDevolucao.Recordset("nrDocumento").Value
                        If optDevolucao0.Value Then
                            lblDevolucao.Caption = lblDevolucao.Caption & "   -   Fornecedor: " & Trim(funProcuranmFantasia(trgDevolucao.Recordset("cdFornecedor").Value))
                        Else    'optDevolucao(1).Value = True
                            lblDevolucao.Caption = lblDevolucao.Caption & "   -   Requisitante: " & Trim(funProcuraDsLocal(trgDevolucao.Recordset("cdOrgaoReduzido").Value, Year(trgDevolucao.Recordset("dtMovimento").Value)))
                        End If
                    End If
                End If
                If trgItemDevolucao.Enabled Then
                    Call supVoltaCampo(trgItemDevolucao)
                End If

            Case 2
                If Not trgItemDevolucao.Recordset Is Nothing Then
                    If Not trgItemDevolucao.Recordset.EOF Then
                        ' Shows the current item's material description and unit of measure above
                        ' the details grid.
                        lbldsMaterial.Caption = Trim(funProcuraDaProduto(trgItemDevolucao.Recordset("cdMaterial").Value, 1, 0)) & "   -   Unidade Medida: "
                        lbldsMaterial.Caption = lbldsMaterial.Caption & Trim(funProcuraUnidadeMedida(trgItemDevolucao.Recordset("cdMaterial").Value))
                    End If
                End If
                If trgDetalhesMaterial.Enabled Then
                    Call supVoltaCampo(trgDetalhesMaterial)
                End If
        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Loads into trgItemDevolucao every Movimento row of the same operation code and document
    ''' number as the selected return, then chains to trgItemDevolucao_Click so the details grid
    ''' follows.
    ''' </summary>
    Public Sub trgDevolucao_Click()

        On Error GoTo TrataErro

        If trgDevolucao.Recordset Is Nothing Then Exit Sub

        If trgDevolucao.Recordset.EOF Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "SELECT * FROM Movimento WHERE cdOperacao = "

        If optDevolucao0.Value Then   'Devolução de Fornecedor
            glbSQL = glbSQL & "4"
        Else
            glbSQL = glbSQL & "3"   'Devolução de almoxarifado
        End If

        ' Appending "" turns a Null document into empty text, and embedded double quotes are
        ' doubled, e.g. A"B is sent as "A""B".
        glbSQL = glbSQL & " AND nrDocumento = """ & Replace(trgDevolucao.Recordset("nrDocumento").Value & "", """", """""") & """"

        Call funDataGridRefresh(glbSQL, glbDataBaseODBC, trgItemDevolucao)

        Call trgItemDevolucao.Refresh(0)
        Call trgItemDevolucao_Click()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Double-clicking the supplier column (9) or requisitioner column (11) opens the matching
    ''' detail window; other columns do nothing.
    ''' </summary>
    Public Sub trgDevolucao_DblClick()
        On Error GoTo TrataErro

        If trgDevolucao.Recordset Is Nothing Then Exit Sub

        If trgDevolucao.Recordset.EOF Then Exit Sub

        Select Case trgDevolucao.ColumnIndex
            Case 9
                Call subFornecedorModal(trgDevolucao.Recordset("cdFornecedor").Value)
            Case 11
                subRequisitanteModal(trgDevolucao.Recordset("cdOrgaoReduzido").Value, Year(trgDevolucao.Recordset("dtMovimento").Value))
        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Fills computed grid cells from codes in adjacent columns: column 3 from the warehouse code
    ''' in column 2, column 9 from the supplier code in column 8, and column 11 from the organ code
    ''' in column 10 plus the movement year. Names for the inactive mode are left blank.
    ''' </summary>
    Public Sub trgDevolucao_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgDevolucao.FetchUnBound
        On Error GoTo TrataErro
        'Função do controle SDE
        Select Case col

            Case 3 'Almoxarifado
                Value = funProcuraDsAlmoxarifado(Val(trgDevolucao.ColumnText(2)))
            Case 9 'Nome do fornecedor
                If optDevolucao0.Value Then
                    Value = funProcuranmFantasia(Val(trgDevolucao.ColumnText(8)))
                Else
                    Value = ""
                End If
            Case 11 'Nome do Requisitante
                If optDevolucao1.Value Then
                    Value = funProcuraDsLocal(Val(trgDevolucao.ColumnText(10)), Year(trgDevolucao.Recordset("dtMovimento").Value))
                Else
                    Value = ""
                End If
        End Select

        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Loads lot and expiry rows for the selected item. Matching on warehouse, material, lot and
    ''' validity adds the manufacturing date from MATERIALVENCIMENTO, and the rows are filtered by
    ''' the item's material and nrLancamento.
    ''' </summary>
    Public Sub trgItemDevolucao_Click()

        Try
            If trgDevolucao.Recordset Is Nothing Then Exit Sub

            If trgItemDevolucao.Recordset.EOF Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            glbSQL = "SELECT M.*, V.DATA_FABRICACAO FROM MovimentoVencimento AS M INNER JOIN MATERIALVENCIMENTO AS V"
            glbSQL = glbSQL & "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
            glbSQL = glbSQL & "   AND M.cdMaterial = V.cdMaterial"
            glbSQL = glbSQL & "   AND M.nrLote = V.nrLote"
            glbSQL = glbSQL & "   AND M.dtValidade = V.dtValidade"

            glbSQL = glbSQL & " WHERE M.cdMaterial = " & trgItemDevolucao.Recordset("cdMaterial").Value

            glbSQL = glbSQL & " AND M.nrLancamento = " & trgItemDevolucao.Recordset("nrLancamento").Value

            Call funDataGridRefresh(glbSQL, glbDataBaseODBC, trgDetalhesMaterial)

            Call trgItemDevolucao.Refresh(0)

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgItemDevolucao_DblClick()
        On Error GoTo TrataErro

        If trgDevolucao.Recordset Is Nothing Then Exit Sub

        If trgItemDevolucao.Recordset.EOF Then Exit Sub

        ' CInt followed by CStr passes the codes as whole-number text, e.g. 12.0 becomes "12"; the
        ' warehouse comes from the selected return, not the item.
        subMaterialModal(CStr(CInt(trgItemDevolucao.Recordset("cdMaterial").Value)), CStr(CInt(trgDevolucao.Recordset("cdAlmoxarifado").Value)))

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Computes the item grid's unbound cells. Columns 2 and 3 show the material description and
    ''' unit. Column 4 is the supplied quantity, from the requisition, in warehouse mode only.
    ''' Column 5 is the purchased quantity, from the invoice, in supplier mode only.
    ''' </summary>
    Public Sub trgItemDevolucao_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemDevolucao.FetchUnBound
        Try
            Select Case col
                Case 2
                    Value = funProcuraDaProduto(Val(trgItemDevolucao.ColumnText(1)), 1, 0)
                Case 3
                    Value = funProcuraSgUnidadeMedidaMaterial(Val(trgItemDevolucao.ColumnText(1)))
                Case 4
                    If optDevolucao0.Value Then
                        Value = ""
                    Else
                        Value = Format6(funProcuraqtdeFornecida(CStr(trgItemDevolucao.Recordset("nrRequisicao").Value)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial), 0, 0)
                    End If
                Case 5
                    If optDevolucao0.Value Then
                        Value = Format6(funProcuraqtdeComprada(CStr(trgItemDevolucao.Recordset("nrnota").Value)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascMaterial), 0, 0)
                    Else
                        Value = ""
                    End If

                Case 7
                    ' The total is the column 6 quantity times a unit value: for operation 3 it
                    ' uses the average cost shown in column 8, otherwise the row's vlCustoItem.
                    ' E.g. 2.5 times 4 gives 10.
                    If trgItemDevolucao.Recordset("cdOperacao").Value = 3 Then
                        Value = CStr(CDbl(trgItemDevolucao.ColumnText(6)) * CDbl(trgItemDevolucao.ColumnText(8)))
                    Else
                        Value = CStr(CDbl(trgItemDevolucao.ColumnText(6)) * Val(trgItemDevolucao.Recordset("vlCustoItem").Value))
                    End If
                Case 8
                    Value = Format6(Val(trgItemDevolucao.Recordset("vlCustoMedio").Value), "#,##0.0000", 0, 0)
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the form to SUControlador, the base class.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
