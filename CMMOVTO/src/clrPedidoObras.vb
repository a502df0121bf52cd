' Drives a data-entry form for purchase orders of application type 'O' kept under almoxarifado
' code 0. It loads an order by number, builds its item list either from requisitions or from typed
' material, quantity and requesting organ, and saves or deletes the order. Items live in the array
' locMaterial, indexed from 1; the grid reads it through trgMaterial_Fetch, and sbbButtonBar_Grava
' writes it back to ItemPedido after deleting the old rows. When glbinIntegradoLC is set, saving
' and deleting also create, update or remove the linked price research in the LC database through
' funIntLicitacaoPesquisa and funIntExcluiLicitacaoPesquisa. The expected sequence is: clear,
' accept the emission date (which unlocks the rest of the form), leave the order number field to
' load or prepare the order, add items, then save. The enabled state of the "Exclui" button also
' marks whether the order already exists in the table.
Option Strict Off
Option Explicit On

Imports SUControls
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

''' <summary>
''' Controller for the order form. The form passed to New reaches the base class and comes back as
''' MyBase.Form, which the handlers use for focus checks, permissions and clearing.
''' </summary>
Public Class clrPedidoObras
    Inherits SUControlador

    ''' <summary>
    ''' Order header recordset. txtnrPedido_Leave opens it to load an order. sbbButtonBar_Grava
    ''' reopens it with only the research year and number just before calling
    ''' funIntLicitacaoPesquisa, which reads those columns from it when the order already exists.
    ''' </summary>
    Private snpPedido As VBLibrary.DAORecordset
    ''' <summary>
    ''' Item recordset filled by txtnrPedido_Leave and closed there once its rows are copied into
    ''' locMaterial. Save, delete and unload close it again and ignore any errors.
    ''' </summary>
    Private snpItemPedido As VBLibrary.DAORecordset
    ''' <summary>
    ''' Set to True (-1 as a Short) in Form_Load and cleared by the first Form_Paint, so the form is
    ''' cleared exactly once, after it is first drawn.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Passed to supValidaData both by the emission-date check and by the requisition field's leave
    ''' handler.
    ''' </summary>
    Private locData As Object
    ''' <summary>
    ''' Loop counter shared by many methods. Because it is a field, its value after a loop carries
    ''' meaning: txtqtdePedida_Leave uses the index one past the last row as the slot for a new
    ''' item.
    ''' </summary>
    Private locIndice As Short
    ''' <summary>
    ''' Number of the price research linked to the order. funIntLicitacaoPesquisa sets it, either
    ''' from the existing ProcessoPesquisa row or by taking the next sequence for the year. The
    ''' Pedido INSERT in sbbButtonBar_Grava stores it. When integration is off, nothing assigns it,
    ''' so it keeps whatever value it last held.
    ''' </summary>
    Private locNrPesquisa As Integer
    ''' <summary>
    ''' Order items, indexed from 1, with slot 0 left unused, so UBound6 = 0 means there are no
    ''' items. Grid row n shows slot n, and saving writes every slot from 1 to UBound6.
    ''' </summary>
    Private locMaterial() As typMaterialRequisicao
    ''' <summary>
    ''' Scratch list of research items consolidated by material. funIntLicitacaoPesquisa rebuilds it
    ''' on each save, also indexed from 1.
    ''' </summary>
    Private locMaterialPesquisa() As typMaterialRequisicao
    ''' <summary>
    ''' Holds the result of funProcuraLocalizacao_CM. Its first character is tested for "S", and the
    ''' text after its first space becomes the organ description.
    ''' </summary>
    Private locString As String = ""
    ''' <summary>
    ''' Read on each clear from parameter inPermiteClassificacaoDiferente. When False,
    ''' ValidaCdMaterial refuses a material whose reduced class differs from that of any item
    ''' already listed.
    ''' </summary>
    Private locPermiteClassificacao As Boolean
    ''' <summary>
    ''' Reduced class of the material last validated while the classification rule was active.
    ''' txtqtdePedida_Leave stores it in new rows. When the rule is off it is not updated.
    ''' </summary>
    Private locClasse As Short
    ''' <summary>
    ''' Set by the panel's cancel button so the next load of the order skips the organ-assignment
    ''' panel. sbbButtonBar_Limpa clears it.
    ''' </summary>
    Private locCancelGravaOrgao As Boolean
    ''' <summary>
    ''' When True, loading an existing order asks whether to alter it. Limpa sets it True.
    ''' cmdGrava_Click sets it False so that its own reload of the order goes straight to the data.
    ''' </summary>
    Private locAtualiza As Boolean
    ''' <summary>
    ''' Validity date of the chosen management unit for the emission year. It is written as a quoted
    ''' literal into UNIDADEGESTORAxPROCESSOPESQUISA.
    ''' </summary>
    Private locDtVigenciaUG As Date

    ''' <summary>
    ''' The controls are assigned from outside after construction. Every handler below reads and
    ''' changes the form only through these interfaces.
    ''' </summary>
    Public Property txtnrPedido As SUControls.ISUMask
    Public Property mskdtEmissao As SUControls.ISUMask
    Public Property txtnrRequisicao As SUControls.ISUMask
    Public Property mskcdMaterial As SUControls.ISUMask
    Public Property txtqtdePedida As SUControls.ISUMask
    ''' <summary>
    ''' Declared WithEvents so trgMaterial_Fetch can be bound with Handles. The grid asks for each
    ''' cell value through that event, which serves it from locMaterial; setting Rows and calling
    ''' Refresh makes it ask again.
    ''' </summary>
    Public WithEvents trgMaterial As SUControls.ISUGrid
    Public Property cmdCancelar As SUControls.ISUCommandButton
    Public Property SSPanel1 As SUControls.ISUPictureBox
    Public Property cmdGrava As SUControls.ISUCommandButton
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property mskcdOrgao As SUControls.ISUMask
    Public Property mskcdLocalReduzido As SUControls.ISUMask
    Public Property mskcdUnidadeGestora As SUControls.ISUMask
    Public Property lblDsUnidade As SUControls.ISULabel
    Public Property txtDsPrazo As SUControls.ISUMask
    Public Property txtDsGarantia As SUControls.ISUMask
    Public Property picResto As SUControls.ISUPictureBox

    ''' <summary>
    ''' Only forwards the form to the base controller; control properties are filled in afterwards.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Closes the organ-assignment panel without writing anything. Setting locCancelGravaOrgao to
    ''' True stops txtnrPedido_Leave from opening the panel again for the same order. The toolbar
    ''' buttons that were turned off when the panel opened are turned back on, and the rest of the
    ''' form is enabled.
    ''' </summary>
    Public Sub cmdCancelar_Click()
        Try
            Me.picResto.Enabled = True
            locCancelGravaOrgao = True
            Me.SSPanel1.Visible = False
            Me.cmdGrava.Enabled = False
            Me.sbbButtonBar.Buttons("Grava").Enabled = True
            Me.sbbButtonBar.Buttons("Exclui").Enabled = True
            Me.sbbButtonBar.Buttons("Imprime").Enabled = True
            Me.sbbButtonBar.Buttons("Limpa").Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the organ typed in the panel and applies it to every item of the current order in
    ''' ItemPedido under almoxarifado 0. Then it empties the in-memory items and the grid and puts
    ''' focus back on the order number, followed by a TAB, so the leave handler reloads the order
    ''' with the new organs. Setting locAtualiza to False keeps that reload from asking again
    ''' whether to alter.
    ''' </summary>
    Public Sub cmdGrava_Click()
        Try

            ' With an empty organ the panel stays open and nothing is written.
            If supCampoPreenchido(Me.mskcdOrgao) = False Then
                Exit Sub
            End If

            ' The hourglass is reset on both the failure path and the normal path below.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            'Código usado para pedidos sem número e sem almoxarifado
            glbSQL = "UPDATE ITEMPEDIDO SET cdLocalReduzido = " & Me.mskcdOrgao.Text
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)

            ' A failed UPDATE only shows a warning. The grid is still reset and the order reloaded
            ' below, with whatever the table then holds.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Call supSMsgBox("Erro na atualização da tabela ItemPedido. Transação não realizada.", vbExclamation)
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' Redim to bounds 0..0 restores the "no items" state (UBound6 = 0) that the rest of
            ' the code tests for.
            VBLibrary.VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            Me.trgMaterial.Rows = 0
            Me.trgMaterial.Refresh(0)

            ' Hiding the panel and re-enabling Limpa and the number field reverses the lock-out
            ' set by txtnrPedido_Leave when the panel opened.
            Me.SSPanel1.Visible = False
            sbbButtonBar.Buttons.Item("Limpa").Enabled = True
            Me.txtnrPedido.Enabled = True

            locAtualiza = False
            supVoltaCampo(Me.txtnrPedido)

            ' The TAB moves focus off the order number, which fires txtnrPedido_Leave and reloads
            ' the order.
            Call SendKeys("{TAB}", False)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens lookup 53 for organs after setting glbParametro to the emission year. The chosen code
    ''' comes back in glbItemSelect. The TAB moves focus on so that the leave validation runs.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            glbParametro = Year(mskdtEmissao.FormattedText)
            Call funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                Me.mskcdLocalReduzido.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the organ code in the item editor and fills in its description. Returns False after a
    ''' message and refocusing the field when the code is empty, unknown, synthetic (a lookup result
    ''' starting with "S"), or not allowed for the current user in the emission year.
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean
        ValidaCdLocalReduzido = False
        Try
            If supCampoPreenchido(Me.mskcdLocalReduzido) Then
            Else
                Exit Function
            End If
            mskcdLocalReduzido.Description = String.Empty
            If Not String.IsNullOrWhiteSpace(Me.mskcdLocalReduzido.Text) Then
                locString = funProcuraLocalizacao_CM(Me.mskcdLocalReduzido.Text, Year(Me.mskdtEmissao.FormattedText), "TODOS")
                If String.IsNullOrWhiteSpace(locString) Then
                    supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Function
                End If
                If Left(locString, 1) = "S" Then
                    supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Function
                End If
                ' The description is everything after the first space of the lookup result. For
                ' example, for "A Obras", InStr gives 2 and Len gives 7, so Right(…, 5) returns
                ' "Obras".
                mskcdLocalReduzido.Description = Right(locString, VBLibrary.VB6Methods.Len6(locString) - InStr(locString, " "))
            End If
            ' Permission is checked against the same year as the lookup. A refusal names the
            ' current user, taken from the Usuario table.
            If funUsuarioXOrgaoVerificaPermissao(Me.mskcdLocalReduzido.Text, Year(Me.mskdtEmissao.FormattedText)) = False Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                supVoltaCampo(Me.mskcdLocalReduzido)
                Exit Function
            End If
            ValidaCdLocalReduzido = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Validation is skipped when focus moved to the toolbar or the grid, so clicking those does
    ''' not raise organ messages for an item still being typed.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Try
            If MyBase.Form.ActiveControl6 Is Me.sbbButtonBar Then
                Exit Sub
            ElseIf MyBase.Form.ActiveControl6 Is Me.trgMaterial Then
                Exit Sub
            End If

            ' supValidaCampo runs first; only if it passes is the organ checked against the
            ' tables.
            If supValidaCampo(Me.mskcdLocalReduzido) = False Then
                Exit Sub
            End If

            If ValidaCdLocalReduzido() = False Then
                Exit Sub
            End If

            ' A valid organ only redraws the grid. The item itself is added when the quantity
            ' field is left.
            Call Me.trgMaterial.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Paged lookup 60 for materials. A selection is put into the field, and the TAB triggers
    ''' mskCdMaterial_Leave.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Try
            Call sugConsultaTabelaPaginada(MyBase.Form, 60, True)
            If glbItemSelect <> "" Then
                Me.mskcdMaterial.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same organ lookup as the item editor, but it fills the organ-assignment panel's field.
    ''' </summary>
    Public Sub mskcdOrgao_ButtonClick()
        Try
            glbParametro = Year(mskdtEmissao.FormattedText)
            Call funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                Me.mskcdOrgao.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the organ typed in the assignment panel with the same rules as ValidaCdLocalReduzido,
    ''' except that the permission check runs only for a non-empty code. On success it enables the
    ''' panel's confirm button and moves focus to it. An empty code leaves the button as it was.
    ''' </summary>
    Public Sub mskcdOrgao_Leave()
        Try
            If supValidaCampo(Me.mskcdOrgao) = False Then
                Exit Sub
            End If
            mskcdOrgao.Description = ""
            If Me.mskcdOrgao.Text <> "" Then
                locString = funProcuraLocalizacao_CM(Me.mskcdOrgao.Text, Year(mskdtEmissao.FormattedText), "TODOS")
                If locString = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    supVoltaCampo(Me.mskcdOrgao)
                    Exit Sub
                End If
                If Left(locString, 1) = "S" Then
                    supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                    supVoltaCampo(Me.mskcdOrgao)
                    Exit Sub
                End If
                mskcdOrgao.Description = Right(locString, VBLibrary.VB6Methods.Len6(locString) - InStr(locString, " "))
                If funUsuarioXOrgaoVerificaPermissao(Me.mskcdOrgao.Text, Year(Me.mskdtEmissao.FormattedText)) = False Then
                    supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                    supVoltaCampo(Me.mskcdOrgao)
                    Exit Sub
                End If
                ' The confirm button is enabled only here, after every check has passed, so
                ' cmdGrava_Click always writes a registered, non-synthetic, permitted organ.
                Me.cmdGrava.Enabled = True
                Call supVoltaCampo(cmdGrava)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the management units valid in the emission year. Focus goes back to the field
    ''' before the value is set, and glbItemSelect is reset to Null6 afterwards so later code does
    ''' not see this selection.
    ''' </summary>
    Public Sub mskcdUnidadeGestora_ButtonClick()

        Try

            ' This uses the raw field text for the year, unlike the organ lookups, which use
            ' FormattedText.
            Call funConsultaUGVigentes(Year(Me.mskdtEmissao.Text))

            Call supVoltaCampo(Me.mskcdUnidadeGestora)

            If glbItemSelect <> "" Then
                Me.mskcdUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Requires a management unit and looks up its description for the emission year. A found
    ''' description locks the field against edits. A missing one returns False with focus back on
    ''' the field and shows no message.
    ''' </summary>
    Private Function ValidaCdUnidadeGestora() As Boolean
        ValidaCdUnidadeGestora = False
        Try
            If VBLibrary.VB6Methods.Len6(Trim(Me.mskcdUnidadeGestora.Text)) = 0 Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(Me.mskcdUnidadeGestora)
                Exit Function
            End If
            ' Val turns the typed code into a number, so text that is not numeric looks up code 0.
            Me.mskcdUnidadeGestora.Description = funProcuraDsUGVigentes(Year(Me.mskdtEmissao.Text), Val(Me.mskcdUnidadeGestora.Text))
            If Not String.IsNullOrWhiteSpace(Me.mskcdUnidadeGestora.Description) Then
                mskcdUnidadeGestora.Enabled = False
            Else
                supVoltaCampo(Me.mskcdUnidadeGestora)
                Exit Function
            End If
            ValidaCdUnidadeGestora = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Leaving the field runs the validation. Its Boolean result is not needed here because the
    ''' validation already handles messages and focus.
    ''' </summary>
    Public Sub mskcdUnidadeGestora_Leave()

        Try

            If supValidaCampo(Me.mskcdUnidadeGestora) = False Then
                Exit Sub
            End If

            Call Me.ValidaCdUnidadeGestora()

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected row only when it has no requisition number, so items that came from a
    ''' requisition cannot be deleted one at a time. Later rows shift down one slot and the array
    ''' shrinks by one. Example: with 3 items and row 2 selected, slot 2 receives a clone of slot 3,
    ''' the array is cut to 1..2, and the grid shows 2 rows with row 2 selected.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try
            If Trim(locMaterial(Me.trgMaterial.RowIndex).nrDocumento) = "" Then
                locMaterial(Me.trgMaterial.RowIndex).nrDocumento = ""
                locMaterial(Me.trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(Me.trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(Me.trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(Me.trgMaterial.RowIndex).qtdePedida = ""
                For locIndice = Me.trgMaterial.RowIndex To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone()
                Next
                VBLibrary.VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                ' The row count equals the highest index because slot 0 is not shown.
                Me.trgMaterial.Rows = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                ' Every remaining row is refreshed because each shifted row now holds a different
                ' item.
                For locIndice = 1 To Me.trgMaterial.Rows
                    Me.trgMaterial.Refresh(locIndice)
                Next
                ' Selection moves to the new last row, and the item editors are emptied so they do
                ' not show the deleted item.
                Me.trgMaterial.RowIndex = Me.trgMaterial.Rows
                Me.txtnrRequisicao.Clear()
                Me.mskcdMaterial.Clear()
                Me.lblDsUnidade.Caption = ""
                Me.txtqtdePedida.Clear()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the tooltip for any cell of a row, based on the row's organ. The row gets a notice
    ''' when the organ is 0, the organ's description when the user may use it in the emission year,
    ''' and a no-permission notice otherwise.
    ''' </summary>
    Public Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            ' Val treats an empty or non-numeric organ as 0.
            If Val(locMaterial(Row).cdLocalReduzido) = 0 Then
                Value = "Item pedido sem identificação do órgão"
            ElseIf funUsuarioXOrgaoVerificaPermissao(locMaterial(Row).cdLocalReduzido, Year(Me.mskdtEmissao.FormattedText)) = True Then
                Value = funRetornoDescricao(locMaterial(Row).cdLocalReduzido, "Localizacao", "cdLocalReduzido", "dsLocalizacao")
            Else
                Value = "Usuário sem permissão para acesso a informação do órgão"
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the numbers of existing 'O' orders with at least one item under almoxarifado 0. The
    ''' query is put into glbSQL just before lookup 27 runs, and the selected number comes back in
    ''' glbItemSelect.
    ''' </summary>
    Public Sub txtnrPedido_ButtonClick()
        Try
            glbSQL = "SELECT DISTINCT Pedido.cdAlmoxarifado, Pedido.nrPedido, Pedido.dtPedido, Pedido.dtAnoPesquisa, Pedido.nrPesquisa FROM Pedido, ItemPedido "
            glbSQL = glbSQL & " WHERE Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado"
            glbSQL = glbSQL & " AND Pedido.nrPedido = ItemPedido.nrPedido"
            glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND Pedido.inAplicacao = 'O'"
            ' With user-organ control on, funUsuarioXOrgaoSQLPedidoCompra adds the filter for the
            ' user's organs.
            If glbInControlaUsuarioOrgao Then
                glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
            End If
            Call funConsultaTabela(27, "", False)
            If glbItemSelect <> "" Then
                Me.txtnrPedido.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists 'O' requisitions under almoxarifado 0 that are not in another order's items and have
    ''' no op-11 movement with a supplied quantity. Requisitions already in the current order still
    ''' count as free.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()
        Try
            'Ajuste para saber se a requisicao foi usada
            glbSQL = "SELECT * FROM Requisicao "
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND inAplicacao = 'O' "
            glbSQL = glbSQL & " AND NOT EXISTS "
            glbSQL = glbSQL & " (SELECT nrRequisicao FROM ItemPedido "
            glbSQL = glbSQL & " WHERE ItemPedido.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            ' Only items of other order numbers exclude a requisition, so reopening the lookup
            ' while editing an order still offers its own requisitions.
            glbSQL = glbSQL & " AND ItemPedido.nrPedido <> " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False) & " "
            glbSQL = glbSQL & " AND ItemPedido.nrRequisicao = Requisicao.nrRequisicao ) "
            glbSQL = glbSQL & " AND NOT EXISTS "
            glbSQL = glbSQL & " (SELECT nrLancamento FROM Movimento "
            glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            ' Operation code 11 rows with qtdeFornecida > 0 mark a requisition as already served,
            ' which matches the check in ValidaNrRequisicao.
            glbSQL = glbSQL & " AND Movimento.cdOperacao = 11 "
            glbSQL = glbSQL & " AND Movimento.nrDocumento = Requisicao.nrRequisicao  "
            glbSQL = glbSQL & " AND Movimento.qtdeFornecida > 0 ) "
            If glbInControlaUsuarioOrgao Then
                ' With user-organ control on, only requisitions of organs the user may use are
                ' offered.
                glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If
            Call funConsultaTabela(20, "", False)
            If glbItemSelect <> "" Then
                Me.txtnrRequisicao.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current order. It refuses when any item's material fails funVerificaMaterial,
    ''' when a NotaFiscalPedido row exists, or when the order already has a purchase process
    ''' (nrProcesso &lt;&gt; 0). After confirmation and authorization, it works in one transaction
    ''' under the CTRLMULTIUSUARIO lock: integration cleanup, update log, then the Pedido and
    ''' ItemPedido deletes. Any failed step rolls back. The form is cleared at the end whether or
    ''' not the commit happened.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        ' Errors before the transaction show a translated message. From the transaction on,
        ' TrataErroRecordSet handles them instead.
        On Error GoTo TrataErro

        Dim snpNotaFiscalPedido As VBLibrary.DAORecordset

        If supPermiteExclusao(MyBase.Form, False, True) = False Then
            Exit Sub
        End If

        ' The loop starts at 1 because slot 0 holds no item. It leaves on the first material that
        ' fails.
        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            If funVerificaMaterial(locMaterial(locIndice).cdMaterial) = False Then
                Exit Sub
            End If
        Next

        glbSQL = "SELECT * FROM NotaFiscalPedido WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpNotaFiscalPedido) Then
            Exit Sub
        End If
        ' An invoice linked to the order blocks deletion and clears the form.
        If snpNotaFiscalPedido.EOF = False Then
            Call supSMsgBox("Existe nota fiscal para este pedido. Exclusão não permitida.", vbExclamation)
            Call supLimpaForm(MyBase.Form)
            snpNotaFiscalPedido.Close()
            Exit Sub
        End If

        snpNotaFiscalPedido.Close()
        ' Closing recordsets that may never have been opened is allowed to fail silently.
        On Error Resume Next
        snpItemPedido.Close()
        snpPedido.Close()

        'Como é feita a intregração com a gerar pesquisa, obrigatoriamente todo pedido tem a ligação com a pesquisa e consequentemente com o processo
        glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = 0 "
        ' The header is read again by number and type 'O' to learn whether a purchase process was
        ' already formed.
        glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
        glbSQL = glbSQL & " AND inAplicacao = 'O'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpPedido) Then
            Exit Sub
        End If

        ' Deletion is blocked once a purchase process exists; its number and year appear in the
        ' message.
        If snpPedido("nrProcesso").Value <> 0 Then
            Call supSMsgBox("Para este pedido de compra foi formalizado o Processo de Compra número " & snpPedido("nrProcesso").Value & ", do ano de " & snpPedido("dtAnoProcesso").Value & String.Format(" no sistema {0}. Exclusão não permitida!", "GARMETIX LC"), vbExclamation)
            Call supLimpaForm(MyBase.Form)
            Exit Sub
        End If

        snpPedido.Close()

        ' The user confirms before authorization is checked and before any write.
        If supConfirmaExclusao() = False Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The authorization check for the "Excluir" action runs outside the transaction, so a
        ' refusal leaves nothing to roll back.
        If supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Excluir") = False Then
            Exit Sub
        End If

        ' From here on, errors go to supVerificaErro, which can ask for the failing statement to
        ' be retried.
        On Error GoTo TrataErroRecordSet

        Call supBeginTrans()

        ' The CTRLMULTIUSUARIO table lock, which sbbButtonBar_Grava also takes, is requested
        ' inside the transaction. If it cannot be taken, the transaction rolls back.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) = False Then
            Call supRollback()
            Exit Sub
        End If

        ' funIntExcluiLicitacaoPesquisa returns -1 for success and 0 for failure, so Not turns 0
        ' into True and selects the rollback. With integration off it returns -1 and touches
        ' nothing in the LC database.
        If Not funIntExcluiLicitacaoPesquisa() Then
            Call supRollback()
        ElseIf supLogAtualizacao(My.Forms.mdiPrincipal.mnuPedObras, "EXC Pedido - Obras e Serviços nrPedido:" & Me.txtnrPedido.Text) = False Then
            Call supRollback()
        Else
            glbSQL = "DELETE FROM Pedido WHERE cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
            glbSQL = glbSQL & " AND inAplicacao = 'O'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                Call supRollback()
            Else
                ' The header is deleted before the items. Both are in the same transaction, so a
                ' failed item delete also undoes the header delete.
                glbSQL = "DELETE FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                    Call supRollback()
                Else
                    Call supCommitTrans()
                End If
            End If
        End If

        ' Reached after a commit or a rollback alike, so the form is always empty after a deletion
        ' attempt that got this far.
        Call supLimpaForm(MyBase.Form)
        Exit Sub
TrataErroRecordSet:
        ' Tratada resumes at the failing statement to retry it, Desabilitada clears the form, and
        ' any other result simply leaves.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada : Resume
            Case MSGError.Desabilitada : Call supLimpaForm(MyBase.Form) : Exit Sub
            Case Else : Exit Sub
        End Select
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Saves the order. After validation it works in one transaction under the CTRLMULTIUSUARIO
    ''' lock: it numbers a new order, syncs the linked research when integrated, inserts or updates
    ''' the Pedido header, logs the change, and replaces all ItemPedido rows with the contents of
    ''' locMaterial. Whether the order is new is read from the "Exclui" button, which
    ''' txtnrPedido_Leave enables only for an order found in the table. Any failed step rolls back,
    ''' and the form is cleared at the end.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        On Error GoTo TrataErro

        If (supPermiteGravacao(MyBase.Form, False, True) = False) Then
            Exit Sub
        End If

        ' The numbering rules checked by funConsisteCampoNumeracaoAno apply only to an order not
        ' yet in the table.
        If Not Me.sbbButtonBar.Buttons("Exclui").Enabled Then

            If funConsisteCampoNumeracaoAno(Me.txtnrPedido.Text, glbinPedidoGeral) = False Then
                Exit Sub
            End If

        End If

        ' ValidaCampos checks the date, any requisition still in the field, and the visible
        ' management unit; each shows its own message.
        If ValidaCampos() = False Then
            Exit Sub
        End If

        ' UBound6 = 0 means only the unused slot 0 exists, so there is nothing to save, and the
        ' form is cleared.
        If VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) = 0 Then
            Call supSMsgBox("Produto não digitado.", vbExclamation)
            Call supLimpaForm(MyBase.Form)
            Exit Sub
        End If

        ' Every listed material must still pass funVerificaMaterial at save time, not only when it
        ' was typed.
        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            If funVerificaMaterial(locMaterial(locIndice).cdMaterial) = False Then
                Exit Sub
            End If
        Next

        ' With integration on, the management unit is required because funIntLicitacaoPesquisa
        ' writes it into the research records.
        If glbinIntegradoLC Then

            If VBLibrary.VB6Methods.Len6(Me.mskcdUnidadeGestora.Text) = 0 Then

                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(Me.mskcdUnidadeGestora)
                Exit Sub

            End If

        End If

        ' snpPedido is reopened below; errors from closing one that is not open are ignored.
        On Error Resume Next
        snpItemPedido.Close()
        snpPedido.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The "Grava" authorization is checked before the transaction opens.
        If supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Grava") = False Then
            Exit Sub
        End If

        ' From here on, database errors go to TrataErroRecordSet, which may retry the failing
        ' statement.
        On Error GoTo TrataErroRecordSet

        Dim novoPedido As Boolean

        ' Everything from here to the commit is one transaction, including the number generated
        ' for a new order.
        Call supBeginTrans()

        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) = False Then
            Call supRollback()
            Exit Sub
        End If

        ' A blank number means a new order. The number is generated inside the transaction after
        ' the extra CtrlMultiUsuario lock is taken. With glbinPedidoGeral = 0 the emission year is
        ' appended; for example, a generated 15 becomes "15/" followed by the four-digit year.
        If String.IsNullOrEmpty(Me.txtnrPedido.Text) Then
            'Gera um novo número de pedido
            novoPedido = True
            If Not funBloqueiaQualquerBanco(Nothing, "CtrlMultiUsuario") Then
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Call supRollback()
                Exit Sub
            End If
            Me.txtnrPedido.Text = funProximoPedido2(0, VBLibrary.VB6Methods.Format6(Me.mskdtEmissao.FormattedText, "dd/mm/yyyy", 0, 0))
            If glbinPedidoGeral = 0 Then
                Me.txtnrPedido.Text = Me.txtnrPedido.Text & "/" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
            End If
        End If

        glbSQL = "SELECT dtAnoPesquisa, nrPesquisa FROM Pedido WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
        glbSQL = glbSQL & " AND inAplicacao = 'O'"
        ' This read fills snpPedido with the research year and number that funIntLicitacaoPesquisa
        ' needs for an existing order. For a new number the recordset is empty and is not read.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpPedido) Then
            Call supRollback()
        Else

            ' Runs before the header write because it sets locNrPesquisa, which the INSERT stores.
            ' On failure it has already rolled back, so errors from this second rollback are
            ' ignored.
            If Not funIntLicitacaoPesquisa() Then
                On Error Resume Next
                Call supRollback()
                Call supLimpaForm(MyBase.Form)
                Exit Sub
            End If

            ' For a new order, the header is inserted with the process fields at 0. For an
            ' existing order, only the date, type, term and warranty are updated, and the research
            ' and process columns keep their values.
            If Not Me.sbbButtonBar.Buttons("Exclui").Enabled Then

                'Insere Pedido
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
                glbSQL = glbSQL & 0
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
                glbSQL = glbSQL & ", " & locNrPesquisa
                ' The research year is taken from characters 7 to 10 of the dd/mm/yyyy emission
                ' date.
                glbSQL = glbSQL & ", " & Mid(mskdtEmissao.FormattedText, 7, 4)
                glbSQL = glbSQL & ", " & 0 'nrProcesso
                glbSQL = glbSQL & ", " & 0 'dtAnoProcesso
                glbSQL = glbSQL & ", " & 0 'cdTipoProcesso
                ' Dates are written as #…# literals in month/day/year order, and text values in
                ' double quotes with inner quotes doubled by supDuplicaAspas.
                glbSQL = glbSQL & ", #" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("O") & Chr(34)
                ' A blank term or warranty is stored as a single space rather than an empty
                ' string, in both the INSERT and the UPDATE.
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsPrazo.Text) = "", " ", Me.txtDsPrazo.Text)) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsGarantia.Text) = "", " ", Me.txtDsGarantia.Text)) & Chr(34)
                glbSQL = glbSQL & ")"
            Else
                ' The UPDATE is keyed by almoxarifado 0, the order number and type 'O', matching
                ' the rows this form loads.
                glbSQL = "UPDATE Pedido SET "
                glbSQL = glbSQL & "dtPedido = #" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", inAplicacao = " & Chr(34) & supDuplicaAspas("O") & Chr(34)
                glbSQL = glbSQL & ", dsPrazo = " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsPrazo.Text) = "", " ", Me.txtDsPrazo.Text)) & Chr(34)
                glbSQL = glbSQL & ", dsGarantia = " & Chr(34) & supDuplicaAspas(If(Trim(Me.txtDsGarantia.Text) = "", " ", Me.txtDsGarantia.Text)) & Chr(34)
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
                glbSQL = glbSQL & " AND inAplicacao = 'O'"
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                ' The log text starts with ALT for an existing order and INC for a new one.
                Call supRollback()
            ElseIf supLogAtualizacao(My.Forms.mdiPrincipal.mnuPedObras, If(Me.sbbButtonBar.Buttons("Exclui").Enabled, "ALT ", "INC ") & "Pedido - Obras e Serviços nrPedido:" & Me.txtnrPedido.Text) = False Then
                Call supRollback()
            Else

                ' Items are replaced as a whole: every row for the number is deleted, then each
                ' locMaterial slot is inserted again, so removed grid rows disappear from the
                ' table.
                glbSQL = "DELETE FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                    Call supRollback()
                Else

                    ' Slots 1 to UBound6 are written in list order.
                    For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                        glbSQL = "INSERT INTO ItemPedido ("
                        glbSQL = glbSQL & "cdAlmoxarifado, "
                        glbSQL = glbSQL & "nrPedido, "
                        glbSQL = glbSQL & "nrRequisicao, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "qtdePedida, "
                        glbSQL = glbSQL & "qtdeRecebida, "
                        glbSQL = glbSQL & "cdLocalReduzido, "
                        glbSQL = glbSQL & "dtCompra) "
                        glbSQL = glbSQL & "VALUES ("
                        glbSQL = glbSQL & 0
                        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
                        ' A row without a requisition stores a single space in nrRequisicao.
                        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(locMaterial(locIndice).nrDocumento = "", " ", locMaterial(locIndice).nrDocumento)) & Chr(34)
                        ' CInt turns the stored material text into the numeric key.
                        glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                        ' The quantity is formatted with the input mask, then converted to a point
                        ' decimal separator so the SQL text parses as a number.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VBLibrary.VB6Methods.Format6(CType(locMaterial(locIndice).qtdePedida, Decimal), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada), 0, 0))
                        glbSQL = glbSQL & ", " & 0
                        ' Each item keeps its own organ, so one order can mix organs.
                        glbSQL = glbSQL & ", " & locMaterial(locIndice).cdLocalReduzido
                        glbSQL = glbSQL & ",  Null"
                        glbSQL = glbSQL & ")"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuForwardOnly, glbPlataforma) Then
                            Call supRollback()
                            ' Jumping past the commit, after the rollback, leads to the form being
                            ' cleared.
                            GoTo ProximoRegistro
                        End If
                    Next locIndice

                    Call supCommitTrans()
                    ' Only a generated number is announced, since the user never typed it.
                    If novoPedido Then
                        supSMsgBox("Pedido gravado sob número " & Me.txtnrPedido.Text & ".", vbInformation)
                    End If

                    ' Printing is offered only for the two print modes that sbbButtonBar_Imprime
                    ' handles.
                    If glbinImprimePedido = TipoImpressaoMovimento.FORMULARIO_DATA_FLASH Or glbinImprimePedido = TipoImpressaoMovimento.EMISSAO_GRAFICA Then
                        If supFMsgBox("Deseja imprimir o Pedido? ", vbYesNo + vbQuestion, 0) = vbYes Then
                            Call Me.sbbButtonBar_Imprime()
                        End If
                    End If

                End If

            End If

        End If

' Shared end for the success path and the item-insert failure; in both cases the form is cleared.
ProximoRegistro:

        Call supLimpaForm(MyBase.Form)

        Exit Sub

' Tratada retries the failing statement, Desabilitada clears the form, and anything else just
' exits.
TrataErroRecordSet:
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada : Resume
            Case MSGError.Desabilitada : Call supLimpaForm(MyBase.Form) : Exit Sub
            Case Else : Exit Sub
        End Select

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Prints the current order in the configured mode. Without an order number nothing is printed;
    ''' the emission date is re-enabled, cleared and focused instead.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try

            If String.IsNullOrEmpty(Me.txtnrPedido.Text) Then
                Me.mskdtEmissao.Enabled = True
                Me.mskdtEmissao.Clear()
                Call supVoltaCampo(mskdtEmissao)
                Exit Sub
            End If

            ' Graphic mode passes the order number twice, together with the year of the emission
            ' date.
            If glbinImprimePedido = TipoImpressaoMovimento.EMISSAO_GRAFICA Then
                Call subImprimeVariavel("P", glbcdPedidoObras, 0, Me.txtnrPedido.Text, Me.txtnrPedido.Text, " ", String.Empty, String.Empty, Year(CDate(mskdtEmissao.FormattedText)), True, "")
            ElseIf glbinImprimePedido = TipoImpressaoMovimento.FORMULARIO_DATA_FLASH Then
                ' The data-flash form mode prints by order number with almoxarifado 0.
                Call funFDImprimePedidoCompra(Me.txtnrPedido.Text, 0, False)
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the form for a new entry: flags, fields, default organ and date, item list, toolbar
    ''' buttons and the entry mode chosen by glbinRequisicaoPendente.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            locCancelGravaOrgao = False
            ' After a clear, loading an existing order asks before altering it, and the organ
            ' panel may appear again.
            locAtualiza = True
            txtnrPedido.Clear()
            mskdtEmissao.Clear()
            txtnrRequisicao.Clear()
            mskcdMaterial.Clear()
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()
            txtDsPrazo.Clear()
            txtDsGarantia.Clear()
            mskcdLocalReduzido.Clear()

            ' A configured default organ fills in the item organ.
            If Not glbcdOrgaoPadrao = 0 Then
                Me.mskcdLocalReduzido.Text = glbcdOrgaoPadrao
            End If

            ' The management unit field is shown only with integration; when shown, it is cleared
            ' and unlocked.
            If Not glbinIntegradoLC Then
                Me.mskcdUnidadeGestora.Visible = False
            Else
                Me.mskcdUnidadeGestora.Visible = True
                Me.mskcdUnidadeGestora.Clear()
                mskcdUnidadeGestora.Enabled = True
            End If

            ' Returns to the empty item list, holding only slot 0.
            VBLibrary.VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            Me.trgMaterial.Rows = 0
            Me.trgMaterial.Refresh(0)

            ' Grava stays off until an order number is accepted or an item is added. Exclui and
            ' Imprime stay off until an existing order is loaded.
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Exclui").Enabled = False
            sbbButtonBar.Buttons.Item("Imprime").Enabled = False

            mskcdLocalReduzido.Enabled = True
            txtnrRequisicao.Enabled = True
            mskcdMaterial.Enabled = True
            txtqtdePedida.Enabled = True
            mskdtEmissao.Enabled = True
            ' The emission date defaults to funProcuraDtMovimento(0) when it is blank.
            If Trim(Me.mskdtEmissao.Text) = "" Then
                Me.mskdtEmissao.Text = funProcuraDtMovimento(CShort(0))
            End If
            ' The rest of the form stays disabled until mskdtEmissao_Leave accepts the date, which
            ' also locks the date.
            Me.picResto.Enabled = False
            Me.txtnrPedido.Enabled = True
            ' A nonzero glbinRequisicaoPendente means items come only from requisitions, so the
            ' manual editors are locked. Otherwise the requisition field is locked and items are
            ' typed.
            If glbinRequisicaoPendente <> 0 Then 'sim
                Me.mskcdLocalReduzido.Enabled = False
                Me.mskcdMaterial.Enabled = False
                Me.txtqtdePedida.Enabled = False

            Else 'não
                Me.txtnrRequisicao.Enabled = False
                Me.mskcdMaterial.Enabled = True
                Me.mskcdLocalReduzido.Enabled = True
                Me.txtqtdePedida.Enabled = True
            End If

            ' The quantity editor uses the output mask of the configured material-quantity format.
            Me.txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Saida)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' The classification rule is re-read on every clear, so a parameter change applies to
            ' the next entry.
            locPermiteClassificacao = funLeParametro("inPermiteClassificacaoDiferente")

            ' The order of entry starts at the emission date.
            Call supVoltaCampo(mskdtEmissao)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the organ panel and applies help, button permissions, transparent labels and
    ''' centering. Clearing waits for the first paint, through locPrimeiraVez.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Me.SSPanel1.Visible = False
            locPrimeiraVez = True
            Call funMudaHelp(MyBase.Form)
            Call supAtribuiPermissaoBotoes(MyBase.Form)
            Call supTornaLabelTransparente(MyBase.Form)
            Call supCentralizaForm(MyBase.Form)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form once, on the first paint, and never again on later paints.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                Call supLimpaForm(MyBase.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes any order recordsets still open. Errors go to supTrataErro rather than to a message
    ''' box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If Not snpPedido Is Nothing Then
                snpPedido.Close()
            End If
            If Not snpItemPedido Is Nothing Then
                snpItemPedido.Close()
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the price research linked to the order from the LC database before the order is
    ''' deleted. Returns -1 when integration is off or the cleanup succeeded, and 0 otherwise. It
    ''' stops when the order cannot be read, when a reservation exists in Solicitacao, when the
    ''' research already has a process, or when the user declines. Otherwise it deletes the
    ''' ProcessoPesquisa, ItemPesquisa and OrgaoPesquisa rows for the research year and number and
    ''' updates the integration version.
    ''' </summary>
    Private Function funIntExcluiLicitacaoPesquisa() As Short
        On Error GoTo TrataErro

        Dim snpPesquisa As VBLibrary.DAORecordset
        ' This local snpPedido hides the class field, so the caller's order recordset is left
        ' untouched.
        Dim snpPedido As VBLibrary.DAORecordset
        Dim snpReserva As VBLibrary.DAORecordset

        ' Without integration there is nothing to clean up, so the result is -1 and deletion
        ' continues.
        If Not glbinIntegradoLC Then
            funIntExcluiLicitacaoPesquisa = -1
            Exit Function
        End If

        ' From here on, the result stays 0 unless every step reaches the end.
        funIntExcluiLicitacaoPesquisa = 0
        On Error GoTo TrataErroRecordSet

        'Localiza Pedido
        glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = " & 0
        ' The order is read by number under almoxarifado 0, without a type filter.
        glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpPedido) Then
            GoTo Inexcluivel
        End If

        ' A missing order row stops the cleanup with a read-error message.
        If snpPedido.EOF Then
            Call supSMsgBox("Erro de Leitura da tabela Pedido." & Chr(13) & "A alteração não é permitida!", vbExclamation)
            snpPedido.Close()
            GoTo Inexcluivel
        End If

        glbSQL = "select dtAnoProcesso, nrProcesso"
        glbSQL = glbSQL & " from Solicitacao"
        ' The order's research year and number are matched against the process year and number in
        ' Solicitacao. A row with type 99 and status 1 is a balance reservation that blocks
        ' deletion.
        glbSQL = glbSQL & " where dtAnoProcesso = " & snpPedido("dtAnoPesquisa").Value
        glbSQL = glbSQL & "   and cdTipoProcesso = 99"
        glbSQL = glbSQL & "   and nrProcesso = " & snpPedido("nrpesquisa").Value
        glbSQL = glbSQL & "   and inStatus = 1"
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpReserva) Then
            GoTo Inexcluivel
        End If

        If Not snpReserva.EOF Then
            Call supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & snpReserva("nrProcesso").Value & "/" & snpReserva("dtAnoProcesso").Value & String.Format(" no {0}. Para dar seguimento na exclusão é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GARMETIX LC", "GARMETIX LC"), vbExclamation)
            snpReserva.Close()
            GoTo Inexcluivel
        End If

        snpReserva.Close()

        ' The research itself is looked up by the same year and number.
        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpPedido("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpPedido("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpPesquisa) Then
            GoTo Inexcluivel
        End If

        ' A research that already has a process cannot be removed. An unprocessed one is removed
        ' only after the user agrees.
        If Not snpPesquisa.EOF Then
            If snpPesquisa("nrProcesso").Value <> 0 Then
                Call supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida.", vbExclamation)
                snpPesquisa.Close()
                snpPedido.Close()
                GoTo Inexcluivel
            End If

            ' glbSQL is reused here as the text of the prompt.
            glbSQL = "Existe uma pesquisa de preços vinculada a este pedido. Deseja prosseguir com a exclusão?"
            If supFMsgBox(glbSQL, vbYesNo + vbQuestion, 0) = vbNo Then
                snpPesquisa.Close()
                snpPedido.Close()
                GoTo Inexcluivel
            End If
        End If

        ' The deletes run even when no ProcessoPesquisa row was found, so leftover items and organ
        ' rows of that research are still removed.
        glbSQL = "DELETE FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpPedido("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpPedido("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Inexcluivel
        End If

        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & snpPedido("dtAnoPesquisa").Value
        glbSQL = glbSQL & " and nrPesquisa=" & snpPedido("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Inexcluivel
        End If

        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & snpPedido("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa=" & snpPedido("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Inexcluivel
        End If

        ' After the deletes, the integration version is updated so the other side sees the change.
        Call clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()

        ' Success is set only after every delete and the version update have run.
        funIntExcluiLicitacaoPesquisa = -1

        On Error Resume Next
        snpPesquisa.Close()
        snpPedido.Close()

        Exit Function
' On an error, the message mentions writing to the LC database, and the function returns with its
' result still 0.
TrataErroRecordSet:
        Call supSMsgBox(String.Format("Ocorreu o seguinte erro ao tentar gravar no {0}.", "GARMETIX LC") & Chr(13) & "Erro " & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function
        Resume
' Common exit for refusals and failed reads: it closes whatever may be open, ignoring errors, and
' returns 0.
Inexcluivel:
        On Error Resume Next
        snpPesquisa.Close()
        snpPedido.Close()
        Exit Function
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' Creates or updates the price research that mirrors the order in the LC database. Returns -1
    ''' when integration is off or every step succeeds, and 0 otherwise. A database failure jumps to
    ''' Desfaz, which rolls back. The steps are: choose the research number, upsert ProcessoPesquisa
    ''' and the management-unit link, rewrite ItemPesquisa consolidated by material, rewrite
    ''' OrgaoPesquisa from the requisitions in the list, and update the integration version.
    ''' </summary>
    Private Function funIntLicitacaoPesquisa() As Short
        Dim snpReserva As VBLibrary.DAORecordset
        Dim snpPesquisa As VBLibrary.DAORecordset
        Dim snpParamNumeracao As VBLibrary.DAORecordset
        Dim snpProcessoPesquisa As VBLibrary.DAORecordset
        Dim snpPesquisas As VBLibrary.DAORecordset
        ' Becomes True (-1) when a research row is found for an existing order, which skips
        ' allocating a new number.
        Dim locRetorno As Short

        ' Without integration there is nothing to mirror, and the save goes on.
        If Not glbinIntegradoLC Then
            funIntLicitacaoPesquisa = -1
            Exit Function
        End If

        On Error GoTo TrataErro

        ' From here on the result stays 0 until the last step.
        funIntLicitacaoPesquisa = 0

        ' Last requisition number seen while writing OrgaoPesquisa.
        Dim ultimoPedido As String = ""
        Dim nrOrgaoPesquisa As String = ""

        On Error GoTo TrataErroRecordSet

        'Se já for gerado processo ou pedido de cancelamento do processo, não realiza mais nada.
        If Me.sbbButtonBar.Buttons("Exclui").Enabled Then

            ' For an order already in the table, the research number comes from snpPedido, which
            ' sbbButtonBar_Grava loaded just before this call. A balance reservation (type 99,
            ' status 1) blocks any change.
            glbSQL = "select dtAnoProcesso, nrProcesso"
            glbSQL = glbSQL & " from Solicitacao"
            glbSQL = glbSQL & " where dtAnoProcesso = " & Me.snpPedido("dtAnoPesquisa").Value
            glbSQL = glbSQL & "   and cdTipoProcesso = 99"
            glbSQL = glbSQL & "   and nrProcesso = " & Me.snpPedido("nrpesquisa").Value
            glbSQL = glbSQL & "   and inStatus = 1"
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpReserva) Then
                GoTo Desfaz
            End If

            If snpReserva.EOF = False Then
                Call supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & snpReserva("nrProcesso").Value & "/" & snpReserva("dtAnoProcesso").Value & String.Format(" no {0}. Para dar seguimento na alteração é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GARMETIX LC", "GARMETIX LC"), vbExclamation)
                snpReserva.Close()
                GoTo Desfaz
            End If
            snpReserva.Close()

            glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & snpPedido("dtAnoPesquisa").Value
            glbSQL = glbSQL & " AND nrPesquisa = " & snpPedido("nrpesquisa").Value
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpProcessoPesquisa) Then
                GoTo Desfaz
            End If
            ' An existing research keeps its number in locNrPesquisa, but one that already has a
            ' process blocks the change. If no row is found, a new number is allocated below, as
            ' for a new order.
            If Not snpProcessoPesquisa.EOF Then
                locRetorno = True
                locNrPesquisa = snpProcessoPesquisa("nrpesquisa").Value
                If snpProcessoPesquisa("nrProcesso").Value <> 0 Then
                    Call supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida.", vbExclamation)
                    snpProcessoPesquisa.Close()
                    GoTo Desfaz
                End If
            End If
            snpProcessoPesquisa.Close()

        End If

        ' Numbering parameters are kept per year, taken from the emission date.
        glbSQL = "SELECT * FROM ParametrosNumeracao "
        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & Mid(mskdtEmissao.FormattedText, 7, 4)

        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpParamNumeracao) Then
            GoTo Desfaz
        End If

        ' Allocation example: a stored nrSequenciaPesquisa of 41 gives research 42, and the row is
        ' updated to 42. If the year has no row, one is inserted with every sequence at 0 except
        ' research, which starts at 1.
        If Not locRetorno Then

            If Not snpParamNumeracao.EOF Then
                locNrPesquisa = snpParamNumeracao("nrSequenciaPesquisa").Value + 1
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
                glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
                glbSQL = glbSQL & " ,0" 'nrSequenciaProcesso
                glbSQL = glbSQL & " ,0" 'nrSequenciaConcorrencia
                glbSQL = glbSQL & " ,0" 'nrSequenciaTomadaPreco
                glbSQL = glbSQL & " ,0" 'nrSequenciaConvite
                glbSQL = glbSQL & " ,0" 'nrSequenciaConcurso
                glbSQL = glbSQL & " ,0" 'nrSequenciaLeilao
                glbSQL = glbSQL & " ,0" 'nrSequenciaDispensa
                glbSQL = glbSQL & " ,0" 'nrSequenciaInexigibilidade
                glbSQL = glbSQL & " ,0" 'nrSequenciaDispensavel
                glbSQL = glbSQL & " ,0" 'nrSequenciaPregao
                glbSQL = glbSQL & ", " & 1 'nrSequenciaPesquisa
                glbSQL = glbSQL & ")"
                locNrPesquisa = 1
            End If

            ' The same call runs either the UPDATE or the INSERT built above.
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
                GoTo Desfaz
            End If

        End If

        snpParamNumeracao.Close()

        'Pesquisa
        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & CStr(locNrPesquisa)
        ' The research is looked up by year and number to choose between update and insert.
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpProcessoPesquisa) Then
            GoTo Desfaz
        End If

        ' Upsert keyed by year and research number. An existing row is overwritten with the
        ' order's description, term, warranty, date and management unit. Otherwise a new row is
        ' inserted with the same values and cdFinalidade 0.
        If Not snpProcessoPesquisa.EOF Then

            'Altera processo pesquisa
            glbSQL = "UPDATE ProcessoPesquisa SET "
            ' The description and abbreviation both name the order number.
            glbSQL = glbSQL & "dsPesquisa = " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & Chr(34)
            glbSQL = glbSQL & ", daPesquisa = " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & Chr(34)
            glbSQL = glbSQL & ", tpPesquisa =2"
            glbSQL = glbSQL & ", cdUnidadeGestora =" & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ", vlCotacao = " & 0
            glbSQL = glbSQL & ", stPesquisa = " & 0
            glbSQL = glbSQL & ", cdCondicaoPagamento = " & 0
            glbSQL = glbSQL & ", dsValidadeProposta = " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            ' An empty term or warranty is sent as a single space.
            glbSQL = glbSQL & ", dsPrazoExecucao = " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsPrazo.Text), " ", Me.txtDsPrazo.Text)) & Chr(34)
            glbSQL = glbSQL & ", dsGarantia = " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsGarantia.Text), " ", Me.txtDsGarantia.Text)) & Chr(34)
            glbSQL = glbSQL & ", dtExpedicao = #" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & CStr(locNrPesquisa)

        Else

            'Gera processo de pesquisa
            glbSQL = "INSERT INTO ProcessoPesquisa ("
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "cdFinalidade, "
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
            glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", 0" 'cdFinalidade --Padrao
            glbSQL = glbSQL & ", " & CStr(locNrPesquisa)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas("Pesquisa Gerada sem almoxarifado, Pedido de Compra número " & Me.txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & Chr(34)
            glbSQL = glbSQL & ", 2" 'Não identificado
            glbSQL = glbSQL & ", " & CStr(0)
            glbSQL = glbSQL & ", " & CStr(0) 'stPesquisa
            glbSQL = glbSQL & ", " & CStr(0) 'cdCondicaoPagamento
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsPrazo.Text), " ", Me.txtDsPrazo.Text)) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtDsGarantia.Text), " ", Me.txtDsGarantia.Text)) & Chr(34)
            glbSQL = glbSQL & ", #" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & Val(Me.mskcdUnidadeGestora.Text)
            glbSQL = glbSQL & ")"

        End If

        ' One call runs whichever statement was built.
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Desfaz
        End If
        snpProcessoPesquisa.Close()

        'Pega data de Vigência da Unidade Gestora.
        locDtVigenciaUG = funProcuraDataVigenciaUGVigentes(Year(Me.mskdtEmissao.Text), CShort(Val(Me.mskcdUnidadeGestora.Text)))

        'Atualiza Unidade gestora
        glbSQL = "SELECT * FROM UNIDADEGESTORAxPROCESSOPESQUISA WHERE "
        ' The management-unit link uses the same year and research number.
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & CStr(locNrPesquisa)
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpProcessoPesquisa) Then
            GoTo Desfaz
        End If

        If Not snpProcessoPesquisa.EOF Then

            'Altera processo pesquisa
            glbSQL = "UPDATE UNIDADEGESTORAxPROCESSOPESQUISA SET "
            ' The existing link row is updated with the unit and its validity date for the
            ' emission year; otherwise a new link row is inserted.
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora = '" & locDtVigenciaUG & "'"
            glbSQL = glbSQL & ", cdUnidadeGestora = " & CStr(Val(Me.mskcdUnidadeGestora.Text))
            glbSQL = glbSQL & ", dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & CStr(locNrPesquisa)

        Else

            'Gera processo de pesquisa
            glbSQL = "INSERT INTO UNIDADEGESTORAxPROCESSOPESQUISA ("
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora, "
            glbSQL = glbSQL & "cdUnidadeGestora, "
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "nrPesquisa)"
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & "'" & locDtVigenciaUG & "'"
            glbSQL = glbSQL & ", " & CStr(Val(Me.mskcdUnidadeGestora.Text))
            glbSQL = glbSQL & ", " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", " & CStr(locNrPesquisa)
            glbSQL = glbSQL & ")"

        End If

        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Desfaz
        End If

        'Item Pesquisa
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " and nrPesquisa=" & CStr(locNrPesquisa)
        ' First pass: the research's items are cleared before being rebuilt.
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Desfaz
        End If

        ' Item numbers in the first pass run 1, 2, 3… in list order, one per order row, all in lot
        ' 1. Each row's nrItem in locMaterial is set to match.
        Dim locnrItemPesquisa As Short = 0

        ' The execution-type id is fetched once and used for every item inserted.
        Dim id_tipo_execucao As Integer = RetornaID_TIPO_EXECUCAO(glbDataBaseODBCLC, 1)

        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)

            locnrItemPesquisa = locnrItemPesquisa + 1
            locMaterial(locIndice).nrItem = locnrItemPesquisa
            Dim locSQL As String = String.Empty

            locSQL = "INSERT INTO ItemPesquisa ("
            locSQL = locSQL & "dtAnoPesquisa, "
            locSQL = locSQL & "nrPesquisa, "
            locSQL = locSQL & "Lote, "
            locSQL = locSQL & "nmLote, "
            locSQL = locSQL & "nrItem, "
            locSQL = locSQL & "cdMaterial, "
            locSQL = locSQL & "dsItemPesquisa, "
            locSQL = locSQL & "daItemPesquisa, "
            locSQL = locSQL & "qtItemPesquisa, "
            locSQL = locSQL & "vlCotacaoItem, "
            locSQL = locSQL & "dsPrazoExecucaoItem, "
            locSQL = locSQL & "ID_TIPO_EXECUCAO) "
            locSQL = locSQL & "VALUES ("
            locSQL = locSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
            locSQL = locSQL & ", " & CStr(locNrPesquisa)
            locSQL = locSQL & ", 1"
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & CStr(locnrItemPesquisa)
            locSQL = locSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            ' The quantity goes through Decimal and Double, then into point-decimal text.
            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CType(locMaterial(locIndice).qtdePedida, Decimal)))
            ' The quoted value of each item is the material's last purchase value.
            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(funProcuravlUltimaCompraMaterial(locMaterial(locIndice).cdMaterial)))
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & CStr(id_tipo_execucao)
            locSQL = locSQL & ")"

            If Not supCreateRecordset(locSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
                GoTo Desfaz
            End If
        Next locIndice

        'Reordena tabela

        glbSQL = "SELECT  ItemPesquisa.Lote, ItemPesquisa.cdMaterial, Sum([qtItemPesquisa]) AS total"
        glbSQL = glbSQL & " FROM ItemPesquisa"
        glbSQL = glbSQL & " GROUP BY ItemPesquisa.dtAnoPesquisa, ItemPesquisa.nrPesquisa, ItemPesquisa.Lote, ItemPesquisa.cdMaterial"
        glbSQL = glbSQL & " HAVING ItemPesquisa.dtAnoPesquisa=" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND ItemPesquisa.nrPesquisa=" & CStr(locNrPesquisa)

        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuDynamic, glbPlataformaLC, snpPesquisas) Then
            GoTo Desfaz
        End If

        ' The cursor is placed on the first group before it is copied.
        snpPesquisas.MoveFirst()

        ' The consolidated list is sized to the number of groups and indexed from 1.
        VBLibrary.VB6ArrayMethods.Redim6(locMaterialPesquisa, 0, snpPesquisas.RecordCount)

        For locIndice = 1 To snpPesquisas.RecordCount
            locMaterialPesquisa(locIndice).nrItem = locIndice
            locMaterialPesquisa(locIndice).cdMaterial = snpPesquisas("cdMaterial").Value
            ' Each entry starts at "0" so the quantities below can be added to it.
            locMaterialPesquisa(locIndice).qtdePedida = "0"
            snpPesquisas.MoveNext()
        Next

        snpPesquisas.Close()

        ' Quantities are summed from locMaterial, not taken from the query's total column.
        ' Example: items 10×2, 20×1 and 10×3 become material 10 with 5 and material 20 with 1.
        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterialPesquisa, 1)

            For glbInd = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)

                If locMaterialPesquisa(locIndice).cdMaterial = locMaterial(glbInd).cdMaterial Then
                    locMaterialPesquisa(locIndice).qtdePedida = CDec(locMaterialPesquisa(locIndice).qtdePedida) + CDec(locMaterial(glbInd).qtdePedida)
                End If

            Next

        Next

        'deleta e grava 

        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " and nrPesquisa=" & CStr(locNrPesquisa)
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Desfaz
        End If

        ' Second pass, replacing the first: all items are deleted again, then the consolidated
        ' rows are inserted, renumbered from 1 in the order the grouped query returned them, with
        ' nmLote naming the order.
        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterialPesquisa, 1)

            locMaterialPesquisa(locIndice).nrItem = locIndice

            Dim locSQL As String = String.Empty

            locSQL = "INSERT INTO ItemPesquisa ("
            locSQL = locSQL & "dtAnoPesquisa, "
            locSQL = locSQL & "nrPesquisa, "
            locSQL = locSQL & "Lote, "
            locSQL = locSQL & "nmLote, "
            locSQL = locSQL & "nrItem, "
            locSQL = locSQL & "cdMaterial, "
            locSQL = locSQL & "dsItemPesquisa, "
            locSQL = locSQL & "daItemPesquisa, "
            locSQL = locSQL & "qtItemPesquisa, "
            locSQL = locSQL & "vlCotacaoItem, "
            locSQL = locSQL & "dsPrazoExecucaoItem, "
            locSQL = locSQL & "ID_TIPO_EXECUCAO) "
            locSQL = locSQL & "VALUES ("
            locSQL = locSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
            locSQL = locSQL & ", " & CStr(locNrPesquisa)
            locSQL = locSQL & ", 1"
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas("Gerado pelo Ped.Compras " & Me.txtnrPedido.Text & String.Format(" no {0}", "GARMETIX CM")) & Chr(34)
            locSQL = locSQL & ", " & locMaterialPesquisa(locIndice).nrItem
            locSQL = locSQL & ", " & CInt(locMaterialPesquisa(locIndice).cdMaterial)
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CType(locMaterialPesquisa(locIndice).qtdePedida, Decimal)))
            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(funProcuravlUltimaCompraMaterial(CInt(locMaterialPesquisa(locIndice).cdMaterial))))
            locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
            locSQL = locSQL & ", " & CStr(id_tipo_execucao)
            locSQL = locSQL & ")"

            If Not supCreateRecordset(locSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
                GoTo Desfaz
            End If

        Next locIndice

        'Delete e Grava OrgaoPesquisa
        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa=" & CStr(locNrPesquisa)
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
            GoTo Desfaz
        End If

        ' OrgaoPesquisa is rebuilt from the requisitions in the list. A row is written each time a
        ' non-blank requisition number differs from the previous one, so consecutive items of one
        ' requisition give a single row. Rows without a requisition add nothing.
        ultimoPedido = ""

        ' Declared but not used below.
        Dim locnrSequencia As Short = 0

        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            ' Rows typed by hand, with a blank requisition, are skipped.
            If Trim(locMaterial(locIndice).nrDocumento) <> "" Then

                If ultimoPedido <> Trim(locMaterial(locIndice).nrDocumento) Then

                    ultimoPedido = Trim(locMaterial(locIndice).nrDocumento)
                    'nrOrgaoPesquisa ainda não tem valor. 
                    nrOrgaoPesquisa = "0"

                    ' cdOrgaoReduzido is written as 0 and nrProtocolo as a single space; the
                    ' requisition number and the emission year identify the row.
                    glbSQL = "INSERT INTO OrgaoPesquisa ("
                    glbSQL = glbSQL & "dtAnoPesquisa, "
                    glbSQL = glbSQL & "nrPesquisa, "
                    glbSQL = glbSQL & "cdOrgaoReduzido, "
                    glbSQL = glbSQL & "nrRequisicao, "
                    glbSQL = glbSQL & "nrProtocolo, "
                    glbSQL = glbSQL & "dtAnoExercicio) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ", " & CStr(locNrPesquisa)
                    glbSQL = glbSQL & ", " & nrOrgaoPesquisa
                    glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(locMaterial(locIndice).nrDocumento) & Chr(34)
                    glbSQL = glbSQL & ", " & "' '"
                    glbSQL = glbSQL & ", " & Mid(mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ")"
                    If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.enuForwardOnly, glbPlataformaLC) Then
                        GoTo Desfaz
                    End If

                End If
            End If
        Next locIndice

        'Inclusão de informação para o novo comando de reimportação
        clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()

        ' Success is set only after every research table has been rewritten.
        funIntLicitacaoPesquisa = -1

        On Error Resume Next
        snpProcessoPesquisa.Close()
        snpParamNumeracao.Close()
        snpPesquisa.Close()

        Exit Function
' On an error, the message mentions writing to the LC database, and the result stays 0.
TrataErroRecordSet:
        Call supSMsgBox(String.Format("Ocorreu o seguinte erro ao tentar gravar no {0}.", "GARMETIX LC") & Chr(13) & "Erro " & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function
        Resume
' Rolls back the transaction the caller opened and closes recordsets, ignoring errors. The result
' stays 0, so the caller also stops.
Desfaz:
        On Error Resume Next
        supRollback()
        snpProcessoPesquisa.Close()
        snpParamNumeracao.Close()
        snpPesquisa.Close()
        Exit Function
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' Accepts a material only when the lookup with argument 3 returns a description. When it is
    ''' empty, a lookup with argument 2 decides the message: a non-empty result gives the asset
    ''' message, otherwise the consumption message. The material must also pass funVerificaMaterial
    ''' and, when the classification rule is active, have the same reduced class as every listed
    ''' item. Returns False with focus back on the field otherwise.
    ''' </summary>
    Private Function ValidaCdMaterial() As Boolean
        ValidaCdMaterial = False
        Try
            If supCampoPreenchido(Me.mskcdMaterial) Then
            Else
                Exit Function
            End If
            ' The description found here is what the editor shows.
            Me.mskcdMaterial.Description = funProcuraDaProduto(Me.mskcdMaterial.Text, 3, 0)
            If String.IsNullOrWhiteSpace(Me.mskcdMaterial.Description) Then
                If VBLibrary.VB6Methods.Len6(funProcuraDaProduto(Me.mskcdMaterial.Text, 2, 0)) > 0 Then
                    supSMsgBox("Este material é um Bem Patrimonial.", vbExclamation)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Function
                Else
                    supSMsgBox("Este material é Bem de Consumo.", vbExclamation)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Function
                End If
            Else
                ' A material with a description must still pass funVerificaMaterial.
                If funVerificaMaterial(Me.mskcdMaterial.Text) = False Then
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Function
                End If
                ' With classification differences not allowed, locClasse is refreshed and compared
                ' with each listed item's cdClassificacao. The first mismatch refuses the
                ' material.
                If locPermiteClassificacao = False Then
                    locClasse = funProcuracdClasseReduzida(Me.mskcdMaterial.Text)
                    If VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                        For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                            If locMaterial(locIndice).cdClassificacao <> locClasse Then
                                supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de materiais com classificações diferentes em um mesmo Pedido de Compra.", vbExclamation)
                                supVoltaCampo(Me.mskcdMaterial)
                                Exit Function
                            End If
                        Next
                    End If
                End If
            End If
            ValidaCdMaterial = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Checks the typed material in manual mode. It is skipped while a requisition is in the field
    ''' or when focus went to the grid. Leaving it blank with items already listed ends entry and
    ''' moves focus to the toolbar. funVerificaDigitacaoMaterial receives the list, material,
    ''' quantity field and organ; if it refuses, the quantity is cleared and focus returns to the
    ''' material.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Trim(Me.txtnrRequisicao.Text) <> "" Then
                Exit Sub
            ElseIf MyBase.Form.ActiveControl6 Is Me.trgMaterial Then
                Exit Sub
            End If

            If supValidaCampo(Me.mskcdMaterial) = False Then
                Exit Sub
            End If

            ' Blank with no items falls through to ValidaCdMaterial, which refuses the empty
            ' field.
            If (String.IsNullOrEmpty(Me.mskcdMaterial.Text)) And (VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) > 0) Then
                supVoltaCampo(Me.sbbButtonBar)
                Exit Sub
            End If

            If ValidaCdMaterial() = False Then
                Exit Sub
            End If
            ' CInt and CShort need numeric material and organ texts here; a conversion error is
            ' caught below.
            If funVerificaDigitacaoMaterial(locMaterial, CInt(Me.mskcdMaterial.Text), Me.txtqtdePedida, CShort(Me.mskcdLocalReduzido.Text), Me.mskcdLocalReduzido.Description) = False Then
                Me.txtqtdePedida.Clear()
                supVoltaCampo(Me.mskcdMaterial)
                Exit Sub
            End If

            ' The material's unit is shown next to the quantity.
            Me.lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(Me.mskcdMaterial.Text))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the default date when the field is entered empty.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()
        Try
            If Trim(Me.mskdtEmissao.Text) = "" Then
                Me.mskdtEmissao.Text = funProcuraDtMovimento(CShort(0))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validation run at save time: emission date, then the requisition still in the field (its
    ''' movement recordset is closed because parSaidaCampo is False), then the management unit when
    ''' that field is visible.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Dim snpMovimento As VBLibrary.DAORecordset
        ValidaCampos = False
        Try
            If ValidaDtEmissao() = False Then
                Exit Function
            End If
            If ValidaNrRequisicao(False, snpMovimento) = False Then
                Exit Function
            End If
            If Me.mskcdUnidadeGestora.Visible = True Then
                If ValidaCdUnidadeGestora() = False Then
                    Exit Function
                End If
            End If
            ValidaCampos = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Wraps supValidaData for the emission date, sharing locData with the requisition handler.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean
        ValidaDtEmissao = False
        Try

            If supValidaData(mskdtEmissao, locData) = False Then
                Exit Function
            End If
            ValidaDtEmissao = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' A valid date locks itself and enables the rest of the form. The date's year then drives
    ''' numbering, organ and unit lookups, and the research year.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()
        Try
            If supValidaCampo(Me.mskdtEmissao) = False Then
                Exit Sub
            End If
            If ValidaDtEmissao() = False Then
                Exit Sub
            End If
            Me.mskdtEmissao.Enabled = False
            Me.picResto.Enabled = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected row back into the editors. The organ is copied only when it is nonzero
    ''' and allowed for the user, and mskcdLocalReduzido_Leave is then run to validate it. The organ
    ''' is then looked up again for its description and checked for permission. Focus goes to the
    ''' organ field for typed rows, which also unlocks it and the material, or to the requisition
    ''' field for requisition rows.
    ''' </summary>
    Public Sub trgMaterial_DblClick()
        Try
            ' Row 0 is the unused slot, not an item.
            If Me.trgMaterial.RowIndex = 0 Then
                Exit Sub
            End If
            Me.txtnrRequisicao.Text = locMaterial(Me.trgMaterial.RowIndex).nrDocumento
            Me.mskcdMaterial.Text = locMaterial(Me.trgMaterial.RowIndex).cdMaterial
            Me.mskcdMaterial.Description = locMaterial(Me.trgMaterial.RowIndex).nmMaterial
            Me.lblDsUnidade.Caption = locMaterial(Me.trgMaterial.RowIndex).NmUnidade
            Me.txtqtdePedida.Text = locMaterial(Me.trgMaterial.RowIndex).qtdePedida

            ' A zero organ, or one the user may not use, leaves the organ editor empty.
            If Val(locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido) <> 0 Then
                If funUsuarioXOrgaoVerificaPermissao(locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido, Year(Me.mskdtEmissao.FormattedText)) Then
                    Me.mskcdLocalReduzido.Text = locMaterial(Me.trgMaterial.RowIndex).cdLocalReduzido
                    'Dispara o evento Leave
                    Call Me.mskcdLocalReduzido_Leave()
                Else
                    Me.mskcdLocalReduzido.Clear()
                End If
            Else
                Me.mskcdLocalReduzido.Clear()
            End If

            Me.mskcdLocalReduzido.Description = ""

            ' The description is filled from the organ lookup; synthetic or unknown organs send
            ' focus back to the field.
            If Me.mskcdLocalReduzido.Text <> "" Then
                locString = funProcuraLocalizacao_CM(Me.mskcdLocalReduzido.Text, Year(Me.mskdtEmissao.FormattedText), "TODOS")
                If locString = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    Me.mskcdLocalReduzido.Enabled = True
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Sub
                End If
                If Left(locString, 1) = "S" Then
                    supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Sub
                End If
                Me.mskcdLocalReduzido.Description = Right(locString, VBLibrary.VB6Methods.Len6(locString) - InStr(locString, " "))
            End If

            ' The permission check runs even when the organ was left empty above.
            If funUsuarioXOrgaoVerificaPermissao(Me.mskcdLocalReduzido.Text, Year(Me.mskdtEmissao.FormattedText)) = False Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                Me.mskcdLocalReduzido.Enabled = True
                supVoltaCampo(Me.mskcdLocalReduzido)
                Exit Sub
            End If

            ' The entry mode follows the row: typed rows reopen the manual editors, and
            ' requisition rows go to the requisition field.
            If Trim(Me.txtnrRequisicao.Text) = "" Then
                Me.mskcdLocalReduzido.Enabled = True
                Me.mskcdMaterial.Enabled = True
                supVoltaCampo(Me.mskcdLocalReduzido)
            Else
                supVoltaCampo(Me.txtnrRequisicao)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies each cell value by column: 1 requisition, 2 organ (blank when 0, "X" when the user
    ''' has no permission for it in the emission year), 3 material code, 4 material name, 5 quantity
    ''' in the grid mask.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col
                Case 1
                    Value = locMaterial(Row).nrDocumento
                Case 2
                    If Val(locMaterial(Row).cdLocalReduzido) <> 0 Then
                        If funUsuarioXOrgaoVerificaPermissao(locMaterial(Row).cdLocalReduzido, Year(Me.mskdtEmissao.FormattedText)) Then
                            Value = locMaterial(Row).cdLocalReduzido
                        Else
                            Value = "X"
                        End If
                    Else
                        Value = ""
                    End If

                Case 3
                    ' Format "0" shows the material code as a plain integer.
                    Value = VBLibrary.VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 4
                    Value = locMaterial(Row).nmMaterial
                Case 5
                    ' The quantity uses the grid variant of the configured quantity mask.
                    Value = VBLibrary.VB6Methods.Format6(locMaterial(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Grid), 0, 0)
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the double-click path, the organ editor is not changed here and no permission check
    ''' runs.
    ''' </summary>
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            ' Enter copies the row into the editors, and requisition
            ' rows send focus to the requisition field.
            If KeyCode = vbKeyReturn Then
                ' The row under the grid cursor is copied into the editors.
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

    ''' <summary>
    ''' Normalizes the typed order number and loads the order if it exists. An order with a
    ''' NotaFiscalPedido is shown read-only, orders of type "B" or "C" are refused, and when
    ''' locAtualiza is set the user must confirm the change. If the first item has no organ and the
    ''' panel was not cancelled, the organ panel opens instead of the items. Otherwise the items go
    ''' into locMaterial with a permission check per item, and the entry mode follows the first
    ''' item. For an unknown number, the year suffix and numbering rules are checked.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        ' Stays -1 to allow saving and deleting; set to 0 when an invoice exists for the order.
        Dim locLicitacao As Short '0 - False, -1 - true
        Dim snpMovimento As VBLibrary.DAORecordset
        Dim snpNotaFiscalPedido As VBLibrary.DAORecordset
        Try

            locLicitacao = True

            ' supValidaCampo must pass before the number is normalized or looked up.
            If supValidaCampo(Me.txtnrPedido) = False Then
                Exit Sub
            End If

            'ajusta o numero do pedido sem almoxarifado
            If glbinPedidoGeral = 0 Then
                ' With per-year numbering (glbinPedidoGeral = 0), leading zeros are removed and
                ' the emission year is appended when missing. For example, "007" becomes "7/" plus
                ' the year, and "0012/" plus a year keeps that suffix and becomes "12/" plus it.
                ' Values that are not positive are left as typed.
                If Val(Me.txtnrPedido.Text) > 0 Then
                    If InStr(1, Me.txtnrPedido.Text, "/") = 0 Then
                        Me.txtnrPedido.Text = VBLibrary.VB6Methods.Format6(Me.txtnrPedido.Text, "0", 0, 0) & "/" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
                    Else
                        Me.txtnrPedido.Text = VBLibrary.VB6Methods.Format6(Mid(Me.txtnrPedido.Text, 1, InStr(Me.txtnrPedido.Text, "/") - 1), "0", 0, 0) & Mid(Me.txtnrPedido.Text, InStr(Me.txtnrPedido.Text, "/"), VBLibrary.VB6Methods.Len6(Me.txtnrPedido.Text))
                    End If
                End If
            Else
                'controle sem ano
                Me.txtnrPedido.Text = VBLibrary.VB6Methods.Format6(Me.txtnrPedido.Text, "0", 0, 0)
            End If

            glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & supDuplicaAspas(Me.txtnrPedido.Text) & Chr(34)
            ' The lookup has no type filter, so orders of other types are found and then refused
            ' below by their type.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpPedido) Then
                supVoltaCampo(Me.txtnrPedido)
                Exit Sub
            End If

            If snpPedido.EOF = False Then

                ' Any invoice for the order makes it read-only.
                glbSQL = "SELECT cdAlmoxarifado FROM NotaFiscalPedido WHERE cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpNotaFiscalPedido) Then
                    supVoltaCampo(Me.txtnrPedido)
                    Exit Sub
                End If

                ' An invoiced order is still loaded for viewing, but locLicitacao = False turns
                ' off saving and deleting at the end.
                If snpNotaFiscalPedido.EOF = False Then
                    Call supSMsgBox("Pedido já atendido. Não pode ser alterado nem excluído.", vbExclamation)
                    locLicitacao = False
                End If

                snpNotaFiscalPedido.Close()

                ' The type and confirmation checks apply only to orders that may still be changed.
                If locLicitacao = True Then
                    Dim locAplicacao As Object
                    locAplicacao = snpPedido("inAplicacao").Value
                    If locAplicacao = "B" Then
                        Call supSMsgBox("Pedido é de Bens Patrimoniais. Não pode ser alterado por esta funcionalidade.", vbExclamation)
                        Call supLimpaForm(MyBase.Form)
                        Exit Sub
                    ElseIf locAplicacao = "C" Then
                        Call supSMsgBox("Pedido é de Material de Consumo. Não pode ser alterado por esta funcionalidade.", vbExclamation)
                        Call supLimpaForm(MyBase.Form)
                        Exit Sub
                    End If
                    ' locAtualiza is False only for the reload that cmdGrava_Click starts.
                    If locAtualiza Then
                        If supFMsgBox("Pedido já cadastrado! Deseja Alterar? ", vbYesNo + vbQuestion, 0) <> vbYes Then
                            Call supLimpaForm(MyBase.Form)
                            Exit Sub
                        End If
                    End If
                End If

                ' Header fields fill the editors, including the emission date read from the table.
                Me.txtDsPrazo.Text = snpPedido("dsPrazo").Value
                Me.txtDsGarantia.Text = snpPedido("dsGarantia").Value
                Me.mskdtEmissao.Text = snpPedido("dtPedido").Value
                ' Enabling Exclui also marks the order as existing for sbbButtonBar_Grava and
                ' funIntLicitacaoPesquisa.
                Me.sbbButtonBar.Buttons("Exclui").Enabled = True
                Me.sbbButtonBar.Buttons("Imprime").Enabled = True

                ' Items are read by order number under almoxarifado 0.
                glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.TYP_STR, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpItemPedido) Then
                    supVoltaCampo(Me.txtnrPedido)
                    Exit Sub
                End If

                'Verifica se os itens do pedido já têm órgão
                If snpItemPedido("cdLocalReduzido").Value = 0 And locCancelGravaOrgao = False Then
                    ' Only the first item returned is checked. The panel turns off the toolbar and
                    ' waits for cmdGrava_Click or cmdCancelar_Click; the items are not loaded into
                    ' the grid yet.
                    Me.sbbButtonBar.Buttons("Grava").Enabled = False
                    Me.sbbButtonBar.Buttons("Exclui").Enabled = False
                    Me.sbbButtonBar.Buttons("Imprime").Enabled = False
                    Me.sbbButtonBar.Buttons("Limpa").Enabled = False
                    Me.SSPanel1.Visible = True
                    ' The panel is moved only when it is the concrete picture-box control.
                    If TypeOf Me.SSPanel1 Is SUControls.SUPictureBox Then
                        CObj(Me.SSPanel1).Top = 600
                        CObj(Me.SSPanel1).Left = 60
                    End If
                    supVoltaCampo(Me.mskcdOrgao)
                    Exit Sub
                End If

                If glbinIntegradoLC Then
                    ' With integration, the management unit is found from the order's research
                    ' number for the emission year, and its description is looked up only when a
                    ' code was found.
                    Me.mskcdUnidadeGestora.Text = funProcuraUGDoPedidoCompra(CType(Year(Me.mskdtEmissao.Text), Short), snpPedido("nrpesquisa").Value)
                    If Me.mskcdUnidadeGestora.Text <> "" Then
                        Me.mskcdUnidadeGestora.Description = funProcuraDsUGVigentes(Year(Me.mskdtEmissao.Text), Val(Me.mskcdUnidadeGestora.Text))
                    End If
                End If

                ' The list is emptied before loading so only this order's items remain.
                locIndice = 0
                VBLibrary.VB6ArrayMethods.Redim6(locMaterial, 0, 0)

                While snpItemPedido.EOF = False
                    ' Each item must be allowed for the user, either through its own organ or,
                    ' when that organ is Null, through the order/requisition permission check. A
                    ' single refusal stops the load.
                    If IsNull(snpItemPedido("cdLocalReduzido")) = False Then
                        If funUsuarioXOrgaoVerificaPermissao(snpItemPedido("cdLocalReduzido").Value, Year(Me.mskdtEmissao.FormattedText)) = False Then
                            Call supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido!", vbExclamation)
                            snpItemPedido.Close()
                            supVoltaCampo(Me.txtnrPedido)
                            Exit Sub
                        End If
                    Else
                        If funUsuarioXOrgaoVerificaPermissaoPedidoRequisicao(Me.txtnrPedido.Text, 0) = False Then
                            Call supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido!", vbExclamation)
                            snpItemPedido.Close()
                            supVoltaCampo(Me.txtnrPedido)
                            Exit Sub
                        End If
                    End If
                    locIndice += 1
                    ' The array grows by one and the new last slot receives the item.
                    VBLibrary.VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).nrDocumento = snpItemPedido("nrRequisicao").Value
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdMaterial = snpItemPedido("cdMaterial").Value
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(CInt(snpItemPedido("cdMaterial").Value), 3)
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpItemPedido("cdMaterial").Value))
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).qtdePedida = snpItemPedido("qtdePedida").Value
                    locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdClassificacao = funProcuracdClasseReduzida(snpItemPedido("cdMaterial").Value)
                    ' A Null organ is taken from the item's requisition, or set to 0 when the
                    ' requisition is not found.
                    If IsNull(snpItemPedido("cdLocalReduzido")) Then
                        'Busca cdLocalReduzido na requisição
                        glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & 0
                        glbSQL = glbSQL & " AND nrRequisicao = '" & snpItemPedido("nrRequisicao").Value & "'"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpMovimento) Then
                            supVoltaCampo(Me.txtnrPedido)
                            Exit Sub
                        End If
                        If snpMovimento.EOF = False Then
                            locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpMovimento("cdLocalReduzido").Value)
                        Else
                            locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = 0
                        End If
                        snpMovimento.Close()
                    Else
                        locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpItemPedido("cdLocalReduzido").Value)
                    End If
                    snpItemPedido.MoveNext()
                End While

                ' Rows and selection point at the last item.
                Me.trgMaterial.Rows = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                Me.trgMaterial.RowIndex = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                Me.trgMaterial.Refresh(0)
                snpItemPedido.Close()

                ' The entry mode follows the first item. With a requisition, the manual editors
                ' are locked; without one, the requisition field is locked.
                If Trim(locMaterial(1).nrDocumento) <> "" Then
                    Me.mskcdMaterial.Enabled = False
                    Me.txtqtdePedida.Enabled = False
                    Me.mskcdLocalReduzido.Enabled = False
                Else
                    Me.txtnrRequisicao.Enabled = False
                    Me.mskcdMaterial.Enabled = True
                    Me.mskcdLocalReduzido.Enabled = True
                    Me.txtqtdePedida.Enabled = True
                End If

            Else
                'Pedido não encontrado
                If Not glbinPedidoGeral Then
                    ' For an unknown number with year control, a missing year suffix is added. A
                    ' suffix different from the emission year is refused.
                    If Val(Me.txtnrPedido.Text) > 0 Then
                        If InStr(Me.txtnrPedido.Text, "/") = 0 Then
                            Me.txtnrPedido.Text = Me.txtnrPedido.Text & "/" & VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
                        ElseIf Right(Me.txtnrPedido.Text, 4) <> VBLibrary.VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0) Then
                            supSMsgBox("Ano do campo Número do Pedido deve ser igual ao ano da Data da Emissão!", vbExclamation)
                            supVoltaCampo(Me.txtnrPedido)
                            Exit Sub
                        End If
                    End If
                End If
                ' Numbering rules are checked only for numbers not yet in the table.
                If funConsisteCampoNumeracaoAno(Me.txtnrPedido.Text, glbinPedidoGeral) = False Then
                    supVoltaCampo(Me.txtnrPedido)
                    Exit Sub
                End If

            End If

            ' Read-only orders lose both Grava and Exclui.
            If locLicitacao = True Then
                Me.sbbButtonBar.Buttons("Grava").Enabled = True
                Me.txtnrPedido.Enabled = True
            Else
                Me.sbbButtonBar.Buttons("Grava").Enabled = False
                Me.sbbButtonBar.Buttons("Exclui").Enabled = False
                Me.txtnrPedido.Enabled = False
            End If

            ' Whichever branch ran, the number field ends up disabled, so the loaded or prepared
            ' number stays fixed until the form is cleared.
            Me.txtnrPedido.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the requisition typed in txtnrRequisicao; a blank field passes. A valid requisition
    ''' exists under almoxarifado 0, is not of type I, E or B, belongs to an organ the user may use,
    ''' is not in another order's items, has no op-11 movement with a supplied quantity, and is not
    ''' dated after the emission date. The op-11 movement rows come back in parRecordSetMovimento.
    ''' With parSaidaCampo True they stay open for the caller to read; otherwise they are closed.
    ''' </summary>
    Private Function ValidaNrRequisicao(ByVal parSaidaCampo As Boolean, ByRef parRecordSetMovimento As VBLibrary.DAORecordset) As Boolean
        Dim locReserva As Boolean
        Dim snpRequisicao As VBLibrary.DAORecordset
        Dim snpPedidoRequisicao As VBLibrary.DAORecordset
        Dim strSql As New System.Text.StringBuilder
        ValidaNrRequisicao = False
        Try
            ' A blank requisition skips every check and returns True.
            If Not String.IsNullOrWhiteSpace(Me.txtnrRequisicao.Text) Then
                strSql.Clear()
                strSql.AppendLine("SELECT inAplicacao")
                strSql.AppendLine("     , cdLocalReduzido")
                strSql.AppendLine("     , dtRequisicao")
                strSql.AppendLine("  FROM Requisicao")
                strSql.AppendLine(" WHERE cdAlmoxarifado = 0")
                modExtension.AppendLine(strSql, "   AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.TYP_STR, False))
                If Not supCreateRecordset(strSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpRequisicao) Then
                    supVoltaCampo(Me.txtnrRequisicao)
                    Exit Function
                End If
                Try
                    ' A requisition that is not found is refused with focus back on the field.
                    If snpRequisicao.EOF Then
                        supSMsgBox("Requisição não cadastrada!", vbExclamation)
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    End If
                    Dim locRequisicao As Object
                    locRequisicao = snpRequisicao("inAplicacao").Value
                    ' Types I, E and B each have their own refusal message; any other type
                    ' continues.
                    If locRequisicao = "I" Then
                        Call supSMsgBox("Esta requisição é de aplicação imediata e não pode ser usada para o pedido!", vbExclamation)
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    ElseIf locRequisicao = "E" Then
                        Call supSMsgBox("Esta requisição é de Material de Consumo e não pode ser usada para o pedido!", vbExclamation)
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    ElseIf locRequisicao = "B" Then
                        Call supSMsgBox("Esta requisição é de Bens Patrimoniais e não pode ser usada para o pedido!", vbExclamation)
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    End If

                    ' Permission is checked for the requisition's organ in the emission year.
                    If funUsuarioXOrgaoVerificaPermissao(snpRequisicao("cdLocalReduzido").Value, Year(Me.mskdtEmissao.FormattedText)) = False Then
                        Call supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                        snpRequisicao.Close()
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    End If
                    'Busca se a requisição já foi usada ou está sendo usada em outro pedido
                    strSql.Clear()
                    ' Only the first matching item row is compared with the current order number.
                    strSql.AppendLine("SELECT nrPedido")
                    strSql.AppendLine("  FROM ItemPedido")
                    strSql.AppendLine(" WHERE cdAlmoxarifado = 0")
                    modExtension.AppendLine(strSql, "   AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.TYP_STR, False))
                    If Not supCreateRecordset(strSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, snpPedidoRequisicao) Then
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    End If
                    Try
                        If snpPedidoRequisicao.EOF = False Then
                            If snpPedidoRequisicao("nrPedido").Value <> Me.txtnrPedido.Text Then
                                Call supSMsgBox("Esta requisição já esta contida no Pedido No. " & snpPedidoRequisicao("nrPedido").Value & ".", vbExclamation)
                                supVoltaCampo(Me.txtnrRequisicao)
                                Exit Function
                            End If
                        End If
                    Finally
                        ' The nested Finally blocks close each recordset even on the early Exit
                        ' Function paths.
                        snpPedidoRequisicao.Close()
                    End Try
                    'Verifica o estado de Movimento
                    strSql.Clear()
                    ' These movement rows are also the item source used by txtnrRequisicao_Leave.
                    strSql.AppendLine("SELECT *")
                    strSql.AppendLine("  FROM Movimento")
                    strSql.AppendLine(" WHERE cdAlmoxarifado = 0")
                    strSql.AppendLine("   AND cdOperacao = 11")
                    modExtension.AppendLine(strSql, "   AND nrDocumento = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.TYP_STR, False))
                    If Not supCreateRecordset(strSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuDynamic, glbPlataforma, parRecordSetMovimento) Then
                        supVoltaCampo(Me.txtnrRequisicao)
                        Exit Function
                    End If

                    Try
                        'Verifica se a requisição já foi utilizada para uma entrada e/ou saída 
                        locReserva = False
                        ' Any movement row with qtdeFornecida > 0 marks the requisition as served
                        ' in whole or in part.
                        parRecordSetMovimento.MoveFirst()
                        While parRecordSetMovimento.EOF = False
                            If parRecordSetMovimento("qtdeFornecida").Value > 0 Then
                                locReserva = True
                            End If
                            parRecordSetMovimento.MoveNext()
                        End While

                        If locReserva = True Then
                            Call supSMsgBox("Requisição já foi atendida no todo ou em parte." & Chr(13) & "Não pode ser usada para pedido de compra!", vbExclamation)
                            supVoltaCampo(Me.txtnrRequisicao)
                            Exit Function
                        End If

                        ' DateDiff counts days from the emission date to the requisition date, so
                        ' a positive result means the requisition is later. For example, an
                        ' emission on day 10 and a requisition on day 12 give 2, which is refused
                        ' and reopens the date field.
                        If VBLibrary.VB6VariantMethods.DateDiff6("d", Me.mskdtEmissao.FormattedText, snpRequisicao("dtRequisicao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                            Call supSMsgBox("Data de Emissão não pode ser menor que a data da Requisicao!", vbExclamation)
                            Me.mskdtEmissao.Enabled = True
                            supVoltaCampo(Me.mskdtEmissao)
                            Exit Function
                        End If
                    Finally
                        ' Only the save-time call closes the movement rows here. The field handler
                        ' keeps them open and closes them itself.
                        If parSaidaCampo = False Then
                            parRecordSetMovimento.Close()
                        End If
                    End Try
                Finally
                    ' The requisition recordset is closed on every path once it was opened.
                    snpRequisicao.Close()
                End Try
            End If
            ValidaNrRequisicao = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Handles the requisition field in requisition mode. Blank with items: focus moves to the
    ''' toolbar when saving is enabled. Blank with no items: manual entry is switched on and focus
    ''' goes to the term field, or to the management unit with integration. Otherwise the
    ''' requisition is checked and, unless it is already listed, one row per op-11 movement is added
    ''' with the requested quantity and its organ. The field is then cleared and the manual editors
    ''' locked.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()
        Dim snpMovimento As VBLibrary.DAORecordset
        Try
            If supValidaCampo(Me.txtnrRequisicao) = False Then
                Exit Sub
            End If

            ' The emission date is checked again because the requisition date is compared with it.
            If supValidaData(Me.mskdtEmissao, locData) = False Then
                Exit Sub
            End If

            ' A blank field with items already listed ends requisition entry.
            If Trim(Me.txtnrRequisicao.Text) = "" And VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                If Me.sbbButtonBar.Buttons("Grava").Enabled = True Then
                    supVoltaCampo(Me.sbbButtonBar)
                End If
                Exit Sub
            End If

            ' A blank field on an empty list switches the form to typed items.
            If Trim(Me.txtnrRequisicao.Text) = "" And VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) = 0 Then
                Me.txtnrRequisicao.Enabled = False
                Me.mskcdMaterial.Enabled = True
                Me.txtqtdePedida.Enabled = True
                Me.mskcdLocalReduzido.Enabled = True
                If Not glbinIntegradoLC Then
                    supVoltaCampo(Me.txtDsPrazo)
                Else
                    supVoltaCampo(Me.mskcdUnidadeGestora)
                End If
                Exit Sub
            End If

            ' True keeps the movement rows open for the loop below.
            If ValidaNrRequisicao(True, snpMovimento) = False Then
                Exit Sub
            End If

            ' A requisition already in the list is not added twice; it only locks the editors
            ' again.
            For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).nrDocumento = Me.txtnrRequisicao.Text Then
                    GoTo Desabilita
                End If
            Next

            ' snpMovimento was left open by ValidaNrRequisicao(True, …) for this loop and is
            ' closed in Finally.
            snpMovimento.MoveFirst()

            While snpMovimento.EOF = False
                VBLibrary.VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).nrDocumento = Me.txtnrRequisicao.Text
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdMaterial = snpMovimento("cdMaterial").Value
                ' The movement's organ becomes both the item organ and cdFornecedorOrgao.
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = CShort(snpMovimento("cdOrgaoReduzido").Value)
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 3)
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                ' The requested quantity becomes the ordered quantity.
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).qtdePedida = snpMovimento("qtdeRequisitada").Value
                locMaterial(VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)).cdFornecedorOrgao = snpMovimento("cdOrgaoReduzido").Value
                snpMovimento.MoveNext()
            End While

            Me.trgMaterial.Rows = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            Me.trgMaterial.RowIndex = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            Me.trgMaterial.Refresh(0)

' Reached both after adding rows and for a requisition that is already listed.
Desabilita:
            Me.mskcdMaterial.Enabled = False
            Me.txtqtdePedida.Enabled = False
            Me.mskcdLocalReduzido.Enabled = False
            Me.txtnrRequisicao.Clear()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Closes the movement recordset on every path, including errors.
            If Not snpMovimento Is Nothing Then
                snpMovimento.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes the numeric formatting so the raw quantity can be edited.
    ''' </summary>
    Public Sub txtqtdePedida_Enter()
        Try
            Call supTiraFormatoNumerico(Me.txtqtdePedida)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or updates a typed item in manual mode, where the requisition field is blank. The
    ''' quantity and organ must be numeric and the material valid. A row with the same blank
    ''' requisition, material and organ gets its names, quantity and organ replaced; otherwise a new
    ''' row is added. The editors are then cleared, saving is enabled, and focus goes back to the
    ''' organ field.
    ''' </summary>
    Public Sub txtqtdePedida_Leave()
        Try
            ' Requisition rows are added by txtnrRequisicao_Leave, not here.
            If Trim(Me.txtnrRequisicao.Text) <> "" Then
                Exit Sub
            End If

            If supValidaCampo(Me.txtqtdePedida) = False Then
                Exit Sub
            End If

            ' An empty or non-numeric quantity stops the handler before any change.
            If supNumericoPreenchido(Me.txtqtdePedida, False) = False Then
                Exit Sub
            End If

            ' The organ must also be numeric, since it is stored with Val below.
            If supNumericoPreenchido(Me.mskcdLocalReduzido, False) = False Then
                Exit Sub
            End If

            ' The material is checked again here, which also refreshes locClasse for a new row.
            If ValidaCdMaterial() = False Then
                Exit Sub
            End If

            For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                ' The comparisons rely on Option Strict Off to convert between the stored values
                ' and the field texts.
                If Trim(locMaterial(locIndice).nrDocumento) = Trim(Me.txtnrRequisicao.Text) Then
                    If locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text Then
                        If locMaterial(locIndice).cdLocalReduzido = Me.mskcdLocalReduzido.Text Then
                            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(Me.mskcdMaterial.Text), 3)
                            locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(Me.mskcdMaterial.Text))
                            locMaterial(locIndice).qtdePedida = Me.txtqtdePedida.Text
                            locMaterial(locIndice).cdLocalReduzido = Val(Me.mskcdLocalReduzido.Text)
                            Me.trgMaterial.RowIndex = locIndice
                            Me.trgMaterial.Refresh(locIndice)
                            GoTo Gravacao
                        End If
                    End If
                End If
            Next locIndice

            ' When the loop ends without a match, locIndice is one past the old last index, which
            ' is the slot RedimPreserve6 just added. For example, with 3 items the loop ends at 4
            ' and the array grows to 1..4.
            VBLibrary.VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
            locMaterial(locIndice).nrDocumento = Me.txtnrRequisicao.Text
            locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(Me.mskcdMaterial.Text), 3)
            locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(Me.mskcdMaterial.Text))
            locMaterial(locIndice).qtdePedida = Me.txtqtdePedida.Text
            locMaterial(locIndice).cdLocalReduzido = Val(Me.mskcdLocalReduzido.Text)
            ' locClasse comes from the last ValidaCdMaterial run while the classification rule was
            ' active.
            locMaterial(locIndice).cdClassificacao = locClasse
            Me.trgMaterial.Rows = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
            Me.trgMaterial.Refresh(0)
            Me.trgMaterial.RowIndex = VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)

Gravacao:
            Me.mskcdMaterial.Clear()
            Me.lblDsUnidade.Caption = ""
            Me.txtqtdePedida.Clear()
            ' Any added or changed item makes the order savable.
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
