' Drives a query screen that lists stock transfers and lets the user drill down through three
' tabbed grids. The first grid holds one row per transfer document, the second holds that
' document's items, and the third holds lot and expiry rows for the selected item. The user fills
' in optional filters: a managing-unit code, origin and destination warehouses, and a date range.
' The Consulta button then builds SQL in the shared glbSQL and fills the first grid. Clicking a
' row cascades down: each grid's click handler refills the next one. Lookups pass values through
' the globals glbItemSelect and glbCondicaoSQL. Form_Load only sets a flag, and the first
' Form_Paint does the field initialization.
Imports SULibrary
Imports SUControls
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
''' <summary>
''' Controller bound to an ISUForm. Its WithEvents fields are the form's controls, and its Subs
''' react to their events.
''' </summary>
Public Class clrConsultaTransferencia
Inherits SUControlador
   
    ''' <summary>
    ''' Managing-unit code. A value below 9990 narrows both the warehouse lookups and the query to
    ''' that unit's warehouses. A value of 9990 or more applies no unit restriction.
    ''' </summary>
    Public WithEvents mskUnidadeGestora As ISUMask
    ''' <summary>
    ''' Tab control whose tabs 0, 1 and 2 show picTransferencia, picItemTransferencia and
    ''' picVencimento respectively.
    ''' </summary>
    Public WithEvents picConsulta As ISUSSTab
        
    Public WithEvents picTransferencia As ISUPictureBox
    Public WithEvents picVencimento As ISUPictureBox
    Public WithEvents picItemTransferencia As ISUPictureBox
   
    ''' <summary>
    ''' Header grid. Columns 2 and 4 hold the origin and destination warehouse codes, and columns 3
    ''' and 5 are unbound name columns filled by trgTransferencia_FetchUnBound.
    ''' </summary>
    Public WithEvents trgTransferencia As ISUGrid
    Public WithEvents lblTransferencia As ISULabel
    ''' <summary>
    ''' Item grid. Column 1 holds the material code, columns 2, 3, 5 and 6 are unbound, and column 4
    ''' gets the quantity mask in Form_Load.
    ''' </summary>
    Public WithEvents trgItemTransferencia As ISUGrid
    Public WithEvents lbldsMaterial As ISULabel
    Public WithEvents trgDetalhesMaterial As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
        
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
       
    Public WithEvents mskcdAlmoxarifadoOrigem As ISUMask
    Public WithEvents mskcdAlmoxarifadoDestino As ISUMask
    
   
    ''' <summary>
    ''' Set to True (stored as -1 in a Short) by Form_Load and cleared by the first Form_Paint, so
    ''' initialization runs only once.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Date strings handed to supValidaData by the Leave handlers and by Consulta, then formatted
    ''' into the query's date filters.
    ''' </summary>
    Dim locdtInicio As String = ""
    Dim locdtFim As String = ""
    Private locTabItens() As String
    ''' <summary>
    ''' Receives the explanation from fugValidaAlmoxarifadoPorUGInformada when a warehouse does not
    ''' belong to the informed unit.
    ''' </summary>
    Dim locMensagem As String = ""
    
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
    
    ''' <summary>
    ''' Opens lookup 78. The chosen code comes back in glbItemSelect, which is reset to Null6 so a
    ''' later lookup cannot reuse it. Sending TAB moves focus off the field, which lets its Leave
    ''' validation run.
    ''' </summary>
    Sub mskUnidadeGestora_ButtonClick()
        Try
            funConsultaTabela(78, "", False)
            If Not IsNull(glbItemSelect) Then
                Me.mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Checks that the current user may use the typed unit. On success it shows the unit's
    ''' description and locks the field, so the unit cannot change until Limpa re-enables it. On
    ''' failure it sends focus back.
    ''' </summary>
    Sub mskUnidadeGestora_Leave()
        Try
                
            If Not supValidaCampo(Me.mskUnidadeGestora) Then Exit Sub
            If Me.mskUnidadeGestora.Text <> "" Then
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(Me.mskUnidadeGestora.Text), True) Then
                    supVoltaCampo(Me.mskUnidadeGestora)
                Else
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(Me.mskUnidadeGestora.Text)
                    Me.mskUnidadeGestora.Enabled = False
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Shows only the panel that matches the selected tab and puts focus on that panel's grid when
    ''' the grid is enabled. Tabs 1 and 2 also rebuild a caption from the current row of the grid
    ''' above them.
    ''' </summary>
    Sub picConsulta_Click()
        Select Case Me.picConsulta.Tab
            Case 0
                Me.picTransferencia.Visible = True
                Me.picVencimento.Visible = False
                Me.picItemTransferencia.Visible = False
                If Me.trgTransferencia.Enabled Then supVoltaCampo(Me.trgTransferencia)
            Case 1 'Dados do item da tranferencia                                      
                ' The caption is built only when the header grid has a current row. Desktop gets
                ' plain text, while the other environment gets <b> markup around the labels.
                If Not Me.trgTransferencia.Recordset Is Nothing Then
                    If Not Me.trgTransferencia.Recordset.EOF Then
                        If supAmbienteDesktop() Then
                            lblTransferencia.Caption = "Origem: " & Trim(funProcuraDsAlmoxarifado(Me.trgTransferencia.Recordset("cdAlmoxarifadoOrigem").Value)) & "   -   Destino: "
                        Else
                            lblTransferencia.Caption = "<b>Origem:</b> " & Trim(funProcuraDsAlmoxarifado(Me.trgTransferencia.Recordset("cdAlmoxarifadoOrigem").Value)) & "   <b>-   Destino:</b> "
                        End If
                        lblTransferencia.Caption += Trim(funProcuraDsAlmoxarifado(Me.trgTransferencia.Recordset("cdAlmoxarifadoDestino").Value))
                    End If
                End If
                Me.picTransferencia.Visible = False
                Me.picVencimento.Visible = False
                Me.picItemTransferencia.Visible = True
                If Me.trgItemTransferencia.Enabled Then supVoltaCampo(Me.trgItemTransferencia)
                
            Case 2
                ' Tab 2 describes the current item: its material description, then its unit of
                ' measure, both looked up by cdMaterial.
                If Not Me.trgItemTransferencia.Recordset Is Nothing Then
                    If Not Me.trgItemTransferencia.Recordset.EOF Then
                        If supAmbienteDesktop() Then
                            lbldsMaterial.Caption = Trim(funProcuraDaProduto(Me.trgItemTransferencia.Recordset("cdMaterial").Value, 1, 0)) & "   -   Unidade Medida: "
                        Else
                            lbldsMaterial.Caption = "<b>Material:</b> " & Trim(funProcuraDaProduto(Me.trgItemTransferencia.Recordset("cdMaterial").Value, 1, 0)) & "   <b>-   Unidade Medida:</b> "
                        End If
                        lbldsMaterial.Caption += Trim(funProcuraUnidadeMedida(Me.trgItemTransferencia.Recordset("cdMaterial").Value))
                    End If
                End If
                Me.picTransferencia.Visible = False
                Me.picItemTransferencia.Visible = False
                Me.picVencimento.Visible = True
                If Me.trgDetalhesMaterial.Enabled Then supVoltaCampo(Me.trgDetalhesMaterial)
        End Select
    End Sub
    
    ''' <summary>
    ''' Runs the query from the filter fields. Both dates must validate, and a True result from
    ''' funComparaData aborts. The grids are enabled before the refresh so the results can be
    ''' navigated.
    ''' </summary>
    Sub sbbButtonBar_Consulta()
        Try
                        
            If Not (supValidaData(mskdtInicio, locdtInicio)) Then Exit Sub
            If Not (supValidaData(mskdtFim, locdtFim)) Then Exit Sub
            If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub
            Me.trgTransferencia.Enabled = True
            Me.trgItemTransferencia.Enabled = True
            Me.trgDetalhesMaterial.Enabled = True
            ' Base query: Movimento rows with cdOperacao 5 whose cdAlmoxarifado is among the
            ' warehouses granted to the current user in PermissaoAlmoxarifado.
            glbSQL = "SELECT cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, nrDocumento, "
            glbSQL = glbSQL & "dtMovimento FROM Movimento WHERE cdOperacao = 5 "
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
            ' Each date filter is added only when its field has text. The validated string is
            ' reformatted month-first and wrapped in # delimiters as a date literal.
            If mskdtInicio.Text <> "" Then glbSQL = glbSQL & " AND dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            If mskdtFim.Text <> "" Then glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            ' With a unit code below 9990, both the origin and the destination must be warehouses
            ' of that unit. A non-numeric unit text makes Convert.ToInt32 throw, which lands in
            ' the Catch and shows the error.
            If Me.mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(Me.mskUnidadeGestora.Text) < 9990 Then
                    glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem IN ( "
                    glbSQL = glbSQL & "                              SELECT Almoxarifado.cdAlmoxarifado FROM Almoxarifado "
                    glbSQL = glbSQL & "                              WHERE cdUnidadeGestora = " & Val(Me.mskUnidadeGestora.Text)
                    glbSQL = glbSQL & "                             ) "
                    glbSQL = glbSQL & " AND cdAlmoxarifadoDestino IN ( "
                    glbSQL = glbSQL & "                               SELECT Almoxarifado.cdAlmoxarifado FROM Almoxarifado "
                    glbSQL = glbSQL & "                               WHERE cdUnidadeGestora = " & Val(Me.mskUnidadeGestora.Text)
                    glbSQL = glbSQL & "                              ) "
                End If
            End If
            ' Val turns the typed code into a number, so "12" becomes 12 in the SQL. The warehouse
            ' filters stack with the unit filter instead of replacing it.
            If mskcdAlmoxarifadoOrigem.Text <> "" Then
                glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & Val(mskcdAlmoxarifadoOrigem.Text)
            End If
            If mskcdAlmoxarifadoDestino.Text <> "" Then
                glbSQL = glbSQL & " AND cdALmoxarifadoDestino = " & Val(mskcdAlmoxarifadoDestino.Text)
            End If
            ' Grouping collapses the several Movimento rows of one document into a single header
            ' row. For example, a document moving three materials shows once.
            glbSQL = glbSQL & " GROUP BY nrDocumento, cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, dtMovimento"
            ' An empty result shows a message and clears the whole form. Otherwise the child grids
            ' are loaded for the current header row and the filter fields are locked until Limpa.
            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, Me.trgTransferencia) Then
                supSMsgBox("Não existem transferências para a seleção !", vbExclamation)
                supLimpaForm(Me.Form)
                Exit Sub
            Else
                trgTransferencia_Click()
                Me.sbbButtonBar.Buttons("Consulta").Enabled = False
                Me.mskdtInicio.Enabled = False
                Me.mskdtFim.Enabled = False
                Me.mskcdAlmoxarifadoOrigem.Enabled = False
                Me.mskcdAlmoxarifadoDestino.Enabled = False
                Me.picConsulta.Enabled = True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' When a unit below 9990 is informed, its code is placed in glbCondicaoSQL before lookup 16
    ''' opens. The chosen value returns in glbItemSelect, as in the unit lookup.
    ''' </summary>
    Sub mskcdAlmoxarifadoDestino_ButtonClick()
        Try
            If Me.mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(Me.mskUnidadeGestora.Text) < 9990 Then
                    glbCondicaoSQL = Trim(Me.mskUnidadeGestora.Text)
                End If
            End If
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                Me.mskcdAlmoxarifadoDestino.Text = glbItemSelect
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Same flow as the destination lookup, but the result goes to the origin field.
    ''' </summary>
    Sub mskcdAlmoxarifadoOrigem_ButtonClick()
        Try
            If Me.mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(Me.mskUnidadeGestora.Text) < 9990 Then
                    glbCondicaoSQL = Trim(Me.mskUnidadeGestora.Text)
                End If
            End If
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                Me.mskcdAlmoxarifadoOrigem.Text = glbItemSelect
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Returns to the first tab and resets fields and grids through subInicializaCampos.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        Try            
            Me.picConsulta.Tab = 0
            Call subInicializaCampos()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Centres the form, applies labels and button permissions, and sets column 4 of both detail
    ''' grids to the shared decimal quantity mask. Field initialization waits for the first paint.
    ''' </summary>
    Sub Form_Load()
        Try
            locPrimeiraVez = True
            supCentralizaForm(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            Me.picConsulta.Tab = 0
            trgItemTransferencia.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.[Decimal])
            trgDetalhesMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.[Decimal])
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Only the first paint initializes the fields. Later repaints find locPrimeiraVez False and do
    ''' nothing.
    ''' </summary>
    Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                Call subInicializaCampos()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Checks the destination in order: unit membership, that it differs from the origin, that it
    ''' exists, and that the user has access. Any failure shows a message and returns focus. Empty
    ''' text or a value of 0, for example "0", exits before any check.
    ''' </summary>
    Sub mskcdAlmoxarifadoDestino_Leave()
        Try
            If Not supValidaCampo(Me.mskcdAlmoxarifadoDestino) Then Exit Sub
            If (String.IsNullOrEmpty(Me.mskcdAlmoxarifadoDestino.Text)) Or (Val(Me.mskcdAlmoxarifadoDestino.Text) = 0) Then Exit Sub
            If Me.mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(Me.mskUnidadeGestora.Text) < 9990 Then
                    If Not fugValidaAlmoxarifadoPorUGInformada(Me.mskcdAlmoxarifadoDestino.Text, Me.mskUnidadeGestora.Text, locMensagem) Then
                        supSMsgBox(locMensagem, vbExclamation)
                        supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                        Exit Sub
                    End If
                End If
            End If
            ' Compares with the origin field's text, so while the origin is still empty any
            ' destination passes.
            If Me.mskcdAlmoxarifadoDestino.Text = Me.mskcdAlmoxarifadoOrigem.Text Then
                supSMsgBox("Almoxarifado origem e destino devem ser diferentes.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Sub
            End If
            ' An empty description from the lookup is taken to mean the warehouse code is not
            ' registered.
            Me.mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(Me.mskcdAlmoxarifadoDestino.Text)
            If Me.mskcdAlmoxarifadoDestino.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Sub
            End If
            If Not funPermissaoAlmoxarifado(Me.mskcdAlmoxarifadoDestino.Text) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Sub
            End If
            ' A destination that passes every check is locked until Limpa.
            Me.mskcdAlmoxarifadoDestino.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Same chain as the destination handler, without the origin-versus-destination comparison.
    ''' </summary>
    Sub mskcdAlmoxarifadoOrigem_Leave()
        Try
            If Not supValidaCampo(Me.mskcdAlmoxarifadoOrigem) Then Exit Sub                        
            If (String.IsNullOrEmpty(Me.mskcdAlmoxarifadoOrigem.Text)) Or (Val(Me.mskcdAlmoxarifadoOrigem.Text) = 0) Then Exit Sub
            If Me.mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(Me.mskUnidadeGestora.Text) < 9990 Then
                    If Not fugValidaAlmoxarifadoPorUGInformada(Me.mskcdAlmoxarifadoOrigem.Text, Me.mskUnidadeGestora.Text, locMensagem) Then
                        supSMsgBox(locMensagem, vbExclamation)
                        supVoltaCampo(Me.mskcdAlmoxarifadoOrigem)
                        Exit Sub
                    End If
                End If
            End If
            Me.mskcdAlmoxarifadoOrigem.Description = funProcuraDsAlmoxarifado(Me.mskcdAlmoxarifadoOrigem.Text)
            If Me.mskcdAlmoxarifadoOrigem.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifadoOrigem)
                Exit Sub
            End If
            If Not funPermissaoAlmoxarifado(Me.mskcdAlmoxarifadoOrigem.Text) Then
                supSMsgBox("Acesso não permitido a este Almoxarifado!", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifadoOrigem)
                Exit Sub
            End If
            Me.mskcdAlmoxarifadoOrigem.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Validates the end date and runs the date comparison. Its return value is not used here, and
    ''' Consulta repeats the comparison before querying.
    ''' </summary>
    Sub mskdtFim_Leave()
        Try
            If Not supValidaCampo(Me.mskdtFim) Then Exit Sub
            If Not supValidaData(Me.mskdtFim, locdtFim) Then Exit Sub
            funComparaData(mskdtInicio, mskdtFim)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Only validates the start date. The range check happens when the end date is left and again
    ''' in Consulta.
    ''' </summary>
    Sub MskDtInicio_Leave()
        Try
            If Not supValidaCampo(Me.mskdtInicio) Then Exit Sub
            If Not supValidaData(Me.mskdtInicio, locdtInicio) Then Exit Sub
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Clears the unit and warehouse fields, re-enables all filters and the Consulta button, resets
    ''' and disables the three grids, and puts focus on the unit field. Dates the user already typed
    ''' are kept.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            Me.mskUnidadeGestora.Clear()
            Me.mskcdAlmoxarifadoOrigem.Clear()
            Me.mskcdAlmoxarifadoDestino.Clear()
            Me.sbbButtonBar.Buttons("Consulta").Enabled = True
            Me.mskUnidadeGestora.Enabled = True
            Me.mskcdAlmoxarifadoOrigem.Enabled = True
            Me.mskcdAlmoxarifadoDestino.Enabled = True
            Me.mskdtInicio.Enabled = True
            Me.mskdtFim.Enabled = True
            ' An empty start date defaults to day 01 of the current month. An empty end date
            ' becomes start plus one month minus one day, the last day of that month (30 for a
            ' 30-day month).
            If String.IsNullOrEmpty(Me.mskdtInicio.Text) Then Me.mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            If String.IsNullOrEmpty(Me.mskdtFim.Text) Then
                Me.mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, Me.mskdtInicio.FormattedText))
            End If
            ' Each grid is moved to row 0, emptied and redrawn, then disabled until a successful
            ' query enables it again.
            Me.trgTransferencia.RowIndex = 0
            Me.trgTransferencia.Clear()
            Me.trgTransferencia.Refresh(0)
            Me.trgItemTransferencia.RowIndex = 0
            Me.trgItemTransferencia.Clear()
            Me.trgItemTransferencia.Refresh(0)
            Me.trgDetalhesMaterial.RowIndex = 0
            Me.trgDetalhesMaterial.Clear()
            Me.trgDetalhesMaterial.Refresh(0)
            Me.trgTransferencia.Enabled = False
            Me.trgItemTransferencia.Enabled = False
            Me.trgDetalhesMaterial.Enabled = False
            Me.picConsulta.Tab = 0
            supVoltaCampo(Me.mskUnidadeGestora)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Loads the detail grid for the current item. Its lot rows from MovimentoVencimento are joined
    ''' to MATERIALVENCIMENTO on warehouse, material, lot and validity to add the manufacture date.
    ''' Rows are filtered by the item's material, nrLancamento and warehouse.
    ''' </summary>
    Sub trgItemTransferencia_Click()
        Try
            If Me.trgItemTransferencia.Recordset.EOF Then Exit Sub
            glbSQL = "SELECT M.*, V.DATA_FABRICACAO FROM MovimentoVencimento as M INNER JOIN MATERIALVENCIMENTO AS V"
            glbSQL &= "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
            glbSQL &= "   AND M.cdMaterial = V.cdMaterial"
            glbSQL &= "   AND M.nrLote = V.nrLote"
            glbSQL &= "   AND M.dtValidade = V.dtValidade"
            glbSQL &= " WHERE M.cdMaterial = " & Me.trgItemTransferencia.Recordset("cdMaterial").Value
            glbSQL &= "   AND M.nrLancamento = " & Me.trgItemTransferencia.Recordset("nrLancamento").Value
            glbSQL &= "   AND M.cdAlmoxarifado = " & Val(Me.trgItemTransferencia.Recordset("cdAlmoxarifado").Value)
            funDataGridRefresh(glbSQL, glbDataBaseODBC, Me.trgDetalhesMaterial)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Opens the material modal for the selected item, using the header row's origin warehouse
    ''' rather than the item's own warehouse.
    ''' </summary>
    Sub trgItemTransferencia_DblClick()
        Try
            If Me.trgItemTransferencia.Recordset.EOF Then Exit Sub
            subMaterialModal(CInt(Me.trgItemTransferencia.Recordset("cdMaterial").Value), CInt(Me.trgTransferencia.Recordset("cdAlmoxarifadoOrigem").Value))
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Supplies the item grid's unbound columns for each row. Column 2 is the material description
    ''' and column 3 its unit abbreviation, both looked up from column 1. Column 6 is the average
    ''' cost with four decimals. Column 5 is column 4 times column 6's text; for example, quantity 3
    ''' and cost 2.5000 give 7.5.
    ''' </summary>
    Sub trgItemTransferencia_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemTransferencia.FetchUnBound
        Try
            If col = 2 Then
                Value = funProcuraDaProduto(Val(trgItemTransferencia.ColumnText(1)), 1, 0)
            ElseIf col = 3 Then
                Value = funProcuraSgUnidadeMedidaMaterial(Val(trgItemTransferencia.ColumnText(1)))
            ElseIf col = 5 Then
                Value = trgItemTransferencia.ColumnText(4) * CDbl(trgItemTransferencia.ColumnText(6))
                'VALOR TOTAL DO MATERIAL
            ElseIf col = 6 Then
                Value = Format6(Val(Me.trgItemTransferencia.Recordset("vlCustoMedio").Value), "#,##0.0000", 0, 0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Loads the items of the selected document: Movimento rows with cdOperacao 5 and the document
    ''' number quoted with Chr(34), taken from the origin warehouse. It then calls the item click
    ''' handler so the detail grid follows.
    ''' </summary>
    Sub trgTransferencia_Click()
        Try
            If Me.trgTransferencia.Recordset.EOF Then Exit Sub
            glbSQL = "SELECT * FROM Movimento WHERE cdOperacao = 5 AND "
            glbSQL = glbSQL & "nrDocumento = " & Chr(34) & Me.trgTransferencia.Recordset("nrDocumento").Value & Chr(34)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(Me.trgTransferencia.Recordset("cdAlmoxarifadoOrigem").Value)
            funDataGridRefresh(glbSQL, glbDataBaseODBC, Me.trgItemTransferencia)
            Call trgItemTransferencia_Click()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    
    ''' <summary>
    ''' Fills the header grid's name columns. Column 3 gets the origin warehouse name looked up from
    ''' column 2, and column 5 gets the destination name looked up from column 4.
    ''' </summary>
    Sub trgTransferencia_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgTransferencia.FetchUnBound
        Try
            If col = 3 Then
                'Nome Almoxarifado Origem
                Value = funProcuraDsAlmoxarifado(Val(Me.trgTransferencia.ColumnText(2)))
            ElseIf col = 5 Then
                'Nome Almoxarifado Destino
                Value = funProcuraDsAlmoxarifado(Val(Me.trgTransferencia.ColumnText(4)))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
