' Runs a query screen for purchase orders and their items. The user picks a management unit, an
' optional warehouse, an order number, a date range and checkbox filters. The Consulta button then
' builds SQL over Pedido, ItemPedido and Almoxarifado in the shared glbSQL and loads the order
' grid, and each order row selected loads its items into the second grid on the second tab. Leave
' handlers check each field and lock it once it is accepted, and subInicializaCampos restores the
' defaults. Lookup buttons call funConsultaTabela and read the chosen value back from
' glbItemSelect.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.CollectionMethods
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Public Class clrConsultaPedido
Inherits SUControlador
    ''' <summary>
    ''' Holds the date value passed to supValidaData with mskdtInicio; it is used in the Leave
    ''' handler and again in Consulta.
    ''' </summary>
    Private locdtInicio As String = ""
    Private locdtFim As String = ""
    ''' <summary>
    ''' Scratch buffer for the OR-lists in sbbButtonBar_Consulta, reset to empty before each group.
    ''' </summary>
    Private locSQL As String = ""
    ''' <summary>
    ''' Passed to fugValidaAlmoxarifadoPorUGInformada and shown to the user when that check fails.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Filled in Form_Load with tab captions at indexes 1 and 2; index 0 stays empty.
    ''' </summary>
    Private locTabItens() As String

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' trgPedido lists orders and trgItemPedido lists the items of the selected order; picPedido
    ''' and picItemPedido host them on tabs 0 and 1 of picConsulta.
    ''' </summary>
    Public WithEvents trgItemPedido As ISUGrid
    Public WithEvents trgPedido As ISUGrid
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents txtnrPedido As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents picConsulta As ISUSSTab
    Public WithEvents picPedido As ISUPictureBox
    Public WithEvents picItemPedido As ISUPictureBox
    Public WithEvents lblnrPedido As ISULabel
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsAlmoxarifado As ISULabel
    Public WithEvents chkTipoPedido0 As ISUCheckBox
    Public WithEvents chkTipoPedido1 As ISUCheckBox
    Public WithEvents chkTipoProduto0 As ISUCheckBox
    Public WithEvents chkTipoProduto1 As ISUCheckBox
    Public WithEvents chkTipoProduto2 As ISUCheckBox

    ''' <summary>
    ''' The management unit is required. Once its permission check passes, its description is shown
    ''' and the field is disabled, so the unit that later filters read cannot change until Limpa.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo L0

        If supValidaCampo(mskUnidadeGestora) Then
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
            ElseIf fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                supVoltaCampo(mskUnidadeGestora)
            Else
                ' CInt throws on non-numeric text, and the L0 trap shows the translated error.
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                mskUnidadeGestora.Enabled = False
            End If
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    Public Sub picConsulta_Click()
        On Error GoTo L0

        Select Case picConsulta.Tab
            Case 0  'Item 1
                picPedido.Visible = True
                picItemPedido.Visible = False
                If trgPedido.Enabled Then
                    supVoltaCampo(trgPedido)
                End If

            Case 1  'Item 2
                ' The header is built from the current item row's warehouse and order number only
                ' when that grid has a recordset that is not at EOF. Otherwise the label keeps its
                ' previous text.
                If Not trgItemPedido.Recordset Is Nothing Then
                    If Not trgItemPedido.Recordset.EOF Then
                        lblnrPedido.Caption = "Almoxarifado: " & trgItemPedido.Recordset("cdAlmoxarifado").Value & " - "
                        lblnrPedido.Caption = lblnrPedido.Caption & funProcuraDsAlmoxarifado(trgItemPedido.Recordset("cdAlmoxarifado").Value)
                        lblnrPedido.Caption = lblnrPedido.Caption & "   Pedido: " & Trim(trgItemPedido.Recordset("nrPedido").Value)
                    End If
                End If
                picPedido.Visible = False
                picItemPedido.Visible = True
                If trgItemPedido.Enabled Then
                    supVoltaCampo(trgItemPedido)
                End If
        End Select

        Exit Sub

L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Opens lookup 16, restricted through glbCondicaoSQL to the typed management unit.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_buttonClick()
        On Error GoTo L0

        glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
        funConsultaTabela(16, "", False)

        ' The selection arrives in glbItemSelect and is reset to Null6 so a later lookup does not
        ' see it. The TAB keystroke moves focus on so the field's Leave validation runs.
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = glbItemSelect
            glbItemSelect = Null6
            SendKeys("{TAB}", False)
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Checks the filters, builds the order query in glbSQL, loads trgPedido, loads the items of
    ''' its first row and then locks the filter controls.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        On Error GoTo L0

        ' With no status box checked the status clause below would be empty, so both boxes are
        ' checked, which means all orders.
        If chkTipoPedido0.Value = 0 And chkTipoPedido1.Value = 0 Then
            chkTipoPedido0.Value = 1
            chkTipoPedido1.Value = 1
        End If

        ' With no product type checked, the query falls back to consumption orders ('C') only.
        If chkTipoProduto0.Value = 0 And _
           chkTipoProduto1.Value = 0 And _
           chkTipoProduto2.Value = 0 Then

            chkTipoProduto0.Value = 1
        End If

        ' Dates are checked only when the warehouse or the order number is blank. With both
        ' filled, the query is narrowed to one order and the date fields are not used. The query
        ' is cancelled when funComparaData returns True.
        If Trim(mskcdAlmoxarifado.Text) = "" Or _
           Trim(txtnrPedido.Text) = "" Then

            If supValidaData(mskdtInicio, locdtInicio) = False Then
                Exit Sub
            End If

            If supValidaData(mskdtFim, locdtFim) = False Then
                Exit Sub
            End If

            If funComparaData(mskdtInicio, mskdtFim) Then
                Exit Sub
            End If
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        trgPedido.Enabled = True
        trgItemPedido.Enabled = True

        ' Orders of type B or O get a fixed label in place of the warehouse description. The CASE
        ' blanks the unit for warehouse 0 and otherwise pads it to four digits, so unit 12 becomes
        ' '0012'.
        glbSQL = "SELECT IIF(Pedido.inAplicacao = 'B', 'Bens Patrimoniais',IIF(Pedido.inAplicacao = 'O','Obras e Serviços',Almoxarifado.dsAlmoxarifado)) as dsAlmoxarifado, "
        glbSQL = glbSQL & " Pedido.cdAlmoxarifado as cdAlmoxarifado, ITEMPEDIDO.cdLocalReduzido,  Pedido.nrPedido as nrPedido, Pedido.dtPedido as dtPedido,"
        glbSQL = glbSQL & " Pedido.nrProcesso as nrProcesso, Pedido.dtAnoProcesso as dtAnoProcesso, Pedido.cdTipoProcesso as cdTipoProcesso,"
        glbSQL = glbSQL & " Pedido.inAplicacao as inAplicacao,"
        glbSQL = glbSQL & " CASE"
        glbSQL = glbSQL & "    WHEN Cast(pedido.cdalmoxarifado as VARCHAR) = '0' THEN ''"
        glbSQL = glbSQL & " Else"
        glbSQL = glbSQL & "    Right ('0000' + Cast (almoxarifado.cdunidadegestora AS VARCHAR), 4)"
        glbSQL = glbSQL & " END As cdUnidadeGestora"
        ' Pedido and ItemPedido are joined on both warehouse and order number. An order appears
        ' once per item row, and the GROUP BY below collapses those rows.
        glbSQL = glbSQL & " FROM Pedido, ItemPedido, Almoxarifado"
        glbSQL = glbSQL & " WHERE Pedido.nrPedido = ItemPedido.nrPedido"
        glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado"
        ' Limits results to warehouses granted to the current user, plus warehouse 0.
        glbSQL = glbSQL & " AND (Pedido.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ") "
        glbSQL = glbSQL & " OR Pedido.cdAlmoxarifado = 0)"

        If mskUnidadeGestora.Text <> "" Then

            ' A unit code of 9990 or above adds no unit restriction. Convert.ToInt32 throws on
            ' non-numeric text.
            If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CStr(Convert.ToInt32(mskUnidadeGestora.Text)) & " OR Pedido.cdAlmoxarifado = 0)"
            End If

        End If

        ' Almoxarifado is tied to Pedido by warehouse code only when consumption orders are
        ' included.
        If chkTipoProduto0.Value = 1 Then
            glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = Pedido.cdAlmoxarifado"
        End If

        If mskcdAlmoxarifado.Text <> "" Then
            ' Val reads the leading digits, so "12a" becomes 12.
            glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If

        If txtnrPedido.Text <> "" Then
            ' The order number is wrapped in double quotes, with any embedded double quote
            ' doubled, so ab"c becomes "ab""c".
            glbSQL = glbSQL & " AND Pedido.nrPedido = " & Chr(34) & Replace(txtnrPedido.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        ' The date range applies only when no order number was typed. Format6 rewrites the
        ' day-first entry month-first inside # delimiters.
        If String.IsNullOrEmpty(txtnrPedido.Text) Then
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Pedido.dtPedido >= #" & Format6(mskdtInicio.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Pedido.dtPedido <= #" & Format6(mskdtFim.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If
        End If

        ' The status boxes join with OR. Both checked gives "qtdePedida = qtdeRecebida OR
        ' qtdePedida <> qtdeRecebida", which matches every item; only the first checked keeps
        ' fully received items.
        glbSQL = glbSQL & " AND (("
        locSQL = ""

        If chkTipoPedido0.Value = 1 Then
            If locSQL <> "" Then
                locSQL = locSQL & " OR "
            End If
            locSQL = locSQL & " ItemPedido.qtdePedida = ItemPedido.qtdeRecebida"
        End If

        If chkTipoPedido1.Value = 1 Then
            If locSQL <> "" Then
                locSQL = locSQL & " OR "
            End If
            locSQL = locSQL & " ItemPedido.qtdePedida <> ItemPedido.qtdeRecebida"
        End If

        glbSQL = glbSQL & locSQL & "))"
        ' Product types join the same way. For example, C and O checked gives "Pedido.inAplicacao
        ' = 'C' OR Pedido.inAplicacao = 'O'".
        glbSQL = glbSQL & " AND ("

        locSQL = ""

        If chkTipoProduto0.Value = 1 Then
            If locSQL <> "" Then
                locSQL = locSQL & " OR "
            End If
            locSQL = locSQL & " Pedido.inAplicacao = 'C'"
        End If

        If chkTipoProduto1.Value = 1 Then
            If locSQL <> "" Then
                locSQL = locSQL & " OR "
            End If
            locSQL = locSQL & " Pedido.inAplicacao = 'B'"
        End If

        If chkTipoProduto2.Value = 1 Then
            If locSQL <> "" Then
                locSQL = locSQL & " OR "
            End If
            locSQL = locSQL & " Pedido.inAplicacao = 'O'"
        End If

        glbSQL = glbSQL & locSQL & ")"

        ' The per-organ restriction is added only when organ control is on and the user lacks full
        ' query rights.
        If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal Then
            glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
        End If

        ' The GROUP BY lists every selected column source so that one row remains per order and
        ' local.
        glbSQL = glbSQL & " GROUP BY Almoxarifado.dsAlmoxarifado, Pedido.cdAlmoxarifado, Pedido.nrPedido, Pedido.dtPedido, "
        glbSQL = glbSQL & "Pedido.nrProcesso, Pedido.dtAnoProcesso, ITEMPEDIDO.cdLocalReduzido, Pedido.cdTipoProcesso, Pedido.inAplicacao, "
        glbSQL = glbSQL & "Almoxarifado.cdunidadegestora"

        ' A False result is treated as "no orders". The user is told, the form is cleared and the
        ' mouse pointer is restored before leaving.
        If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgPedido) Then
            supSMsgBox("Não existem pedidos para a seleção !", vbExclamation)
            supLimpaForm(Form)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' Loads the items of the first order row right away, without waiting for a click.
        trgPedido_Click()

        ' Filters stay locked until Limpa calls subInicializaCampos. The management unit was
        ' already locked in its Leave handler.
        sbbButtonBar.Buttons("Consulta").Enabled = False
        mskcdAlmoxarifado.Enabled = False
        mskdtInicio.Enabled = False
        mskdtFim.Enabled = False
        chkTipoPedido0.Enabled = False
        chkTipoPedido1.Enabled = False
        chkTipoProduto0.Enabled = False
        chkTipoProduto1.Enabled = False
        chkTipoProduto2.Enabled = False
        txtnrPedido.Enabled = False

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Item zero, or text with no leading number (Val gives 0), gets a fixed message. Any other
    ''' code is looked up as cdLocalReduzido in Localizacao to get dsLocalizacao.
    ''' </summary>
    Public Sub trgItemPedido_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)
        On Error GoTo L0

        If Val(ColumnText) = 0 Then
            Value = "Item pedido sem identificação do órgão"
        Else
            Value = funRetornoDescricao(Val(ColumnText), "Localizacao", "cdLocalReduzido", "dsLocalizacao")
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds the list for order lookup 30 from the warehouse, dates and product types entered so
    ''' far. The received/pending status boxes are not applied here.
    ''' </summary>
    Public Sub txtnrPedido_buttonClick()
        On Error GoTo L0

        Dim locFiltroStatus As String = ""

        glbSQL = "SELECT    iif(inAplicacao = 'C', 'Material de Consumo', "
        glbSQL = glbSQL & " iif(inAplicacao = 'B', 'Bens Patrimoniais', "
        glbSQL = glbSQL & " iif(inAplicacao = 'O', 'Obras e Serviços', 'Outros'))) "
        glbSQL = glbSQL & " as Aplicacao, Pedido.* FROM Pedido, ITEMPEDIDO "
        glbSQL = glbSQL & " WHERE PEDIDO.cdAlmoxarifado = ITEMPEDIDO.cdAlmoxarifado"
        glbSQL = glbSQL & " AND PEDIDO.nrPedido = ITEMPEDIDO.nrPedido"

        glbSQL = glbSQL & " AND (Pedido.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & " ) "
        glbSQL = glbSQL & " OR Pedido.cdAlmoxarifado = 0) "

        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If

        If mskdtInicio.Text <> "" Then
            glbSQL = glbSQL & " AND Pedido.dtPedido >= #" & Format6(mskdtInicio.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        End If

        If mskdtFim.Text <> "" Then
            glbSQL = glbSQL & " AND Pedido.dtPedido <= #" & Format6(mskdtFim.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        End If

        glbSQL = glbSQL & " AND ("

        locFiltroStatus = ""

        If chkTipoProduto0.Value = 1 Then
            If locFiltroStatus <> "" Then
                locFiltroStatus = locFiltroStatus & " OR "
            End If
            locFiltroStatus = locFiltroStatus & "Pedido.inAplicacao = 'C' "
        End If

        If chkTipoProduto1.Value = 1 Then
            If locFiltroStatus <> "" Then
                locFiltroStatus = locFiltroStatus & " OR "
            End If
            locFiltroStatus = locFiltroStatus & "Pedido.inAplicacao = 'B' "
        End If

        If chkTipoProduto2.Value = 1 Then
            If locFiltroStatus <> "" Then
                locFiltroStatus = locFiltroStatus & " OR "
            End If
            locFiltroStatus = locFiltroStatus & "Pedido.inAplicacao = 'O' "
        End If

        glbSQL = glbSQL & locFiltroStatus & ")"

        If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal Then
            glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
        End If

        ' Sorting by warehouse, type and number groups the lookup list the same way the user reads
        ' it.
        glbSQL = glbSQL & " ORDER BY cdAlmoxarifado, inAplicacao, nrPedido"

        funConsultaTabela(30, "", False)

        ' supRetiraRetorno is called twice: the first result fills the warehouse and the second
        ' fills the order number, so these two lines must stay in this order.
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = supRetiraRetorno()
            txtnrPedido.Text = supRetiraRetorno()

            glbItemSelect = Null6
            SendKeys("{TAB}", False)
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns to the orders tab and restores every default through subInicializaCampos.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        On Error GoTo L0

        picConsulta.Tab = 0
        picPedido.Visible = True
        picItemPedido.Visible = False

        subInicializaCampos()

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    Public Sub Form_Load()
        On Error GoTo L0
        supCentralizaForm(Form)

        supTornaLabelTransparente(Form)
        supAtribuiPermissaoBotoes(Form)

        ' Grid columns 6 and 7 use the quantity mask from glbMascaraQtdeMaterial.
        trgItemPedido.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade)
        trgItemPedido.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade)

        subInicializaCampos()

        ' Sized for indexes 0 to 2; only 1 and 2 get captions.
        ReDim locTabItens(2)

        locTabItens(1) = "&Pedidos"
        locTabItens(2) = "&Itens do pedido"

        picConsulta.Tab = 0

        picPedido.Visible = True
        picItemPedido.Visible = False
        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    Public Sub mskcdAlmoxarifado_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo L0

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Accepts an empty warehouse as "all warehouses". A typed warehouse must belong to the unit
    ''' (for units below 9990), be registered and be permitted for the user.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        On Error GoTo L0

        If supValidaCampo(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            Exit Sub
        End If

        locMensagem = ""

        ' AndAlso keeps CDbl from running on empty text.
        If mskUnidadeGestora.Text <> "" AndAlso CDbl(mskUnidadeGestora.Text) < 9990 Then
            If fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locMensagem) Then
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            Else
                supSMsgBox(locMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)

                Exit Sub
            End If
        Else
            lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
        End If

        ' An empty description from funProcuraDsAlmoxarifado is read as "warehouse not
        ' registered".
        If lbldsAlmoxarifado.Caption = "" Then
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)

            Exit Sub
        ElseIf funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
            supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)

            Exit Sub
        Else
            ' Once a warehouse is accepted, the dates move to its DataMovimento month, the field
            ' locks, and the product type is fixed to consumption only, because only that type
            ' joins Almoxarifado in the order query.
            subInicializaDatas()

            mskcdAlmoxarifado.Enabled = False

            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Only runs supValidaData when supValidaCampo accepts the field; the result is not checked
    ''' here, and Consulta checks again.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        On Error GoTo L0

        If supValidaCampo(mskdtFim) Then
            supValidaData(mskdtFim, locdtFim)
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    Public Sub MskDtInicio_Leave()
        On Error GoTo L0

        If supValidaCampo(mskdtInicio) Then
            supValidaData(mskdtInicio, locdtInicio)
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the filters, checkboxes, labels and both grids, re-enables the controls and puts
    ''' focus back on the management unit.
    ''' </summary>
    Private Sub subInicializaCampos()
        On Error GoTo L0

        mskUnidadeGestora.Clear()
        mskUnidadeGestora.Enabled = True

        mskcdAlmoxarifado.Clear()
        mskcdAlmoxarifado.Enabled = True

        lbldsAlmoxarifado.Caption = ""

        txtnrPedido.Clear()

        chkTipoPedido0.Value = 1
        chkTipoPedido1.Value = 1

        chkTipoProduto0.Value = 1
        chkTipoProduto1.Value = 0
        chkTipoProduto2.Value = 0

        lblnrPedido.Caption = ""

        sbbButtonBar.Buttons("Consulta").Enabled = True
        mskcdAlmoxarifado.Enabled = True
        txtnrPedido.Enabled = True

        chkTipoPedido0.Enabled = True
        chkTipoPedido1.Enabled = True
        chkTipoProduto0.Enabled = True
        chkTipoProduto1.Enabled = True
        chkTipoProduto2.Enabled = True

        mskdtInicio.Enabled = True
        mskdtFim.Enabled = True

        ' The grid recordsets are released before RowIndex is reset and the grids are cleared, so
        ' no old order or item rows remain.
        If Not trgPedido.Recordset Is Nothing Then
            trgPedido.Recordset = Nothing
        End If

        trgPedido.RowIndex = 0
        trgPedido.Clear()
        trgPedido.Refresh(0)

        If Not trgItemPedido.Recordset Is Nothing Then
            trgItemPedido.Recordset = Nothing
        End If

        trgItemPedido.RowIndex = 0
        trgItemPedido.Clear()
        trgItemPedido.Refresh(0)

        ' Dates are filled only when empty, so existing dates survive Limpa. The start becomes day
        ' 1 of the current month.
        If String.IsNullOrEmpty(mskdtInicio.Text) Then
            mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
        End If

        If String.IsNullOrEmpty(mskdtFim.Text) Then
            ' End date is one month later minus one day. A start on the first of February gives
            ' the first of March minus a day, which is the last day of February.
            mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
        End If

        trgPedido.Enabled = False
        trgItemPedido.Enabled = False

        supVoltaCampo(mskUnidadeGestora)

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets the date range to the month found in DataMovimento for the chosen warehouse, or to the
    ''' current month when there is no row. If the recordset cannot be created, the dates are left
    ''' unchanged.
    ''' </summary>
    Private Sub subInicializaDatas()
        On Error GoTo L0

        Dim funDataGridRefresh As DAORecordset

        glbSQL = "SELECT * FROM DataMovimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " AND DataMovimento.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, funDataGridRefresh) Then
            Exit Sub
        End If

        If funDataGridRefresh.EOF Then
            mskdtInicio.Text = "01/" & Format6(Month(Now), "00", 0, 0) & "/" & CStr(Year(Now))
            mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
        Else
            ' Only the month and year of dtMovimento in the first returned row are used; the day
            ' is always 01.
            mskdtInicio.Text = "01/" & Format6(Month(funDataGridRefresh("dtMovimento").Value), "00", 0, 0) & "/" & CStr(Year(funDataGridRefresh("dtMovimento").Value))
            mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
        End If

        funDataGridRefresh.Close()

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens subMaterialModal for the current item's material and warehouse. Nothing happens when
    ''' the grid is at EOF.
    ''' </summary>
    Public Sub trgItemPedido_DblClick()
        On Error GoTo L0

        If trgItemPedido.Recordset.EOF Then
            Exit Sub
        End If

        If trgItemPedido.Recordset("inAplicacao").Value = "B" Then
            subMaterialModal(CInt(trgItemPedido.Recordset("cdMaterial").Value), CInt(Val(trgItemPedido.Recordset("cdAlmoxarifado").Value)))
        ElseIf trgItemPedido.Recordset("inAplicacao").Value = "O" Then
            subMaterialModal(CInt(trgItemPedido.Recordset("cdMaterial").Value), CInt(Val(trgItemPedido.Recordset("cdAlmoxarifado").Value)))
        Else
            subMaterialModal(CInt(trgItemPedido.Recordset("cdMaterial").Value), CInt(Val(trgItemPedido.Recordset("cdAlmoxarifado").Value)))
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Unbound column 4 shows the product description for the material in column 3. Type B passes 2
    ''' to funProcuraDaProduto, O passes 3, and any other value passes 1. Column 5 shows the
    ''' material's unit of measure.
    ''' </summary>
    Public Sub trgItemPedido_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemPedido.FetchUnBound
        On Error GoTo L0

        Select Case col
            Case 4
                If trgItemPedido.ColumnText(2) = "B" Then
                    Value = funProcuraDaProduto(Val(trgItemPedido.ColumnText(3)), 2, 0)
                ElseIf trgItemPedido.ColumnText(2) = "O" Then
                    Value = funProcuraDaProduto(Val(trgItemPedido.ColumnText(3)), 3, 0)
                Else
                    Value = funProcuraDaProduto(Val(trgItemPedido.ColumnText(3)), 1, 0)
                End If

            Case 5
                Value = funProcuraSgUnidadeMedidaMaterial(Val(trgItemPedido.ColumnText(3)))
        End Select

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reloads trgItemPedido for the current order row, using the same quoting, user permission and
    ''' unit rules as the order query.
    ''' </summary>
    Public Sub trgPedido_Click()
        On Error GoTo L0

        If trgPedido.Recordset.EOF Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "SELECT ItemPedido.*, Pedido.inAplicacao "
        glbSQL = glbSQL & " FROM ItemPedido, Pedido"
        glbSQL = glbSQL & " WHERE Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado "
        glbSQL = glbSQL & " AND Pedido.nrPedido = ItemPedido.nrPedido "
        glbSQL = glbSQL & " AND ItemPedido.cdAlmoxarifado = " & trgPedido.Recordset("cdAlmoxarifado").Value

        glbSQL = glbSQL & " AND ItemPedido.nrPedido = " & Chr(34) & Replace(CStr(trgPedido.Recordset("nrPedido").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)

        glbSQL = glbSQL & " AND (ItemPedido.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
        glbSQL = glbSQL & " OR ItemPedido.cdAlmoxarifado = 0)"

        If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL & " AND ItemPedido.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & " OR ItemPedido.cdAlmoxarifado = 0)"
        End If

        ' A failed refresh is ignored; the item grid keeps whatever funDataGridRefresh left in it.
        If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgItemPedido) Then

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Column 3 shows a fixed label for types B and O. Other types get the description of the
    ''' warehouse whose code is in column 1.
    ''' </summary>
    Public Sub trgPedido_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgPedido.FetchUnBound
        On Error GoTo L0

        Select Case col
            Case 3
                If trgPedido.ColumnText(2) = "B" Then
                    Value = "Bens Patrimonais"
                ElseIf trgPedido.ColumnText(2) = "O" Then
                    Value = "Obras e Serviços"
                Else
                    Value = funProcuraDsAlmoxarifado(Val(trgPedido.ColumnText(1)))
                End If
        End Select

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    Public Sub txtnrPedido_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo L0

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs only when both the order number and the warehouse are filled. It confirms the order
    ''' exists and that the user may see it, then locks the fields and clears the dates.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        On Error GoTo L0

        Dim DBPedido As DAORecordset

        If supValidaCampo(txtnrPedido) = False Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtnrPedido.Text) Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            Exit Sub
        End If

        glbSQL = "SELECT Pedido.*, ITEMPEDIDO.cdLocalReduzido FROM Pedido inner join ITEMPEDIDO on pedido.cdAlmoxarifado = ITEMPEDIDO.cdAlmoxarifado and pedido.nrPedido = ITEMPEDIDO.nrPedido "
        ' Apostrophes in the order number are doubled inside the single-quoted literal.
        glbSQL = glbSQL & " WHERE Pedido.nrPedido = '" & Replace(txtnrPedido.Text, "'", "''") & "'"
        glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, DBPedido) Then
            supVoltaCampo(txtnrPedido)
            Exit Sub
        End If

        If DBPedido.EOF Then
            supSMsgBox("Pedido não cadastrado.", vbExclamation)
            supVoltaCampo(txtnrPedido)
            DBPedido.Close()

            Exit Sub
        Else
            ' The first joined item's cdLocalReduzido decides the check. When it is set,
            ' permission is checked for that local in the year of the start date, and CDate throws
            ' if that date is empty. When it is null, the check is made by order number and
            ' warehouse. Full query rights bypass both checks.
            If Not IsNull(DBPedido("cdLocalReduzido")) Then
                If Not funUsuarioXOrgaoVerificaPermissao(DBPedido("cdLocalReduzido").Value, Year(CDate(mskdtInicio.FormattedText))) And Not funUsuarioXOrgaoInConsultaTotal() Then
                    supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido!", vbExclamation)

                    DBPedido.Close()
                    supVoltaCampo(txtnrPedido)

                    Exit Sub
                End If
            Else
                If Not funUsuarioXOrgaoVerificaPermissaoPedidoRequisicao(txtnrPedido.Text, CInt(Val(mskcdAlmoxarifado.Text))) And Not funUsuarioXOrgaoInConsultaTotal() Then
                    supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido!", vbExclamation)

                    DBPedido.Close()
                    supVoltaCampo(txtnrPedido)

                    Exit Sub
                End If
            End If

            DBPedido.Close()

            mskcdAlmoxarifado.Enabled = False
            txtnrPedido.Enabled = False
            chkTipoPedido0.Enabled = False
            chkTipoPedido1.Enabled = False

            ' Focus moves to the button bar because nothing is left to fill in. With warehouse and
            ' order number both set, Consulta skips the date checks and the date filter, which is
            ' why the dates are cleared and disabled.
            supVoltaCampo(sbbButtonBar)

            mskdtInicio.Clear()
            mskdtFim.Clear()

            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False

            chkTipoPedido0.Value = 1
            chkTipoPedido1.Value = 1
        End If

        Exit Sub
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub
End Class
