' Controller for a screen that queries movements with cdOperacao 1, 2 or 3, limited to
' almoxarifados the current user has a PermissaoAlmoxarifado row for. The user first sets the
' filters (location, material, date range) and runs Consulta, which runs a grouped query, fills
' cboAlmoxarifado with the matching almoxarifado codes and locks the filters. Choosing an item in
' the combo reruns the same filters for that almoxarifado and loads trgMovimento; computed cells
' come from FetchUnBound, and a double-click opens detail windows. The fields locdtInicio,
' locdtFim and loccdLocalizacao are set by the validation and Leave handlers and read when the SQL
' is built, so validation must happen before querying. sbbButtonBar_Limpa resets everything
' through subInicializaCampos.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA


Public Class clrConsultaMovimentoRequisitante
    Inherits SUControlador


    Public WithEvents mskcdLocalReduzido As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents cboAlmoxarifado As ISUComboBox
    Public WithEvents mskdtFim As ISUMask
    ''' <summary>
    ''' The column indexes used in FetchUnBound and DblClick depend on this grid's column layout and
    ''' on the columns returned by the SELECT * in cboAlmoxarifado_Click, so the two must stay in
    ''' step.
    ''' </summary>
    Public WithEvents trgMovimento As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsLocal As ISULabel
    Public WithEvents lbldaMaterial As ISULabel

    ''' <summary>
    ''' Validated start and end dates as filled through supValidaData; the queries format these
    ''' values, not the mask text. Nothing else in this class assigns them.
    ''' </summary>
    Private locdtInicio As String = ""
    Private locdtFim As String = ""

    ''' <summary>
    ''' Set only in mskcdLocalReduzido_Leave when the lookup result starts with "S". When it is
    ''' non-empty, the queries filter by a cdLocalizacao prefix instead of the exact reduced code.
    ''' </summary>
    Private loccdLocalizacao As String = ""
    ''' <summary>
    ''' Makes Form_Paint call supLimpaForm only on the first paint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Loads the grid for the selected almoxarifado, using the same filters as
    ''' sbbButtonBar_Consulta plus the almoxarifado code kept in ItemData. An ItemData of 0 means no
    ''' code is selected, so nothing is queried.
    ''' </summary>
    Public Sub cboAlmoxarifado_Click()

        Try

            If cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex) = 0 Then
                Exit Sub
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The grid is emptied before the query runs, so rows from an earlier almoxarifado
            ' never remain next to a new result.
            trgMovimento.RowIndex = 0
            trgMovimento.Clear()
            trgMovimento.Refresh(0)

            glbSQL = " SELECT * "
            glbSQL = glbSQL & " FROM Movimento, Localizacao"
            glbSQL = glbSQL & " WHERE Movimento.cdOrgaoReduzido = Localizacao.cdLocalReduzido"
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)
            ' The same operation set appears in sbbButtonBar_Consulta and in the check in
            ' trgMovimento_DblClick; changing one without the others makes the combo list and the
            ' grid disagree.
            glbSQL = glbSQL & " AND cdOperacao IN (1, 2, 3)"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    ' The string is wrapped in double quotes and ends with the "*" wildcard, in
                    ' Jet/Access LIKE syntax. For example, an unmasked value of "0102" matches
                    ' every cdLocalizacao that begins with "0102".
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """ & supTiraMascara(loccdLocalizacao, modRotinas.glbErro) & "*"""
                Else
                    ' CLng raises an error on non-numeric text; the Catch below shows it as a
                    ' translated message.
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CLng(mskcdLocalReduzido.Text)
                End If
            End If

            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
            End If

            If mskdtInicio.Text <> "" Then
                ' Dates go inside # marks in month/day/year order, the Jet date-literal form,
                ' whatever the order of the screen's masks.
                glbSQL = glbSQL & " AND dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' When glbInControlaOrgaoAno is on, rows are also limited to the year of the start
            ' date.
            If glbInControlaOrgaoAno Then
                glbSQL = glbSQL & " AND dtAno =" & Year(CDate(mskdtInicio.FormattedText))
            End If

            ' Users under organ control who lack total-query permission only see cdOrgaoReduzido
            ' values from the list that funUsuarioXOrgaoSQLF2 builds.
            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(True) Then
                glbSQL = glbSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            glbSQL = glbSQL & " ORDER BY dtMovimento, nrLancamento, cdOperacao, nrDocumento, cdMaterial "

            funDataGridRefresh(glbSQL, glbDataBaseODBC, trgMovimento)

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the date range, then lists the almoxarifados that hold matching movements and
    ''' switches the screen into almoxarifado-selection mode. Each step that fails exits early, and
    ''' the Finally block restores the mouse pointer in every case.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim locRecordset As DAORecordset

        Try

            If Not supValidaData(mskdtInicio, locdtInicio) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtFim, locdtFim) Then
                Exit Sub
            End If

            ' A True result from funComparaData means the range is rejected, so no query runs.
            If funComparaData(mskdtInicio, mskdtFim) = True Then
                Exit Sub
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The grid stays disabled from subInicializaCampos until a Consulta gets this far.
            trgMovimento.Enabled = True

            glbSQL = "SELECT cdAlmoxarifado FROM Movimento, Localizacao"
            glbSQL = glbSQL & " WHERE Movimento.cdOrgaoReduzido = Localizacao.cdLocalReduzido "
            glbSQL = glbSQL & " AND cdOperacao IN (1, 2, 3)"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """ & supTiraMascara(loccdLocalizacao, modRotinas.glbErro) & "*"""
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CLng(mskcdLocalReduzido.Text)
                End If
            End If

            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
            End If

            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(True) Then
                glbSQL = glbSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            ' Grouping returns one row per almoxarifado, so each code is added to the combo once.
            glbSQL = glbSQL & " GROUP BY cdAlmoxarifado"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, locRecordset) Then
                Exit Sub
            End If

            ' With no rows, the filters stay editable and the combo stays empty, so the user can
            ' change them and query again.
            If locRecordset.EOF Then
                supSMsgBox("Não há movimentações para esta seleção no período!", vbExclamation)
                locRecordset.Close()
            Else
                While Not locRecordset.EOF
                    ' The item text has the form code " - " description; ItemData keeps the
                    ' numeric code that cboAlmoxarifado_Click and trgMovimento_DblClick read back.
                    cboAlmoxarifado.AddItem(Str6(locRecordset("cdAlmoxarifado").Value) & " - " & funProcuraDsAlmoxarifado(locRecordset("cdAlmoxarifado").Value), -1)
                    cboAlmoxarifado.ItemData(cboAlmoxarifado.NewIndex) = locRecordset("cdAlmoxarifado").Value
                    locRecordset.MoveNext()
                End While

                locRecordset.Close()

                cboAlmoxarifado.ListIndex = 0

                ' Outside the desktop environment, this code loads the grid for the first
                ' almoxarifado by calling the click handler directly.
                If Not supAmbienteDesktop() Then
                    cboAlmoxarifado_Click()
                End If

                ' The combo is cleared only in subInicializaCampos, so disabling Consulta stops a
                ' second run from adding duplicate items. Locking the filters keeps the combo list
                ' consistent with the criteria that produced it.
                sbbButtonBar.Buttons("Consulta").Enabled = False

                cboAlmoxarifado.Enabled = True
                mskcdLocalReduzido.Enabled = False
                mskcdMaterial.Enabled = False
                mskdtInicio.Enabled = False
                mskdtFim.Enabled = False

            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Finally

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        End Try

    End Sub

    ''' <summary>
    ''' Opens a lookup with glbParametro set to the start date's year. A selection comes back in
    ''' glbItemSelect, which is reset so that later lookups do not see a stale value. The TAB moves
    ''' focus out of the field, which runs mskcdLocalReduzido_Leave to validate the chosen code.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        '* Finalidade.: Retornar a descricao da localização
        '* Parametros.: local
        '* Retorno....: global

        Try

            glbParametro = Year(CDate(mskdtInicio.FormattedText))

            funConsultaTabela(53, 1, False)

            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Same lookup pattern as for the location field, using table 12 and no year parameter; the TAB
    ''' leads into mskCdMaterial_Leave.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        '* Finalidade.: Retornar o nome do material
        '* Parametros.: locmskcdMaterial
        '* Retorno....: global

        Try

            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub sbbButtonBar_Limpa()
        '* Finalidade.: Tentativa de corrigir o problema de foco no Excel.
        '*              Ao pressionar o botão cancelar, o foco é tirado
        '*              do mskdtInicio, e não volta mais para este campo,
        '*              como pretendido.

        Try

            ' subInicializaCampos clears the combo and enables Consulta again, which ends the
            ' selection mode entered by sbbButtonBar_Consulta.
            subInicializaCampos()
            supVoltaCampo(mskdtInicio)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Load()
        '* Finalidade.: Inicialização de componentes
        '* Parametros.: ví¡rios
        '* Retorno....: ninguém

        Try

            supCentralizaForm(Form)
            supTornaLabelTransparente(Form)

            '* Permissões de acesso
            supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Paint()
        '* Finalidade.: Limpar o form na primeira vez.
        '* Parametros.: ninguem
        '* Retorno....: ninguem

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    Public Sub mskcdLocalReduzido_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        '* Parametros.: KeyKode
        '* Retorno....: ninguém

        Try

            Select Case KeyCode

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Validates the reduced location code against the start date's year. The lookup result has a
    ''' flag character, then a code up to the first space, then a description. For "S0102 Desc",
    ''' InStr gives 6, so Mid(s, 2, 4) yields "0102" and Right(s, 10 - 6) yields "Desc". Without the
    ''' "S" flag, only the description is used and loccdLocalizacao is cleared, so the queries match
    ''' the exact reduced code.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdLocalReduzido) Then
            Exit Sub
        End If

        lbldsLocal.Caption = ""

        Dim locProcuraLocalizacao As String = ""

        If mskcdLocalReduzido.Text <> "" Then

            locProcuraLocalizacao = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(CDate(mskdtInicio.FormattedText)), "TODOS")

            If locProcuraLocalizacao = "" Then
                supSMsgBox("Órgão requisitante não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            Else
                If Left(locProcuraLocalizacao, 1) = "S" Then
                    loccdLocalizacao = Mid(locProcuraLocalizacao, 2, InStr(locProcuraLocalizacao, " ") - 2)
                    lbldsLocal.Caption = Right(locProcuraLocalizacao, Len6(locProcuraLocalizacao) - InStr(locProcuraLocalizacao, " "))
                Else
                    loccdLocalizacao = ""
                    lbldsLocal.Caption = Right(locProcuraLocalizacao, Len6(locProcuraLocalizacao) - InStr(locProcuraLocalizacao, " "))
                End If
            End If

            ' Even a registered location is rejected unless the user has permission for it or has
            ' total-query permission.
            If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(CDate(mskdtInicio.FormattedText))) And Not (funUsuarioXOrgaoInConsultaTotal(True)) Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If
        End If
        ' The field is disabled after it passes validation, so the value used in the queries
        ' cannot change until the next Limpa.
        mskcdLocalReduzido.Enabled = False

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub


    Public Sub mskcdMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        '* Parametros.: KeyKode
        '* Retorno....: ninguém

        Try

            Select Case KeyCode

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Accepts only a registered product whose funProcuraTpMaterial type is 1. An empty or zero
    ''' code leaves without a lookup, and lbldaMaterial keeps its current caption.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        '* Finalidade.: Retornar descrição da grade correspondente
        '* Parametros.: locmskcdMaterial
        '* Retorno....: global
        '* Observacao.: Validação de dados....

        Try

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If (String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0) Then
                Exit Sub
            End If

            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

            ' An empty description from the lookup is taken to mean the product does not exist.
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            mskcdMaterial.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Stores the validated end date in locdtFim. The comparison result is not acted on here;
    ''' sbbButtonBar_Consulta checks the range again before querying.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        '* Finalidade.: Validar datas de inicio e fim
        '* Parametros.: ninguem
        '* Retorno....: ninguem

        Try

            If supValidaCampo(mskdtFim) Then

                If supValidaData(mskdtFim, locdtFim) Then
                    funComparaData(mskdtInicio, mskdtFim)
                End If

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Stores the validated start date in locdtInicio for the queries.
    ''' </summary>
    Public Sub MskDtInicio_Leave()

        Try

            If (supValidaCampo(mskdtInicio)) Then

                supValidaData(mskdtInicio, locdtInicio)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the filters, the combo, the grid and the enabled states to their pre-query form. The
    ''' dates are filled only when empty, so a Limpa keeps dates the user typed.
    ''' </summary>
    Private Sub subInicializaCampos()

        '* Finalidade.: Inicializar os campos
        '* Retorno....: global

        Try

            mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""
            lbldsLocal.Caption = ""
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""

            cboAlmoxarifado.Clear()

            sbbButtonBar.Buttons("Consulta").Enabled = True

            mskcdLocalReduzido.Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            cboAlmoxarifado.Enabled = False

            trgMovimento.RowIndex = 0
            trgMovimento.Clear()
            trgMovimento.Refresh(0)

            If String.IsNullOrEmpty(mskdtInicio.Text) Then
                ' The default start is day 01 of the current month, in day/month/year order.
                mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            End If

            If String.IsNullOrEmpty(mskdtFim.Text) Then
                ' One month is added to the start and one day is taken off, which gives the last
                ' day of that month; a start of 01/02 becomes 01/03 and then the last day of
                ' February.
                mskdtFim.Text = CStr(DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText)))
            End If

            trgMovimento.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' A double-click on column 11 opens the material window for the row's material code in column
    ''' 10 and the selected almoxarifado. A double-click on column 9, for operations 1 to 3, opens
    ''' the requisitante window for column 5 and the year of the date in column 1.
    ''' </summary>
    Public Sub trgMovimento_DblClick()
        '* Finalidade.: Definir funcionalidade de double click

        Try

            ' With the recordset at EOF there is no current row to read from.
            If trgMovimento.Recordset.EOF Then
                Exit Sub
            End If

            If (trgMovimento.ColumnIndex = 11) Then
                subMaterialModal(CInt(trgMovimento.ColumnText(10)), CInt(Val(cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex))))
            ElseIf ((trgMovimento.ColumnIndex = 9) AndAlso ((trgMovimento.ColumnText(2) = 1 Or trgMovimento.ColumnText(2) = 2 Or trgMovimento.ColumnText(2) = 3))) Then
                subRequisitanteModal(trgMovimento.ColumnText(5), Year(CDate(trgMovimento.ColumnText(1))))
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Supplies the grid's computed cells from other cells of the same row. Column 3 holds the
    ''' operation description, and column 4 picks column 25 or 24 according to that description.
    ''' </summary>
    Public Sub trgMovimento_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgMovimento.FetchUnBound
        '* Finalidade.: Atribui o valor aos campos virtuais
        '* Parametros.: ByRef Row    : é o número da linha
        '*            : ByRef col    : é o número da coluna
        '*            : ByRef Bookmark
        '*            : ByRef Value  : é o valor de retorno de uma ligação virtual (definido para a propriedade de origem do controle obter ligação)

        Try

            Select Case col

                Case 3
                    Value = funProcuradsOperacao(CInt(Val(trgMovimento.ColumnText(2))), CDec(Val(trgMovimento.ColumnText(14))), 0)

                Case 4
                    If trgMovimento.ColumnText(3) = "Entrega Material" Then
                        Value = trgMovimento.ColumnText(25)
                    Else
                        Value = trgMovimento.ColumnText(24)
                    End If

                Case 9
                    Value = funProcuraReqForAlm(CInt(Val(trgMovimento.ColumnText(2))), trgMovimento)

                Case 11
                    Value = funProcuraDaProduto(CInt(Val(trgMovimento.ColumnText(10))), 1, 0)

                Case 12
                    Value = funProcuraSgUnidadeMedidaMaterial(CInt(Val(trgMovimento.ColumnText(10))))

                Case 19
                    Value = funProcuraqtdOperacao(CInt(Val(trgMovimento.ColumnText(2))), trgMovimento)

                Case 20
                    ' With glbinRequisicaoPendente on, operation-1 rows whose column 14 is
                    ' non-zero leave columns 20, 21 and 23 blank; other rows show the computed
                    ' values.
                    If glbinRequisicaoPendente = True And trgMovimento.ColumnText(2) = 1 And Val(trgMovimento.ColumnText(14)) <> 0 Then
                        Value = ""
                    Else
                        Value = funProcuraEntradaSaida(CInt(Val(trgMovimento.ColumnText(2))))
                    End If

                Case 21
                    If glbinRequisicaoPendente = True And trgMovimento.ColumnText(2) = 1 And Val(trgMovimento.ColumnText(14)) <> 0 Then
                        Value = ""
                    Else
                        ' The total is the quantity in column 19 times the value in column 22; for
                        ' example, 3 times 2.5 gives 7.5. Column 19 is itself a computed cell
                        ' filled by case 19.
                        Value = CStr(CDbl(trgMovimento.ColumnText(19)) * CDbl(trgMovimento.ColumnText(22)))
                    End If

                Case 23
                    If glbinRequisicaoPendente = True And trgMovimento.ColumnText(2) = 1 And Val(trgMovimento.ColumnText(14)) <> 0 Then
                        Value = ""
                    Else
                        Value = trgMovimento.ColumnText(22)
                    End If

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

End Class
