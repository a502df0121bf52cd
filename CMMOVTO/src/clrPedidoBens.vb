' Maintains purchase orders for goods: Pedido rows with inAplicacao 'B' and cdAlmoxarifado 0,
' together with their ItemPedido lines. Leaving txtnrPedido loads an order into the in-memory
' array locMaterial, items are then added either a whole requisition at a time or one material at
' a time, and the grid reads every cell from that array. Saving and deleting run in a transaction
' that first locks CTRLMULTIUSUARIO; when glbinIntegradoLC is set, the same calls also create,
' rewrite or remove the linked price research (ProcessoPesquisa and its child tables) on the LC
' connection. The Exclui button's Enabled state doubles as the flag that the loaded order already
' exists, so it decides between INSERT and UPDATE. Fields unlock in sequence: a valid emission
' date enables picResto, the order number is locked once left, and the date's year drives every
' year-based lookup.
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports Torravo.CM.modRotinas
Imports SUControls
Imports SULibrary
Imports SULibrary.modSULIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6SpecialMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support


Public Class clrPedidoBens
	Inherits SUControlador

#Region " Objetos do form"
	''' <summary>
	''' Recordset of the current Pedido row. txtnrPedido_Leave and sbbButtonBar_Grava open it, and
	''' funIntLicitacaoPesquisa reads its dtAnoPesquisa and nrpesquisa when an existing order is
	''' changed, so it must be open on the same order before that call.
	''' </summary>
	Dim snpPedido As DAORecordset
	''' <summary>
	''' Scratch recordset reused by sbbButtonBar_Exclui, funIntExcluiLicitacaoPesquisa and
	''' ValidaNrRequisicao; each opens and closes it inside one call, so it carries nothing between
	''' events.
	''' </summary>
	Dim snpxRef As DAORecordset
	''' <summary>
	''' Set in Form_Load and cleared on the first Form_Paint, so the form is cleared once, right
	''' after it is first drawn.
	''' </summary>
	Dim locPrimeiraVez As Short
	''' <summary>
	''' Receives the second argument of supValidaData in ValidaDtEmissao; nothing else in this class
	''' reads it.
	''' </summary>
	Dim locData As Object
	''' <summary>
	''' Loop counter shared by most loops in this class. Because it is a field, a loop over it must
	''' not call another method of this class that also loops on it, or the outer loop's position is
	''' overwritten.
	''' </summary>
	Dim locIndice As Short
	''' <summary>
	''' Number of the price research linked to the order. funIntLicitacaoPesquisa sets it to the
	''' existing research, the next sequence value or 1, and sbbButtonBar_Grava writes it into
	''' Pedido.nrPesquisa on insert, so the integration call has to run first.
	''' </summary>
	Dim locNrPesquisa As Integer
	''' <summary>
	''' Items of the order being edited, indexed from 1. Slot 0 is never filled, so UBound6 equals
	''' the item count and the grid's Rows is set to it; an empty list is Redim6 to 0, 0.
	''' </summary>
	Dim locMaterial() As typMaterialRequisicao
	''' <summary>
	''' Items of the linked research after consolidation by material, also indexed from 1. It is
	''' filled and used only inside funIntLicitacaoPesquisa.
	''' </summary>
	Dim locMaterialPesquisa() As typMaterialRequisicao
    ''' <summary>
    ''' Holds the last organ lookup result. The organ validators read its first character as a flag
    ''' and the text after its first space as the description.
    ''' </summary>
    Dim locString As String = ""
    ''' <summary>
    ''' Reread from the inPermiteClassificacaoDiferente parameter on every clear. When False,
    ''' ValidaCdMaterial rejects a material whose classification differs from an item already
    ''' listed.
    ''' </summary>
    Dim locPermiteClassificacao As Boolean
    ''' <summary>
    ''' Classification of the material last checked by ValidaCdMaterial. It is refreshed only when
    ''' locPermiteClassificacao is False, and txtqtdePedida_Leave copies it into a new item's
    ''' cdClassificacao.
    ''' </summary>
    Dim locClasse As Short
	''' <summary>
	''' Set by cmdCancelar_Click so that reloading the order no longer opens the organ panel;
	''' sbbButtonBar_Limpa resets it.
	''' </summary>
	Dim locCancelGravaOrgao As Boolean
	''' <summary>
	''' When True, loading an existing order asks whether to change it. cmdGrava_Click sets it False
	''' so the reload that follows skips the question, and sbbButtonBar_Limpa sets it back to True.
	''' </summary>
	Dim locAtualiza As Boolean
	''' <summary>
	''' Validity date of the chosen management unit; funIntLicitacaoPesquisa fetches it and writes
	''' it quoted into UNIDADEGESTORAxPROCESSOPESQUISA.
	''' </summary>
	Dim locDtVigenciaUG As Date
#End Region

#Region " Criação da Classe de eventos "
	''' <summary>
	''' Hands the form interface to SUControlador.
	''' </summary>
	Public Sub New(ByVal parForm As ISUForm)
		MyBase.New(parForm)
	End Sub
#End Region

#Region " Controles do form "
	''' <summary>
	''' Form controls declared WithEvents; the public methods below are named control_Event, and
	''' only trgMaterial_Fetch carries an explicit Handles clause.
	''' </summary>
	Public WithEvents txtnrPedido As ISUMask
	Public WithEvents mskdtEmissao As ISUMask
	Public WithEvents txtnrRequisicao As ISUMask
	Public WithEvents mskcdMaterial As ISUMask
	Public WithEvents txtqtdePedida As ISUMask
	Public WithEvents trgMaterial As ISUGrid
	Public WithEvents cmdCancelar As ISUCommandButton
	Public WithEvents SSPanel1 As ISUPictureBox
	Public WithEvents cmdGrava As ISUCommandButton
	Public WithEvents sbbButtonBar As ISUButtonBar
	Public WithEvents mskcdOrgao As ISUMask
    Public WithEvents mskcdLocalReduzido As ISUMask
    Public WithEvents mskcdUnidadeGestora As ISUMask
    Public WithEvents lblDsUnidade As ISULabel
    Public WithEvents txtDsPrazo As ISUMask
    Public WithEvents txtDsGarantia As ISUMask
    Public WithEvents picResto As ISUPictureBox
#End Region

	''' <summary>
	''' Dismisses the organ panel without writing anything. It hides the panel, disables the panel's
	''' save button and re-enables the four toolbar buttons that txtnrPedido_Leave disabled when it
	''' opened the panel.
	''' </summary>
	Public Sub cmdCancelar_Click()
		Try
			' Remembered so that leaving txtnrPedido again goes on to load the items instead of
			' reopening the panel.
			locCancelGravaOrgao = True
			Me.SSPanel1.Visible = False
			Me.cmdGrava.Enabled = False
			sbbButtonBar.Buttons("Grava").Enabled = True
			sbbButtonBar.Buttons("Exclui").Enabled = True
			sbbButtonBar.Buttons("Imprime").Enabled = True
			sbbButtonBar.Buttons("Limpa").Enabled = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Stamps the organ typed in the panel on every ItemPedido row of the current order in one
	''' UPDATE. It then empties the item list and returns focus to the order number, so leaving that
	''' field reloads the order with the new organ.
	''' </summary>
	Public Sub cmdGrava_Click()
		Try
			' Without a filled organ nothing is written and the panel stays open.
			If supCampoPreenchido(Me.mskcdOrgao) = False Then Exit Sub
			Screen6.MousePointer = MousePointerConstants.vbHourglass
			glbSQL = "UPDATE ITEMPEDIDO SET cdLocalReduzido = " & Me.mskcdOrgao.Text
			glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
			glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
			' supCreateRecordset runs the statement; a False result shows the message and leaves
			' the panel, list and buttons as they were.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
				Screen6.MousePointer = MousePointerConstants.vbDefault
				supSMsgBox("Erro na atualização da tabela ItemPedido. Transação não realizada.", vbCritical)
				Exit Sub
			End If

			Screen6.MousePointer = MousePointerConstants.vbDefault
			' The list and grid are emptied because the reload in txtnrPedido_Leave appends to
			' locMaterial; keeping the old rows would list every item twice.
			Redim6(locMaterial, 0, 0)
			Me.trgMaterial.Rows = 0
			Me.trgMaterial.Refresh(0)
			Me.SSPanel1.Visible = False
			' Only Limpa comes back here; the other toolbar buttons are enabled again when the
			' order is reloaded.
			sbbButtonBar.Buttons("Limpa").Enabled = True
			txtnrPedido.Enabled = True
			' Skips the "Deseja Alterar?" question on the reload that follows.
			locAtualiza = False
			supVoltaCampo(Me.txtnrPedido)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
    ''' <summary>
    ''' Passes the emission year in glbParametro before opening the table lookup. A selected code
    ''' goes into the field, and TAB moves focus on so that the Leave validation runs on it.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            glbParametro = Year(CType(mskdtEmissao.FormattedText, Date))
            funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the organ field is filled, the organ exists for the emission year, is
    ''' not flagged "S", and the user has permission for it. Each failed check shows a message and
    ''' puts focus back on the field. If supCampoPreenchido fails, the result stays False without
    ''' reaching the checks.
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean
        ValidaCdLocalReduzido = False
        Try
            If supCampoPreenchido(mskcdLocalReduzido) Then
                mskcdLocalReduzido.Description = String.Empty

                If Not String.IsNullOrWhiteSpace(Me.mskcdLocalReduzido.Text) Then
                    ' funProcuraLocalizacao_CM gives a blank string for an unknown organ;
                    ' otherwise its text starts with a one-character flag and the description
                    ' follows the first space.
                    locString = funProcuraLocalizacao_CM(CInt(Me.mskcdLocalReduzido.Text), CShort(Year(CType(Me.mskdtEmissao.FormattedText, Date))), "TODOS")
                    If String.IsNullOrWhiteSpace(locString) Then
                        supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
                        supVoltaCampo(Me.mskcdLocalReduzido)
                        Exit Function
                    End If
                    ' A leading "S" marks the organ as synthetic, and such organs are refused.
                    If Left(locString, 1) = "S" Then
                        supSMsgBox("Não é possível utilizar órgão requisitante sintético!", vbExclamation)
                        supVoltaCampo(Me.mskcdLocalReduzido)
                        Exit Function
                    End If
                    ' Keeps the text after the first space: for "A Setor" (length 7, first space
                    ' at 2) Right takes 5 characters and the description becomes "Setor".
                    mskcdLocalReduzido.Description = Right(locString, Len6(locString) - InStr(locString, " "))
                End If

                ' Permission is checked per organ and per emission year, so the same code can pass
                ' in one year and fail in another.
                If Not funUsuarioXOrgaoVerificaPermissao(CInt(Me.mskcdLocalReduzido.Text), CStr(Year(CType(mskdtEmissao.FormattedText, Date)))) Then
                    supSMsgBox("Usuário " + funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") + " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Function
                End If
                Return True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Validation is skipped when focus moves to the toolbar or the grid, so clicking a button or
    ''' picking a row raises no organ messages.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Try
            If Not Me.Form.ActiveControl6 Is Me.sbbButtonBar Then
                If Me.Form.ActiveControl6 Is Me.trgMaterial Then Exit Sub
                If Not supValidaCampo(Me.mskcdLocalReduzido) Then Exit Sub
                If Not ValidaCdLocalReduzido() Then Exit Sub
                ' Refresh(0) repaints the grid, whose organ column depends on the user's
                ' permission.
                Me.trgMaterial.Refresh(0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
	End Sub

	''' <summary>
	''' Opens the paged product lookup; a selected code goes into the field and TAB triggers
	''' mskCdMaterial_Leave.
	''' </summary>
	Public Sub mskcdMaterial_ButtonClick()
		Try
			sugConsultaTabelaPaginada(Me.Form, 59, True)
			If glbItemSelect <> "" Then
				Me.mskcdMaterial.Text = glbItemSelect
				SendKeys("{TAB}", False)
			End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Enter, or reaching 14 characters, moves focus on automatically, so a full-length code needs
	''' no extra key press.
	''' </summary>
	Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
		Try
			If KeyAscii = vbKeyReturn Then SendKeys("{TAB}", False)
			If Len6(Me.mskcdMaterial.Text) = 14 Then SendKeys("{TAB}", False)
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Same year-filtered lookup as mskcdLocalReduzido_ButtonClick, but it fills the organ field of
	''' the panel.
	''' </summary>
	Public Sub mskcdOrgao_ButtonClick()
		Try
			glbParametro = Year(CType(Me.mskdtEmissao.FormattedText, Date))
			funConsultaTabela(53, "", False)

			If glbItemSelect <> "" Then
				Me.mskcdOrgao.Text = glbItemSelect
				SendKeys("{TAB}", False)
			End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Panel version of the organ validation, with the same existence, synthetic-flag and
	''' permission checks as ValidaCdLocalReduzido. On success it enables cmdGrava and moves focus
	''' to it; this is the only place where the panel's save button becomes usable.
	''' </summary>
	Public Sub mskcdOrgao_Leave()
		Try
			If supValidaCampo(Me.mskcdOrgao) = False Then Exit Sub
			Me.mskcdOrgao.Description = ""
			If Me.mskcdOrgao.Text <> "" Then
                locString = funProcuraLocalizacao_CM(CInt(Me.mskcdOrgao.Text), CShort(Year(CType(Me.mskdtEmissao.FormattedText, Date))), "TODOS")
                If locString = "" Then
					supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
					supVoltaCampo(Me.mskcdOrgao)
					Exit Sub
				End If
                If Left(locString, 1) = "S" Then
					supSMsgBox("Não é possível utilizar órgão requisitante sintético!", vbExclamation)
					supVoltaCampo(Me.mskcdOrgao)
					Exit Sub
                End If
                Me.mskcdOrgao.Description = Right(locString, Len6(locString) - InStr(locString, " "))
                If Not funUsuarioXOrgaoVerificaPermissao(CInt(Me.mskcdOrgao.Text), CStr(Year(CType(mskdtEmissao.FormattedText, Date)))) Then
                    supSMsgBox("Usuário " + funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") + " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                    supVoltaCampo(Me.mskcdOrgao)
                    Exit Sub
                End If
                ' Reached only after every check passed, so cmdGrava_Click always works with a
                ' validated organ.
                Me.cmdGrava.Enabled = True
                supVoltaCampo(Me.cmdGrava)
			End If
		Catch
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

    ''' <summary>
    ''' Lists the management units valid in the emission year, taken from Text rather than
    ''' FormattedText. A selected code fills the field, and glbItemSelect is reset to Null6 so that
    ''' a later lookup cannot reuse the old selection.
    ''' </summary>
    Public Sub mskcdUnidadeGestora_ButtonClick()
        Try
            funConsultaUGVigentes(CStr(Year(CType(Me.mskdtEmissao.Text, Date))))
            supVoltaCampo(Me.mskcdUnidadeGestora)
            If glbItemSelect <> "" Then
                Me.mskcdUnidadeGestora.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a value, fills the description from funProcuraDsUGVigentes for the emission year,
    ''' and locks the field once a description is found. An unknown code leaves the field enabled
    ''' and focused and returns False.
    ''' </summary>
    Private Function ValidaCdUnidadeGestora() As Boolean
        ValidaCdUnidadeGestora = False
        Try
            If Len6(Trim(Me.mskcdUnidadeGestora.Text)) = 0 Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdUnidadeGestora)
                Exit Function
            End If
            Me.mskcdUnidadeGestora.Description = funProcuraDsUGVigentes(CStr(Year(CType(Me.mskdtEmissao.Text, Date))), CShort(Val(Me.mskcdUnidadeGestora.Text)))
            If Not String.IsNullOrWhiteSpace(Me.mskcdUnidadeGestora.Description) Then
                ' Once locked, only sbbButtonBar_Limpa enables the field again.
                Me.mskcdUnidadeGestora.Enabled = False
            Else
                supVoltaCampo(Me.mskcdUnidadeGestora)
                Exit Function
            End If
            Return True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Does nothing while the organ panel is visible. The result of ValidaCdUnidadeGestora is not
    ''' used here; sbbButtonBar_Grava checks the unit again through ValidaCampos.
    ''' </summary>
    Public Sub mskcdUnidadeGestora_Leave()
		Try
            If SSPanel1.Visible Then Exit Sub
            If Not supValidaCampo(mskcdUnidadeGestora) Then Exit Sub
            ValidaCdUnidadeGestora()
        Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

    ''' <summary>
    ''' Removes the selected grid row only when it has no requisition number, so rows that came from
    ''' a requisition cannot be deleted one by one. Later rows move up one slot through Clone and
    ''' the array shrinks by one. With 3 items and row 2 selected, slot 2 receives a copy of slot 3,
    ''' UBound becomes 2 and the grid shows 2 rows.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try
            If Trim(locMaterial(Me.trgMaterial.RowIndex).nrDocumento) = "" Then
                locMaterial(Me.trgMaterial.RowIndex).nrDocumento = ""
                locMaterial(Me.trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(Me.trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(Me.trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(Me.trgMaterial.RowIndex).qtdePedida = ""
                For locIndice = CShort(Me.trgMaterial.RowIndex) To UBound6(locMaterial, 1) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone()
                Next
                RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) - 1)
                Me.trgMaterial.Rows = UBound6(locMaterial, 1)
                ' Every remaining row is repainted because all rows after the removed one changed
                ' position.
                For locIndice = 1 To Me.trgMaterial.Rows
                    Me.trgMaterial.Refresh(locIndice)
                Next
                ' Selection moves to the last row and the entry fields are emptied, so no stale
                ' item is left for editing.
                Me.trgMaterial.RowIndex = Me.trgMaterial.Rows
                txtnrRequisicao.Clear()
                mskcdMaterial.Clear()
                lblDsUnidade.Caption = ""
                txtqtdePedida.Clear()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' The tooltip shows the organ description when the user may see that organ, a fixed text when
    ''' not, and another text when the item's organ is 0.
    ''' </summary>
    Public Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
		Try
            If Val(locMaterial(Row).cdLocalReduzido) = 0 Then
                Value = "Item pedido sem identificação do órgão"
            Else
                If funUsuarioXOrgaoVerificaPermissao(locMaterial(Row).cdLocalReduzido, CStr(Year(CType(Me.mskdtEmissao.FormattedText, Date)))) Then
                    Value = funRetornoDescricao(locMaterial(Row).cdLocalReduzido, "Localizacao", "cdLocalReduzido", "dsLocalizacao")
                Else
                    Value = "Usuário sem permissão para acesso a informação do órgão."
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Builds glbSQL before opening the order lookup. It lists distinct goods orders with
    ''' cdAlmoxarifado 0 that have at least one item (the join on ItemPedido) and adds the user's
    ''' organ filter when glbInControlaUsuarioOrgao is set.
    ''' </summary>
    Public Sub txtnrPedido_ButtonClick()
		Try
            glbSQL = "SELECT DISTINCT PEDIDO.cdAlmoxarifado, PEDIDO.nrPedido, PEDIDO.dtPedido, PEDIDO.dtAnoPesquisa, PEDIDO.nrPesquisa FROM Pedido, ItemPedido "
            glbSQL = glbSQL & " WHERE PEDIDO.cdAlmoxarifado = ITEMPEDIDO.cdAlmoxarifado"
            glbSQL = glbSQL & " AND PEDIDO.nrPedido = ITEMPEDIDO.nrPedido"
            glbSQL = glbSQL & " AND PEDIDO.cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND PEDIDO.inAplicacao = 'B'"
            If glbInControlaUsuarioOrgao Then
                glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
            End If
            funConsultaTabela(27, "", False)
            If glbItemSelect <> "" Then
                Me.txtnrPedido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
	End Sub

	''' <summary>
	''' Offers only goods requisitions that are not attached to another order; those of the current
	''' order stay listed. It also excludes any requisition that has a Movimento row with operation
	''' 10 and a supplied quantity above zero, and adds the user's organ filter when organ control
	''' is on.
	''' </summary>
	Public Sub txtnrRequisicao_ButtonClick()

		Try
			glbSQL = "SELECT * FROM Requisicao "
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND inAplicacao = 'B' "
            glbSQL = glbSQL & " AND NOT EXISTS "
            glbSQL = glbSQL & " (SELECT nrRequisicao FROM ItemPedido "
            glbSQL = glbSQL & " WHERE ItemPedido.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            glbSQL = glbSQL & " AND ItemPedido.nrPedido <> " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.tpString, False) & " "
            glbSQL = glbSQL & " AND ItemPedido.nrRequisicao = Requisicao.nrRequisicao ) "
            glbSQL = glbSQL & " AND NOT EXISTS "
            glbSQL = glbSQL & " (SELECT nrLancamento FROM Movimento "
            glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            glbSQL = glbSQL & " AND Movimento.cdOperacao = 10 "
            glbSQL = glbSQL & " AND Movimento.nrDocumento = Requisicao.nrRequisicao  "
            glbSQL = glbSQL & " AND Movimento.qtdeFornecida > 0 ) "
            If glbInControlaUsuarioOrgao Then
                glbSQL = glbSQL & " AND cdLocalReduzido IN " + funUsuarioXOrgaoSQLF2("")
            End If
            funConsultaTabela(20, "", False)
            If glbItemSelect <> "" Then
                Me.txtnrRequisicao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

	''' <summary>
	''' Deletes the loaded order. Before any write it checks permission, each item's material, that
	''' no invoice references the order, and that Pedido.nrProcesso is 0. It then asks for
	''' confirmation and authorization, opens a transaction, locks CTRLMULTIUSUARIO, removes the
	''' linked research when integrated, logs the deletion, and deletes Pedido and ItemPedido before
	''' committing.
	''' </summary>
	Public Sub sbbButtonBar_Exclui()
        On Error GoTo MyErrorHandler
        If Not supPermiteExclusao(Me.Form, False, True) Then Exit Sub
        ' Every item's material must pass funVerificaMaterial; the first failure ends the deletion
        ' with no further message from this code.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) = False Then Exit Sub
        Next

        'Pesquisa Pedido de bens no almoxarifado na nota fiscal
        'Se existir o pedido não  permite a exclusão do pedido
        glbSQL = "SELECT * FROM NotaFiscalPedido WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
        ' An existing NotaFiscalPedido row for the order blocks the deletion and clears the form.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpxRef) Then Exit Sub
        If Not snpxRef.EOF Then
            supSMsgBox("Existe nota fiscal para este pedido. Exclusão não permitida !", vbExclamation)
            supLimpaForm(Me.Form)
            snpxRef.Close()
            Exit Sub
        End If
        snpxRef.Close()

        ' From here until QuadroErro is armed, a failing statement is skipped; the close is
        ' covered because snpPedido may not be open.
        On Error Resume Next
        snpPedido.Close()
        'Pesquisa Pedido de bens no almoxarifado
        glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
        glbSQL = glbSQL & " AND inAplicacao = 'B'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpPedido) Then Exit Sub

        ' A nonzero nrProcesso means a purchase process was formalized for this order; the message
        ' cites its number and year and nothing is deleted.
        If snpPedido("nrProcesso").Value <> 0 Then
            supSMsgBox("Para este pedido de compra foi formalizado o Processo de Compra número " & snpPedido("nrProcesso").Value & ", do ano de " & snpPedido("dtAnoProcesso").Value & " no sistema de Licitações e Contratos. Exclusão não permitida!", vbExclamation)
            supLimpaForm(Me.Form)
            Exit Sub
        End If
        snpPedido.Close()

        'Confirma exclusão ?
        If Not supConfirmaExclusao() Then Exit Sub
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        ' Authorization is asked after confirmation but before the transaction starts, so a
        ' refusal leaves no transaction open.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub
        On Error GoTo QuadroErro
        ' Everything from here to supCommitTrans is one transaction. Each failed step rolls back
        ' and jumps to QuadroSai, which clears the form after both success and failure.
        supBeginTrans()

        ' If the lock cannot be taken, the transaction is rolled back and the sub leaves without
        ' clearing the form.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
            supRollback()
            Exit Sub
        End If
        'Integração com LC
        If Not funIntExcluiLicitacaoPesquisa() Then
            supRollback()
            GoTo QuadroSai
        Else
            If Not supLogAtualizacao(mdiPrincipal.mnuPedBens, "EXC Pedido Bens Patrimoniais - nrPedido" & Me.txtnrPedido.Text) Then
                supRollback()
                GoTo QuadroSai
            End If
        End If

		' Pedido is matched by almoxarifado, number and type 'B'. The ItemPedido delete filters
		' only by almoxarifado and number.
		glbSQL = "DELETE FROM Pedido WHERE cdAlmoxarifado = 0 "
		glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
		glbSQL = glbSQL & " AND inAplicacao = 'B'"
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
			supRollback()
			GoTo QuadroSai
		End If

		glbSQL = "DELETE FROM ItemPedido WHERE cdAlmoxarifado = 0 "
		glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
			supRollback()
			GoTo QuadroSai
		End If
		supCommitTrans()
' Reached on success and on every failure handled after the transaction began.
QuadroSai:
		supLimpaForm(Me.Form)

		Exit Sub
' supVerificaErro decides the outcome: Tratada retries the failing statement with Resume,
' Desabilitada clears the form, and any other result just leaves the sub.
QuadroErro:
		Select Case supVerificaErro(Err)
			Case MSGError.Tratada
				Resume
			Case MSGError.Desabilitada
				supLimpaForm(Me.Form)
			Case Else
		End Select
		Exit Sub

MyErrorHandler:
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Sub
    ''' <summary>
    ''' Saves the order. After validation, one transaction inserts or updates Pedido, logs the
    ''' change, replaces all ItemPedido rows and commits. When integrated, the research on the LC
    ''' connection is written first. Every outcome that reaches QuadroSai clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo MyErrorHandler
        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub

        ' Exclui is enabled only after txtnrPedido_Leave found the order. A disabled button
        ' therefore means a new order, whose typed number must still pass the number/year check.
        If sbbButtonBar.Buttons("Exclui").Enabled = False Then
            If Not funConsisteCampoNumeracaoAno(Me.txtnrPedido.Text, glbinPedidoGeral) Then Exit Sub
        End If

        If Not ValidaCampos() Then Exit Sub

        ' An order needs at least one item; with UBound 0 a message is shown and the form is
        ' cleared.
        If UBound6(locMaterial, 1) = 0 Then supSMsgBox("Produto não digitado.", vbExclamation) : supLimpaForm(Me.Form) : Exit Sub

        For locIndice = 1 To UBound6(locMaterial, 1)
            If funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) = False Then Exit Sub
        Next

        ' With integration on, a management unit is mandatory because the research rows store it.
        If glbinIntegradoLC Then
            If Len6(Me.mskcdUnidadeGestora.Text) = 0 Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdUnidadeGestora)
                Exit Sub
            End If
        End If

        ' snpPedido is reopened below; closing it first can fail when it was never opened, hence
        ' Resume Next.
        On Error Resume Next
        snpPedido.Close()

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        On Error GoTo QuadroErro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        supBeginTrans()

        ' The CTRLMULTIUSUARIO lock is taken inside the transaction; if it fails, the transaction
        ' is rolled back and the form is not cleared.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        Dim locNovo As Boolean

        ' A blank number means a new number is drawn now, inside the transaction and after a
        ' second lock, so it is taken while the lock is held.
        If String.IsNullOrEmpty(Me.txtnrPedido.Text) Then
            locNovo = True
            If Not funBloqueiaQualquerBanco(Nothing, "CtrlMultiUsuario") Then supRollback() : Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub
            ' funProximoPedido2 gives the number for the emission date. When glbinPedidoGeral is 0
            ' the year is appended, so 12 becomes "12/" followed by the four-digit emission year.
            Me.txtnrPedido.Text = CStr(funProximoPedido2(0, Format6(Me.mskdtEmissao.FormattedText, "dd/mm/yyyy", 0, 0)))

            If glbinPedidoGeral = 0 Then
                Me.txtnrPedido.Text &= "/" & Format6(Me.mskdtEmissao.FormattedText, "yyyy", 0, 0)
            End If

        End If

		' Reopened so that funIntLicitacaoPesquisa can read the stored research year and number
		' when the order already exists.
		glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
        glbSQL = glbSQL & " AND inAplicacao = 'B'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpPedido) Then supRollback() : GoTo QuadroSai

        'Integração com LC
        If Not funIntLicitacaoPesquisa() Then
            On Error Resume Next
            supRollback()
            supLimpaForm(Me.Form)
            Exit Sub
        Else
            ' Same Exclui test as above: disabled means INSERT of a new Pedido, enabled means
            ' UPDATE of the existing one.
            If sbbButtonBar.Buttons("Exclui").Enabled = False Then
                glbSQL = "INSERT INTO Pedido ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "nrPedido, "
                glbSQL = glbSQL & "nrPesquisa, "
                glbSQL = glbSQL & "dtAnoPesquisa, "
                glbSQL = glbSQL & "nrProcesso, "
                glbSQL = glbSQL & "dtAnoProcesso, "
                glbSQL = glbSQL & "cdTipoProcesso, "
                glbSQL = glbSQL & "dtPedido, "
                glbSQL = glbSQL & "inAplicacao,"
                glbSQL = glbSQL & "dsPrazo,"
                glbSQL = glbSQL & "dsGarantia) "
                glbSQL = glbSQL & "VALUES ("
                ' A new goods order starts with almoxarifado 0 and with process number, year and
                ' type all 0; nrPesquisa is the value the integration step just produced.
                glbSQL = glbSQL & 0
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
                glbSQL = glbSQL & ", " & locNrPesquisa
                ' Characters 7 to 10 of the dd/mm/yyyy text are the year, used as the research
                ' year.
                glbSQL = glbSQL & ", " & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' Date literal between # signs, in month/day/year order.
                glbSQL = glbSQL & ", #" & Format6(Me.mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("B") & Chr(34)
                ' A blank term or guarantee is stored as a single space rather than an empty
                ' string.
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsPrazo.Text) = "", " ", Me.txtDsPrazo.Text)) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsGarantia.Text) = "", " ", Me.txtDsGarantia.Text)) & Chr(34)
                glbSQL = glbSQL & ")"
            Else
                ' The update rewrites only date, type, term and guarantee; the number and the
                ' research link stay as stored.
                glbSQL = "UPDATE Pedido SET "
                glbSQL = glbSQL & "dtPedido = #" & Format6(Me.mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", inAplicacao = " & Chr(34) & supDuplicaAspas("B") & Chr(34)
                glbSQL = glbSQL & ", dsPrazo = " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsPrazo.Text) = "", " ", Me.txtDsPrazo.Text)) & Chr(34)
                glbSQL = glbSQL & ", dsGarantia = " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsGarantia.Text) = "", " ", Me.txtDsGarantia.Text)) & Chr(34)
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
                glbSQL = glbSQL & " AND inAplicacao = 'B'"
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
                supRollback()
                GoTo QuadroSai
            End If

            ' The log text starts with ALT for an existing order and INC for a new one, again read
            ' from Exclui.
            If Not supLogAtualizacao(mdiPrincipal.mnuPedBens, If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT ", "INC ") & " Pedido Bens Patrimoniais - nrPedido" & Me.txtnrPedido.Text) Then
                supRollback()
                GoTo QuadroSai
            End If

            ' Items are replaced, not merged. All rows of the order are deleted and every entry of
            ' locMaterial is inserted again, so the stored items match the grid exactly.
            glbSQL = "DELETE FROM ItemPedido WHERE cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
                supRollback()
                GoTo QuadroSai
            End If

            For locIndice = 1 To UBound6(locMaterial, 1)
                glbSQL = "INSERT INTO ItemPedido ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "nrPedido, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "qtdePedida, "
                glbSQL = glbSQL & "qtdeRecebida, "
                glbSQL = glbSQL & "dtCompra, "
                glbSQL = glbSQL & "cdLocalReduzido) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & 0
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
                ' Manual items without a requisition store a single space as nrRequisicao.
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(locMaterial(locIndice).nrDocumento = "", " ", locMaterial(locIndice).nrDocumento)) & Chr(34)
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                ' The quantity is formatted with the negative-capable quantity mask and passed
                ' through supConverteNumeroFormatoAmericano before being concatenated.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdNegativa), 0, 0))
                glbSQL = glbSQL & ", " & 0
                ' Every inserted item starts with qtdeRecebida 0 and dtCompra Null.
                glbSQL = glbSQL & ",  " & "Null"
                glbSQL = glbSQL & ", " & locMaterial(locIndice).cdLocalReduzido
                glbSQL = glbSQL & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then
                    supRollback()
                    GoTo QuadroSai
                End If
            Next
            supCommitTrans()

            ' Only a new order announces its number, because the user did not type it.
            If locNovo Then
                supSMsgBox("Pedido gravado sob número " & Me.txtnrPedido.Text & ".", vbInformation)
            End If

            'Impressão (verificar padrão do sistema)
            If glbinImprimePedido = TipoImpressaoMovimento.Fomulario Or glbinImprimePedido = TipoImpressaoMovimento.Laser Then
                If supFMsgBox("Deseja imprimir o Pedido? ", vbYesNo + vbQuestion, 0) = vbYes Then
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar_Imprime()
                End If
            End If
        End If

QuadroSai:
        supLimpaForm(Me.Form)
        Exit Sub

' Same outcome rules as in sbbButtonBar_Exclui: retry on Tratada, clear on Desabilitada.
QuadroErro:
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                supLimpaForm(Me.Form)
            Case Else
        End Select
        Exit Sub

MyErrorHandler:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Prints the loaded order according to glbinImprimePedido. Laser mode goes through
    ''' subImprimeVariavel with the order number as both range ends plus the emission year; form
    ''' mode goes through funFDImprimePedidoCompra; other modes print nothing. Without an order
    ''' number it reopens and empties the date field instead.
    ''' </summary>
    Private Sub Imprimir()
        Try
            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                mskdtEmissao.Enabled = True
                mskdtEmissao.Clear()
                supVoltaCampo(mskdtEmissao)
                Exit Sub
            End If

            If glbinImprimePedido = TipoImpressaoMovimento.Laser Then
                subImprimeVariavel("P", glbcdPedidoBens, CStr(0), txtnrPedido.Text, txtnrPedido.Text, " ", String.Empty, String.Empty, CShort(Year(CDate(mskdtEmissao.FormattedText))), True, "")
            ElseIf glbinImprimePedido = TipoImpressaoMovimento.Fomulario Then
                'Imprimir Pedido de Compra em Formulario
                funFDImprimePedidoCompra(Me.txtnrPedido.Text, 0, False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Imprime()
        Imprimir()
    End Sub

    ''' <summary>
    ''' Resets the form for a new order: it empties fields and the item list, fills the default
    ''' organ and the movement date, disables Grava, Exclui and Imprime, and rereads the
    ''' classification parameter. glbinRequisicaoPendente chooses the entry mode: when set, items
    ''' can come only from requisitions; otherwise the requisition field is disabled and items are
    ''' typed.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            locCancelGravaOrgao = False
            ' Re-enables the "Deseja Alterar?" question for the next loaded order.
            locAtualiza = True
            Me.txtnrPedido.Clear()
            Me.mskdtEmissao.Clear()
            Me.txtnrRequisicao.Clear()
            Me.mskcdMaterial.Clear()
            Me.lblDsUnidade.Caption = ""
            Me.txtqtdePedida.Clear()
            Me.mskcdLocalReduzido.Clear()
            ' A glbcdOrgaoPadrao of 0 means no default organ, and the field stays empty.
            If glbcdOrgaoPadrao <> 0 Then
                Me.mskcdLocalReduzido.Text = CStr(glbcdOrgaoPadrao)
            End If
            Me.txtDsPrazo.Clear()
            Me.txtDsGarantia.Clear()
            ' The management unit is shown only with integration on; ValidaCampos checks it only
            ' when Visible.
            If Not glbinIntegradoLC Then
                Me.mskcdUnidadeGestora.Visible = False
            Else
                Me.mskcdUnidadeGestora.Visible = True
                Me.mskcdUnidadeGestora.Clear()
                Me.mskcdUnidadeGestora.Enabled = True
            End If
            Redim6(locMaterial, 0, 0)
            Me.trgMaterial.Rows = 0
            Me.trgMaterial.Refresh(0)

            Me.sbbButtonBar.Buttons("Grava").Enabled = False
            Me.sbbButtonBar.Buttons("Exclui").Enabled = False
            Me.sbbButtonBar.Buttons("Imprime").Enabled = False

            Me.mskcdLocalReduzido.Enabled = True
            Me.txtnrRequisicao.Enabled = True
            Me.mskcdMaterial.Enabled = True
            Me.mskcdLocalReduzido.Enabled = True
            Me.txtqtdePedida.Enabled = True
            Me.mskdtEmissao.Enabled = True

            Me.mskdtEmissao.Text = CStr(funProcuraDtMovimento(0))

            ' picResto stays disabled until mskdtEmissao_Leave accepts a date, so nothing that
            ' depends on the year can be entered before it.
            Me.picResto.Enabled = False
            txtnrPedido.Enabled = True

            locPermiteClassificacao = CBool(funLeParametro("inPermiteClassificacaoDiferente"))

            ' Entry uses the positive-only quantity mask, while saving formats with the
            ' negative-capable one.
            txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdPositiva)

            If glbinRequisicaoPendente Then
                Me.mskcdLocalReduzido.Enabled = False
                Me.mskcdMaterial.Enabled = False
                Me.mskcdLocalReduzido.Enabled = False
                Me.txtqtdePedida.Enabled = False
            Else
                Me.txtnrRequisicao.Enabled = False
            End If
            supVoltaCampo(Me.mskdtEmissao)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once when the form loads; the field reset waits for the first paint.
    ''' </summary>
    Public Sub Form_Load()
        Try
            locPrimeiraVez = True
            funMudaHelp(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)

            Me.SSPanel1.Visible = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The first paint clears the form through supLimpaForm; later paints do nothing because the
    ''' flag is then False.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever shared recordsets were opened; errors go to supTrataErro instead of a
    ''' message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If Not snpxRef Is Nothing Then snpxRef.Close()
            If Not snpPedido Is Nothing Then snpPedido.Close()
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Removes the price research linked to the order from the LC database. It first refuses when a
    ''' Solicitacao reservation exists (process type 99, status 1) or the research already has a
    ''' formalized process, and it asks the user to confirm. It then increments nrVersao in
    ''' IntegraParametrosLCCM on both connections. The Short result is True (-1) on success or when
    ''' integration is off, and 0 on any refusal or failure.
    ''' </summary>
    Private Function funIntExcluiLicitacaoPesquisa() As Short

        Dim snpProcessoPesquisa As DAORecordset
        Dim snpSolicitacaoCompra As DAORecordset

        On Error GoTo MyErrorHandler
        If Not glbinIntegradoLC Then
            funIntExcluiLicitacaoPesquisa = True
            Exit Function
        End If

        funIntExcluiLicitacaoPesquisa = 0

        On Error GoTo QuadroErro

        'Recupera Pedido
        glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = " & 0
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpxRef) Then GoTo QuadroSai

        ' A missing Pedido row stops here with the result still 0.
        If snpxRef.EOF Then
            supSMsgBox("Erro de Leitura da tabela Pedido." & Chr(13) & "A alteração não é permitida!", vbExclamation)
            snpxRef.Close()
            GoTo QuadroSai
        End If
        glbSQL = "select dtAnoProcesso, nrProcesso"
        glbSQL = glbSQL & " from Solicitacao"
        glbSQL = glbSQL & " where dtAnoProcesso = " & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & "   and cdTipoProcesso = 99"
        glbSQL = glbSQL & "   and nrProcesso = " & snpxRef("nrpesquisa").Value
        glbSQL = glbSQL & "   and inStatus = 1"

        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpSolicitacaoCompra) Then GoTo QuadroSai

        If Not snpSolicitacaoCompra.EOF Then
            supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & snpSolicitacaoCompra("nrProcesso").Value & "/" & snpSolicitacaoCompra("dtAnoProcesso").Value & String.Format(" no {0}. Para dar seguimento na exclusão é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GOVBR LC", "GOVBR LC"), vbExclamation)
            snpSolicitacaoCompra.Close()
            GoTo QuadroSai
        End If
        snpSolicitacaoCompra.Close()

        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpProcessoPesquisa) Then GoTo QuadroSai

        ' When no research row exists, the deletes below still run and match nothing.
        If snpProcessoPesquisa.EOF = False Then
            If snpProcessoPesquisa("nrProcesso").Value <> 0 Then
                supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida!", vbExclamation)
                snpProcessoPesquisa.Close()
                snpxRef.Close()
                GoTo QuadroSai
            End If
            glbSQL = "Existe uma pesquisa de preços vinculada a este pedido. Deseja prosseguir com a exclusão?"
            ' Answering No returns 0, so the caller rolls back and nothing is deleted.
            If supFMsgBox(glbSQL, vbYesNo + vbQuestion, 0) = vbNo Then
                snpProcessoPesquisa.Close()
                snpxRef.Close()
                GoTo QuadroSai
            End If
        End If

        ' The header is deleted first, then items, organs and delivery schedule, all keyed by
        ' research year and number.
        glbSQL = "DELETE FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & snpxRef("dtAnoPesquisa").Value & " and nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & snpxRef("dtAnoPesquisa").Value & " AND nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        glbSQL = "DELETE FROM CronogramaPesquisa WHERE dtAnoPesquisa =" & snpxRef("dtAnoPesquisa").Value & " and nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        ' nrVersao is incremented on both the local and the LC table, so the two counters advance
        ' together.
        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        glbSQL = glbSQL & "nrVersao = nrVersao + 1 "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenUpDate, glbPlataforma) Then funIntExcluiLicitacaoPesquisa = False : GoTo QuadroSai

        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        glbSQL = glbSQL & "nrVersao = nrVersao + 1 "
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then funIntExcluiLicitacaoPesquisa = False : GoTo QuadroSai

        ' This is the only path that returns True.
        funIntExcluiLicitacaoPesquisa = True
        On Error Resume Next
        snpProcessoPesquisa.Close()
        snpxRef.Close()
        Exit Function
' A runtime error shows the message with the error number and returns 0.
QuadroErro:
        supSMsgBox(String.Format("Ocorreu o seguinte erro ao tentar gravar no {0}.", "GOVBR LC") & Chr(13) & "Erro " & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function
        Resume
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                Exit Function
        End Select
' Shared exit for refusals and failed statements; it closes the recordsets and ignores ones that
' were never opened.
QuadroSai:
        On Error Resume Next
        snpProcessoPesquisa.Close()
        snpxRef.Close()
        Exit Function

MyErrorHandler:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Function

    ''' <summary>
    ''' Creates or rewrites the price research for the order in the LC database. It returns True
    ''' (-1) on success, True at once when integration is off, and 0 otherwise. Callers test the
    ''' result with Not, so success must be exactly True: Not 1 would give -2, which is still
    ''' nonzero and would read as failure.
    ''' </summary>
    Private Function funIntLicitacaoPesquisa() As Short

        If Not glbinIntegradoLC Then funIntLicitacaoPesquisa = True : Exit Function
        On Error GoTo MyErrorHandler
        funIntLicitacaoPesquisa = 0

        Dim locExisteRecurso As Short
        Dim locNrItem As Short
        Dim locNrPedido As String = ""
        Dim locCdOrgao As String = ""

        Dim snpProcessoPesquisa As DAORecordset
        Dim snpNumeracao As DAORecordset
        Dim snpMaterial As DAORecordset
        Dim snpSolicitacaoCompra As DAORecordset
        Dim snpItemPesquisa As DAORecordset

        On Error GoTo QuadroErro

        ' For an existing order the current research is read through snpPedido; a reservation or a
        ' formalized process blocks the change.
        If sbbButtonBar.Buttons("Exclui").Enabled = True Then

            glbSQL = "select dtAnoProcesso, nrProcesso"
            glbSQL = glbSQL & " from Solicitacao"
            glbSQL = glbSQL & " where dtAnoProcesso = " & snpPedido("dtAnoPesquisa").Value
            glbSQL = glbSQL & "   and cdTipoProcesso = 99"
            glbSQL = glbSQL & "   and nrProcesso = " & snpPedido("nrpesquisa").Value
            glbSQL = glbSQL & "   and inStatus = 1"

            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpSolicitacaoCompra) Then GoTo QuadroSai

            If Not snpSolicitacaoCompra.EOF Then
                supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & snpSolicitacaoCompra("nrProcesso").Value & "/" & snpSolicitacaoCompra("dtAnoProcesso").Value & String.Format(" no {0}.  Para dar seguimento na alteração é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GOVBR LC", "GOVBR LC"), vbExclamation)
                snpSolicitacaoCompra.Close()
                GoTo QuadroSai
            End If
            snpSolicitacaoCompra.Close()

            glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & snpPedido("dtAnoPesquisa").Value
            glbSQL = glbSQL & " AND nrPesquisa = " & snpPedido("nrpesquisa").Value
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpProcessoPesquisa) Then GoTo QuadroSai

            If snpProcessoPesquisa.EOF = False Then
                ' locExisteRecurso is a Short holding True (-1), so Not gives 0, the numbering
                ' step below is skipped and the existing research number is reused.
                locExisteRecurso = True
                locNrPesquisa = snpProcessoPesquisa("nrpesquisa").Value
                If snpProcessoPesquisa("nrProcesso").Value <> 0 Then supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida!", vbExclamation) : snpProcessoPesquisa.Close() : GoTo QuadroSai
                snpProcessoPesquisa.Close()
            End If
        End If

        ' Numbering is kept per year, taken from the emission date.
        glbSQL = "SELECT * FROM ParametrosNumeracao "
        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpNumeracao) Then GoTo QuadroSai

        ' For a new research the next number is the stored nrSequenciaPesquisa plus one, so 41
        ' gives 42, and it is written back. With no row for the year, a row with every counter 0
        ' and the research counter 1 is inserted, and the number is 1.
        If Not locExisteRecurso Then
            If snpNumeracao.EOF = False Then
                locNrPesquisa = snpNumeracao("nrSequenciaPesquisa").Value + 1
                glbSQL = "UPDATE ParametrosNumeracao SET nrSequenciaPesquisa = "
                glbSQL = glbSQL & locNrPesquisa
                glbSQL = glbSQL & " WHERE dtAnoProcesso = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            Else
                glbSQL = "INSERT INTO ParametrosNumeracao ("
                glbSQL = glbSQL & " dtAnoProcesso "
                glbSQL = glbSQL & " , nrSequenciaProcesso"
                glbSQL = glbSQL & " , nrSequenciaConcorrencia"
                glbSQL = glbSQL & " , nrSequenciaTomadaPreco"
                glbSQL = glbSQL & " , nrSequenciaConvite"
                glbSQL = glbSQL & " , nrSequenciaConcurso "
                glbSQL = glbSQL & " , nrSequenciaLeilao "
                glbSQL = glbSQL & " , nrSequenciaDispensa"
                glbSQL = glbSQL & " , nrSequenciaInexigibilidade"
                glbSQL = glbSQL & " , nrSequenciaDispensavel"
                glbSQL = glbSQL & " , nrSequenciaPregao"
                glbSQL = glbSQL & " , nrSequenciaPesquisa) "
                glbSQL = glbSQL & " VALUES ("
                glbSQL = glbSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & ", " & 1
                glbSQL = glbSQL & ")"
                locNrPesquisa = 1
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
        End If

        snpNumeracao.Close()

        ' The research header for that year and number is updated when present and inserted
        ' otherwise; both description texts name the order number.
        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpProcessoPesquisa) Then GoTo QuadroSai

        If Not snpProcessoPesquisa.EOF Then
            glbSQL = "UPDATE ProcessoPesquisa SET "
            glbSQL = glbSQL & "dsPesquisa = " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GOVBR CM")) & Chr(34)
            glbSQL = glbSQL & ", daPesquisa = " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GOVBR CM")) & Chr(34)
            glbSQL = glbSQL & ", tpPesquisa = 1"
            glbSQL = glbSQL & ", cdUnidadeGestora =" & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ", vlCotacao = " & 0
            glbSQL = glbSQL & ", stPesquisa = " & 0
            glbSQL = glbSQL & ", cdCondicaoPagamento = " & 0
            glbSQL = glbSQL & ", dsValidadeProposta = " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            glbSQL = glbSQL & ", dsPrazoExecucao = " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsPrazo.Text), " ", Me.txtDsPrazo.Text)) & Chr(34)
            glbSQL = glbSQL & ", dsGarantia = " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsGarantia.Text), " ", Me.txtDsGarantia.Text)) & Chr(34)
            glbSQL = glbSQL & ", dtExpedicao = #" & Format6(Me.mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        Else
            glbSQL = "INSERT INTO ProcessoPesquisa ("
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "cdfinalidade, "
            glbSQL = glbSQL & "nrPesquisa, "
            glbSQL = glbSQL & "dsPesquisa, "
            glbSQL = glbSQL & "daPesquisa, "
            glbSQL = glbSQL & "tpPesquisa, "
            glbSQL = glbSQL & "vlCotacao, "
            glbSQL = glbSQL & "stPesquisa, "
            glbSQL = glbSQL & "cdCondicaoPagamento, "
            glbSQL = glbSQL & "dsValidadeProposta, "
            glbSQL = glbSQL & "dsPrazoExecucao, "
            glbSQL = glbSQL & "dsGarantia, "
            glbSQL = glbSQL & "dtExpedicao, "
            glbSQL = glbSQL & "cdUnidadeGestora)"
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", 0"
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GOVBR CM")) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GOVBR CM")) & Chr(34)
            glbSQL = glbSQL & ", 1"
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsPrazo.Text), " ", Me.txtDsPrazo.Text)) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsGarantia.Text), " ", Me.txtDsGarantia.Text)) & Chr(34)
            glbSQL = glbSQL & ", #" & Format6(Me.mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ")"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        snpProcessoPesquisa.Close()


        'Unidade gestora x processo pesquisa
        locDtVigenciaUG = funProcuraDataVigenciaUGVigentes(CStr(Year(CType(Me.mskdtEmissao.Text, Date))), CShort(Val(Me.mskcdUnidadeGestora.Text)))

        glbSQL = "SELECT * FROM UNIDADEGESTORAxPROCESSOPESQUISA WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpProcessoPesquisa) Then GoTo QuadroSai

        If Not snpProcessoPesquisa.EOF Then
            glbSQL = "UPDATE UNIDADEGESTORAxPROCESSOPESQUISA SET "
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora = " & "'" & locDtVigenciaUG & "'"
            glbSQL = glbSQL & ", cdUnidadeGestora = " & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ", dtAnoPesquisa = " & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        Else
            glbSQL = "INSERT INTO UNIDADEGESTORAxPROCESSOPESQUISA ("
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora, "
            glbSQL = glbSQL & "cdUnidadeGestora, "
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "nrPesquisa)"
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & "'" & locDtVigenciaUG & "'"
            glbSQL = glbSQL & ", " & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ", " & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ")"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        ' Items are rebuilt from scratch: the old ones are deleted, one row per order item is
        ' inserted, and the rows are then consolidated below.
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(Me.mskdtEmissao.FormattedText, 7, 4) & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        locNrItem = 0
        ' The execution type id is fetched once and used for every item row.
        Dim locTipoExecucao As Integer = RetornaID_TIPO_EXECUCAO(glbDataBaseODBCLC, 1)
        For locIndice = 1 To UBound6(locMaterial, 1)
            locNrItem += 1
            ' nrItem is also written back into locMaterial, following list order.
            locMaterial(locIndice).nrItem = locNrItem
            Dim locStrSQL As String = String.Empty
            locStrSQL = "INSERT INTO ItemPesquisa ("
            locStrSQL = locStrSQL & "dtAnoPesquisa, "
            locStrSQL = locStrSQL & "nrPesquisa, "
            locStrSQL = locStrSQL & "Lote, "
            locStrSQL = locStrSQL & "nmLote, "
            locStrSQL = locStrSQL & "nrItem, "
            locStrSQL = locStrSQL & "cdMaterial, "
            locStrSQL = locStrSQL & "dsItemPesquisa, "
            locStrSQL = locStrSQL & "daItemPesquisa, "
            locStrSQL = locStrSQL & "qtItemPesquisa, "
            locStrSQL = locStrSQL & "vlCotacaoItem, "
            locStrSQL = locStrSQL & "dsPrazoExecucaoItem, "
            locStrSQL = locStrSQL & "ID_TIPO_EXECUCAO) "
            locStrSQL = locStrSQL & "VALUES ("
            locStrSQL = locStrSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            locStrSQL = locStrSQL & ", " & locNrPesquisa
            locStrSQL = locStrSQL & ", " & 1
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & locNrItem
            locStrSQL = locStrSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CDec(locMaterial(locIndice).qtdePedida)))
            ' vlCotacaoItem is the material's last purchase value.
            locStrSQL = locStrSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(funProcuravlUltimaCompraMaterial(CInt(locMaterial(locIndice).cdMaterial))))
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & locTipoExecucao
            locStrSQL = locStrSQL & ")"
            If Not supCreateRecordset(locStrSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
        Next

        'Inclui Materiais
        glbSQL = "SELECT  ItemPesquisa.Lote, ItemPesquisa.cdMaterial, Sum([qtItemPesquisa]) AS total"
        glbSQL = glbSQL & " FROM ItemPesquisa"
        glbSQL = glbSQL & " GROUP BY ItemPesquisa.dtAnoPesquisa, ItemPesquisa.nrPesquisa, ItemPesquisa.Lote, ItemPesquisa.cdMaterial"
        glbSQL = glbSQL & " HAVING ItemPesquisa.dtAnoPesquisa=" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND ItemPesquisa.nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC, snpItemPesquisa) Then GoTo QuadroSai

        snpItemPesquisa.MoveFirst()
        ' Sized to the record count with slot 0 unused, like locMaterial.
        Redim6(locMaterialPesquisa, 0, snpItemPesquisa.RecordCount)
        For locIndice = 1 To snpItemPesquisa.RecordCount
            locMaterialPesquisa(locIndice).nrItem = locIndice
            locMaterialPesquisa(locIndice).cdMaterial = snpItemPesquisa("cdMaterial").Value
            locMaterialPesquisa(locIndice).qtdePedida = "0"
            snpItemPesquisa.MoveNext()
        Next
        snpItemPesquisa.Close()

        ' Quantities are summed from locMaterial, not from the query. Items 100×2, 100×3 and 200×1
        ' give two entries: material 100 with 5 and material 200 with 1.
        For locIndice = 1 To UBound6(locMaterialPesquisa, 1)
            For glbInd = 1 To UBound6(locMaterial, 1)
                If locMaterialPesquisa(locIndice).cdMaterial = locMaterial(glbInd).cdMaterial Then
                    locMaterialPesquisa(locIndice).qtdePedida = CStr(CDec(locMaterialPesquisa(locIndice).qtdePedida) + CDec(locMaterial(glbInd).qtdePedida))
                End If
            Next
        Next

        ' The per-line rows inserted above are deleted and replaced by the consolidated ones,
        ' numbered 1 to n in query order.
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4) & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        For locIndice = 1 To UBound6(locMaterialPesquisa, 1)
            locMaterialPesquisa(locIndice).nrItem = locIndice
            Dim locStrSQL As String = String.Empty
            locStrSQL = "INSERT INTO ItemPesquisa ("
            locStrSQL = locStrSQL & "dtAnoPesquisa, "
            locStrSQL = locStrSQL & "nrPesquisa, "
            locStrSQL = locStrSQL & "Lote, "
            locStrSQL = locStrSQL & "nmLote, "
            locStrSQL = locStrSQL & "nrItem, "
            locStrSQL = locStrSQL & "cdMaterial, "
            locStrSQL = locStrSQL & "dsItemPesquisa, "
            locStrSQL = locStrSQL & "daItemPesquisa, "
            locStrSQL = locStrSQL & "qtItemPesquisa, "
            locStrSQL = locStrSQL & "vlCotacaoItem, "
            locStrSQL = locStrSQL & "dsPrazoExecucaoItem, "
            locStrSQL = locStrSQL & "ID_TIPO_EXECUCAO) "
            locStrSQL = locStrSQL & "VALUES ("
            locStrSQL = locStrSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            locStrSQL = locStrSQL & ", " & locNrPesquisa
            locStrSQL = locStrSQL & ", " & 1
            ' nmLote carries a text that names the order number.
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas("Gerado pelo Ped.Compras " & txtnrPedido.Text & String.Format(" no {0}", "GOVBR CM")) & Chr(34)
            locStrSQL = locStrSQL & ", " & CInt(locMaterialPesquisa(locIndice).nrItem)
            locStrSQL = locStrSQL & ", " & CInt(locMaterialPesquisa(locIndice).cdMaterial)
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CDec(locMaterialPesquisa(locIndice).qtdePedida)))
            locStrSQL = locStrSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(funProcuravlUltimaCompraMaterial(CInt(locMaterialPesquisa(locIndice).cdMaterial))))
            locStrSQL = locStrSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locStrSQL = locStrSQL & ", " & locTipoExecucao
            locStrSQL = locStrSQL & ")"
            If Not supCreateRecordset(locStrSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
        Next

        ' Organ rows are rebuilt: one row per requisition number, each with organ code "0" and a
        ' blank protocol.
        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & Mid(Me.mskdtEmissao.FormattedText, 7, 4) & " AND nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai

        locNrPedido = ""
        locExisteRecurso = 0
        ' Only the previous requisition number is remembered, so only consecutive repeats are
        ' collapsed: A, A, B gives rows for A and B. Items without a requisition add nothing.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If Trim(locMaterial(locIndice).nrDocumento) <> "" Then
                If locNrPedido <> Trim(locMaterial(locIndice).nrDocumento) Then
                    locNrPedido = Trim(locMaterial(locIndice).nrDocumento)
                    locCdOrgao = "0"

                    glbSQL = "INSERT INTO OrgaoPesquisa ("
                    glbSQL = glbSQL & "dtAnoPesquisa, "
                    glbSQL = glbSQL & "nrPesquisa, "
                    glbSQL = glbSQL & "cdOrgaoReduzido, "
                    glbSQL = glbSQL & "nrRequisicao, "
                    glbSQL = glbSQL & "nrProtocolo, "
                    glbSQL = glbSQL & "dtAnoExercicio) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ", " & locNrPesquisa
                    glbSQL = glbSQL & ", " & locCdOrgao
                    glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(locMaterial(locIndice).nrDocumento) & Chr(34)
                    glbSQL = glbSQL & ", " & "' '"
                    glbSQL = glbSQL & ", " & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ")"
                    If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
                End If
            End If
        Next

        'Incluir dados para cronograma de entrega.
        glbSQL = "DELETE FROM CronogramaPesquisa WHERE dtAnoPesquisa =" & Mid(Me.mskdtEmissao.FormattedText, 7, 4) & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
        For locIndice = 1 To UBound6(locMaterialPesquisa, 1)
            glbSQL = "INSERT INTO CronogramaPesquisa ("
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "nrPesquisa, "
            glbSQL = glbSQL & "Lote, "
            glbSQL = glbSQL & "nrItem, "
            glbSQL = glbSQL & "dtEntrega, "
            glbSQL = glbSQL & "qtItem) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Mid(Me.mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ", " & 1
            glbSQL = glbSQL & ", " & CInt(locMaterialPesquisa(locIndice).nrItem)
            glbSQL = glbSQL & ", #" & Format6(Me.mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CDec(locMaterialPesquisa(locIndice).qtdePedida)))
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenUpDate, glbPlataformaLC) Then GoTo QuadroSai
        Next
        ' After all writes, the integration version is incremented through clsIntegracaoService.
        clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()
        funIntLicitacaoPesquisa = True
        On Error Resume Next
        snpProcessoPesquisa.Close()
        snpNumeracao.Close()
        snpMaterial.Close()
        Exit Function

' A runtime error shows the message and returns 0.
QuadroErro:
        supSMsgBox(String.Format("Ocorreu o seguinte erro ao tentar gravar no {0}.", "GOVBR LC") & Chr(13) & "Erro " & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
    Exit Function
    Screen6.MousePointer = MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
        Case MSGError.Desabilitada
            Exit Function
        Case MSGError.Tratada
            Resume
    End Select
' Refusals and failed statements roll back here and return 0; the caller then rolls back again and
' clears the form.
QuadroSai:
    On Error Resume Next
    supRollback()
    snpProcessoPesquisa.Close()
    snpNumeracao.Close()
    snpMaterial.Close()
    Exit Function

MyErrorHandler:
    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Function

''' <summary>
''' Accepts either an internal material code or a manufacturer code. Text longer than 6 characters
''' or not numeric is looked up with funProcuraCdMaterialFabrica and replaced by the internal code.
''' The material must then have a goods description, pass funVerificaMaterial and, when differing
''' classifications are not allowed, match the classification of every listed item. Every failure
''' returns False with focus back on the field.
''' </summary>
Private Function ValidaCdMaterial() As Boolean
	ValidaCdMaterial = False
	Try
		If supCampoPreenchido(Me.mskcdMaterial) Then
			If Len6(Me.mskcdMaterial.Text) > 6 Or Not IsNumeric6(Me.mskcdMaterial.Text) Then
				Dim Codigo As String = funProcuraCdMaterialFabrica(Me.mskcdMaterial.Text, 2)
				If Not String.IsNullOrWhiteSpace(Codigo) Then
					Me.mskcdMaterial.Text = Codigo
				Else
					supSMsgBox("Produto não cadastrado.", vbExclamation)
					supVoltaCampo(Me.mskcdMaterial)
					Exit Function
				End If
			End If
			' A blank description means the code is not a goods material; a second lookup with
			' argument 1 decides which of the two messages explains why.
			Me.mskcdMaterial.Description = funProcuraDaProduto(CInt(Me.mskcdMaterial.Text), 2, 0)
			If String.IsNullOrWhiteSpace(Me.mskcdMaterial.Description) Then
				If Len6(funProcuraDaProduto(CInt(Me.mskcdMaterial.Text), 1, 0)) > 0 Then
					supSMsgBox("Este material é Bem de Consumo.", vbExclamation)
				Else
					supSMsgBox("Este material é de Obra e Serviço.", vbExclamation)
				End If
				supVoltaCampo(Me.mskcdMaterial)
				Exit Function
			End If
			If Not funVerificaMaterial(CInt(Me.mskcdMaterial.Text)) Then supVoltaCampo(Me.mskcdMaterial) : Exit Function
			If Not locPermiteClassificacao Then
                locClasse = funProcuracdClasseReduzida(CInt(Me.mskcdMaterial.Text))
                If UBound6(locMaterial, 1) > 0 Then
					For locIndice = 1 To UBound6(locMaterial, 1)
                        ' Every listed item is compared, so the first item entered fixes the
                        ' classification for the whole order.
                        If CDbl(locMaterial(locIndice).cdClassificacao) <> locClasse Then
							supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de materiais com classificações diferentes em um mesmo Pedido de Compra.", vbExclamation)
							supVoltaCampo(Me.mskcdMaterial)
							Exit Function
						End If
					Next
				End If
			End If
			Return True
        End If
    Catch ex As Exception
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
End Function
#Region "Nome..: mskcdMaterial_Leave"
''' <summary>
''' Handler for manual entry. It does nothing when a requisition number is present or focus went to
''' the grid. Leaving the field empty while items are listed sends focus to the toolbar. Otherwise
''' the code must pass ValidaCdMaterial and funVerificaDigitacaoMaterial, which receives the current
''' list and organ, before the unit label is filled.
''' </summary>
Public Sub mskCdMaterial_Leave()
    Try
        If Trim(Me.txtnrRequisicao.Text) <> "" Then Exit Sub
        If Not Me.Form.ActiveControl6 Is Me.trgMaterial Then
            If supValidaCampo(Me.mskcdMaterial) = False Then Exit Sub
            If String.IsNullOrEmpty(Me.mskcdMaterial.Text) And UBound6(locMaterial, 1) > 0 Then
                supVoltaCampo(Me.sbbButtonBar)
                Exit Sub
            End If
            If Not ValidaCdMaterial() Then Exit Sub
            ' A refused entry clears the quantity and returns focus to the material field.
            If Not funVerificaDigitacaoMaterial(locMaterial, CInt(Me.mskcdMaterial.Text), Me.txtqtdePedida, CShort(Me.mskcdLocalReduzido.Text), Me.mskcdLocalReduzido.Description) Then Me.txtqtdePedida.Clear() : supVoltaCampo(Me.mskcdMaterial) : Exit Sub
            Me.lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(Me.mskcdMaterial.Text))
        End If

    Catch ex As Exception
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
End Sub
#End Region

#Region "Nome..: mskdtEmissao_Enter"
'----------------------------------------------------------------------*
'   Objetivo..: Sugere data de movimento válida para o cadastro
'----------------------------------------------------------------------*
Public Sub mskdtEmissao_Enter()
	Try
        ' Only a blank date gets the suggested movement date; a typed date is kept.
        If Trim(Me.mskdtEmissao.Text) = "" Then
            Me.mskdtEmissao.Text = CStr(funProcuraDtMovimento(0))
        End If

    Catch ex As Exception
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
End Sub
#End Region

    ''' <summary>
    ''' The date is checked first because the requisition check compares dates. The requisition
    ''' check runs with False, so it closes its own recordset. The management unit is checked only
    ''' when visible, that is, with integration on.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = False
        Try
            If Not ValidaDtEmissao() Then Exit Function
            If Not ValidaNrRequisicao(False, Nothing) Then Exit Function
            If Me.mskcdUnidadeGestora.Visible Then
                If Not ValidaCdUnidadeGestora() Then Exit Function
            End If
            Return True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Private Function ValidaDtEmissao() As Boolean
        ValidaDtEmissao = False
        Try
            If Not supValidaData(CObj(Me.mskdtEmissao), locData) Then Exit Function
            Return True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

#Region "Nome..: mskdtEmissao_Leave"
    '----------------------------------------------------------------------*
    '   Objetivo..: Verifica a validade do movimendo informado
    '----------------------------------------------------------------------*
    Public Sub mskdtEmissao_Leave()
        ' A valid date locks the date field and enables picResto; from then on the date's year
        ' feeds every lookup until Limpa.
        Try
            If supValidaCampo(Me.mskdtEmissao) = False Then Exit Sub
            If Not ValidaDtEmissao() Then Exit Sub
            Me.mskdtEmissao.Enabled = False
            Me.picResto.Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "Nome..: trgMaterial_DblClick"
    '----------------------------------------------------------------------*
    '   Objetivo..: Seleciona o MAterial Desejado
    '----------------------------------------------------------------------*
    Public Sub trgMaterial_DblClick()
        ' Row 0 is ignored; any other row is copied into the entry fields. The organ is shown only
        ' when it is nonzero and permitted, and mskcdLocalReduzido_Leave is then called to
        ' validate and describe it. If material or organ is changed before the quantity is left, a
        ' new item is added, because txtqtdePedida_Leave updates only an exact match on
        ' requisition, material and organ.
        Try
            If Me.trgMaterial.RowIndex = 0 Then Exit Sub
            Me.txtnrRequisicao.Text = locMaterial(Me.trgMaterial.RowIndex).nrDocumento
            Me.mskcdMaterial.Text = locMaterial(Me.trgMaterial.RowIndex).cdMaterial
            Me.mskcdMaterial.Description = locMaterial(Me.trgMaterial.RowIndex).nmMaterial
            Me.lblDsUnidade.Caption = locMaterial(Me.trgMaterial.RowIndex).NmUnidade
            Me.txtqtdePedida.Text = locMaterial(Me.trgMaterial.RowIndex).qtdePedida
            Me.mskcdLocalReduzido.Text = locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido

            If Val(locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido) Then
                If funUsuarioXOrgaoVerificaPermissao(CInt(locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido), CStr(Year(CType(Me.mskdtEmissao.FormattedText, Date)))) Then
                    Me.mskcdLocalReduzido.Text = locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido
                    mskcdLocalReduzido_Leave()
                Else
                    Me.mskcdLocalReduzido.Clear()
                End If
            Else
                Me.mskcdLocalReduzido.Clear()
            End If

            ' Focus goes to the organ field for manual items and to the requisition field for
            ' requisition items.
            If Trim(Me.txtnrRequisicao.Text) = "" Then
                supVoltaCampo(Me.mskcdLocalReduzido)
            Else
                supVoltaCampo(Me.txtnrRequisicao)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "Nome..: trgMaterial_Fetch"
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            ' Cells come straight from locMaterial: column 1 requisition, 2 organ, 3 material
            ' code, 4 name, 5 quantity formatted with a quantity mask. Column 2 shows "X" when the
            ' user lacks permission for the organ and stays blank for organ 0.
            Select Case col

                Case 1
                    Value = locMaterial(Row).nrDocumento
                Case 2
                    If Val(locMaterial(Row).cdLocalReduzido) Then
                        If funUsuarioXOrgaoVerificaPermissao(CInt(locMaterial(Row).cdLocalReduzido), CStr(Year(CType(Me.mskdtEmissao.FormattedText, Date)))) Then
                            Value = locMaterial(Row).cdLocalReduzido
                        Else
                            Value = "X"
                        End If
                    Else
                        Value = ""
                    End If
                Case 3
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 4
                    Value = locMaterial(Row).nmMaterial
                Case 5
                    Value = Format6(locMaterial(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(CType(1, enuTipoMascara)), 0, 0)

            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "Nome..: trgMaterial_KeyDown"
    '----------------------------------------------------------------------*
    '   Objetivo..: Seleciona o MAterial Desejado
    '----------------------------------------------------------------------*
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            ' Enter copies the current row into the entry fields like a double-click, but leaves
            ' the organ field as it is and does not skip row 0.
            If KeyCode = vbKeyReturn Then
                Me.txtnrRequisicao.Text = locMaterial(Me.trgMaterial.RowIndex).nrDocumento
                Me.mskcdMaterial.Text = locMaterial(Me.trgMaterial.RowIndex).cdMaterial
                Me.mskcdMaterial.Description = locMaterial(Me.trgMaterial.RowIndex).nmMaterial
                Me.lblDsUnidade.Caption = locMaterial(Me.trgMaterial.RowIndex).NmUnidade
                Me.txtqtdePedida.Text = locMaterial(Me.trgMaterial.RowIndex).qtdePedida
                If String.IsNullOrEmpty(Me.txtnrRequisicao.Text) Then
                    supVoltaCampo(Me.mskcdMaterial)
                Else
                    supVoltaCampo(Me.txtnrRequisicao)
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Normalizes the typed number, then either loads an existing order or prepares a new one.
    ''' Loading refuses consumption and works orders and marks invoiced orders read-only
    ''' (locProssegue False). It fills the header, the items and the management unit, and may divert
    ''' to the organ panel. Every path that reaches the end locks the number field and sets Grava
    ''' from locProssegue.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        Dim snpRequisicao As DAORecordset
        Dim snpMovimento As DAORecordset
        Dim snpNotaFiscalPedido As DAORecordset
        Dim locProssegue As Boolean = True

        Try
            If supValidaCampo(Me.txtnrPedido) Then
                ' When glbinPedidoGeral is 0, numbers carry a year. "0015" becomes "15/" plus the
                ' emission year, and "0015/yyyy" keeps its suffix but loses the leading zeros,
                ' giving "15/yyyy". Otherwise only the leading zeros are removed.
                If glbinPedidoGeral = 0 Then
                    If Val(Me.txtnrPedido.Text) > 0 Then
                        If InStr(1, Me.txtnrPedido.Text, "/") = 0 Then
                            Me.txtnrPedido.Text = Format6(Me.txtnrPedido.Text, "0", 0, 0) & "/" & Format6(Me.mskdtEmissao.FormattedText, "yyyy", 0, 0)
                        Else
                            Me.txtnrPedido.Text = Format6(Mid(Me.txtnrPedido.Text, 1, InStr(Me.txtnrPedido.Text, "/") - 1), "0", 0, 0) & Mid(Me.txtnrPedido.Text, InStr(Me.txtnrPedido.Text, "/"), Len6(Me.txtnrPedido.Text))
                        End If
                    End If
                Else
                    Me.txtnrPedido.Text = Format6(Me.txtnrPedido.Text, "0", 0, 0)
                End If

                ' The lookup ignores inAplicacao, so orders of other types are found and refused
                ' below instead of being treated as new.
                glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpPedido) Then supVoltaCampo(Me.txtnrPedido) : Exit Sub

                If Not snpPedido.EOF Then
                    glbSQL = "SELECT cdAlmoxarifado FROM NotaFiscalPedido WHERE cdAlmoxarifado = 0 "
                    glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpNotaFiscalPedido) Then supVoltaCampo(Me.txtnrPedido) : Exit Sub

                    ' An invoiced order is still shown, but Grava and Exclui end up disabled.
                    If Not snpNotaFiscalPedido.EOF Then supSMsgBox("Pedido já atendido. Não pode ser alterado nem excluído.", vbExclamation) : locProssegue = False

                    snpNotaFiscalPedido.Close()

                    If locProssegue Then
                        Select Case snpPedido("inAplicacao").Value
                            Case "O"
                                supSMsgBox("Pedido é de Obras e Serviços. Não pode ser alterado por esta funcionalidade.", vbExclamation)
                                supLimpaForm(Me.Form)
                                Exit Sub
                            Case "C"
                                supSMsgBox("Pedido é de Material de Consumo. Não pode ser alterado por esta funcionalidade.", vbExclamation)
                                supLimpaForm(Me.Form)
                                Exit Sub
                            Case Else
                                ' Unless this is the reload after the panel save, the user must
                                ' confirm editing; any answer other than Yes clears the form.
                                If locAtualiza Then
                                    If supFMsgBox("Pedido já cadastrado! Deseja Alterar? ", vbYesNo + vbQuestion, 0) <> vbYes Then
                                        supLimpaForm(Me.Form)
                                        Exit Sub
                                    End If
                                End If
                        End Select
                    End If

                    txtDsPrazo.Text = snpPedido("dsPrazo").Value
                    txtDsGarantia.Text = snpPedido("dsGarantia").Value
                    mskdtEmissao.Text = snpPedido("dtPedido").Value

                    ' Enabling Exclui marks the order as existing for sbbButtonBar_Grava.
                    Me.sbbButtonBar.Buttons("Exclui").Enabled = True
                    Me.sbbButtonBar.Buttons("Imprime").Enabled = True

                    glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                    glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.tpString, False)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpMovimento) Then supVoltaCampo(Me.txtnrPedido) : Exit Sub

                    ' Only the first item is tested. An organ of 0 there opens the panel with all
                    ' toolbar buttons disabled, unless the panel was cancelled since the last
                    ' clear.
                    If snpMovimento("cdLocalReduzido").Value = 0 And Not locCancelGravaOrgao Then
                        Me.sbbButtonBar.Buttons("Grava").Enabled = False
                        Me.sbbButtonBar.Buttons("Exclui").Enabled = False
                        Me.sbbButtonBar.Buttons("Imprime").Enabled = False
                        Me.sbbButtonBar.Buttons("Limpa").Enabled = False
                        snpMovimento.Close()
                        Me.SSPanel1.Visible = True
                        ' When the panel is a SUPictureBox it is moved to a fixed position and
                        ' brought to the front.
                        subFazSeForTipo(Of SUPictureBox)(SSPanel1,
                                                         Sub(x)
                                                             x.Top = 400
                                                             x.Left = 60
                                                             x.BringToFront()
                                                         End Sub
                                                        )
                        supVoltaCampo(Me.mskcdOrgao)
                        Exit Sub
                    Else
                        If glbinIntegradoLC Then
                            ' Verifica unidade gestora vigente
                            Me.mskcdUnidadeGestora.Text = funProcuraUGDoPedidoCompra(CShort(Year(CType(Me.mskdtEmissao.Text, Date))), CInt(snpPedido("nrpesquisa").Value))
                            If Me.mskcdUnidadeGestora.Text <> "" Then
                                Me.mskcdUnidadeGestora.Description = funProcuraDsUGVigentes(CStr(Year(CType(Me.mskdtEmissao.Text, Date))), CShort(Val(Me.mskcdUnidadeGestora.Text)))
                            End If
                        End If
                    End If

                    ' locIndice counts loaded rows. locMaterial is empty at this point (Limpa or
                    ' cmdGrava_Click emptied it), so locIndice equals the new upper bound, and
                    ' writing cdClassificacao through it reaches the same slot as the UBound6
                    ' writes.
                    locIndice = 0
                    Do While Not snpMovimento.EOF
                        locIndice += 1
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                        locMaterial(UBound6(locMaterial, 1)).nrDocumento = snpMovimento("nrRequisicao").Value
                        locMaterial(UBound6(locMaterial, 1)).cdMaterial = snpMovimento("cdMaterial").Value
                        locMaterial(UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 2)
                        locMaterial(UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                        locMaterial(UBound6(locMaterial, 1)).qtdePedida = snpMovimento("qtdePedida").Value
                        locMaterial(locIndice).cdClassificacao = CStr(funProcuracdClasseReduzida(CInt(snpMovimento("cdMaterial").Value)))

                        ' A Null organ on an item is taken from its requisition, and an unknown
                        ' requisition gives 0.
                        If IsNull(snpMovimento("cdLocalReduzido")) Then

                            glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & 0
                            glbSQL = glbSQL & " AND nrRequisicao = " & "'" & snpMovimento("nrRequisicao").Value & "'"
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpRequisicao) Then supVoltaCampo(Me.txtnrPedido) : Exit Sub
                            If Not snpRequisicao.EOF Then
                                locMaterial(UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpRequisicao("cdLocalReduzido").Value)
                            Else
                                locMaterial(UBound6(locMaterial, 1)).cdLocalReduzido = 0
                            End If
                            snpRequisicao.Close()

                        Else

                            locMaterial(UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpMovimento("cdLocalReduzido").Value)

                        End If
                        snpMovimento.MoveNext()
                    Loop
                    Me.trgMaterial.Rows = UBound6(locMaterial, 1)
                    Me.trgMaterial.RowIndex = UBound6(locMaterial, 1)
                    Me.trgMaterial.Refresh(0)
                    snpMovimento.Close()

                    ' The first item sets the entry mode: requisition items lock manual entry,
                    ' while manual items lock the requisition field.
                    If Trim(locMaterial(1).nrDocumento) <> "" Then
                        Me.mskcdMaterial.Enabled = False
                        Me.mskcdLocalReduzido.Enabled = False
                        Me.txtqtdePedida.Enabled = False
                        Me.mskcdLocalReduzido.Enabled = False
                    Else
                        Me.txtnrRequisicao.Enabled = False
                        Me.mskcdMaterial.Enabled = True
                        Me.mskcdLocalReduzido.Enabled = True
                        Me.txtqtdePedida.Enabled = True
                    End If
                Else
                    ' For a new order with a year suffix, the suffix must equal the emission year;
                    ' "15/" followed by any other four digits is rejected.
                    If Not glbinPedidoGeral Then
                        If Val(Me.txtnrPedido.Text) > 0 Then
                            If InStr(Me.txtnrPedido.Text, "/") = 0 Then
                                Me.txtnrPedido.Text = Me.txtnrPedido.Text & "/" & Format6(Me.mskdtEmissao.FormattedText, "yyyy", 0, 0)
                            Else
                                If Right(Me.txtnrPedido.Text, 4) <> Format6(Me.mskdtEmissao.FormattedText, "yyyy", 0, 0) Then
                                    supSMsgBox("Ano do campo Número do Pedido deve ser igual ao ano da Data da Emissão.", vbExclamation)
                                    supVoltaCampo(Me.txtnrPedido)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    ' The number and year format is checked before the new number is accepted.
                    If Not funConsisteCampoNumeracaoAno(Me.txtnrPedido.Text, glbinPedidoGeral) Then supVoltaCampo(Me.txtnrPedido) : Exit Sub
                End If

                ' Grava and quantity entry follow locProssegue, so an invoiced order cannot be
                ' saved.
                Me.sbbButtonBar.Buttons("Grava").Enabled = locProssegue
                Me.txtqtdePedida.Enabled = locProssegue
                If locProssegue = False Then Me.sbbButtonBar.Buttons("Exclui").Enabled = False
                Me.txtnrPedido.Enabled = False
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the requisition in txtnrRequisicao; an empty field passes. The requisition must exist
    ''' and not be of type I, E or O. Its organ must be permitted for the user, it must not sit in
    ''' another order, and it must still have pending quantities on operation 10. Its date must not
    ''' be after the emission date. With parSaidaCampo True, the pending-items recordset stays open
    ''' in parRecordSetMovimento and the caller must close it; with False it is closed here.
    ''' </summary>
    Private Function ValidaNrRequisicao(parSaidaCampo As Boolean, ByRef parRecordSetMovimento As DAORecordset) As Boolean
        Dim snpRequisicao As DAORecordset
        Dim strSQL As New System.Text.StringBuilder
        ValidaNrRequisicao = False
        Try
            If Not String.IsNullOrWhiteSpace(Me.txtnrRequisicao.Text) Then
                strSQL.Clear()
                strSQL.AppendLine("SELECT inAplicacao")
                strSQL.AppendLine("     , cdLocalReduzido")
                strSQL.AppendLine("     , dtRequisicao")
                strSQL.AppendLine("  FROM Requisicao")
                strSQL.AppendLine(" WHERE cdAlmoxarifado = 0")
                strSQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.tpString, False))
                If Not supCreateRecordset(strSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpRequisicao) Then supVoltaCampo(Me.txtnrRequisicao) : Exit Function
                Try
                    If snpRequisicao.EOF Then
                        supSMsgBox("Requisição não cadastrada.", vbExclamation)
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    Else
                        Select Case snpRequisicao("inAplicacao").Value
                            Case "I"
                                supSMsgBox("Esta requisição é de aplicação imediata e não pode ser usada para o pedido.", vbExclamation)
                                supVoltaCampo(Me.txtnrRequisicao)
                                Exit Function
                            Case "E"
                                supSMsgBox("Esta requisição é de Material de Consumo e não pode ser usada para o pedido.", vbExclamation)
                                supVoltaCampo(Me.txtnrRequisicao)
                                Exit Function
                            Case "O"
                                supSMsgBox("Esta requisição é de Obras e Serviços e não pode ser usada para o pedido.", vbExclamation)
                                supVoltaCampo(Me.txtnrRequisicao)
                                Exit Function
                        End Select

                        If Not funUsuarioXOrgaoVerificaPermissao(CInt(snpRequisicao("cdLocalReduzido").Value), CStr(Year(CType(Me.mskdtEmissao.FormattedText, Date)))) Then
                            supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                            supVoltaCampo(Me.txtnrRequisicao)
                            Exit Function
                        End If

                        strSQL.Clear()
                        strSQL.AppendLine("SELECT nrPedido")
                        strSQL.AppendLine("  FROM ItemPedido")
                        strSQL.AppendLine(" WHERE cdAlmoxarifado = 0")
                        strSQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.tpString, False))
                        If Not supCreateRecordset(strSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpxRef) Then supVoltaCampo(Me.txtnrRequisicao) : Exit Function
                        Try
                            If Not snpxRef.EOF Then
                                ' The same requisition inside the current order is accepted, so
                                ' re-saving an order does not fail on its own requisitions.
                                If snpxRef("nrPedido").Value <> Me.txtnrPedido.Text Then
                                    supSMsgBox("Esta requisição já esta contida no Pedido No. " & snpxRef("nrPedido").Value & ".", vbExclamation)
                                    supVoltaCampo(Me.txtnrRequisicao)
                                    Exit Function
                                End If
                            End If
                        Finally
                            snpxRef.Close()
                        End Try

                        ' Returns one row per material and organ with the pending quantity,
                        ' requested minus supplied. PartialAtendida is 1 when that pending amount
                        ' is below the sum requested on the document's movement rows with nothing
                        ' supplied, and 0 otherwise.
                        strSQL.Clear()
                        strSQL.AppendLine("SELECT mext.cdMaterial")
                        strSQL.AppendLine("     , mext.cdOrgaoReduzido")
                        strSQL.AppendLine("     , SUM(mext.qtdeRequisitada) - SUM(mext.qtdeFornecida) AS qtdeRequisitada")
                        strSQL.AppendLine("     , (SELECT CASE WHEN Sum(mext.qtdeRequisitada) - Sum(mext.qtdeFornecida) < Sum(mint.qtdeRequisitada) THEN")
                        strSQL.AppendLine("                 1")
                        strSQL.AppendLine("               ELSE")
                        strSQL.AppendLine("                 0")
                        strSQL.AppendLine("               END")
                        strSQL.AppendLine("          FROM Movimento mint")
                        strSQL.AppendLine("         WHERE mint.cdOperacao = mext.cdOperacao")
                        strSQL.AppendLine("           AND mint.nrDocumento   = mext.nrDocumento")
                        strSQL.AppendLine("           AND mint.qtdeFornecida = 0) AS PartialAtendida")
                        strSQL.AppendLine("  FROM Movimento mext")
                        strSQL.AppendLine(" WHERE mext.cdAlmoxarifado = 0")
                        strSQL.AppendLine("   AND mext.cdOperacao = 10")
                        strSQL.AppendLine("   AND mext.nrDocumento = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.tpString, False))
                        strSQL.AppendLine(" GROUP BY mext.cdMaterial")
                        strSQL.AppendLine("        , mext.cdOrgaoReduzido")
                        strSQL.AppendLine("        , mext.cdOperacao")
                        strSQL.AppendLine("        , mext.nrDocumento")
                        If Not supCreateRecordset(strSQL.ToString, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, parRecordSetMovimento) Then supVoltaCampo(Me.txtnrRequisicao) : Exit Function
                        Try
                            ' No rows means nothing is pending, so the requisition cannot be used
                            ' and the field is cleared.
                            If parRecordSetMovimento.EOF Then
                                supSMsgBox("Requisição já foi atendida no todo." & Chr(13) & "Não pode ser usada para pedido de compra!", vbExclamation)
                                txtnrRequisicao.Clear()
                                supVoltaCampo(Me.txtnrRequisicao)
                                Exit Function
                            End If
                            ' A day difference above 0 from emission date to requisition date
                            ' means the requisition is later than the emission, so the date field
                            ' is reopened for correction.
                            If DateDiff6("d", Me.mskdtEmissao.FormattedText, snpRequisicao("dtRequisicao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                                supSMsgBox("Data de Emissão não pode ser menor que a data da Requisicao!", vbExclamation)
                                mskdtEmissao.Enabled = True
                                supVoltaCampo(Me.mskdtEmissao)
                                Exit Function
                            End If
                        Finally
                            If Not parSaidaCampo Then
                                parRecordSetMovimento.Close()
                            End If
                        End Try
                    End If
                Finally
                    ' The Finally block closes the requisition recordset on every path, including
                    ' early exits.
                    snpRequisicao.Close()
                End Try
            End If
            Return True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Handler for requisition entry. Blank with items listed sends focus to the toolbar; blank
    ''' with no items switches to manual entry. Otherwise each pending material of the requisition
    ''' is appended as an item with its pending quantity and organ, and a requisition already listed
    ''' adds nothing. After a requisition is processed, the manual fields are locked and the entry
    ''' fields cleared.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()
        Dim snpMovimento As DAORecordset
        Try
            If supValidaCampo(Me.txtnrRequisicao) = False Then Exit Sub
            ' The date is checked again because ValidaNrRequisicao compares it with the
            ' requisition date.
            If supValidaData(CObj(Me.mskdtEmissao), ByVal6(Null6)) = False Then Exit Sub

            If Trim(Me.txtnrRequisicao.Text) = "" And UBound6(locMaterial, 1) > 0 Then
                If Me.sbbButtonBar.Buttons("Grava").Enabled Then supVoltaCampo(Me.sbbButtonBar)
                Exit Sub
            End If

            If Trim(Me.txtnrRequisicao.Text) = "" And UBound6(locMaterial, 1) = 0 Then
                Me.txtnrRequisicao.Enabled = False
                Me.mskcdMaterial.Enabled = True
                Me.mskcdLocalReduzido.Enabled = True
                Me.txtqtdePedida.Enabled = True
                Me.mskcdLocalReduzido.Enabled = True
                ' Manual entry continues at the term field, or at the management unit when
                ' integration is on.
                If Not glbinIntegradoLC Then
                    supVoltaCampo(Me.txtDsPrazo)
                Else
                    supVoltaCampo(Me.mskcdUnidadeGestora)
                End If
                Exit Sub
            End If

            ' True keeps snpMovimento open for the loops below; on failure it is closed here when
            ' it was opened.
            If Not ValidaNrRequisicao(True, snpMovimento) Then
                If snpMovimento IsNot Nothing Then snpMovimento.Close()
                Exit Sub
            End If

            snpMovimento.MoveFirst()
            Dim locContemAteAtentidoParcial As Boolean = False

            ' This only warns; partially served materials are still appended with their remaining
            ' quantity.
            While Not snpMovimento.EOF
                If snpMovimento("PartialAtendida").Value = 1 Then
                    locContemAteAtentidoParcial = True
                    Exit While
                End If
                snpMovimento.MoveNext()
            End While

            snpMovimento.MoveFirst()


            If locContemAteAtentidoParcial Then supSMsgBox("Requisição tem itens parcialmente atendidos, por isso nem todos os itens estão disponíveis para gerar o seu pedido.", vbExclamation)

            ' A requisition already in the list jumps straight to the clean-up, so its items are
            ' never added twice.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If locMaterial(locIndice).nrDocumento = Me.txtnrRequisicao.Text Then GoTo QuadroSai
            Next

            snpMovimento.MoveFirst()
            Do While Not snpMovimento.EOF
                RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                locMaterial(UBound6(locMaterial, 1)).nrDocumento = Me.txtnrRequisicao.Text
                locMaterial(UBound6(locMaterial, 1)).cdMaterial = snpMovimento("cdMaterial").Value
                locMaterial(UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpMovimento("cdOrgaoReduzido").Value)
                locMaterial(UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 2)
                locMaterial(UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                locMaterial(UBound6(locMaterial, 1)).qtdePedida = snpMovimento("qtdeRequisitada").Value
                ' The organ is also copied into cdFornecedorOrgao.
                locMaterial(UBound6(locMaterial, 1)).cdFornecedorOrgao = snpMovimento("cdOrgaoReduzido").Value
                snpMovimento.MoveNext()
            Loop

            Me.trgMaterial.Rows = UBound6(locMaterial, 1)
            Me.trgMaterial.RowIndex = UBound6(locMaterial, 1)
            Me.trgMaterial.Refresh(0)

' Both the append path and the duplicate path end here, closing the recordset and locking manual
' entry for requisition-based orders.
QuadroSai:
            snpMovimento.Close()
            Me.mskcdMaterial.Enabled = False
            Me.mskcdLocalReduzido.Enabled = False
            Me.txtqtdePedida.Enabled = False
            Me.mskcdLocalReduzido.Enabled = False

            Me.txtnrRequisicao.Clear()
            Me.mskcdLocalReduzido.Clear()
            Me.mskcdMaterial.Clear()
            Me.txtqtdePedida.Clear()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the numeric formatting on entry so the raw number can be edited.
    ''' </summary>
    Public Sub txtqtdePedida_Enter()
        Try
            supTiraFormatoNumerico(Me.txtqtdePedida)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or updates a manual item once quantity, organ and material pass their checks. An item
    ''' with the same blank requisition, material and organ is updated in place; otherwise a new
    ''' item is appended. With 2 items and no match, the loop ends with locIndice 3, the array grows
    ''' to 3 and slot 3 is filled. With an empty list the loop leaves locIndice at 1, the first new
    ''' slot.
    ''' </summary>
    Public Sub txtqtdePedida_Leave()
        Try
            If Trim(Me.txtnrRequisicao.Text) <> "" Then Exit Sub
            If supValidaCampo(Me.txtqtdePedida) = False Then Exit Sub
            If supNumericoPreenchido(Me.txtqtdePedida, False) = False Then Exit Sub
            If supNumericoPreenchido(Me.mskcdLocalReduzido, False) = False Then Exit Sub
            If ValidaCdMaterial() = False Then Exit Sub

            For locIndice = 1 To UBound6(locMaterial, 1)
                If (Trim(locMaterial(locIndice).nrDocumento) = Trim(Me.txtnrRequisicao.Text) AndAlso _
                locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text AndAlso _
                locMaterial(locIndice).cdLocalReduzido = CDbl(Me.mskcdLocalReduzido.Text)) Then
                    locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(Me.mskcdMaterial.Text), 2)
                    locMaterial(locIndice).NmUnidade = Me.lblDsUnidade.Caption
                    locMaterial(locIndice).qtdePedida = Me.txtqtdePedida.Text
                    locMaterial(locIndice).cdLocalReduzido = CShort(Val(Me.mskcdLocalReduzido.Text))
                    ' The updated row is selected and repainted alone, since no other row moved.
                    Me.trgMaterial.RowIndex = locIndice
                    Me.trgMaterial.Refresh(locIndice)
                    GoTo QuadroSai
                End If
            Next

            RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
            locMaterial(locIndice).nrDocumento = Me.txtnrRequisicao.Text
            locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(Me.mskcdMaterial.Text), 2)
            locMaterial(locIndice).NmUnidade = Me.lblDsUnidade.Caption
            locMaterial(locIndice).qtdePedida = Me.txtqtdePedida.Text
            locMaterial(locIndice).cdLocalReduzido = CShort(Val(Me.mskcdLocalReduzido.Text))
            locMaterial(locIndice).cdClassificacao = CStr(locClasse)

            Me.trgMaterial.Rows = UBound6(locMaterial, 1)
            Me.trgMaterial.RowIndex = UBound6(locMaterial, 1)
            Me.trgMaterial.Refresh(0)
QuadroSai:
            Me.mskcdMaterial.Clear()
            Me.lblDsUnidade.Caption = ""
            Me.txtqtdePedida.Clear()
            ' Any item change enables Grava; focus returns to the organ field, ready for the next
            ' manual item.
            Me.sbbButtonBar.Buttons("Grava").Enabled = True
            If Trim(Me.txtnrRequisicao.Text) = "" Then
                supVoltaCampo(Me.mskcdLocalReduzido)
            Else
                supVoltaCampo(Me.txtnrRequisicao)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
