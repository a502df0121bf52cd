' Drives a report screen that lists orders (Pedido rows) and their items, filtered by managing
' unit, warehouse, order, requisition, date range, fulfilment state and product type. The Leave
' handlers validate each filter and lock it once it is accepted. The ButtonClick handlers build a
' lookup query in the shared glbSQL and read the pick back through glbItemSelect and
' supRetiraRetorno. sbbButtonBar_Imprime builds the grouped order query, opens the report, and has
' subMontaRelatorioPedido print one line per order, calling subMontaRelatorioItens for that
' order's item lines. It then resets the screen through sbbButtonBar_Limpa. The validated dates
' kept in class fields and the global glbSQL are shared between these steps, so each query is
' rebuilt from scratch before use.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary

''' <summary>
''' The public handlers named control_Event are the entry points. Each one traps its own exceptions
''' and reports them through supSMsgBox with the translated error, so no exception leaves a handler.
''' </summary>
Public Class clrRelatorioPedido
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Report header built in sbbButtonBar_Imprime from &lt;@...@&gt; segments and passed to
    ''' supInicializaRelatorio. Both report subroutines declare a local of the same name, which
    ''' hides this field inside them.
    ''' </summary>
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Passed to supValidaData with mskdtInicial and read back afterwards. Imprime uses it in the
    ''' date filter and in the header period, so it holds the text from the latest validation.
    ''' </summary>
    Private locdtInicial As String = ""
    ''' <summary>
    ''' Counterpart of locdtInicial for mskdtFinal, validated both when the field is left and again
    ''' at print time.
    ''' </summary>
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Receives the explanation from fugValidaAlmoxarifadoPorUGInformada when a warehouse is
    ''' rejected for the chosen unit. It is cleared before each check so an old message is never
    ''' shown.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Makes Form_Paint call supLimpaForm only on the first paint, so later repaints do not wipe
    ''' filters the user has typed.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

#Region " Definição de Variáveis de Tela "

    ''' <summary>
    ''' The control references below are assigned through the public properties. The handlers use
    ''' them without checking for Nothing, so they must be set before any event is routed here.
    ''' </summary>
    Dim _mskcdAlmoxarifado As SUControls.ISUMask
    Dim _mskUnidadeGestora As SUControls.ISUMask

    Dim _txtnrPedido As SUControls.ISUMask
    Dim _mskdtInicial As SUControls.ISUMask
    Dim _mskdtFinal As SUControls.ISUMask
    Dim _txtnrRequisicao As SUControls.ISUMask
    Dim _sbbButtonBar As SUControls.ISUButtonBar
    ''' <summary>
    ''' Fulfilment boxes: Atendida selects items whose ordered quantity equals the received
    ''' quantity, Pendente selects items where the two differ. After a reset both are checked.
    ''' </summary>
    Dim _chkAtendida As SUControls.ISUCheckBox
    Dim _chkPendente As SUControls.ISUCheckBox
    Dim _optAlmoxarifadoNumerico As SUControls.ISUOptionButton
    Dim _optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
    ''' <summary>
    ''' Product type boxes map to application codes: box 0 to 'C' on orders ('I' or 'E' on
    ''' requisitions), box 1 to 'B' and box 2 to 'O'.
    ''' </summary>
    Dim _chkTipoProduto0 As SUControls.ISUCheckBox
    Dim _chkTipoProduto1 As SUControls.ISUCheckBox
    Dim _chkTipoProduto2 As SUControls.ISUCheckBox
#End Region

    ''' <summary>
    ''' The form is handed to the base controller. Me.Form, used by the form-wide helpers such as
    ''' supLimpaForm and supCentralizaForm, comes from that base class.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#Region " Propriedades "

    '---------------------------------------------
    'Propriedades
    '---------------------------------------------

    Public Property mskcdAlmoxarifado() As SUControls.ISUMask
        Get
            ' These properties are plain pass-through accessors with no validation. The handlers
            ' read the controls either through them or with Me, which is the same thing.
            mskcdAlmoxarifado = _mskcdAlmoxarifado
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskcdAlmoxarifado = Value
        End Set
    End Property

    Public Property mskUnidadeGestora() As SUControls.ISUMask
        Get
            mskUnidadeGestora = _mskUnidadeGestora
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskUnidadeGestora = Value
        End Set
    End Property

    Public Property txtnrPedido() As SUControls.ISUMask
        Get
            txtnrPedido = _txtnrPedido
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _txtnrPedido = Value
        End Set
    End Property

    Public Property mskdtInicial() As SUControls.ISUMask
        Get
            mskdtInicial = _mskdtInicial
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskdtInicial = Value
        End Set
    End Property

    Public Property mskdtFinal() As SUControls.ISUMask
        Get
            mskdtFinal = _mskdtFinal
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskdtFinal = Value
        End Set
    End Property

    Public Property txtnrRequisicao() As SUControls.ISUMask
        Get
            txtnrRequisicao = _txtnrRequisicao
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _txtnrRequisicao = Value
        End Set
    End Property

    Public Property sbbButtonBar() As SUControls.ISUButtonBar
        Get
            sbbButtonBar = _sbbButtonBar
        End Get
        Set(ByVal Value As SUControls.ISUButtonBar)
            _sbbButtonBar = Value
        End Set
    End Property

    Public Property chkAtendida() As SUControls.ISUCheckBox
        Get
            chkAtendida = _chkAtendida
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkAtendida = Value
        End Set
    End Property

    Public Property chkPendente() As SUControls.ISUCheckBox
        Get
            chkPendente = _chkPendente
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkPendente = Value
        End Set
    End Property

    Public Property optAlmoxarifadoNumerico() As SUControls.ISUOptionButton
        Get
            optAlmoxarifadoNumerico = _optAlmoxarifadoNumerico
        End Get
        Set(ByVal Value As SUControls.ISUOptionButton)
            _optAlmoxarifadoNumerico = Value
        End Set
    End Property

    Public Property optAlmoxarifadoAlfabetico() As SUControls.ISUOptionButton
        Get
            optAlmoxarifadoAlfabetico = _optAlmoxarifadoAlfabetico
        End Get
        Set(ByVal Value As SUControls.ISUOptionButton)
            _optAlmoxarifadoAlfabetico = Value
        End Set
    End Property

    Public Property chkTipoProduto0() As SUControls.ISUCheckBox
        Get
            chkTipoProduto0 = _chkTipoProduto0
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkTipoProduto0 = Value
        End Set
    End Property

    Public Property chkTipoProduto1() As SUControls.ISUCheckBox
        Get
            chkTipoProduto1 = _chkTipoProduto1
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkTipoProduto1 = Value
        End Set
    End Property

    Public Property chkTipoProduto2() As SUControls.ISUCheckBox
        Get
            chkTipoProduto2 = _chkTipoProduto2
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkTipoProduto2 = Value
        End Set
    End Property
#End Region

#Region " Eventos do Objeto"

    '-----------------------------------------------
    'Evento: Click On Botão da Mascara do Almoxarifado
    'Finalidade: Exibe Descrição do Almoxarifado
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' The trimmed managing-unit code becomes the extra condition for lookup 16, so the
            ' warehouse list depends on whatever unit is in the field at click time.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)

            ' A non-empty pick is copied into the field, and TAB is sent so the focus leaves it
            ' and mskcdAlmoxarifado_Leave validates the value.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Click On Botão da Mascara do Unidade Gestora
    'Finalidade: Exibe Descrição do Unidade Gestora
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            ' Widens the managing-unit lookup with an OR so that unit codes above 9990 are listed
            ' too. Imprime and mskcdAlmoxarifado_Leave use the same 9990 boundary: from 9990 up
            ' they do not filter warehouses by unit.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            Call funConsultaTabela(78, "", False)

            ' Here the absence of a pick is tested with IsNull. The global is reset to Null after
            ' use so a later lookup cannot pick up this value again.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Enter do Campo Unidade Gestora
    'Finalidade: Libera o Almoxarifado
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskUnidadeGestora_Enter()
        Try
            ' Entering the unit field with a warehouse filled but no unit clears and reopens the
            ' warehouse. A warehouse accepted without a unit skipped the unit-membership check in
            ' mskcdAlmoxarifado_Leave, so it has to be entered again against the unit.
            If Not String.IsNullOrEmpty(Me.mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(Me.mskUnidadeGestora.Text) Then
                Me.mskcdAlmoxarifado.Clear()
                Me.mskcdAlmoxarifado.Enabled = True
            End If
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Unidade Gestora
    'Finalidade: Valida a UG
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskUnidadeGestora_Leave()

        Try
            ' supValidaCampo can end the handler before any check. An empty unit is accepted as it
            ' is and leaves the field editable.
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub
            If mskUnidadeGestora.Text <> "" Then


                ' The current user must hold permission for this unit. On refusal the focus goes
                ' back to the field, which stays editable.
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then

                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub

                End If

                ' CInt relies on the masked text being numeric. The description shown beside the
                ' field is fetched by the unit code.
                mskUnidadeGestora.Description = modCMUG.FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

                ' A validated unit stays locked until sbbButtonBar_Limpa re-enables it through
                ' subInicializaCampos.
                mskUnidadeGestora.Enabled = False
            End If
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '-----------------------------------------------
    'Evento: Click On Botão da Mascara do Pedido
    'Finalidade: Exibe Descrição do Pedido
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub txtnrPedido_ButtonClick()

        Dim locComplemento As String = ""

        Try

            ' Order lookup: a SQL CASE turns inAplicacao into a readable label. Every filter is
            ' appended to the ON clause of the join with ITEMPEDIDO, starting with the rule that
            ' the order's warehouse is one the user is permitted for, or warehouse 0.
            glbSQL = " Select Case inAplicacao"
            glbSQL = glbSQL & "     WHEN 'C' THEN 'Material de Consumo'  "
            glbSQL = glbSQL & "     WHEN 'B' THEN 'Bens Patrimoniais' "
            glbSQL = glbSQL & "     WHEN 'O' THEN 'Obras e Serviços' "
            glbSQL = glbSQL & "     Else 'Outros'"
            glbSQL = glbSQL & " END AS Aplicacao,  "
            glbSQL = glbSQL & "  Pedido.* FROM Pedido "
            glbSQL = glbSQL & " pedido inner join ITEMPEDIDO on itempedido.nrPedido = PEDIDO.nrPedido  and "
            glbSQL = glbSQL & " (Pedido.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "
            glbSQL = glbSQL & " OR Pedido.cdAlmoxarifado = 0) "

            ' The optional filters follow. Val turns the warehouse text into a number. Dates are
            ' written month-first between # signs, the Jet date literal form, whatever order the
            ' mask displays them in.
            If Me.mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND pedido.cdAlmoxarifado = " & Val(Me.mskcdAlmoxarifado.Text)
            End If

            If Me.mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND Pedido.dtPedido >= #" & VB6Methods.Format6(Me.mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Pedido.dtPedido <= #" & VB6Methods.Format6(Me.mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' The checked product types are joined with OR inside one parenthesised group. For
            ' example, boxes 0 and 2 give AND (Pedido.inAplicacao = 'C'  OR Pedido.inAplicacao =
            ' 'O' ).
            glbSQL = glbSQL & " AND ("

            locComplemento = ""

            If Me.chkTipoProduto0.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'C' "

            End If

            If Me.chkTipoProduto1.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'B' "

            End If

            If Me.chkTipoProduto2.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'O' "

            End If

            glbSQL = glbSQL + locComplemento + ")"

            ' When user-organ control is on and the user lacks total-report access,
            ' funUsuarioXOrgaoSQLPedidoCompra appends its own restriction, placed before ORDER BY.
            If glbInControlaUsuarioOrgao And (Not funUsuarioXOrgaoInRelatorioTotal(True)) Then

                glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()

            End If

            glbSQL = glbSQL & " ORDER BY pedido.cdAlmoxarifado, inAplicacao, pedido.nrPedido"

            ' Lookup 30 shows the list built in glbSQL. An empty glbItemSelect afterwards means
            ' nothing was picked.
            Call funConsultaTabela(30, "", False)

            If glbItemSelect <> "" Then

                ' supRetiraRetorno hands back the picked values one per call: first the warehouse,
                ' then the order number. The two calls must stay in this order. A warehouse of 0
                ' is shown as an empty field rather than as 0.
                Me.mskcdAlmoxarifado.Text = supRetiraRetorno()

                If mskcdAlmoxarifado.Text = 0 Then Me.mskcdAlmoxarifado.Clear()
                Me.txtnrPedido.Text = supRetiraRetorno()

                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)

            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Click On Botão da Mascara do Requisicao
    'Finalidade: Exibe Descrição do Requisicao
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub txtnrRequisicao_ButtonClick()

        Dim locComplemento As String = ""

        Try

            ' Requisition lookup: the nested iif labels 'B' and 'O' and shows every other code as
            ' Material de Consumo. Unlike the order lookup, the filters go in a WHERE clause on
            ' Requisicao alone.
            glbSQL = "SELECT (iif(inAplicacao = 'B', 'Bens Patrimoniais', "
            glbSQL = glbSQL & " iif(inAplicacao = 'O', 'Obras e Serviços', "
            glbSQL = glbSQL & " 'Material de Consumo'))) AS Aplicacao, Requisicao.* FROM Requisicao "
            glbSQL = glbSQL & " WHERE (Requisicao.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "
            glbSQL = glbSQL & " OR Requisicao.cdAlmoxarifado = 0) "

            If Me.mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(Me.mskcdAlmoxarifado.Text)
            End If

            If Me.mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao >= #" & VB6Methods.Format6(Me.mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao <= #" & VB6Methods.Format6(Me.mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            glbSQL = glbSQL & " AND ("

            locComplemento = ""

            If Me.chkTipoProduto0.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                ' For requisitions, product type 0 covers two codes, 'I' and 'E'. They are kept in
                ' their own parentheses so an OR with the other types stays grouped, e.g. (... 'I'
                ' OR ... 'E') OR Requisicao.inAplicacao = 'B'.
                locComplemento = locComplemento & "(Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E')"

            End If

            If Me.chkTipoProduto1.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Requisicao.inAplicacao = 'B' "

            End If

            If Me.chkTipoProduto2.Value = vbChecked Then

                If locComplemento <> "" Then

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Requisicao.inAplicacao = 'O' "

            End If

            glbSQL = glbSQL + locComplemento + ")"

            glbSQL = glbSQL & " ORDER BY Requisicao.cdAlmoxarifado, Requisicao.inAplicacao"

            ' Lookup 31 shows the list. The pick is read back as warehouse first and requisition
            ' number second, as in the order lookup, and warehouse 0 is shown empty.
            Call funConsultaTabela(31, "", False)

            If glbItemSelect <> "" Then

                Me.mskcdAlmoxarifado.Text = supRetiraRetorno()

                If mskcdAlmoxarifado.Text = 0 Then Me.mskcdAlmoxarifado.Clear()

                Me.txtnrRequisicao.Text = supRetiraRetorno()

                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)

            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Imprime do Button Bar
    'Finalidade: Dispara Impressão
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub sbbButtonBar_Imprime()

        Dim snpPedido As DAORecordset
        Dim locComplemento As String = ""

        Try

            ' Both dates must pass supValidaData before anything else. Their validated text, kept
            ' in locdtInicial and locdtFinal, feeds the date filters and the header period below.
            If Not supValidaData(Me.mskdtInicial, locdtInicial) Then Exit Sub

            If Not supValidaData(Me.mskdtFinal, locdtFinal) Then Exit Sub

            ' At least one product type is required. This guarantees that the product-type group
            ' below opens with ' AND ( ', so the closing parenthesis added after it is balanced.
            If Me.chkTipoProduto0.Value = vbUnchecked And Me.chkTipoProduto1.Value = vbUnchecked And Me.chkTipoProduto2.Value = vbUnchecked Then

                Call supSMsgBox("Tipo de Produto não informado !", vbExclamation)

                Call supVoltaCampo(chkTipoProduto0)

                Exit Sub

            End If

            ' The hourglass stays on while the query runs. It is set back to default before the
            ' report starts and again at the end of subMontaRelatorioPedido.
            VisualBasic6_Support.Screen6.MousePointer = vbHourglass

            ' Main query: orders joined to their items on both order number and warehouse, limited
            ' to warehouses the user may access or warehouse 0. Item-level filters such as
            ' requisition and fulfilment state act through this join.
            glbSQL = "SELECT Pedido.cdAlmoxarifado, Pedido.nrPedido, Pedido.dtPedido, "
            glbSQL = glbSQL & "Pedido.nrProcesso, Pedido.dtAnoProcesso, Pedido.inAplicacao, "
            glbSQL = glbSQL & "Pedido.cdTipoProcesso FROM Pedido INNER JOIN ItemPedido ON "
            glbSQL = glbSQL & "(Pedido.nrPedido = ItemPedido.nrPedido "
            glbSQL = glbSQL & "AND Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado) "
            glbSQL = glbSQL & " WHERE (Pedido.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Pedido.cdAlmoxarifado = 0)"

            ' Almoxarifado ___________________________________________________________________________
            locComplemento = ""

            ' The warehouse filter is collected in locComplemento, while the unit clause below
            ' goes straight into glbSQL. The order does not matter because every condition is
            ' joined with AND.
            If Me.mskcdAlmoxarifado.Text <> "" Then

                locComplemento = locComplemento & " AND Pedido.cdAlmoxarifado = " & Val(Me.mskcdAlmoxarifado.Text)

            End If

            ' The unit restricts orders to warehouses registered under it, but only for codes
            ' below 9990. An empty unit or a code of 9990 or more adds no unit filter.
            If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then

                glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado in ( "
                '13/02/2013 - Alterado CM Comum para CM Almoxarifado
                glbSQL = glbSQL & "                 select Almoxarifado.CdAlmoxarifado from almoxarifado Almoxarifado "
                glbSQL = glbSQL & "                 where Almoxarifado.cdUnidadeGestora = " & Val(Me.mskUnidadeGestora.Text) & " ) "

            End If

            If txtnrPedido.Text <> "" Then

                ' Text keys are enclosed in double quotes, with supDuplicaAspas applied to the
                ' typed value before it goes inside them.
                locComplemento = locComplemento & " AND Pedido.nrPedido = """ & supDuplicaAspas(txtnrPedido.Text) & """"

            End If

            ' A requisition number keeps only orders with at least one item from that requisition.
            ' subMontaRelatorioItens repeats the filter so only those items print.
            If txtnrRequisicao.Text <> "" Then

                locComplemento = locComplemento & " AND ItemPedido.nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"

            End If

            ' The date filters use the validated text in locdtInicial and locdtFinal rather than
            ' the raw mask text, again written month-first between # signs.
            If Me.mskdtInicial.Text <> "" Then

                locComplemento = locComplemento & " AND Pedido.dtPedido >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "

            End If

            If Me.mskdtFinal.Text <> "" Then

                locComplemento = locComplemento & " AND Pedido.dtPedido <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "

            End If

            glbSQL = glbSQL & locComplemento

            '-------------------------------------------------------------------------------
            locComplemento = ""

            ' Fulfilment group on items. With only Atendida, the else branch below closes the
            ' parenthesis. With Pendente, the closing parenthesis is part of its own condition.
            ' Both checked gives AND ( ... = ... OR ... <> ... ). Neither checked adds nothing.
            If chkAtendida.Value = vbChecked Then

                If locComplemento = "" Then

                    locComplemento = locComplemento & " AND ("

                Else

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & " ItemPedido.qtdePedida = ItemPedido.qtdeRecebida "

            End If

            If chkPendente.Value = vbChecked Then

                If locComplemento = "" Then

                    locComplemento = locComplemento & " AND ( "

                Else

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & " ItemPedido.qtdePedida <> ItemPedido.qtdeRecebida ) "

            Else

                If locComplemento <> "" Then

                    locComplemento = locComplemento & ")"

                End If

            End If

            glbSQL = glbSQL & locComplemento

            '-------------------------------------------------------------------------------
            locComplemento = ""

            ' Same pattern for product type. With only box 1 checked the text becomes AND (
            ' Pedido.inAplicacao = 'B' ), closed by the parenthesis appended after the three
            ' checks.
            If Me.chkTipoProduto0.Value = vbChecked Then

                If locComplemento = "" Then

                    locComplemento = locComplemento & " AND ( "

                Else

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'C' "

            End If

            If Me.chkTipoProduto1.Value = vbChecked Then

                If locComplemento = "" Then

                    locComplemento = locComplemento & " AND ( "

                Else

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'B' "

            End If

            If Me.chkTipoProduto2.Value = vbChecked Then

                If locComplemento = "" Then

                    locComplemento = locComplemento & " AND ( "

                Else

                    locComplemento = locComplemento & " OR "

                End If

                locComplemento = locComplemento & "Pedido.inAplicacao = 'O' "

            End If

            glbSQL = glbSQL & locComplemento + ")"

            If glbInControlaUsuarioOrgao And (Not funUsuarioXOrgaoInRelatorioTotal(True)) Then

                glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()

            End If

            ' Grouping on every selected column collapses the one-row-per-item result of the join
            ' into one row per order, so each order prints once however many items match.
            glbSQL = glbSQL & " GROUP BY Pedido.cdAlmoxarifado, Pedido.inAplicacao, "
            glbSQL = glbSQL & "Pedido.nrPedido, Pedido.dtPedido, "
            glbSQL = glbSQL & "Pedido.nrProcesso, Pedido.dtAnoProcesso, Pedido.cdTipoProcesso"

            ' Numeric order sorts by warehouse code and then application. The alphabetical option
            ' sorts by application only.
            If optAlmoxarifadoNumerico.Value Then

                glbSQL = glbSQL & " ORDER BY Pedido.cdAlmoxarifado, Pedido.inAplicacao"

            Else

                glbSQL = glbSQL & " ORDER BY Pedido.inAplicacao"

            End If

            ' supCreateRecordset opens the query and returns the recordset through snpPedido. On
            ' failure the handler simply ends.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, STANDARD, glbPlataforma, snpPedido) Then Exit Sub

            ' An empty result shows a message, closes the recordset, restores the pointer and
            ' clears the form, with no report opened.
            If snpPedido.EOF Then

                Call supSMsgBox("Não existem Pedidos para a seleção!", vbExclamation)
                snpPedido.Close()
                VisualBasic6_Support.Screen6.MousePointer = vbDefault

                Call supLimpaForm(Me.Form)

                Exit Sub

            Else
                VisualBasic6_Support.Screen6.MousePointer = vbDefault
                ' Header segments are delimited by <@ and @>: the client name, a fulfilment label
                ' and the period. The label is blank when both boxes are checked, ATENDIDOS when
                ' only Atendida is checked, and PENDENTES otherwise.
                locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

                If (Me.chkAtendida.Value = vbChecked) And (Me.chkPendente.Value = vbChecked) Then
                    locCabecalho = locCabecalho & "<@ @>"
                ElseIf (Me.chkAtendida.Value = vbChecked) Then
                    locCabecalho = locCabecalho & "<@ATENDIDOS@> "
                Else
                    locCabecalho = locCabecalho & "<@PENDENTES@> "
                End If

                locCabecalho = locCabecalho & " <@ Período de:  " & locdtInicial & " até " & locdtFinal & "@>"

                ' Report layout 24 is opened with the header. If that fails, the recordset is
                ' closed here, because subMontaRelatorioPedido, which normally closes it, is not
                ' reached.
                If Not supInicializaRelatorio(24, locCabecalho, Nothing) Then
                    snpPedido.Close()
                    Exit Sub
                End If

                VisualBasic6_Support.Screen6.MousePointer = vbHourglass
                ' subMontaRelatorioPedido prints every order and closes snpPedido. The report is
                ' then finalised and all filters are reset to their defaults.
                Call subMontaRelatorioPedido(snpPedido)

                Call supFinalizaRelatorio(Nothing)

                Call sbbButtonBar_Limpa()

            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Limpa do Button Bar
    'Finalidade: Limpa a Tela
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub sbbButtonBar_Limpa()

        Try

            ' Restores defaults and enablement, then puts the focus on the managing unit, which is
            ' the first filter in the expected entry order.
            Call subInicializaCampos()

            Call supVoltaCampo(Me.mskUnidadeGestora)

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Carrega do Form
    'Finalidade: Inicialização dos campos da tela
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub Form_Load()

        Try

            ' Form setup only: the filter values are filled later by Form_Paint, through
            ' supLimpaForm, on the first paint.
            Call supTornaLabelTransparente(Me.Form)

            Call supCentralizaForm(Me.Form)

            Call supAtribuiPermissaoBotoes(Me.Form)

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Carrega do Form
    'Finalidade: Kick Start
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub Form_Paint()

        Try

            ' The flag is cleared before supLimpaForm is called, so an error inside it does not
            ' cause a retry on every repaint.
            If locPrimeiraVez Then

                locPrimeiraVez = False

                Call supLimpaForm(Me.Form)

            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Almoxarifado
    'Finalidade: Carrega o Nome do Almoxarifado
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskcdAlmoxarifado_Leave()

        Try
            ' An empty warehouse ends the handler early and leaves both the unit and the warehouse
            ' editable.
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(Me.mskcdAlmoxarifado.Text) Then Exit Sub

            locMensagem = ""

            ' Warehouse 0 skips all existence, unit and permission checks and goes straight to
            ' locking the fields.
            If Val(mskcdAlmoxarifado.Text) <> 0 Then

                ' With a unit below 9990, the warehouse must belong to that unit, and its
                ' description is loaded afterwards. Without such a unit, an empty description is
                ' taken to mean the warehouse does not exist.
                If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
                    If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(Me.mskUnidadeGestora.Text), locMensagem) Then
                        Call supSMsgBox(locMensagem, vbExclamation)
                        Call supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
                Else
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

                    If mskcdAlmoxarifado.Description = "" Then

                        Call supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)

                        Call supVoltaCampo(mskcdAlmoxarifado)

                        Exit Sub

                    End If
                End If

                ' In both branches the user must also hold permission for the warehouse. On
                ' refusal the focus returns to the field, which stays enabled.
                If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then

                    Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)

                    Call supVoltaCampo(mskcdAlmoxarifado)

                    Exit Sub

                End If

            End If

            ' Once a warehouse is accepted, including 0, managing unit and warehouse are locked.
            ' For a warehouse other than 0, the report is also forced to product type 0 only ('C'
            ' orders), and those boxes stay disabled until sbbButtonBar_Limpa.
            Me.mskUnidadeGestora.Enabled = False
            Me.mskcdAlmoxarifado.Enabled = False
            If Val(mskcdAlmoxarifado.Text) <> 0 Then
                Me.chkTipoProduto0.Value = vbChecked
                Me.chkTipoProduto1.Value = vbUnchecked
                Me.chkTipoProduto2.Value = vbUnchecked
                Me.chkTipoProduto0.Enabled = False
                Me.chkTipoProduto1.Enabled = False
                Me.chkTipoProduto2.Enabled = False
            End If

            ' After a warehouse is accepted, the focus jumps to the start date.
            Call supVoltaCampo(mskdtInicial)

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Data Final
    'Finalidade: Valida a Data Final
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskdtFinal_Leave()

        Try

            If Not supValidaCampo(mskdtFinal) Then Exit Sub

            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

            ' The final date may equal the start date; only an earlier one is rejected. The focus
            ' goes back to the field with its text kept.
            If VB6Methods.CDate6(mskdtFinal.FormattedText) < VB6Methods.CDate6(mskdtInicial.FormattedText) Then

                Call supSMsgBox("O data final deve ser maior que a data inicial!", vbExclamation)

                Call supVoltaCampo(mskdtFinal)

            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Data Inicial
    'Finalidade: Valida a Data Inicial
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub mskdtInicial_Leave()

        Try

            ' Only checks the start date itself. The order of the two dates is checked when
            ' leaving the final date and not again at print time.
            If Not supValidaCampo(mskdtInicial) Then Exit Sub

            If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region

#Region " Sub Rotinas "

    '---------------------------------------------------------------------------------------
    ' Procedure : subInicializaCampos
    ' DateTime  : 27/08/2002 11:58
    ' Purpose   : Inicializado os campos da tela
    ' Parameters: Nenhuma
    '---------------------------------------------------------------------------------------
    '
    Private Sub subInicializaCampos()

        Try

            ' Re-enables and clears every filter field, which undoes the locks set by the Leave
            ' handlers and by warehouse selection.
            Me.mskcdAlmoxarifado.Enabled = True
            Me.mskcdAlmoxarifado.Clear()
            Me.mskUnidadeGestora.Enabled = True
            Me.mskUnidadeGestora.Clear()
            Me.txtnrPedido.Clear()
            Me.txtnrRequisicao.Clear()
            ' Defaults: both fulfilment states, product type 0 only, numeric ordering, and the
            ' print button enabled.
            Me.chkAtendida.Value = vbChecked
            Me.chkPendente.Value = vbChecked
            Me.chkTipoProduto0.Value = vbChecked
            Me.chkTipoProduto1.Value = vbUnchecked
            Me.chkTipoProduto2.Value = vbUnchecked
            Me.optAlmoxarifadoNumerico.Value = True
            Me.optAlmoxarifadoAlfabetico.Value = False
            Me.sbbButtonBar.Buttons("Imprime").Enabled = True
            Me.mskcdAlmoxarifado.Enabled = True
            Me.txtnrPedido.Enabled = True
            Me.txtnrRequisicao.Enabled = True
            Me.mskdtInicial.Enabled = True
            Me.mskdtFinal.Enabled = True
            Me.chkAtendida.Enabled = True
            Me.chkPendente.Enabled = True
            Me.chkTipoProduto0.Enabled = True
            Me.chkTipoProduto1.Enabled = True
            Me.chkTipoProduto2.Enabled = True
            Me.optAlmoxarifadoNumerico.Enabled = True
            Me.optAlmoxarifadoAlfabetico.Enabled = True
            ' Dates are filled only when empty, so dates from a previous run survive a reset. The
            ' start is day 01 of the current month. The end is one month later minus one day: from
            ' day 01 of a 30-day month, adding a month gives day 01 of the next month, and
            ' subtracting a day gives day 30.
            If String.IsNullOrEmpty(Me.mskdtInicial.Text) Then
                Me.mskdtInicial.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If
            If String.IsNullOrEmpty(Me.mskdtFinal.Text) Then
                Me.mskdtFinal.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, Me.mskdtInicial.FormattedText))
            End If

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : subMontaRelatorioItens
    ' DateTime  : 26/08/2002 15:11
    ' Purpose   : Imprime os itens do pedido selecionado selecionado
    ' Parameters: partpProduto - Tipo de produto
    '             parcdAlmoxarifado - Almoxarifado
    '             parnrPedido - Pedido
    '---------------------------------------------------------------------------------------
    '
    Private Sub subMontaRelatorioItens(ByVal partpProduto As String, _
                                       ByVal parcdAlmoxarifado As Short, _
                                       ByVal parnrPedido As String)

        ' Fixed-length buffers pad or cut each value to its column width so item lines align under
        ' the item header. The quantities are plain strings, right-aligned by hand in 20-character
        ' columns.
        Dim locNumero As String = ""
        Dim locLinha As String = ""
        Dim locCabecalho As String = ""
        Dim locCabecalhoItens As String = ""
        Dim locNrRequisicao As New VB6FixedString(15)
        Dim locDsProduto As New VB6FixedString(37)
        Dim locSgUnidadeMedida As New VB6FixedString(4)
        '19/11/2004 - Alterado para 20 porque estava estourando o campo quando da utilização de máscara com 5 casas decimais
        Dim locQtdePedida As String = ""
        Dim locQtdeRecebida As String = ""
        Dim locQtdePendente As String = ""
        Dim locDtCompra As New VB6FixedString(10)
        Dim snpItemPedido As DAORecordset

        Try

            locCabecalho = "  Almoxarifado/Tipo Produto               Pedido            Data Pedido   Processo   Ano   Tipo Processo"
            locCabecalhoItens = "        Material                                   Requisição           Unid         Qtde.Pedida       Qtde.Recebida       Qtde.Pendente      Data Compra"

            ' Items of one order in one warehouse, narrowed by the same requisition and fulfilment
            ' filters used in the order query, so the printed items match the reason the order was
            ' listed.
            glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = " & parcdAlmoxarifado
            glbSQL = glbSQL & " AND nrPedido = """ & supDuplicaAspas(parnrPedido) & """"

            If Me.txtnrRequisicao.Text <> "" Then

                glbSQL = glbSQL & " AND ItemPedido.nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"

            End If

            ' 1. String de controlre
            locNumero = ""

            ' Builds the same fulfilment group as in sbbButtonBar_Imprime, but with column names
            ' that are not qualified because only ItemPedido is queried.
            If Me.chkAtendida.Value = vbChecked Then

                If locNumero = "" Then
                    locNumero = locNumero & " AND ("
                Else
                    locNumero = locNumero & " OR "
                End If

                locNumero = locNumero & "qtdePedida = qtdeRecebida"

            End If

            If Me.chkPendente.Value = vbChecked Then
                If locNumero = "" Then
                    locNumero = locNumero & " AND ("
                Else
                    locNumero = locNumero & " OR "
                End If
                locNumero = locNumero & "qtdePedida <> qtdeRecebida)"
            Else
                If locNumero <> "" Then
                    locNumero = locNumero & ")"
                End If
            End If

            glbSQL = glbSQL & locNumero

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, STANDARD, glbPlataforma, snpItemPedido) Then Exit Sub

            ' An order with no matching items prints nothing beneath its own line.
            If snpItemPedido.EOF Then

                snpItemPedido.Close()
                Exit Sub

            End If

            Do While Not snpItemPedido.EOF
                ' glbRelatorioCancelado is checked before each item, so a cancel stops the report
                ' between lines.
                If glbRelatorioCancelado Then
                    Exit Do
                End If

                locNrRequisicao.Value = snpItemPedido("nrRequisicao").Value
                ' The material line is the material code followed by its description. The
                ' description is looked up with the product-type code passed in by the caller
                ' ('1', '2' or '3').
                locDsProduto.Value = snpItemPedido("cdMaterial").Value & " - " & funProcuraDaProduto(snpItemPedido("cdMaterial").Value, partpProduto, 0)
                locSgUnidadeMedida.Value = funProcuraSgUnidadeMedidaMaterial(snpItemPedido("cdMaterial").Value)
                locQtdePedida = VB6Methods.Format6(snpItemPedido("qtdePedida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Saida), 0, 0)
                locQtdeRecebida = VB6Methods.Format6(snpItemPedido("qtdeRecebida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Saida), 0, 0)
                ' Pending quantity is ordered minus received, so 10 ordered and 4 received prints
                ' 6. All three quantities use the output mask of glbMascaraQtdeMaterial.
                locQtdePendente = VB6Methods.Format6(snpItemPedido("qtdePedida").Value - snpItemPedido("qtdeRecebida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Saida), 0, 0)
                locDtCompra.Value = VB6Methods.Format6(snpItemPedido("dtCompra").Value, "dd/mm/yyyy", 0, 0)

                ' 5. String de impressão
                locLinha = VB6Methods.String6(8, " ")
                locLinha = locLinha & locDsProduto.Value
                locLinha = locLinha & VB6Methods.String6(6, " ")
                locLinha = locLinha & locNrRequisicao.Value
                locLinha = locLinha & (VB6Methods.String6(6, " "))
                locLinha = locLinha & locSgUnidadeMedida.Value
                ' Right alignment: each quantity is preceded by 20 minus its length in spaces, so
                ' a formatted value of 8 characters gets 12 spaces and ends at the column edge.
                locLinha = locLinha & (VB6Methods.String6(20 - VB6Methods.Len6(locQtdePedida), " "))
                locLinha = locLinha & locQtdePedida
                locLinha = locLinha & (VB6Methods.String6(20 - VB6Methods.Len6(locQtdeRecebida), " "))
                locLinha = locLinha & locQtdeRecebida
                locLinha = locLinha & (VB6Methods.String6(20 - VB6Methods.Len6(locQtdePendente), " "))
                locLinha = locLinha & locQtdePendente
                locLinha = locLinha & (VB6Methods.String6(6, " "))
                locLinha = locLinha & locDtCompra.Value

                ' 2. String de Cabeçalho do campo
                locCabecalho = "  Almoxarifado/Tipo Produto               Pedido            Data Pedido   Processo   Ano   Tipo Processo"

                ' 3. String de Cabeçalho dos itens
                locCabecalhoItens = "        Material                                   Requisição           Unid         Qtde.Pedida       Qtde.Recebida       Qtde.Pendente      Data Compra"

                ' After a page break, both header lines are printed again with the <N> tag,
                ' followed by a blank line, before the item line.
                If glbSaltouPagina Then

                    ' 2a Opcao. Impressão do Cabeçalho do campo com zebramento de página
                    Call supImprimeLinha(locCabecalho, "<N>")
                    ' 3a Opcao. Impressão do CAbeçalho dos itens com zebramento de página
                    Call supImprimeLinha(locCabecalhoItens, "<N>")

                    ' 4. Pulo de linha após o zebramento
                    Call supImprimeLinha("", "")

                End If

                ' 5. String de impressão
                Call supImprimeLinha(locLinha, "")

                snpItemPedido.MoveNext()

            Loop

            ' This routine opens and closes its own recordset; the caller's order recordset is
            ' unaffected.
            snpItemPedido.Close()

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : subMontaRelatorioPedido
    ' DateTime  : 13/08/2002 11:00
    ' Purpose   : Imprime os dados da snpParametro
    ' Parameters: snpParametro - Variável do DAORecordSet que contém as informações
    '                            a serem inseridas no relatório
    '---------------------------------------------------------------------------------------
    '
    Public Sub subMontaRelatorioPedido(ByVal snpParametro As DAORecordset)

        Dim locNumero As String = ""
        Dim locLinha As String = ""
        Dim locCabecalho As String = ""
        Dim locCabecalhoItens As String = ""
        Dim locNrPedido As New VB6FixedString(15)
        Dim locDtPedido As New VB6FixedString(10)
        Dim locNrProcesso As New VB6FixedString(6)
        Dim locAnoProcesso As New VB6FixedString(4)
        Dim locTipoProcesso As New VB6FixedString(20)
        Dim lngContador As Double
        Dim locCdAlmoxarifado As New VB6FixedString(4)
        Dim locNmAlmoxarifado As New VB6FixedString(37)

        Try

            locCabecalho = "  Almoxarifado/Tipo Produto               Pedido            Data Pedido   Processo   Ano   Tipo Processo"
            locCabecalhoItens = "        Material                                   Requisição           Unid         Qtde.Pedida       Qtde.Recebida       Qtde.Pendente      Data Compra"

            ' Rewinds the recordset, because the caller only tested EOF. lngContador counts the
            ' orders actually printed, so a cancelled run reports a partial count.
            snpParametro.MoveFirst()

            lngContador = 0

            Do While (Not snpParametro.EOF)
                If glbRelatorioCancelado Then
                    Exit Do
                End If

                ' Trata a Repetição do Cabeçalho e o Salto de Página
                If snpParametro("cdAlmoxarifado").Value = 0 Then
                    Select Case snpParametro("inAplicacao").Value
                        Case "B"
                            locNmAlmoxarifado.Value = "Bens Patrimoniais"
                        Case "O"
                            locNmAlmoxarifado.Value = "Obras e Serviços"
                    End Select
                Else
                    locNmAlmoxarifado.Value = snpParametro("cdAlmoxarifado").Value & " - " & funProcuraDsAlmoxarifado(snpParametro("cdAlmoxarifado").Value)
                End If

                locNrPedido.Value = snpParametro("nrPedido").Value
                locDtPedido.Value = VB6Methods.Format6(snpParametro("dtPedido").Value, "dd/mm/yyyy", 0, 0)
                locNrProcesso.Value = snpParametro("nrProcesso").Value

                ' A null process year prints as 0.
                locAnoProcesso.Value = IIf(IsNull(snpParametro("dtAnoProcesso")), 0, snpParametro("dtAnoProcesso").Value)
                ' The process-type description is shown only when
                ' glbSistema.IntegracaoLC.Integrado is set and the order's type is above Nenhum.
                ' Otherwise the column is blank.
                If (glbSistema.IntegracaoLC.Integrado) AndAlso (snpParametro("cdTipoProcesso").Value > enuTipoProcesso.Nenhum) Then
                    locTipoProcesso.Value = clsTipoProcessoService.RetornaDescricaoTipoProcesso(CShort(snpParametro("cdTipoProcesso").Value), 0)
                Else
                    locTipoProcesso.Value = String.Empty
                End If

                ' The first column is the managing unit of the order's warehouse, zero-padded to
                ' four characters: a unit of 12 becomes 0012, and a longer value keeps its last
                ' four characters.
                locCdAlmoxarifado.Value = Right("0000" & Trim(funProcuraUGAlmoxarifado(snpParametro("cdAlmoxarifado").Value, "")), 4)

                ' 5. String de impressão
                locLinha = VB6Methods.String6(2, " ")
                locLinha = locLinha & locCdAlmoxarifado.Value
                locLinha = locLinha & VB6Methods.String6(5, " ")
                locLinha = locLinha & locNmAlmoxarifado.Value
                locLinha = locLinha & VB6Methods.String6(3, " ")
                locLinha = locLinha & locNrPedido.Value
                locLinha = locLinha & (VB6Methods.String6(4, " "))
                locLinha = locLinha & locDtPedido.Value
                locLinha = locLinha & (VB6Methods.String6(4, " "))
                locLinha = locLinha & locNrProcesso.Value
                locLinha = locLinha & (VB6Methods.String6(5, " "))
                locLinha = locLinha & locAnoProcesso.Value
                locLinha = locLinha & (VB6Methods.String6(3, " "))
                locLinha = locLinha & (locTipoProcesso.Value)

                ' From the first row on, the header reprinted at page breaks carries the UG label,
                ' matching the unit code printed in the first column.
                locCabecalho = "  UG/Almoxarifado/Tipo Produto               Pedido            Data Pedido   Processo   Ano   Tipo Processo"
                locCabecalhoItens = "        Material                                   Requisição           Unid         Qtde.Pedida       Qtde.Recebida       Qtde.Pendente      Data Compra"

                ' 2a Opcao. Impressão do Cabeçalho com zebramento de página
                If glbSaltouPagina Then
                    Call supImprimeLinha(locCabecalho, "<N>")
                    Call supImprimeLinha(locCabecalhoItens, "<N>")
                End If

                ' Each order block starts with a blank line, so orders stay visually separated
                ' from the previous order's items.
                Call supImprimeLinha("", "")

                Call supImprimeLinha(locLinha, "")

                ' Maps the application code to the product type used for item descriptions: 'C'
                ' gives '1', 'B' gives '2', and anything else gives '3'.
                subMontaRelatorioItens(IIf(snpParametro("inAplicacao").Value = "C", "1", IIf(snpParametro("inAplicacao").Value = "B", "2", "3")), _
                                    snpParametro("cdAlmoxarifado").Value, _
                                    snpParametro("nrPedido").Value)

                snpParametro.MoveNext()
                lngContador = lngContador + 1

            Loop

            ' Closes the recordset received from the caller, then prints a blank line and the
            ' total count of listed orders.
            snpParametro.Close()

            locNumero = ""

            Call supImprimeLinha(locNumero, "")
            locNumero = "  Quantidade de Pedidos Listados: " & lngContador
            Call supImprimeLinha(locNumero, "<N>")

            VisualBasic6_Support.Screen6.MousePointer = vbDefault

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Pedido
    'Finalidade: Valida o Pedido
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub txtnrPedido_Leave()

        Dim snpPedido As DAORecordset

        Try

            If Not supValidaCampo(Me.txtnrPedido) Then Exit Sub

            If String.IsNullOrEmpty(Me.txtnrPedido.Text) Then Exit Sub

            ' The order is checked in the warehouse currently typed. Val of an empty warehouse is
            ' 0, so without a warehouse only orders registered under warehouse 0 are found.
            glbSQL = "SELECT * FROM Pedido WHERE nrPedido = """ & supDuplicaAspas(Me.txtnrPedido.Text) & """"
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(Me.mskcdAlmoxarifado.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, STANDARD, glbPlataforma, snpPedido) Then

                Call supVoltaCampo(Me.txtnrPedido)

                Exit Sub

            End If

            If snpPedido.EOF Then

                Call supSMsgBox("Pedido não cadastrado.", vbExclamation)

                Call supVoltaCampo(Me.txtnrPedido)

                snpPedido.Close()

                Exit Sub

            End If

            ' Access is refused only when the per-order user-organ check fails and the user also
            ' lacks total-report access. The recordset is closed before the focus goes back.
            If Not funUsuarioXOrgaoVerificaPermissaoPedidoRequisicao(Me.txtnrPedido.Text, CInt(Val(Me.mskcdAlmoxarifado.Text))) And Not funUsuarioXOrgaoInRelatorioTotal(True) Then

                Call supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido!", vbExclamation)
                snpPedido.Close()
                Call supVoltaCampo(Me.txtnrPedido)

                Exit Sub

            End If

            snpPedido.Close()

            ' A validated order number is locked until the screen is reset.
            Me.txtnrPedido.Enabled = False

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-----------------------------------------------
    'Evento: Leave do Campo Requisicao
    'Finalidade: Valida o Requisicao
    'Parametro: Nenhum
    'Retorno: Nenhum
    '------------------------------------------------
    Public Sub txtnrRequisicao_Leave()

        Try

            If Not supValidaCampo(Me.txtnrRequisicao) Then Exit Sub

            If String.IsNullOrEmpty(Me.txtnrRequisicao.Text) Then Exit Sub

            ' The requisition is looked up within the warehouse text as typed. A miss keeps the
            ' field editable and sends the focus back to it.
            If Not funProcuraRequisicao(mskcdAlmoxarifado.Text, txtnrRequisicao.Text) Then

                Call supSMsgBox("Requisicao não cadastrada!", vbExclamation)

                Call supVoltaCampo(Me.txtnrRequisicao)

                Exit Sub

            End If

            ' A validated requisition number is locked until sbbButtonBar_Limpa re-enables it.
            Me.txtnrRequisicao.Enabled = False

        Catch Exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region

End Class
