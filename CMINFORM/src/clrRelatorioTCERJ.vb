' Builds an annual stock-listing report, one printed section per managing-unit/storeroom group,
' and handles the screen that collects its filters. The field handlers fill in defaults, run
' lookups and validate the period, managing unit, storeroom, class and material. The class handler
' also leaves locLike and locClassificacao behind for the report query. sbbButtonBar_Imprime
' checks that the period lies in one calendar year; for permanent goods it first calls
' funValidaNotaBensPatrimoniaisComUG, which can veto the run and sets glfAplicaFiltroUG.
' subImprimeRelatorio then runs one query per material to print its row, and
' Gosub_subImprimeRelatorio_ImprimeRodape prints the page and storeroom totals. The consumables
' and permanent-goods options switch every query between the Classificacao/Saldo tables with real
' storerooms and the Classificacao_Bens/Produto tables with storeroom 0.
Imports VBLibrary.VB6Constants
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary
Imports VBLibrary.VBRUN
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports VisualBasic6_Support
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Screen controller built on SUControlador; the base receives the form in the constructor, and
''' each handler below is named after one of the control fields declared here plus the event it
''' serves.
''' </summary>
Public Class clrRelatorioTCERJ
    Inherits SULibrary.SUControlador

#Region "Controlador/View"
    ''' <summary>
    ''' Button bar whose Imprime and Limpa events run the print path and the screen reset below.
    ''' </summary>
    Public WithEvents sbbButtonBar As ISUButtonBar
    ''' <summary>
    ''' Storeroom code; an empty value or "0" means every storeroom, and the field is disabled while
    ''' permanent goods are selected.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As ISUMask
    ''' <summary>
    ''' Managing-unit code; empty means all units, and codes of 9990 or more do not narrow the
    ''' report queries.
    ''' </summary>
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents mskdtInicial As ISUMask
    ''' <summary>
    ''' Consumables/permanent-goods pair that decides which classification table, product type,
    ''' storeroom rule and value columns every query in the report uses.
    ''' </summary>
    Public WithEvents OptMatConsumo As ISUOptionButton
    Public WithEvents OptMatPermanente As ISUOptionButton
    ''' <summary>
    ''' Storeroom ordering for the consumables group list: by code when numeric is chosen, otherwise
    ''' by storeroom description.
    ''' </summary>
    Public WithEvents optAlmoxarifadoNumerico As ISUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As ISUOptionButton
    ''' <summary>
    ''' When alphabetical is chosen, the material query sorts by description inside each
    ''' classification; otherwise it sorts by classification only.
    ''' </summary>
    Public WithEvents optMaterialNumerico As ISUOptionButton
    Public WithEvents optMaterialAlfabetico As ISUOptionButton
    ''' <summary>
    ''' optDescricaoMaterial0 leaves the description column blank and passes the full text to
    ''' supWordWrapString after the row; optDescricaoMaterial1 prints the first 30 characters in the
    ''' row itself.
    ''' </summary>
    Public WithEvents optDescricaoMaterial0 As ISUOptionButton
    Public WithEvents optDescricaoMaterial1 As ISUOptionButton

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens lookup 16 for storerooms and copies the chosen code into the field. A Tab keystroke
    ''' then moves focus on, as if the user had left the field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        On Error GoTo Trata_Erro
        ' The typed managing-unit code goes into the shared glbCondicaoSQL before the lookup runs;
        ' an empty unit field gives an empty condition.
        glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
        Call funConsultaTabela(16, "", False)
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If
' Normal completion also falls into this label, so the Err.Number test stops a message from
' appearing when nothing failed.
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' The class lookup depends on the goods type: lookup 6 for consumables and 39 for permanent
    ''' goods. This keeps the chosen code in the same table that mskcdClasseReduzido_Leave reads.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        On Error GoTo Trata_Erro
        If OptMatConsumo.Value Then
            Call funConsultaTabela(6, "", False)
        Else
            Call funConsultaTabela(39, "", False)
        End If
        If glbItemSelect <> "" Then
            mskcdClasseReduzido.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' The material lookup also depends on the goods type: lookup 12 for consumables and 41 for
    ''' permanent goods.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        On Error GoTo Trata_Erro
        If OptMatConsumo.Value Then
            Call funConsultaTabela(12, "", False)
        Else
            Call funConsultaTabela(41, "", False)
        End If
        If glbItemSelect <> "" Then
            mskcdMaterial.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Suggests the last day of the start date's year when the end field is empty. For example, a
    ''' start of 15/03/2024 gives "31/12/2024", which already meets the single-year rule checked on
    ''' Leave and on print.
    ''' </summary>
    Public Sub mskdtFim_Enter()
        On Error GoTo Trata_Erro
        If mskdtFim.Text = "" Then
            mskdtFim.Text = "31/12/" & Year(CDate6(mskdtInicial.FormattedText))
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Runs three helper checks in turn (field validity, filled, valid date), and each one exits
    ''' early when it fails. Only then are the two period rules tested.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        On Error GoTo Trata_Erro
        If Not supValidaCampo(Me.mskdtFim) Then Exit Sub
        If Not supCampoPreenchido(Me.mskdtFim) Then Exit Sub
        If Not supValidaData(Me.mskdtFim, locData) Then Exit Sub
        ' DateDiff in days is negative when the end is before the start. For example, start
        ' 10/05/2024 and end 01/05/2024 give -9, so focus returns to the end field.
        If DateDiff6("d", mskdtInicial.FormattedText, mskdtFim.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
            Call supSMsgBox("Data inicial não pode ser maior que data final.", vbExclamation)
            Call supVoltaCampo(mskdtFim)
        End If
        ' Both checks can fire on the same exit. For example, 01/11/2023 to 28/02/2024 passes the
        ' order test but fails here because 2023 differs from 2024.
        If Year(CDate6(mskdtInicial.FormattedText)) <> Year(CDate6(mskdtFim.FormattedText)) Then
            Call supSMsgBox("O período informado deve ser anual.", vbExclamation)
            Call supVoltaCampo(mskdtFim)
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Suggests 1 January of the current year when the start field is empty on entry.
    ''' </summary>
    Public Sub mskdtInicial_Enter()
        On Error GoTo Trata_Erro
        If mskdtInicial.Text = "" Then
            mskdtInicial.Text = "01/01/" & Year(Now)
        End If
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, this one (78) tests glbItemSelect for Null and sets it back to
    ''' Null6 after copying it, so a stale selection is not reused.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        On Error GoTo Trata_Erro
        Call funConsultaTabela(78, "", False)
        If Not IsNull(glbItemSelect) Then
            mskUnidadeGestora.Text = glbItemSelect
            glbItemSelect = Null6
            Call SendKeys("{TAB}", False)
        End If
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' An empty unit means "Todas" and needs no checks. Otherwise fugValidaPermissaoUG must accept
    ''' the unit for glbCdUsuario before its description is shown.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo Trata_Erro
        If Not supValidaCampo(Me.mskUnidadeGestora) Then Exit Sub
        If Trim(mskUnidadeGestora.Text) = "" Then
            mskUnidadeGestora.Description = "Todas"
        Else
            If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(Me.mskUnidadeGestora)
            Else
                Me.mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                ' Focus moves to the storeroom field when it is enabled (consumables) and skips to
                ' the class field when permanent goods have disabled it.
                If mskcdAlmoxarifado.Enabled Then
                    supVoltaCampo(Me.mskcdAlmoxarifado)
                Else
                    supVoltaCampo(Me.mskcdClasseReduzido)
                End If
            End If
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' locTipoMaterialSelecionado holds the text of the option chosen last, so this runs only on a
    ''' real switch from permanent goods. The storeroom and unit fields are re-enabled, and the
    ''' class and material codes are cleared because they belong to the other type's tables.
    ''' </summary>
    Public Sub OptMatConsumo_Click()
        If locTipoMaterialSelecionado = OptMatPermanente.Text Then
            mskcdAlmoxarifado.Enabled = True
            mskUnidadeGestora.Enabled = True
            mskcdClasseReduzido.Clear()
            mskcdMaterial.Clear()
            locTipoMaterialSelecionado = OptMatConsumo.Text
        End If
    End Sub

    ''' <summary>
    ''' Switching to permanent goods clears and disables the storeroom, because that path works only
    ''' with storeroom 0. The class and material are cleared for the same reason as in the
    ''' consumables switch.
    ''' </summary>
    Public Sub OptMatPermanente_Click()
        If locTipoMaterialSelecionado = OptMatConsumo.Text Then
            If mskcdAlmoxarifado.Enabled Then
                mskcdAlmoxarifado.Clear()
            End If
            mskcdAlmoxarifado.Enabled = False
            mskcdClasseReduzido.Clear()
            mskcdMaterial.Clear()
            locTipoMaterialSelecionado = OptMatPermanente.Text
        End If
    End Sub

    ''' <summary>
    ''' Re-checks both dates and the single-year rule before printing, because the Leave handlers
    ''' can be bypassed.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        On Error GoTo Trata_Erro
        If Not supValidaData(Me.mskdtInicial, locData) Then
            Call supVoltaCampo(mskdtInicial)
            Exit Sub
        End If
        If Not supValidaData(Me.mskdtFim, locData) Then
            Call supVoltaCampo(mskdtFim)
            Exit Sub
        End If
        If Year(CDate6(mskdtInicial.FormattedText)) <> Year(CDate6(mskdtFim.FormattedText)) Then
            Call supSMsgBox("O período informado deve ser anual.", vbExclamation)
            Call supVoltaCampo(mskdtInicial)
            Exit Sub
        End If
        ' Consumables always print. For permanent goods the note check decides, and it also sets
        ' glfAplicaFiltroUG, which the report's queries read.
        Dim lfExecute As Boolean = True
        If OptMatPermanente.Value = True Then
            lfExecute = funValidaNotaBensPatrimoniaisComUG(CDate(mskdtInicial.FormattedText), CDate(mskdtFim.FormattedText))
        End If
        If lfExecute Then subImprimeRelatorio()
        ' The form is cleared whether or not the report ran, including when the note check refused
        ' it.
        supLimpaForm(Me.Form)
        Exit Sub
Trata_Erro:
        Call supTrataErro(Err, Nothing)
    End Sub

    ''' <summary>
    ''' Resets every filter to its default. The start becomes the first of the current month (in
    ''' March 2024, "01/03/2024") and the end becomes 31/12 of the current year.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        On Error GoTo Trata_Erro
        mskdtInicial.Clear()
        ' Format6 with "00" pads the month to two digits, so March gives "03".
        mskdtInicial.Text = "01/" & Format6(VB.Month(Now), "00", 0, 0) & "/" & Year(Now)
        Me.mskdtFim.Clear()
        mskdtFim.Text = CDate6("31/12/" & Year(Now))
        Me.mskcdAlmoxarifado.Clear()
        Me.mskUnidadeGestora.Clear()
        Me.mskUnidadeGestora.Description = ""
        Me.mskcdClasseReduzido.Clear()
        Me.mskcdMaterial.Clear()
        Me.optAlmoxarifadoNumerico.Value = True
        Me.optAlmoxarifadoAlfabetico.Value = False
        Me.optMaterialNumerico.Value = True
        Me.optMaterialAlfabetico.Value = False
        Me.optDescricaoMaterial1.Value = True
        Me.optDescricaoMaterial0.Value = False
        ' Empties locSaldo down to a single element.
        ReDim locSaldo(0)
        Call supVoltaCampo(mskdtInicial)
        ' locTipoMaterialSelecionado is set right after the option so the click handlers treat
        ' consumables as the current type on the next switch.
        Me.OptMatConsumo.Value = True
        locTipoMaterialSelecionado = OptMatConsumo.Text
        Exit Sub
Trata_Erro:
        Call supTrataErro(Err, Nothing)
    End Sub

    ''' <summary>
    ''' Makes sure ParametrosRelatorio holds row 55 by inserting a default row when the select finds
    ''' none. It then prepares the form; locPrimeiraVez = -1 lets the first Paint clear the form
    ''' once more.
    ''' </summary>
    Public Sub Form_Load()
        On Error GoTo Trata_Erro
        glbSQL = "SELECT TOP 1 cdRelatorio FROM ParametrosRelatorio WHERE cdRelatorio = 55"
        ' If the lookup itself fails, the load stops before the form is centred, cleared or given
        ' button permissions.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoSelect, glbPlataforma) Then
            Exit Sub
        End If
        If glbSnapShot.EOF Then
            glbSQL = "INSERT INTO ParametrosRelatorio "
            glbSQL = glbSQL & " VALUES "
            ' The insert gives only VALUES with no column list, so its values must follow the
            ' table's column order exactly.
            glbSQL = glbSQL & " (55,'Relatório Modelo 20 - TCE/RJ', 0, 0, 0, 'N', 'N', 'BENS EM ALMOXARIFADO - Arrolamento das Existências em <@Pdata        @>         Pg:" & ChrW(14) & "####', "
            glbSQL = glbSQL & " 'Roman 12cpi', 8, 0, 1, '<@P Nome da Prefeitura                        @>', "
            glbSQL = glbSQL & " 'Roman 10cpi', 8, 1, 1,  '', '', 0, 0, 0, 'Roman 17cpi', 8, 2, 'TCERJ@@@.rel', 0, -1)"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoManutencao, glbPlataforma) Then Exit Sub
        End If
        ' ---- MODELO 20 ---- arrolamento das Existências
        locPrimeiraVez = -1
        Call supTornaLabelTransparente(Me.Form)
        Call supCentralizaForm(Me.Form)
        Call funMudaHelp(Me.Form)
        Call supLimpaForm(Me.Form)
        Call supAtribuiPermissaoBotoes(Me.Form)
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Clears the form on the first paint after load only; locPrimeiraVez is set to 0 so later
    ''' repaints leave the user's input alone.
    ''' </summary>
    Public Sub Form_Paint()
        On Error GoTo Trata_Erro
        If locPrimeiraVez <> 0 Then
            locPrimeiraVez = 0
            Call supLimpaForm(Me.Form)
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Closes whichever of the three class-level recordsets were opened during validation or
    ''' printing; the ones never created stay Nothing and are skipped.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        On Error GoTo Trata_Erro
        If Not (snpMaterial Is Nothing) Then
            snpMaterial.Close()
        End If
        If Not (snpClassificacao Is Nothing) Then
            snpClassificacao.Close()
        End If
        If Not (snpMovimentoEntradaSaida Is Nothing) Then
            snpMovimentoEntradaSaida.Close()
        End If
        Exit Sub
Trata_Erro:
        Call supTrataErro(Err, Nothing)
    End Sub
#End Region

#Region "Procedimentos e Funções"

    ''' <summary>
    ''' Returns True when at least one product under the given classification prefix has a movement
    ''' in the storeroom during the year that starts on pDataMovimento. For example, 01/01/2024
    ''' searches from #01/01/2024# up to, but not including, #01/01/2025#. The report uses a False
    ''' result to mark a class as rejected.
    ''' </summary>
    Private Function funProcuraFilhoMovtoAnual(ByVal pcdClassificacao As String, ByVal pcdAlmoxarifado As Short, ByVal pDataMovimento As Date) As Boolean
        Dim Snap As DAORecordset
        ' The result is set to False before error trapping starts, so a failed query or any
        ' trapped error also reads as "no movement".
        funProcuraFilhoMovtoAnual = False
        On Error GoTo Trata_Erro
        glbSQL = "SELECT TOP 1 Produto.cdMaterial "
        If OptMatConsumo.Value Then
            glbSQL = glbSQL & " FROM Classificacao "
        Else
            glbSQL = glbSQL & " FROM Classificacao_Bens AS Classificacao "
        End If
        glbSQL = glbSQL & "    , Produto "
        glbSQL = glbSQL & "    , Movimento "
        glbSQL = glbSQL & " WHERE Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
        glbSQL = glbSQL & "   AND Produto.cdMaterial = Movimento.cdMaterial"
        ' Permanent goods are searched in storeroom 0 whatever storeroom was passed in;
        ' consumables use pcdAlmoxarifado.
        glbSQL = glbSQL & "   AND Movimento.cdAlmoxarifado = " & If(Not OptMatConsumo.Value, 0, pcdAlmoxarifado)
        ' The trailing * is the wildcard form of LIKE, so the code itself and every longer code
        ' that begins with it match.
        glbSQL = glbSQL & "   AND cdClassificacao Like '" & pcdClassificacao & "*'"
        ' Dates are written as #mm/dd/yyyy# literals, so the month comes first whatever the screen
        ' format is.
        glbSQL = glbSQL & "   AND dtMovimento >= #" & Format6(CDate6(pDataMovimento), "mm/dd/yyyy", 0, 0) & "# "
        glbSQL = glbSQL & "   AND dtMovimento < #" & Format6(DateAdd6("yyyy", 1, CDate6(pDataMovimento)), "mm/dd/yyyy", 0, 0) & "# "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoSelect, glbPlataforma, Snap) Then Exit Function
        funProcuraFilhoMovtoAnual = Not Snap.EOF
        Snap.Close()
        Exit Function
Trata_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Function

    ''' <summary>
    ''' Compares with the end date only when one has been typed, because the start field is usually
    ''' filled first.
    ''' </summary>
    Public Sub mskdtInicial_Leave()
        On Error GoTo Trata_Erro
        If Not supValidaCampo(Me.mskdtInicial) Then Exit Sub
        If Not supCampoPreenchido(Me.mskdtInicial) Then Exit Sub
        If Not supValidaData(Me.mskdtInicial, locData) Then Exit Sub
        If ((Me.mskdtFim.Text) <> "") AndAlso (DateDiff6("d", mskdtInicial.FormattedText, mskdtFim.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0) Then
            Call supSMsgBox("Data inicial não pode ser maior que data final.", vbExclamation)
            Call supVoltaCampo(mskdtInicial)
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' An empty value or "0" means every storeroom and skips all checks. Otherwise it requires a
    ''' known code, then membership in the typed managing unit, then user permission, in that order.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        On Error GoTo Trata_Erro
        Dim lMsgErro As String = ""
        If Not supValidaCampo(Me.mskcdAlmoxarifado) Then Exit Sub
        If (mskcdAlmoxarifado.Text = "") Or _
           (mskcdAlmoxarifado.Text = "0") Then
            mskcdAlmoxarifado.Description = "Todos"
            Exit Sub
        End If
        mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(Me.mskcdAlmoxarifado.Text)
        ' An empty description from funProcuraDsAlmoxarifado is treated as "code not registered".
        If mskcdAlmoxarifado.Description = "" Then
            Call supSMsgBox("Código do Almoxarifado não cadastrado.", vbExclamation)
            Call supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If
        If mskUnidadeGestora.Text <> "" Then
            ' fugValidaAlmoxarifadoPorUGInformada returns the text to show in lMsgErro, so the
            ' message comes from the helper and not from this form.
            If Not fugValidaAlmoxarifadoPorUGInformada(Me.mskcdAlmoxarifado.Text, Me.mskUnidadeGestora.Text, lMsgErro) Then
                Call supSMsgBox(lMsgErro, vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If
        If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
            Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
            Call supVoltaCampo(mskcdAlmoxarifado)
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Reads the chosen class from the table for the current goods type. locLike is set to -1 only
    ''' for synthetic ('S') classes, so the report then filters by prefix and not by the exact
    ''' reduced code.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        On Error GoTo Trata_Erro
        If Not supValidaCampo(Me.mskcdClasseReduzido) Then Exit Sub
        If (mskcdClasseReduzido.Text = "") Or _
           (mskcdClasseReduzido.Text = "0") Then
            mskcdClasseReduzido.Description = "Todos"
            Exit Sub
        End If
        If Not supCampoPreenchido(Me.mskcdClasseReduzido) Then Exit Sub
        ' locLike is reset before the lookup so an analytic class never keeps the prefix mode of
        ' an earlier synthetic one. The report reads locLike and locClassificacao only when the
        ' class field is not empty.
        locLike = 0
        If OptMatConsumo.Value Then
            glbSQL = "SELECT * FROM Classificacao "
        Else
            glbSQL = "SELECT * FROM Classificacao_Bens "
        End If
        ' CLng turns the typed text into a number for the WHERE clause; text that does not convert
        ' raises an error handled below.
        glbSQL = glbSQL & " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoSelect, glbPlataforma, snpClassificacao) Then
            Call supVoltaCampo(mskcdClasseReduzido)
            Exit Sub
        End If
        If snpClassificacao.RecordCount = 0 Then
            snpClassificacao.Close()
            Call supSMsgBox("Classificação não cadastrada!", vbExclamation)
            Call supVoltaCampo(mskcdClasseReduzido)
            Exit Sub
        End If
        mskcdClasseReduzido.Description = snpClassificacao![dsClassificacao].Value
        ' The full classification code is kept for the LIKE filter. For example, a synthetic class
        ' coded "3301" later gives LIKE '3301*' in the report queries.
        locClassificacao = snpClassificacao![cdClassificacao].Value
        If snpClassificacao![inNatureza].Value = "S" Then
            locLike = -1
        End If
        snpClassificacao.Close()
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Checks the material against the product type that matches the chosen option. The second
    ''' argument is 1 for consumables and 2 for permanent goods, the same split the report makes
    ''' with Produto.tpMaterial.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        On Error GoTo Trata_Erro
        If Not supValidaCampo(Me.mskcdMaterial) Then Exit Sub
        If (mskcdMaterial.Text = "") Or _
           (mskcdMaterial.Text = "0") Then
            mskcdMaterial.Description = "Todos"
            Exit Sub
        End If
        If Not supCampoPreenchido(Me.mskcdMaterial) Then Exit Sub
        If OptMatConsumo.Value Then
            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
        Else
            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 2, 0)
        End If
        ' An empty description means the material was not found for that type; focus returns to
        ' the field.
        If mskcdMaterial.Description = "" Then
            Call supSMsgBox("Material não cadastrado !", vbExclamation)
            Call supVoltaCampo(mskcdMaterial)
        End If
        Exit Sub
Trata_Erro:
        If Not (Err.Number) = 0 Then
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Checks operation-12 movements in storeroom 0 within the period, grouped by note, series and
    ''' supplier. One query finds notes with no row in NOTAFISCALBENS_UG_TCE and the other finds
    ''' notes with one. From the two counts it decides whether printing may go ahead and sets
    ''' glfAplicaFiltroUG. When printing is refused, it shows the notes that lack a unit in a grid.
    ''' </summary>
    Private Function funValidaNotaBensPatrimoniaisComUG(ByVal parDtInicio As Date, ByVal parDtFinal As Date) As Boolean
        Dim lContainerNotasWithoutUg As New clsContainer
        Dim lContainerNotasWithUg As New clsContainer
        Dim lContainerMSG As New clsContainer
        Dim lSQL As String

        ' The default True, with the filter off, also covers the case where neither query returns
        ' a note.
        funValidaNotaBensPatrimoniaisComUG = True
        Try
            ' The flag is reset first so a value left over from an earlier run cannot add unit
            ' joins to this one.
            glfAplicaFiltroUG = False
            lSQL = ""
            lSQL = lSQL & " SELECT MOVIMENTO.NRNOTA "
            lSQL = lSQL & "  ,MOVIMENTO.NRSERIE "
            lSQL = lSQL & "  ,MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "  ,fornecedor.nmFantasia "
            lSQL = lSQL & " FROM MOVIMENTO "
            lSQL = lSQL & " INNER JOIN FORNECEDOR ON FORNECEDOR.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR"
            lSQL = lSQL & " WHERE MOVIMENTO.CDALMOXARIFADO = 0 "
            lSQL = lSQL & "  AND ( "
            lSQL = lSQL & "     DTMOVIMENTO >= " & fugAjustaCampoSQL(parDtInicio, eDateContainer, False)
            lSQL = lSQL & "     AND DTMOVIMENTO <= " & fugAjustaCampoSQL(parDtFinal, eDateContainer, False)
            lSQL = lSQL & "     ) "
            lSQL = lSQL & "  AND NOT EXISTS ( "
            lSQL = lSQL & "     SELECT TOP 1 1 "
            lSQL = lSQL & "     FROM NOTAFISCALBENS_UG_TCE NF "
            lSQL = lSQL & "     WHERE NF.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADO "
            lSQL = lSQL & "        AND NF.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "        AND NF.NRNOTA = MOVIMENTO.NRNOTA "
            lSQL = lSQL & "        AND NF.NRSERIE = MOVIMENTO.NRSERIE "
            lSQL = lSQL & "     ) "
            lSQL = lSQL & "  AND MOVIMENTO.CDOPERACAO = 12"
            lSQL = lSQL & " GROUP BY MOVIMENTO.NRNOTA "
            lSQL = lSQL & "  ,MOVIMENTO.NRSERIE "
            lSQL = lSQL & "  ,MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "  ,fornecedor.nmFantasia"
            lContainerNotasWithoutUg.LoadFromSQL(lSQL, Nothing, 0, False)

            lSQL = ""
            lSQL = lSQL & " SELECT MOVIMENTO.NRNOTA "
            lSQL = lSQL & "  ,MOVIMENTO.NRSERIE "
            lSQL = lSQL & "  ,MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "  ,fornecedor.nmFantasia "
            lSQL = lSQL & " FROM MOVIMENTO "
            lSQL = lSQL & " INNER JOIN FORNECEDOR ON FORNECEDOR.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR"
            lSQL = lSQL & " WHERE MOVIMENTO.CDALMOXARIFADO = 0 "
            lSQL = lSQL & "  AND ( "
            lSQL = lSQL & "     DTMOVIMENTO >= " & fugAjustaCampoSQL(parDtInicio, eDateContainer, False)
            lSQL = lSQL & "     AND DTMOVIMENTO <= " & fugAjustaCampoSQL(parDtFinal, eDateContainer, False)
            lSQL = lSQL & "     ) "
            lSQL = lSQL & "  AND EXISTS ( "
            lSQL = lSQL & "     SELECT TOP 1 1 "
            lSQL = lSQL & "     FROM NOTAFISCALBENS_UG_TCE NF "
            lSQL = lSQL & "     WHERE NF.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADO "
            lSQL = lSQL & "        AND NF.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "        AND NF.NRNOTA = MOVIMENTO.NRNOTA "
            lSQL = lSQL & "        AND NF.NRSERIE = MOVIMENTO.NRSERIE "
            lSQL = lSQL & "     ) "
            lSQL = lSQL & "  AND MOVIMENTO.CDOPERACAO = 12"
            lSQL = lSQL & " GROUP BY MOVIMENTO.NRNOTA "
            lSQL = lSQL & "  ,MOVIMENTO.NRSERIE "
            lSQL = lSQL & "  ,MOVIMENTO.CDFORNECEDOR "
            lSQL = lSQL & "  ,fornecedor.nmFantasia"
            lContainerNotasWithUg.LoadFromSQL(lSQL, Nothing, 0, False)

            ' With no unit typed, only notes without a unit give True with the filter off, only
            ' linked notes give True with the filter on, and a mix gives False.
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                If lContainerNotasWithUg.Count = 0 And lContainerNotasWithoutUg.Count > 0 Then
                    funValidaNotaBensPatrimoniaisComUG = True
                    glfAplicaFiltroUG = False
                End If
                If lContainerNotasWithUg.Count > 0 And lContainerNotasWithoutUg.Count > 0 Then
                    funValidaNotaBensPatrimoniaisComUG = False
                End If
                If lContainerNotasWithUg.Count > 0 And lContainerNotasWithoutUg.Count = 0 Then
                    glfAplicaFiltroUG = True
                    funValidaNotaBensPatrimoniaisComUG = True
                End If
            Else
                If lContainerNotasWithUg.Count > 0 And lContainerNotasWithoutUg.Count = 0 Then
                    glfAplicaFiltroUG = True
                    funValidaNotaBensPatrimoniaisComUG = True
                End If
                If lContainerNotasWithUg.Count > 0 And lContainerNotasWithoutUg.Count > 0 Then
                    funValidaNotaBensPatrimoniaisComUG = False
                End If
                If lContainerNotasWithUg.Count = 0 And lContainerNotasWithoutUg.Count > 0 Then
                    funValidaNotaBensPatrimoniaisComUG = False
                End If
            End If

            ' The trailing spaces are part of these field names, and the FieldByName calls below
            ' must repeat them exactly.
            lContainerMSG.AddField("Fornecedor", eInteger)
            lContainerMSG.AddField("Nome Fantasia                                     ", eString)
            lContainerMSG.AddField("Nota             ", eString)
            lContainerMSG.AddField("Série  ", eString)

            ' Every False result above needs at least one note without a unit, so the grid lists
            ' exactly those notes.
            If Not funValidaNotaBensPatrimoniaisComUG Then
                Do While Not lContainerNotasWithoutUg.EOF
                    lContainerMSG.Insert()
                    lContainerMSG.FieldByName("Fornecedor").AsInteger = lContainerNotasWithoutUg.FieldByName("CDFORNECEDOR").AsInteger
                    lContainerMSG.FieldByName("Nome Fantasia                                     ").AsString = lContainerNotasWithoutUg.FieldByName("nmFantasia").AsString
                    lContainerMSG.FieldByName("Nota             ").AsString = lContainerNotasWithoutUg.FieldByName("NRNOTA").AsString
                    lContainerMSG.FieldByName("Série  ").AsString = lContainerNotasWithoutUg.FieldByName("NRSERIE").AsString
                    lContainerNotasWithoutUg.MoveNext()
                Loop
                If lContainerMSG.Count > 0 Then
                    funValidaNotaBensPatrimoniaisComUG = False
                    frmMsgBoxGrid.ShowForm("Geração não permitida." & vbNewLine & "Foram encontrados movimentos de Nota de Bens Patrimoniais sem a Unidade Gestora informada." & vbNewLine & "Acesse CM > Movimento > Nota de Compra > Bens Patrimoniais para ajustar a informação.", "Nota de Bens Patrimoniais sem Unidade Gestora", lContainerMSG, False, True, True, True, True, Nothing, False)
                End If
            End If
        Catch ex As Exception
            Call supTrataErro(Err, Nothing)
        Finally
            ' Both query containers are released whether the checks finished or an exception was
            ' handled.
            lContainerNotasWithoutUg = Nothing
            lContainerNotasWithUg = Nothing
        End Try
    End Function
#End Region

#Region "Variáveis"

    ''' <summary>
    ''' Recordsets are kept at class level so Form_Unload can close whatever the class Leave handler
    ''' or the report left open.
    ''' </summary>
    Private snpMaterial As DAORecordset
    Private snpClassificacao As DAORecordset
    Private snpMovimentoEntradaSaida As DAORecordset
    ''' <summary>
    ''' -1 after load until the first Paint sets it to 0.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' 0 means the report filters by exact reduced class, and -1 means it filters by classification
    ''' prefix; set by mskcdClasseReduzido_Leave.
    ''' </summary>
    Private locLike As Short
    ''' <summary>
    ''' Filled by mskcdClasseReduzido_Leave for the prefix filter, and also set to "" and reassigned
    ''' to each row's classification while the report prints.
    ''' </summary>
    Private locClassificacao As String = ""
    ''' <summary>
    ''' Passed to every supValidaData call on this screen.
    ''' </summary>
    Private locData As Date
    ''' <summary>
    ''' Classification at the last class break in the report loop; set to "99999" once a group's
    ''' rows are done.
    ''' </summary>
    Private locQuebraClasse As String = ""
    Private locLinha As String = ""
    Private impValor As String = ""
    Private locSaldoSemMovimento As Decimal
    Private locSaldoSemMovimentoAlmox As Decimal
    Private locSaldo() As typSaldos
    ''' <summary>
    ''' Text of the goods-type option chosen last; the option click handlers compare it with the
    ''' option captions to detect a real switch.
    ''' </summary>
    Private locTipoMaterialSelecionado As String = ""
    Private locTitulo3 As String = ""
    ''' <summary>
    ''' Set by funValidaNotaBensPatrimoniaisComUG. When True on the permanent path, each
    ''' per-material query keeps only movements whose note is linked to the current group's managing
    ''' unit.
    ''' </summary>
    Private glfAplicaFiltroUG As Boolean

#End Region

#Region "ConstantesTituloRelatorio"
    ''' <summary>
    ''' Fixed column rules of the table header; the separator positions used by supMontaLinha in the
    ''' report must line up with them.
    ''' </summary>
    Const locTitulo1 As String = "+--------------------+---------------------------------------+------------+-----------------+-----------------------------------+-----------------+-----------------------------------|"
    Const locTitulo2 As String = "|                    |                                       |            |  Saldo Período  |           Movimento de            |                 |            Valor R$               |"
    Const locTitulo4 As String = "|   Classificação    | Especificação                         |  Medida    |    Quantidade   |       Entradas  |    Saídas       | Inventariada    |    Unitário     |     Total       |"
    Const locTitulo5 As String = "+--------------------+---------------------------------------+------------+-----------------+-----------------+-----------------+-----------------+-----------------+-----------------+"
#End Region

#Region "RelatorioModelo20TCERJ"

    ''' <summary>
    ''' Classification found to have no movement in the year; later rows whose codes begin with it
    ''' skip the yearly search.
    ''' </summary>
    Dim locClasseRejeitada As String = ""

    ''' <summary>
    ''' Builds the list of groups to print. For each group it prints a header, walks the
    ''' classification/material rows and runs one query per analytic material for period entries and
    ''' exits, the opening balance and the closing balance. Rows are printed only when they have
    ''' something to show. Footers are added whenever a page runs short, and at the end of each
    ''' group.
    ''' </summary>
    Private Sub subImprimeRelatorio()
        Dim locFinalRel As Short
        Dim locRodape As String = ""
        On Error GoTo Trata_Erro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        Dim locPagina As Short = 0
        ' One row per printed section: managing unit, storeroom code and storeroom description.
        Dim oUnidadeGestora As clsContainer = New clsContainer
        With oUnidadeGestora
            .AddField("cdUnidadeGestora", eInteger)
            .AddField("cdAlmoxarifado", eInteger)
            .AddField("dsAlmoxarifado", eString)
        End With
        ' The consumables groups are the distinct storerooms that hold a balance for a type-1
        ' product in a classification and that appear in PermissaoAlmoxarifado for the current
        ' user.
        If Me.OptMatConsumo.Value Then
            glbSQL = "SELECT DISTINCT Almoxarifado.cdUnidadeGestora, Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado"
            glbSQL = glbSQL & " FROM ((Almoxarifado INNER JOIN Saldo ON "
            glbSQL = glbSQL & " Almoxarifado.cdAlmoxarifado = Saldo.cdAlmoxarifado) "
            glbSQL = glbSQL & " INNER JOIN Produto ON Saldo.cdMaterial = "
            glbSQL = glbSQL & " Produto.cdMaterial) INNER JOIN Classificacao ON "
            glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
            glbSQL = glbSQL & " AND Produto.tpMaterial = 1"
            glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"
            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            End If
            If mskUnidadeGestora.Text <> "" Then
                ' The text is compared with 9990 as a number, so codes from 9990 up leave the
                ' storeroom list unfiltered by unit.
                If mskUnidadeGestora.Text < 9990 Then
                    glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN"
                    glbSQL = glbSQL & " (SELECT UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                    glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text) & ")"
                End If
            End If

            ' Same class rule as the per-group material query: an exact reduced code when locLike
            ' is 0, otherwise a prefix match on locClassificacao.
            If mskcdClasseReduzido.Text <> "" Then
                If locLike = 0 Then
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                Else
                    glbSQL = glbSQL & " AND cdClassificacao LIKE '" & locClassificacao & "*'"
                End If
            End If
            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
            End If
            If optAlmoxarifadoNumerico.Value Then
                glbSQL = glbSQL & " ORDER BY Almoxarifado.cdAlmoxarifado "
            Else
                glbSQL = glbSQL & " ORDER BY dsAlmoxarifado "
            End If
            ' A LoadFromSQL failure jumps to the handler with no active error; the handler copes
            ' with that case.
            If Not oUnidadeGestora.LoadFromSQL(glbSQL, Nothing, 0, False) Then GoTo Trata_Erro
            If oUnidadeGestora.EOF Then
                supSMsgBox("Não existem dados a imprimir.", vbExclamation)
                GoTo Finaliza
            Else
                ' Consumables go straight to printing, so the permanent-goods block below runs
                ' only when that option is chosen.
                GoTo AcheiReg
            End If
        End If

        ' For permanent goods there is one group per managing unit found on the note links of
        ' operation-12 movements in storeroom 0 during the period. All groups show storeroom 0 as
        ' "Não estocável", and movements with no link are grouped under -1.
        If Me.OptMatPermanente.Value Then
            glbSQL = ""
            glbSQL = glbSQL & "  SELECT COALESCE(NF.cdUG,-1) as cdUnidadeGestora, 0 as cdAlmoxarifado, 'Não estocável' as dsAlmoxarifado "
            glbSQL = glbSQL & " FROM MOVIMENTO  "
            glbSQL = glbSQL & " INNER JOIN FORNECEDOR ON FORNECEDOR.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR  "
            glbSQL = glbSQL & " LEFT JOIN NOTAFISCALBENS_UG_TCE NF ON  NF.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADO  "
            glbSQL = glbSQL & "       AND NF.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR  "
            glbSQL = glbSQL & "       AND NF.NRNOTA = MOVIMENTO.NRNOTA  "
            glbSQL = glbSQL & "       AND NF.NRSERIE = MOVIMENTO.NRSERIE  "
            glbSQL = glbSQL & " WHERE MOVIMENTO.CDALMOXARIFADO = 0  "
            glbSQL = glbSQL & "   AND (  "
            glbSQL = glbSQL & "     DTMOVIMENTO >= " & supRetornaDataSQL(Me.mskdtInicial.FormattedText)
            glbSQL = glbSQL & "     AND DTMOVIMENTO <= " & supRetornaDataSQL(Me.mskdtFim.FormattedText)
            glbSQL = glbSQL & "     )  "
            If Me.OptMatPermanente.Value And Me.mskUnidadeGestora.Text <> "" Then
                If CInt(mskUnidadeGestora.Text) < 9990 Then
                    glbSQL = glbSQL & "     AND NF.cdUG = " & Val(Me.mskUnidadeGestora.Text)
                End If
            End If
            glbSQL = glbSQL & "   AND MOVIMENTO.CDOPERACAO = 12  "
            glbSQL = glbSQL & " GROUP BY NF.cdUG "
            If Not oUnidadeGestora.LoadFromSQL(glbSQL, Nothing, 0, False) Then GoTo Trata_Erro
            Do While Not oUnidadeGestora.EOF
                ' -1 groups (notes with no unit link) are given the unit from
                ' funRetornaUGAdministracaoDireta. For example, groups 3 and -1 become 3 and that
                ' unit's code.
                If oUnidadeGestora.FieldByName("cdUnidadeGestora").AsInteger = -1 Then oUnidadeGestora.FieldByName("cdUnidadeGestora").AsInteger = CInt(funRetornaUGAdministracaoDireta)
                oUnidadeGestora.MoveNext()
            Loop
            ' When no movement matched, a single placeholder group is added (the typed unit, or
            ' the direct-administration unit) so the report still prints one section.
            If oUnidadeGestora.Count = 0 Then
                With oUnidadeGestora
                    .Insert()
                    If Me.mskUnidadeGestora.Text <> "" Then
                        .FieldByName("cdUnidadeGestora").AsInteger = Val(Me.mskUnidadeGestora.Text)
                    Else
                        .FieldByName("cdUnidadeGestora").AsInteger = funRetornaUGAdministracaoDireta
                    End If

                    .FieldByName("cdAlmoxarifado").AsInteger = 0
                    .FieldByName("dsAlmoxarifado").AsString = "Não estocável"
                End With
            End If
            ' The replacement loop above left the cursor at EOF, so it must go back to the first
            ' group before printing.
            oUnidadeGestora.MoveFirst()
        End If

AcheiReg:
        ' Set before the modal footer form opens.
        glbTipoModeloTCERJ = "Modelo20"
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Dim objfrmRelatorioCompRodape As clrRelatorioCompRodape
        objfrmRelatorioCompRodape = supInicializaFormModal(Of frmRelatorioCompRodape, clrRelatorioCompRodape)()
        Call supAbreFormModal(objfrmRelatorioCompRodape, "", True)

        locSaldoSemMovimento = 0
        ' The buffer must hold 80 characters before GetProfileString fills it with the "device"
        ' entry of the [windows] section. The text before the first comma is kept as the printer
        ' name.
        locRodape = String6(80, " ")
        glbErro = GetProfileString("windows", "device", "Padrão", locRodape, 80)
        If InStr(locRodape, ",") > 0 Then
            locRodape = Left(locRodape, (InStr(locRodape, ",") - 1))
        End If
        ' The printer attribute call here uses 2 as its last argument, and the one at Finaliza
        ' uses 1. If this call fails, the routine ends before any report starts.
        If Not (supGravaUnicoAtributoImpressora(locRodape, 1, 2)) Then Exit Sub

        ' If report setup fails, printing is skipped, but Finaliza still runs the printer call
        ' with 1 and the cleanup.
        If Not supInicializaRelatorio(102, "<SR>", Nothing) Then
            GoTo Finaliza
        End If
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        Dim locValorPagina As Decimal = 0
        Dim locTotalAlmox As Decimal = 0

        ' locPagina counts pages across all groups and is shown as a four-digit page number.
        Do While Not oUnidadeGestora.EOF
            ' Each group starts on a new page, so the counter goes up before its header is
            ' printed.
            locPagina = locPagina + 1
            ' glbRelatorioCancelado is checked at the group, material and end-of-rows levels so a
            ' cancel stops at the next of these checks.
            If glbRelatorioCancelado Then Exit Do
            Call supImprimeLinha("+-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------+", "")
            Call supImprimeLinha("| BENS EM ALMOXARIFADO - Arrolamento das Existências em " & mskdtFim.FormattedText & _
                "                                                                                                       Página: " & Format6(locPagina, "0000", 0, 0) & " |", "")
            Call supImprimeLinha("|                                                                                                                                                                                     |", "")
            Call supImprimeLinha("+-------------------------------------------------------------------------+-----------------------------------------------------+-----------------------------------------------------+", "")
            Call supImprimeLinha("| Entidade" & Space(64) & "| Município                                           | Unidade de Controle                                 |", "")
            ' Left(text & Space(n), n) pads or cuts each value to its column width. The storeroom
            ' description is then padded to 45 characters with Space(45 - Len6).
            Call supImprimeLinha("| " & Left(FunRetornaDsUnidadeGestora(oUnidadeGestora.FieldByName("cdUnidadeGestora").Value) & Space(72), 72) & "| " & Left(funLeParametro("Municipio") & Space(52), 52) & "| " & _
                Format6(oUnidadeGestora.FieldByName("cdAlmoxarifado").Value, "0000", 0, 0) & " - " & oUnidadeGestora.FieldByName("dsAlmoxarifado").AsString & Space(45 - Len6(oUnidadeGestora.FieldByName("dsAlmoxarifado").AsString)) & "|", "")
            Call supImprimeLinha(locTitulo1, "<N>")
            Call supImprimeLinha(locTitulo2, "<N>")
            ' This header line holds the report period, so it is rebuilt for each page and cannot
            ' be a constant.
            locTitulo3 = "|     Código de      |                                       | Unidade de |     Anterior    |  " & mskdtInicial.FormattedText & " a " & mskdtFim.FormattedText & " Em Qtde  |  Quantidade     |___________________________________|"
            Call supImprimeLinha(locTitulo3, "<N>")
            Call supImprimeLinha(locTitulo4, "<N>")
            Call supImprimeLinha(locTitulo5, "<N>")
            ' Stays True until the first analytic row of the group has been handled.
            Dim lfPrimeiraVez As Boolean = True
            ' Lists classification rows with their products. Synthetic ('S') rows pass the filter
            ' as they are; analytic ('A') rows must match the product's class and, for
            ' consumables, have a Saldo row in the current storeroom. Results are sorted by
            ' classification code, then optionally by description.
            glbSQL = ""
            glbSQL = glbSQL & " SELECT Classificacao.cdClassificacao  "
            glbSQL = glbSQL & "      , Classificacao.cdClasseReduzido  "
            glbSQL = glbSQL & "      , Classificacao.nrNivel  "
            glbSQL = glbSQL & "      , Classificacao.inNatureza  "
            glbSQL = glbSQL & "      , Produto.cdMaterial  "
            glbSQL = glbSQL & "      , Produto.daMaterial  "
            glbSQL = glbSQL & "      , Produto.cdUnidadeMedida  "
            glbSQL = glbSQL & "      , UnidadeMedida.dsUnidadeMedida  "
            glbSQL = glbSQL & " FROM ("
            If OptMatConsumo.Value Then
                glbSQL = glbSQL & "       Classificacao "
            Else
                glbSQL = glbSQL & "       Classificacao_Bens AS Classificacao "
            End If
            glbSQL = glbSQL & "       LEFT JOIN Produto ON Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
            glbSQL = glbSQL & "       LEFT JOIN UnidadeMedida ON Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida )"
            glbSQL = glbSQL & " LEFT JOIN Saldo ON Produto.cdMaterial = Saldo.cdMaterial  "
            If OptMatConsumo.Value Then
                glbSQL = glbSQL & " WHERE Produto.tpMaterial = 1  "
            Else
                glbSQL = glbSQL & " WHERE Produto.tpMaterial = 2  "
            End If
            glbSQL = glbSQL & "   AND (  "
            glbSQL = glbSQL & "     Classificacao.inNatureza = 'S'  "
            glbSQL = glbSQL & "     OR (Classificacao.inNatureza = 'A'  "
            glbSQL = glbSQL & "       AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
            If OptMatConsumo.Value Then
                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger & "))"
            Else
                glbSQL = glbSQL & " )) "
            End If

            If mskcdClasseReduzido.Text <> "" Then
                If locLike = 0 Then
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                Else
                    glbSQL = glbSQL & " AND cdClassificacao LIKE '" & locClassificacao & "*'"
                End If
            End If
            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
            End If
            glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao "
            glbSQL = glbSQL & "        , Classificacao.cdClasseReduzido "
            glbSQL = glbSQL & "        , Classificacao.nrNivel "
            glbSQL = glbSQL & "        , Classificacao.inNatureza "
            glbSQL = glbSQL & "        , Produto.cdMaterial "
            glbSQL = glbSQL & "        , Produto.cdUnidadeMedida "
            glbSQL = glbSQL & "        , Produto.daMaterial"
            glbSQL = glbSQL & "        , UnidadeMedida.dsUnidadeMedida "
            glbSQL = glbSQL & " ORDER BY Classificacao.cdClassificacao "
            If optMaterialAlfabetico.Value Then
                glbSQL = glbSQL & " ,Produto.daMaterial"
            End If
            ' A failed query ends the whole group loop, not just this group.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoSelect, glbPlataforma, snpMaterial) Then
                Exit Do
            End If
            ' A group with no classification rows is skipped, even though its header has already
            ' been printed.
            If snpMaterial.EOF Then GoTo Continue_Almoxarifado
            Dim locQuebraNatureza As String
            ' Break values start from the first row so the first row does not count as a change of
            ' class.
            locQuebraClasse = snpMaterial.Fields("cdClassificacao").Value
            locQuebraNatureza = snpMaterial.Fields("inNatureza").Value
            locClassificacao = ""
            locClasseRejeitada = ""
            locSaldoSemMovimentoAlmox = 0
            snpMaterial.MoveFirst()
            Dim LocQtdeRegistrosLidos As Integer = 0
            ' Only analytic rows run the per-material query and can print. Synthetic rows only
            ' pass through the page-end check at the bottom of the loop.
            Do While Not snpMaterial.EOF
                If glbRelatorioCancelado Then
                    Exit Do
                End If
                LocQtdeRegistrosLidos += 1
                impValor = ""
                If snpMaterial.Fields("inNatureza").Value = "A" Then
                    ' Progress is the share of rows read so far. For example, row 50 of 200 shows
                    ' 25.0 % with the "#,#0.0" format.
                    frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Processando Material " & _
                        snpMaterial.Fields("cdMaterial").Value & " - " & Format6(((LocQtdeRegistrosLidos * 100) / snpMaterial.RecordCount), "#,#0.0", 0, 0) & " %"
                    frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()

                    ' One row per material (per storeroom for consumables, via the SALDO base). T1
                    ' sums the period's entries and exits. T2 is the latest movement up to the end
                    ' date, giving the closing quantity, value and average cost. T3 is the latest
                    ' movement before the start date, giving the opening quantity.
                    glbSQL = ""
                    glbSQL = glbSQL & " SELECT T1.*"
                    glbSQL = glbSQL & "      , T2.*"
                    glbSQL = glbSQL & "      , T3.* "
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & " FROM SALDO "
                    Else
                        ' For permanent goods, Produto stands in as the base under the alias
                        ' SALDO, so the later SALDO column references still work.
                        glbSQL = glbSQL & " FROM PRODUTO AS SALDO "
                    End If
                    glbSQL = glbSQL & " LEFT JOIN "
                    glbSQL = glbSQL & "  (SELECT Movimento.cdAlmoxarifado"
                    glbSQL = glbSQL & "        , cdMaterial "
                    glbSQL = glbSQL & "        , COALESCE(SUM(qtdeEntrada),0) AS TotalQuantidadeEntrada "
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & "        , COALESCE(SUM(qtdeSaida),0) AS TotalQuantidadeSaida "
                    Else
                        glbSQL = glbSQL & "        , COALESCE(SUM(qtdeEntrada),0) AS TotalQuantidadeSaida "
                        glbSQL = glbSQL & "        , COALESCE(vlPrecoUnitario,0) AS vlPrecoUnitario "
                    End If
                    glbSQL = glbSQL & "     FROM Movimento "
                    ' When the note check turned the unit filter on, only movements whose note is
                    ' linked to the current group's unit are counted.
                    If Me.OptMatPermanente.Value And glfAplicaFiltroUG Then
                        glbSQL = glbSQL & " INNER JOIN NotaFiscalBens_UG_TCE NF ON NF.cdAlmoxarifado = MOVIMENTO.cdAlmoxarifado "
                        glbSQL = glbSQL & "     AND NF.cdFornecedor = MOVIMENTO.cdFornecedor "
                        glbSQL = glbSQL & "     AND NF.nrNota = MOVIMENTO.NrNota "
                        glbSQL = glbSQL & "     AND NF.nrSerie = MOVIMENTO.nrSerie "
                        glbSQL = glbSQL & "     and NF.cdUG = " & oUnidadeGestora.FieldByName("cdUnidadeGestora").AsInteger
                    End If
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & "    WHERE Movimento.cdAlmoxarifado = " & oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger
                    Else
                        glbSQL = glbSQL & "    WHERE Movimento.cdAlmoxarifado = 0 "
                    End If
                    glbSQL = glbSQL & "      AND cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                    glbSQL = glbSQL & "      AND (dtMovimento >= " & supRetornaDataSQL(Me.mskdtInicial.FormattedText)
                    glbSQL = glbSQL & "           AND dtMovimento <= " & supRetornaDataSQL(Me.mskdtFim.FormattedText)
                    glbSQL = glbSQL & "          ) "
                    glbSQL = glbSQL & "  GROUP BY Movimento.cdAlmoxarifado "
                    glbSQL = glbSQL & "         , cdMaterial "
                    If Me.OptMatPermanente.Value Then
                        glbSQL = glbSQL & "         , vlPrecoUnitario "
                    End If
                    ' T1, T2 and T3 join on the storeroom: the Saldo row's storeroom for
                    ' consumables and the constant 0 for permanent goods.
                    glbSQL = glbSQL & "  ) AS T1 ON T1.CDALMOXARIFADO = " & _
                                    (If(Me.OptMatConsumo.Value, " SALDO.CDALMOXARIFADO ", " 0 "))
                    glbSQL = glbSQL & "         AND T1.CDMATERIAL = SALDO.cdMaterial "
                    glbSQL = glbSQL & " LEFT JOIN "
                    glbSQL = glbSQL & "  (SELECT TOP 1 Movimento.cdAlmoxarifado"
                    glbSQL = glbSQL & "        , cdMaterial "
                    glbSQL = glbSQL & "        , COALESCE(sldQuantidade,0) as sldQuantidade "
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & "        , COALESCE(sldValor,0) as sldValor "
                    Else
                        ' Permanent goods have no stored balance value, so the closing value is
                        ' worked out as the quantity entered times the average cost of that latest
                        ' movement.
                        glbSQL = glbSQL & "        , COALESCE(qtdeEntrada * vlCustoMedio,0) as sldValor "
                    End If
                    glbSQL = glbSQL & "        , COALESCE(vlCustoMedio,0) as vlCustoMedio "
                    glbSQL = glbSQL & "     FROM Movimento "
                    If Me.OptMatPermanente.Value And glfAplicaFiltroUG Then
                        glbSQL = glbSQL & " INNER JOIN NotaFiscalBens_UG_TCE NF ON NF.cdAlmoxarifado = MOVIMENTO.cdAlmoxarifado "
                        glbSQL = glbSQL & "     AND NF.cdFornecedor = MOVIMENTO.cdFornecedor "
                        glbSQL = glbSQL & "     AND NF.nrNota = MOVIMENTO.NrNota "
                        glbSQL = glbSQL & "     AND NF.nrSerie = MOVIMENTO.nrSerie "
                        glbSQL = glbSQL & "     and NF.cdUG = " & oUnidadeGestora.FieldByName("cdUnidadeGestora").AsInteger
                    End If
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & "    WHERE Movimento.cdAlmoxarifado = " & oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger
                    Else
                        glbSQL = glbSQL & "    WHERE Movimento.cdAlmoxarifado = 0 "
                    End If
                    glbSQL = glbSQL & "      AND cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                    glbSQL = glbSQL & "      AND dtMovimento <= " & supRetornaDataSQL(Me.mskdtFim.FormattedText)
                    ' TOP 1 with this ordering picks the latest movement. On equal dates the
                    ' higher nrLancamento wins, so entries 7 and 9 on one day give 9.
                    glbSQL = glbSQL & "    ORDER BY Movimento.dtMovimento DESC "
                    glbSQL = glbSQL & "           , Movimento.nrLancamento DESC "
                    glbSQL = glbSQL & "  ) AS T2 ON T2.CDALMOXARIFADO = " & _
                                    (If(Me.OptMatConsumo.Value, " SALDO.CDALMOXARIFADO ", " 0 "))
                    glbSQL = glbSQL & "         AND T2.CDMATERIAL = SALDO.cdMaterial "
                    glbSQL = glbSQL & " LEFT JOIN "
                    glbSQL = glbSQL & "  (SELECT TOP 1 Movimento.cdAlmoxarifado"
                    glbSQL = glbSQL & "        , cdMaterial "
                    glbSQL = glbSQL & "        , COALESCE(sldQuantidade,0) AS SaldoAnterior "
                    glbSQL = glbSQL & "     FROM Movimento "
                    If Me.OptMatPermanente.Value And glfAplicaFiltroUG Then
                        glbSQL = glbSQL & " INNER JOIN NotaFiscalBens_UG_TCE NF ON NF.cdAlmoxarifado = MOVIMENTO.cdAlmoxarifado "
                        glbSQL = glbSQL & "     AND NF.cdFornecedor = MOVIMENTO.cdFornecedor "
                        glbSQL = glbSQL & "     AND NF.nrNota = MOVIMENTO.NrNota "
                        glbSQL = glbSQL & "     AND NF.nrSerie = MOVIMENTO.nrSerie "
                        glbSQL = glbSQL & "     and NF.cdUG = " & oUnidadeGestora.FieldByName("cdUnidadeGestora").AsInteger
                    End If
                    ' T3 always uses the group's storeroom code, which is 0 for every
                    ' permanent-goods group, so it still matches the join.
                    glbSQL = glbSQL & "    WHERE Movimento.cdAlmoxarifado = " & oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger
                    glbSQL = glbSQL & "      AND cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                    glbSQL = glbSQL & "      AND dtMovimento < " & supRetornaDataSQL(Me.mskdtInicial.FormattedText)
                    glbSQL = glbSQL & "    ORDER BY Movimento.dtMovimento DESC "
                    glbSQL = glbSQL & "           , Movimento.nrLancamento DESC "
                    glbSQL = glbSQL & "  ) AS T3 ON T3.CDALMOXARIFADO = " & _
                                    (If(Me.OptMatConsumo.Value, " SALDO.CDALMOXARIFADO ", " 0 "))
                    glbSQL = glbSQL & "         AND T3.CDMATERIAL = SALDO.cdMaterial "
                    If OptMatConsumo.Value Then
                        glbSQL = glbSQL & " WHERE Saldo.cdAlmoxarifado = " & oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger
                        glbSQL = glbSQL & "   AND Saldo.cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                    Else
                        glbSQL = glbSQL & "   WHERE Saldo.cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                    End If

                    ' The recordset from the previous material is closed before the variable is
                    ' reused, because the class-level reference is replaced on every material.
                    If Not (snpMovimentoEntradaSaida Is Nothing) Then snpMovimentoEntradaSaida.Close()
                    snpMovimentoEntradaSaida = Nothing
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, eTipoSelect, glbPlataforma, snpMovimentoEntradaSaida) Then Exit Do
                    ' locExistem starts True when an opening or closing balance row exists. Rows
                    ' under a class with no movement in the year are still printed in that case.
                    Dim locExistem As Boolean = False
                    If Not snpMovimentoEntradaSaida.EOF Then
                        locExistem = (Not IsNull(snpMovimentoEntradaSaida.Fields("SaldoAnterior")) Or
                        Not IsNull(snpMovimentoEntradaSaida.Fields("sldQuantidade")))
                    End If
                    Do While Not snpMovimentoEntradaSaida.EOF
                        If Not snpMovimentoEntradaSaida.EOF Then
                            ' Only consumables add to the page and storeroom totals. For permanent
                            ' goods both totals get zero, so their footer amounts come out as 0.
                            If OptMatConsumo.Value Then
                                locValorPagina += If(IsNull(snpMovimentoEntradaSaida.Fields("sldValor")), 0, snpMovimentoEntradaSaida.Fields("sldValor").Value)
                            Else
                                locValorPagina += 0
                            End If
                            If (If(IsNull(snpMovimentoEntradaSaida.Fields("sldValor")), 0, snpMovimentoEntradaSaida.Fields("sldValor").Value) > 0) Then
                                If OptMatConsumo.Value Then
                                    locTotalAlmox += If(IsNull(snpMovimentoEntradaSaida.Fields("sldValor")), 0, snpMovimentoEntradaSaida.Fields("sldValor").Value)
                                Else
                                    locTotalAlmox += 0
                                End If
                            Else
                                If Me.OptMatPermanente.Value = True Then
                                    locTotalAlmox = locTotalAlmox + 0
                                End If
                            End If
                        End If
                        If Me.OptMatPermanente.Value Then
                            If IsNull(snpMovimentoEntradaSaida.Fields("cdMaterial")) Then GoTo Continue_Material
                        End If
                        ' Rows under an already rejected prefix skip the yearly search. They are
                        ' printed only when a balance exists; otherwise the row moves on to the
                        ' next material.
                        If (locClasseRejeitada <> "") And snpMaterial.Fields("cdClassificacao").Value Like locClasseRejeitada & "*" Then
                            If locExistem = False Then
                                GoTo Continue_Laco
                            Else
                                GoTo Processa_Material
                            End If
                        End If
                        ' A class with no movement in the year that starts on the report start
                        ' date is remembered as rejected. Its row is still printed when it has a
                        ' balance. A class that does have movement clears the rejection.
                        If Not funProcuraFilhoMovtoAnual(snpMaterial.Fields("cdClassificacao").Value, oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger, CDate6(Me.mskdtInicial.FormattedText)) Then
                            locClasseRejeitada = snpMaterial.Fields("cdClassificacao").Value
                            If locExistem = False Then
                                GoTo Continue_Laco
                            End If
                        Else
                            locClasseRejeitada = ""
                        End If
Processa_Material:
                        ' When the classification changes and is not the rejected one, the break
                        ' trackers take the new class's code and nature.
                        If Trim(locQuebraClasse) <> snpMaterial.Fields("cdClassificacao").Value And _
                            locClasseRejeitada <> snpMaterial.Fields("cdClassificacao").Value Then
                            If lfPrimeiraVez = False Then
                                locQuebraClasse = snpMaterial.Fields("cdClassificacao").Value
                                Dim locNivel As Short = snpMaterial.Fields("nrNivel").Value
                                locQuebraNatureza = snpMaterial.Fields("inNatureza").Value
                            Else
                                locQuebraClasse = snpMaterial.Fields("cdClassificacao").Value
                                Dim locNivel As Short = snpMaterial.Fields("nrNivel").Value
                                locQuebraNatureza = snpMaterial.Fields("inNatureza").Value
                            End If
                        End If
                        If snpMaterial.Fields("inNatureza").Value = "A" Then
                            ' After a form feed (glbSaltouPagina True) the page header is printed
                            ' again, with the next page number, before the next analytic row.
                            If glbSaltouPagina = True Then
                                locPagina = locPagina + 1
                                Call supImprimeLinha("+-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------+", "")
                                Call supImprimeLinha("| BENS EM ALMOXARIFADO - Arrolamento das Existências em " & mskdtFim.FormattedText & _
                                    "                                                                                                       Pagina: " & Format6(locPagina, "0000", 0, 0) & " |", "")
                                Call supImprimeLinha("|                                                                                                                                                                                     |", "")
                                Call supImprimeLinha("+-------------------------------------------------------------------------+-----------------------------------------------------+-----------------------------------------------------+", "")
                                Call supImprimeLinha("| Entidade" & Space(64) & "| Município                                           | Unidade de Controle                                 |", "")
                                Call supImprimeLinha("| " & Left(FunRetornaDsUnidadeGestora(oUnidadeGestora.FieldByName("cdUnidadeGestora").Value) & Space(72), 72) & "| " & Left(funLeParametro("Municipio") & Space(52), 52) & "| " & _
                                    Format6(oUnidadeGestora.FieldByName("cdAlmoxarifado").AsInteger, "0000", 0, 0) & " - " & oUnidadeGestora.FieldByName("dsAlmoxarifado").AsString & Space(45 - Len6(oUnidadeGestora.FieldByName("dsAlmoxarifado").AsString)) & "|", "")
                                Call supImprimeLinha(locTitulo1, "<N>")
                                Call supImprimeLinha(locTitulo2, "<N>")
                                locTitulo3 = "|     Código de      |                                       | Unidade de |     Anterior    |  " & mskdtInicial.FormattedText & " a " & mskdtFim.FormattedText & " Em Qtde  |  Quantidade     |___________________________________|"
                                Call supImprimeLinha(locTitulo3, "<N>")
                                Call supImprimeLinha(locTitulo4, "<N>")
                                Call supImprimeLinha(locTitulo5, "<N>")
                            End If
                            locClassificacao = snpMaterial.Fields("cdClassificacao").Value
                            ' The line is a 250-space buffer. supMontaLinha writes the column
                            ' separators at positions 1, 22, 62, 75, 93, 111, 129, 147, 165 and
                            ' 183, which match the header rules above.
                            locLinha = Space(250)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 21)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 61)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 74)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 92)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 110)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 128)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 146)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 164)
                            Call supMontaLinha(locLinha, "|", 1, "D", 1 + 182)
                            ' The classification is printed in glbMascClasse format at position 2
                            ' with width 19. The six-digit material code follows at position 24 in
                            ' the description column.
                            Call supMontaLinha(locLinha, supEditaMascara(snpMaterial.Fields("cdClassificacao").Value, glbMascClasse), 18 + 1, "D", 1 + 1)
                            Call supMontaLinha(locLinha, Format6(snpMaterial.Fields("cdMaterial").Value, "000000", 0, 0), 5 + 1, "E", 23 + 1)
                            If Me.optDescricaoMaterial0.Value Then
                                Call supMontaLinha(locLinha, Space(30), 29 + 1, "E", 30 + 1)
                            Else
                                Call supMontaLinha(locLinha, Mid(snpMaterial.Fields("daMaterial").Value, 1, 30), 29 + 1, "E", 30 + 1)
                            End If
                            Call supMontaLinha(locLinha, Mid(snpMaterial.Fields("dsUnidadeMedida").Value, 1, 10), 9 + 1, "E", 63 + 1)
                            ' locExistem is recomputed as a nonzero closing value or a nonzero
                            ' opening quantity. For permanent goods, any entry in the period also
                            ' counts.
                            locExistem = If(IsNull(snpMovimentoEntradaSaida.Fields("sldValor")), 0, snpMovimentoEntradaSaida.Fields("sldValor").Value) <> 0 _
                            Or If(IsNull(snpMovimentoEntradaSaida.Fields("SaldoAnterior")), 0, snpMovimentoEntradaSaida.Fields("SaldoAnterior").Value) <> 0
                            If Me.OptMatPermanente.Value Then
                                If snpMovimentoEntradaSaida.Fields("totalQuantidadeEntrada").Value > 0 Then
                                    locExistem = True
                                End If
                            End If
                            ' Rows with nothing to show are skipped but still count as handled for
                            ' lfPrimeiraVez.
                            If locExistem Then
                                If Not snpMovimentoEntradaSaida.EOF Then
                                    ' Null columns come from a LEFT JOIN with no matching movement
                                    ' and print as 0,00.
                                    If IsNull(snpMovimentoEntradaSaida.Fields("SaldoAnterior")) Then
                                        impValor = "0,00"
                                    Else
                                        impValor = Format6(snpMovimentoEntradaSaida.Fields("SaldoAnterior").Value, "###,###,##0.00", 0, 0)
                                    End If
                                Else
                                    impValor = "0,00"
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.00", 0, 0), 14 + 1, "D", 76 + 1)
                                If IsNull(snpMovimentoEntradaSaida.Fields("totalQuantidadeEntrada")) Then
                                    impValor = "0,00"
                                Else
                                    impValor = Format6(snpMovimentoEntradaSaida.Fields("totalQuantidadeEntrada").Value, "###,###,##0.00", 0, 0)
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.00", 0, 0), 14 + 1, "D", 94 + 1)
                                If IsNull(snpMovimentoEntradaSaida.Fields("TotalQuantidadeSaida")) Then
                                    impValor = "0,00"
                                Else
                                    impValor = Format6(snpMovimentoEntradaSaida.Fields("TotalQuantidadeSaida").Value, "###,###,##0.00", 0, 0)
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.00", 0, 0), 14 + 1, "D", 112 + 1)
                                If Not IsNull(snpMovimentoEntradaSaida.Fields("sldQuantidade")) Then
                                    impValor = Format6(snpMovimentoEntradaSaida.Fields("sldQuantidade").Value, "###,###,##0.00", 0, 0)
                                Else
                                    impValor = "0,00"
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.00", 0, 0), 14 + 1, "D", 130 + 1)
                                ' The unit value column shows the average cost for consumables and
                                ' the period's unit price from T1 for permanent goods. With no
                                ' closing quantity it shows 0,00.
                                If Not IsNull(snpMovimentoEntradaSaida.Fields("sldQuantidade")) Then
                                    If Me.OptMatConsumo.Value Then
                                        impValor = Format6(snpMovimentoEntradaSaida.Fields("vlCustoMedio").Value, "###,##0.0000", 0, 0)
                                    Else
                                        impValor = Format6(snpMovimentoEntradaSaida.Fields("vlPrecoUnitario").Value, "###,##0.0000", 0, 0)
                                    End If
                                Else
                                    impValor = "0,00"
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.0000", 0, 0), 14 + 1, "D", 148 + 1)
                                If Not snpMovimentoEntradaSaida.EOF Then
                                    ' The total value column shows the closing value for
                                    ' consumables and always 0,00 for permanent goods.
                                    If (snpMovimentoEntradaSaida.Fields("sldValor").Value) > 0 Then
                                        If Me.OptMatConsumo.Value Then
                                            impValor = Format6(snpMovimentoEntradaSaida.Fields("sldValor").Value, "###,###,##0.00", 0, 0)
                                        Else
                                            impValor = Format6(0, "###,###,##0.00", 0, 0)
                                        End If
                                    Else
                                        impValor = "0,00"
                                        If Me.OptMatPermanente.Value Then
                                            impValor = Format6(0, "###,###,##0.00", 0, 0)
                                        End If
                                    End If
                                Else
                                    impValor = "0,00"
                                End If
                                Call supMontaLinha(locLinha, Format6(impValor, "#,##0.00", 0, 0), 14 + 1, "D", 166 + 1)

                                ' With the blank-description option, the row is printed with
                                ' "<CR>" and then the full description goes to supWordWrapString
                                ' with a width of 30.
                                If optDescricaoMaterial0.Value Then
                                    Call supImprimeLinha(locLinha, "<CR>")
                                    glbErro = supWordWrapString(snpMaterial.Fields("daMaterial").Value, 29 + 1, 29 + 1, True)
                                Else
                                    Call supImprimeLinha(locLinha, "")
                                End If
                                ' When fewer than 3 lines remain, the table is closed with a rule
                                ' and a new page is started inside the same material.
                                If glbLinhasRestantes < 3 Then
                                    Call supImprimeLinha(locTitulo5, "<N>")
                                    Call supNovaPagina()
                                End If
                            End If
                            lfPrimeiraVez = False
                        End If
                        locClassificacao = snpMaterial.Fields("cdClassificacao").Value
Continue_Material:
                        snpMovimentoEntradaSaida.MoveNext()
                    Loop
                End If
                ' A step forward and back checks whether this is the last material row without
                ' losing the position. At the end, locFinalRel = -1 makes the footer also show the
                ' storeroom total.
                snpMaterial.MoveNext()
                If snpMaterial.EOF Then locFinalRel = -1
                snpMaterial.MovePrevious()
                ' The footer, the form feed (character 12) and glbSaltouPagina are used only when
                ' 10 or fewer lines remain; otherwise the loop just moves on.
                If glbLinhasRestantes > 10 Then GoTo Continue_Laco
                Call Gosub_subImprimeRelatorio_ImprimeRodape(locTotalAlmox, locValorPagina, locFinalRel)
                Call supImprimeLinha(Chr6(CShort(12)), "")
                glbSaltouPagina = True
Continue_Laco:
                snpMaterial.MoveNext()
            Loop
            If glbRelatorioCancelado Then
                Exit Do
            End If
            ' End of the group's rows. locFinalRel = -1 so the closing footer adds the storeroom
            ' total, which is printed here only if no form feed has set glbSaltouPagina.
            locQuebraClasse = "99999"
            locFinalRel = -1
            If Not glbSaltouPagina Then
                Call Gosub_subImprimeRelatorio_ImprimeRodape(locTotalAlmox, locValorPagina, locFinalRel)
            End If
            ' Totals and the final-row flag are reset and a new page is started, so the next group
            ' begins clean.
            locTotalAlmox = 0
            locFinalRel = 0
            supNovaPagina()
Continue_Almoxarifado:
            oUnidadeGestora.MoveNext()
        Loop
        Call supFinalizaRelatorio(Nothing)
' Reached on normal end, on "no data" and from the error handler. The printer attribute is set
' back with 1 only when the name was read.
Finaliza:
        If locRodape <> "" Then
            If Not (supGravaUnicoAtributoImpressora(locRodape, 1, 1)) Then
                Exit Sub
            End If
        End If
        ' Errors are ignored from here on because any of these objects may never have been opened.
        On Error Resume Next
        snpMaterial.Close()
        oUnidadeGestora = Nothing
        snpMovimentoEntradaSaida.Close()
        snpMovimentoEntradaSaida = Nothing
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
' GoTo Trata_Erro after a failed LoadFromSQL arrives with no active error, where Resume could not
' be used. So Err.Number = 0 jumps straight to Finaliza, and real errors resume there.
Trata_Erro:
        oUnidadeGestora = Nothing
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Err.Number = 0 Then GoTo Finaliza
        Resume Finaliza
        Resume
    End Sub

    ''' <summary>
    ''' Closes the table and prints the page total. When locFinalRel is nonzero it adds " /
    ''' storeroom total". The amount is right-aligned in a 29-character cell: two amounts that join
    ''' to 19 characters get 10 spaces before them. The signature block follows, filled from the
    ''' glbEla*, glbConf*, glbVisto* and glbData globals.
    ''' </summary>
    Private Sub Gosub_subImprimeRelatorio_ImprimeRodape(ByVal locTotalAlmox As Decimal, ByRef locValorPagina As Decimal, ByVal locFinalRel As Short)
        On Error GoTo Trata_Erro
        Call supImprimeLinha(locTitulo5, "")
        If Not locFinalRel = 0 Then
            Call supImprimeLinha(Space(128) & "| A TRANSPORTAR/TOTAL | " & Space(29 - Len6(Format6(locValorPagina, "#,##0.00", 0, 0) & " / " & Format6(locTotalAlmox, "#,##0.00", 0, 0))) & _
                Format6(locValorPagina, "#,##0.00", 0, 0) & " / " & Format6(locTotalAlmox, "#,##0.00", 0, 0) & " |", "")
        Else
            Call supImprimeLinha(Space(128) & "| A TRANSPORTAR/TOTAL | " & Space(29 - Len6(Format6(locValorPagina, "#,##0.00", 0, 0))) & _
                Format6(locValorPagina, "#,##0.00", 0, 0) & " |", "")
        End If
        Call supImprimeLinha("                                                                                                                                +---------------------+-------------------------------+", "")
        ' locValorPagina is ByRef, so this zero resets the caller's running page total for the
        ' next page.
        locValorPagina = 0
        Call supImprimeLinha("+------------------------------------------------------------+------------------------------------------------------+-----------------------------------------------+-----------------+", "")
        Call supImprimeLinha("| ELABORADO POR                                              | CONFERIDO POR                                        | VISTO                                         | DATA            |", "")
        Call supImprimeLinha("+------------------------------------------------------------+------------------------------------------------------+-----------------------------------------------+-----------------+", "")
        Call supImprimeLinha("|Nome: " & Left(glbElaNome & Space(53), 53) & " | " & Left(glbConfNome & Space(52), 52) & " | " & Left(glbVistoNome & Space(45), 45) & " |                 |", "")
        Call supImprimeLinha("|Matrícula: " & Left(glbElaMatr & Space(48), 48) & " | " & Left(glbConfMatr & Space(52), 52) & " | " & Left(glbVistoMatr & Space(45), 45) & " | " & Left(glbData & Space(15), 15) & " |", "")
        Call supImprimeLinha("|Assinatura:                                                 |                                                      |                                               |                 |", "")
        Call supImprimeLinha("+------------------------------------------------------------+------------------------------------------------------+-----------------------------------------------+-----------------+", "")
        Exit Sub
Trata_Erro:
        Call supTrataErro(Err, Nothing)
    End Sub

#End Region

End Class
