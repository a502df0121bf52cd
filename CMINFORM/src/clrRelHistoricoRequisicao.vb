' Drives the form that prints the requisition history report. The user picks a managing unit, a
' storeroom, optionally a requisition number or requesting body, a date range and product kinds,
' and the print action collects the documents linked to the matching requisitions. Leave handlers
' validate each field against the user's permissions and then lock it. Lookup buttons open search
' grids through funConsultaTabela and read the choice back from glbItemSelect. Printing builds
' every query in the shared glbSQL string, reads requisitions, purchase orders, invoices, receipts
' and, when glbinIntegradoLC is non-zero, records from the LC database, then prints each section
' through the subMontaRelatorio routines. Around printing it temporarily rewrites report parameter
' row 26, writes the saved values back afterwards, and resets the form through
' subInicializaCampos.
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
'-------------------------------------------------------------------------------
' ROTINA:           clrRelHistoricoRequisicao
' CRIADO EM:        31.08.2015
'
' DESCRICAO:        Classe de gerenciamento referente ao relatório de Histórico de Requisição
'       FORM:       frmRelHistoricoRequisicao
'       RELATORIO:  rptRelHistoricoRequisicao
'-------------------------------------------------------------------------------

Public Class clrRelHistoricoRequisicao
    Inherits SULibrary.SUControlador

#Region "DECLARAÇÕES DE VARIÁVEIS"

    ''' <summary>
    ''' Report header text. Form_Load seeds it with the client name between &lt;@ and @&gt;.
    ''' sbbButtonBar_Imprime rebuilds it with the period before passing it to
    ''' supInicializaRelatorio.
    ''' </summary>
    Dim locCabecalho As String = ""
    ''' <summary>
    ''' locdtInicial and locdtFinal are passed to supValidaData. sbbButtonBar_Imprime then formats
    ''' them as mm/dd/yyyy inside # delimiters for the SQL date filters and prints them in the
    ''' report header.
    ''' </summary>
    Dim locdtInicial As String = ""
    Dim locdtFinal As String = ""
    Dim locValorTotal As Decimal 'Determina total das requisicoes
    Dim locValorRequisitante As Decimal  'Determina total das requisicoes por Requisitante
    ''' <summary>
    ''' Set by mskcdLocalReduzido_Leave from the location description and cleared by
    ''' subInicializaCampos. It is passed to subProcuraDadosRequisicao when a typed requisition is
    ''' confirmed.
    ''' </summary>
    Dim loccdLocalizacao As String = ""  'Determina o codigo de localizacao do requisitante
    Dim locqtde As Double 'Determina quantidade de itens
    ''' <summary>
    ''' Receives the explanation from fugValidaAlmoxarifadoPorUGInformada when a storeroom is
    ''' rejected for the managing unit; that text is then shown to the user.
    ''' </summary>
    Dim locMensagem As String = ""
    Dim locInECV As String = ""

#End Region

    ''' <summary>
    ''' Storeroom code. Empty means all permitted storerooms, 0 selects the rows stored under
    ''' storeroom 0, and a positive value adds an equality filter on that storeroom to the print
    ''' queries.
    ''' </summary>
    Public Property mskcdAlmoxarifado() As SUControls.ISUMask

    Public Property txtnrRequisicao() As SUControls.ISUMask

    Public Property mskcdLocalReduzido() As SUControls.ISUMask

    Public Property mskdtInicial() As SUControls.ISUMask

    Public Property mskdtFinal() As SUControls.ISUMask

    ''' <summary>
    ''' Boxes 0, 1 and 2 select the product kinds printed as Material de Consumo, Bens Patrimoniais
    ''' and Obras e Serviços. A Value of 1 means checked, and each checked box adds one OR term to
    ''' the inAplicacao filter.
    ''' </summary>
    Public Property chkTipoProduto0() As SUControls.ISUCheckBox

    Public Property chkTipoProduto1() As SUControls.ISUCheckBox

    Public Property chkTipoProduto2() As SUControls.ISUCheckBox

    ''' <summary>
    ''' Managing unit code. When it is filled and below 9990, the print queries keep only storerooms
    ''' linked to it in UNIDADEGESTORAxALMOXARIFADO.
    ''' </summary>
    Public Property mskUnidadeGestora() As SUControls.ISUMask

    ''' <summary>
    ''' Its Imprime button is enabled again by subInicializaCampos and by every path of
    ''' mskcdAlmoxarifado_Leave that reaches the end.
    ''' </summary>
    Public Property sbbButtonBar() As SUControls.ISUButtonBar

    Public Property lbldsAlmoxarifado() As SUControls.ISULabel

#Region "DECLARAÇÕES DE FUNÇÕES/SUBS"

    '-------------------------------------------------------------------------------
    ' SUB:              mskcdAlmoxarifado_ButtonClick
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método utilizado para mostrar tela de consulta de almoxarifado
    '-------------------------------------------------------------------------------
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' The managing unit reaches the storeroom lookup through the shared glbCondicaoSQL
            ' rather than as an argument, so it has to be set before funConsultaTabela is called.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            funConsultaTabela(16, "", False)

            ' An empty glbItemSelect means the grid was closed without a choice, and the field
            ' keeps its current value.
            If glbItemSelect <> "" Then

                mskcdAlmoxarifado.Text = glbItemSelect

                ' Sending TAB moves focus off the field, so its Leave handler validates the picked
                ' code just as it would a typed one.
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception

            ' Exceptions are reported from the VB Err object translated by
            ' supRetornaErroTraduzido, the same reporting the other handlers in the class use.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try


    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskcdLocalReduzido_ButtonClick
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método utilizado para mostrar tela de consulta de localização
    '-------------------------------------------------------------------------------
    Public Sub mskcdLocalReduzido_ButtonClick()

        Try
            'valida se a data foi preenchida
            If supCampoPreenchido(Me.mskdtInicial) = False Then Exit Sub

            ' The requesting-body lookup is done per year, so the year of the initial date goes to
            ' it through glbParametro. Without a filled initial date, the button does nothing.
            glbParametro = CStr(Year(Me.mskdtInicial.FormattedText))

            funConsultaTabela(53, 2, False)

            If glbItemSelect <> "" Then

                mskcdLocalReduzido.Text = glbItemSelect

                ' Resetting glbItemSelect keeps a later lookup from reading this selection as its
                ' own.
                glbItemSelect = VB6VariantMethods.Null6

                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try


    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskUnidadeGestora_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método que trata o evento de saída da máscara Unidade Gestora
    '-------------------------------------------------------------------------------
    Public Sub mskUnidadeGestora_Leave()

        Try

            'verifica se o campo foi preenchido
            If Not supValidaCampo(Me.mskUnidadeGestora) Then
                Exit Sub
            End If

            If Me.mskUnidadeGestora.Text <> "" Then

                'Valida subordinação de UG com o Usuario
                If fugValidaPermissaoUG(CInt(glbCdUsuario), Trim(Me.mskUnidadeGestora.Text), True) = False Then
                    supVoltaCampo(Me.mskUnidadeGestora)
                    Exit Sub
                End If

                Me.mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(Me.mskUnidadeGestora.Text))

            Else

                Me.mskUnidadeGestora.Description = "Todos"

            End If

            ' Once accepted, the unit is locked. Only subInicializaCampos, through
            ' sbbButtonBar_Limpa, unlocks it again, so storerooms validated against it in
            ' mskcdAlmoxarifado_Leave stay consistent.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              txtnrRequisicao_ButtonClick
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método utilizado para mostrar tela de consulta de requisição
    '-------------------------------------------------------------------------------
    Public Sub txtnrRequisicao_ButtonClick()

        ' Builds the query behind the requisition search grid from the current filters. The
        ' Aplicacao column turns inAplicacao B into Bens Patrimoniais, O into Obras e Serviços and
        ' any other code into Material de Consumo.
        Dim locCondicao As String = ""

        Try

            glbSQL = "SELECT    iif(inAplicacao = 'B', 'Bens Patrimoniais', "
            glbSQL += " iif(inAplicacao = 'O', 'Obras e Serviços', "
            glbSQL += " 'Material de Consumo')) AS Aplicacao, Requisicao.* FROM Requisicao "
            ' Only requisitions from storerooms listed for the user in PermissaoAlmoxarifado are
            ' offered, plus those stored under storeroom 0, which pass without a permission row.
            glbSQL += " WHERE (Requisicao.cdAlmoxarifado IN "
            glbSQL += " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL &= " WHERE cdUsuario = " & CStr(glbCdUsuario) & " ) "
            glbSQL += " OR Requisicao.cdAlmoxarifado = 0) "

            If Me.mskcdAlmoxarifado.Text <> "" Then
                glbSQL &= " AND cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
            End If

            If Me.mskdtInicial.Text <> "" Then
                ' Dates are written as mm/dd/yyyy between # marks, the literal form of Access SQL,
                ' whatever display format the mask uses.
                glbSQL &= " AND Requisicao.dtRequisicao >= #" & VB6Methods.Format6(mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL &= " AND Requisicao.dtRequisicao <= #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskcdLocalReduzido.Text <> "" Then
                glbSQL &= " AND Requisicao.cdLocalReduzido = " & Me.mskcdLocalReduzido.Text
            End If

            ' Each checked product-kind box appends one term, joined by OR, inside these
            ' parentheses. With boxes 0 and 2 checked, the clause becomes AND
            ' ((Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E') OR
            ' Requisicao.inAplicacao = 'O').
            glbSQL &= " AND ("
            locCondicao = ""

            If chkTipoProduto0.Value = 1 Then
                If locCondicao <> "" Then locCondicao &= " OR "
                locCondicao &= "(Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E')"
            End If

            If chkTipoProduto1.Value = 1 Then
                If locCondicao <> "" Then locCondicao &= " OR "
                locCondicao &= "Requisicao.inAplicacao = 'B' "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locCondicao <> "" Then locCondicao &= " OR "
                locCondicao &= "Requisicao.inAplicacao = 'O' "
            End If

            glbSQL &= locCondicao & ")"

            ' When per-user body control is on and the user lacks full report access, requisitions
            ' are limited to the requesting bodies listed by funUsuarioXOrgaoSQLF2.
            If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
                glbSQL &= " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            glbSQL &= " ORDER BY Requisicao.cdAlmoxarifado, Requisicao.inAplicacao"

            funConsultaTabela(31, "", False)

            If glbItemSelect <> "" Then

                ' The chosen row comes back packed in glbItemSelect. Each supRetiraRetorno call
                ' takes the next value, first the storeroom and then the requisition number, so
                ' these two calls must keep this order.
                mskcdAlmoxarifado.Text = supRetiraRetorno()

                ' A storeroom of 0 is cleared instead of being displayed, which leaves the field
                ' empty.
                If mskcdAlmoxarifado.Text = 0 Then

                    mskcdAlmoxarifado.Clear()

                End If

                txtnrRequisicao.Text = supRetiraRetorno()

                glbItemSelect = VB6VariantMethods.Null6

                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              sbbButtonBar_Imprime
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método utilizado para imprimir o relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub sbbButtonBar_Imprime()

        ' Each snp recordset holds the rows of one report section. All of them are queried before
        ' printing starts, so the report is written in a single pass once parameter row 26 has
        ' been switched to this report.
        Dim snpRequisicao As DAORecordset
        Dim snpPedido As DAORecordset
        Dim snpPesquisa As DAORecordset
        Dim snpProcesso As DAORecordset
        Dim snpNotaFiscal As DAORecordset
        Dim snpRecibo As DAORecordset
        Dim snpPedidoEmpenho As DAORecordset
        Dim snpEmpenhoCP As DAORecordset
        Dim snpVoltar As DAORecordset
        Dim locDsCabecalho As String = ""
        Dim locNome As String = ""
        Dim locFINAL As String = ""

        ' Any failing statement jumps to TRATA_ERRO, which shows the translated message and leaves
        ' the routine.
        On Error GoTo TRATA_ERRO

        ' Both dates are validated again here, even though the Leave handlers check them, because
        ' either field can be changed or never left before Imprime is pressed.
        If Not supValidaData(Me.mskdtInicial, locdtInicial) Then Exit Sub
        If Not supValidaData(Me.mskdtFinal, locdtFinal) Then Exit Sub

        ' Valida se data final e maior que data inicial
        If VB6Methods.CDate6(Me.mskdtFinal.FormattedText) < VB6Methods.CDate6(Me.mskdtInicial.FormattedText) Then

            ' A final date earlier than the initial one stops printing and returns focus to the
            ' final date. Equal dates are accepted.
            supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)

            supVoltaCampo(Me.mskdtFinal)

            Exit Sub

        End If

        glbSQL = "SELECT Requisicao.nrRequisicao, Requisicao.inAplicacao "
        glbSQL &= " FROM Requisicao "
        ' This self-comparison is true for every row, so each later filter can begin with AND.
        glbSQL &= " WHERE cdAlmoxarifado = cdAlmoxarifado "
        glbSQL &= " AND (Requisicao.cdAlmoxarifado IN"
        glbSQL &= " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL &= " WHERE PermissaoAlmoxarifado.cdUsuario = " & CStr(glbCdUsuario) & ")"
        glbSQL &= " OR Requisicao.cdAlmoxarifado = 0)"

        ' The managing-unit filter applies only to a filled code below 9990. When the storeroom
        ' typed is 0, the closing parenthesis is emitted after an extra OR, so storeroom-0
        ' requisitions pass the same IN test.
        If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
            glbSQL &= " AND Requisicao.cdAlmoxarifado IN"
            glbSQL &= " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL &= " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Me.mskUnidadeGestora.Text
            If Me.mskcdAlmoxarifado.Text = "0" Then
                glbSQL &= " OR Requisicao.cdAlmoxarifado = 0)"
            Else
                glbSQL &= ")"
            End If
        End If

        ' Val turns an empty field into 0, so only a positive code adds this equality. Empty and 0
        ' are handled by the permission and unit clauses above.
        If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
            glbSQL &= " AND cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
        End If

        ' A requisition number replaces the requesting-body and date filters. With a number, only
        ' storeroom, permission, unit and product-kind filters still apply.
        If Me.txtnrRequisicao.Text <> "" Then
            ' The number is enclosed in double quotes and any embedded double quote is doubled;
            ' for example 12"A is written into the SQL as "12""A".
            glbSQL &= " AND Requisicao.nrRequisicao = " & Chr(34) & Replace(Me.txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        Else
            If Me.mskcdLocalReduzido.Text <> "" Then
                glbSQL &= " AND cdLocalReduzido = " & Me.mskcdLocalReduzido.Text
            End If

            If Me.mskdtInicial.Text <> "" Then
                glbSQL &= " AND dtRequisicao >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL &= " AND dtRequisicao <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "
            End If

        End If

        ' Unlike the lookup query, this clause is added only when at least one box is checked.
        ' With none checked, every product kind is printed.
        If chkTipoProduto0.Value = 1 Or _
           chkTipoProduto1.Value = 1 Or _
           chkTipoProduto2.Value = 1 Then

            glbSQL &= " AND ("
            locFINAL = ""
            If chkTipoProduto0.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= "(Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E')"
            End If

            If chkTipoProduto1.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= "Requisicao.inAplicacao = 'B' "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= "Requisicao.inAplicacao = 'O' "
            End If
            glbSQL &= locFINAL & ")"
        End If

        If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
            glbSQL &= " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        ' Rows come out grouped by storeroom and then by requisition number, which is the order in
        ' which subMontaRelatorioRequisicao prints them.
        glbSQL &= " ORDER BY cdAlmoxarifado, "
        glbSQL &= "nrRequisicao "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_leitura, glbPlataforma, snpRequisicao) Then Exit Sub

        ' With no matching requisition there is nothing to print: the message is shown, the cursor
        ' is reset and the form is cleared before leaving.
        If snpRequisicao.EOF Then

            supSMsgBox("Não existe histórico de requisição!", vbExclamation)

            snpRequisicao.Close()

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            supLimpaForm(Me.Form)

            Exit Sub

        End If

        'pedido
        glbSQL = "SELECT Pedido.cdAlmoxarifado, Pedido.nrPedido, ItemPedido.NrRequisicao, ItemPedido.cdMaterial, "
        ' Purchase orders are reached through the requisition numbers on their items. ItemPedido
        ' is joined to Pedido on storeroom and order number, under the same permission, unit and
        ' storeroom filters as the requisition query.
        glbSQL &= " Pedido.nrPesquisa, Pedido.dtAnoPesquisa, Pedido.nrProcesso, Pedido.dtAnoProcesso"
        glbSQL &= " FROM ItemPedido, Pedido WHERE "
        glbSQL &= " Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado "
        glbSQL &= " AND ItemPedido.nrPedido = Pedido.nrPedido "
        glbSQL &= " AND Pedido.cdAlmoxarifado IN"
        glbSQL &= " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL &= " WHERE PermissaoAlmoxarifado.cdUsuario = " & CStr(glbCdUsuario)

        ' Here the storeroom-0 exception to the permission subquery is added only when the user
        ' typed 0.
        If Me.mskcdAlmoxarifado.Text = "0" Then
            glbSQL &= " OR Pedido.cdAlmoxarifado = 0)"
        Else
            glbSQL &= ")"
        End If

        If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
            glbSQL &= " AND Pedido.cdAlmoxarifado IN"
            glbSQL &= " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL &= " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Me.mskUnidadeGestora.Text
            If Me.mskcdAlmoxarifado.Text = "0" Then
                glbSQL &= " OR Pedido.cdAlmoxarifado = 0)"
            Else
                glbSQL &= ")"
            End If
        End If

        If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
            glbSQL &= " AND pedido.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
        End If

        If Me.txtnrRequisicao.Text <> "" Then
            glbSQL &= " AND ItemPedido.nrRequisicao = " & Chr(34) & Replace(Me.txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        ' Without a requisition number, orders are filtered by their own dtPedido within the
        ' period.
        If String.IsNullOrEmpty(Me.txtnrRequisicao.Text) Then
            If Me.mskdtInicial.Text <> "" Then
                glbSQL &= " AND Pedido.dtPedido >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL &= " AND Pedido.dtPedido <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If
        End If

        If chkTipoProduto0.Value = 1 Or
           chkTipoProduto1.Value = 1 Or
           chkTipoProduto2.Value = 1 Then
            glbSQL &= " AND ("
            locFINAL = ""
            If chkTipoProduto0.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= " Pedido.inAplicacao = 'C'"
            End If

            If chkTipoProduto1.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= " Pedido.inAplicacao = 'B'"
            End If

            If chkTipoProduto2.Value = 1 Then
                If locFINAL <> "" Then locFINAL &= " OR "
                locFINAL &= " Pedido.inAplicacao = 'O'"
            End If
            glbSQL &= locFINAL & ")"
        End If

        If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
            ' The order-side body restriction is whatever funUsuarioXOrgaoSQLPedidoCompra returns.
            ' It is appended as is, with no connector added here.
            glbSQL &= funUsuarioXOrgaoSQLPedidoCompra()
        End If

        glbSQL &= " ORDER BY pedido.cdAlmoxarifado "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_leitura, glbPlataforma, snpPedido) Then Exit Sub

        ' The LC and invoice queries need an order row, so they run only when at least one order
        ' exists. They read the first row of snpPedido, because nothing has moved its cursor yet.
        If snpPedido.EOF = False Then

            ' A non-zero glbinIntegradoLC sends the price survey, bidding process and commitment
            ' queries to the LC connection (glbDataBaseLC, glbDataBaseODBCLC, glbPlataformaLC)
            ' instead of the main one.
            If glbinIntegradoLC <> 0 Then
                ' pesquisa
                glbSQL = "SELECT ProcessoPesquisa.dtAnoPesquisa, ProcessoPesquisa.nrPesquisa"
                glbSQL &= " FROM ProcessoPesquisa, Pedido WHERE "
                glbSQL &= " Pedido.dtAnoPesquisa = ProcessoPesquisa.dtAnoPesquisa "
                glbSQL &= " AND ProcessoPesquisa.nrPesquisa = Pedido.nrPesquisa"

                ' The survey year is compared only when the order carries a positive year. The
                ' survey number is compared in every case.
                If Val(snpPedido("dtAnoPesquisa").Value) > 0 Then
                    glbSQL &= " AND ProcessoPesquisa.dtAnoPesquisa = " & snpPedido("dtAnoPesquisa").Value
                End If

                glbSQL &= " AND ProcessoPesquisa.nrPesquisa = " & snpPedido("nrpesquisa").Value

                ' With no storeroom chosen, or with 0, the LC queries look only at storeroom 0;
                ' otherwise they look at the chosen storeroom.
                If Val(Me.mskcdAlmoxarifado.Text) = 0 Then
                    glbSQL &= " AND cdAlmoxarifado = " & 0
                End If

                If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
                    glbSQL &= " AND pedido.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
                End If

                If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.Somente_leitura, glbPlataformaLC, snpPesquisa) Then Exit Sub

                'processo
                glbSQL = "SELECT ProcessoLicitatorio.dtAnoProcesso, ProcessoLicitatorio.nrProcesso, ProcessoLicitatorio.cdTipoProcesso, ProcessoLicitatorio.cdTipoModalidade"
                glbSQL &= " FROM ProcessoLicitatorio, Pedido WHERE "
                glbSQL &= " Pedido.dtAnoProcesso = ProcessoLicitatorio.dtAnoProcesso "
                glbSQL &= " AND ProcessoLicitatorio.nrProcesso = Pedido.nrProcesso"
                ' A null process year is written as the word Null so the SQL text stays complete.
                ' A comparison with Null matches no row, so an order without a process year finds
                ' no process.
                glbSQL &= " AND ProcessoLicitatorio.dtAnoProcesso = " & If(IsNull(snpPedido("dtAnoProcesso")), "Null", snpPedido("dtAnoProcesso").Value)
                glbSQL &= " AND ProcessoLicitatorio.nrProcesso = " & snpPedido("nrProcesso").Value

                If Val(Me.mskcdAlmoxarifado.Text) = 0 Then
                    glbSQL &= " AND pedido.cdAlmoxarifado = " & 0
                End If

                If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
                    glbSQL &= " AND pedido.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
                End If

                If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.Somente_leitura, glbPlataformaLC, snpProcesso) Then Exit Sub

                'Empenho
                glbSQL = "SELECT MovimentoIntegracaoPedidoLCCP.nrProcesso, MovimentoIntegracaoPedidoLCCP.dtAnoEmpenho, "
                ' Commitments recorded against the order's process come from
                ' MovimentoIntegracaoPedidoLCCP. They are keyed on process number and year only,
                ' with no storeroom filter.
                glbSQL &= " MovimentoIntegracaoPedidoLCCP.dtAnoProcesso, MovimentoIntegracaoPedidoLCCP.nrEmpenho"
                glbSQL &= " FROM MovimentoIntegracaoPedidoLCCP"
                glbSQL &= " WHERE MovimentoIntegracaoPedidoLCCP.nrProcesso = " & snpPedido("nrProcesso").Value
                glbSQL &= " AND MovimentoIntegracaoPedidoLCCP.dtAnoProcesso = " & If(IsNull(snpPedido("dtAnoProcesso")), "Null", snpPedido("dtAnoProcesso").Value)

                If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.Somente_leitura, glbPlataformaLC, snpEmpenhoCP) Then Exit Sub

                ' Commitments reached through contracts: the order's process leads to its
                ' contractual instruments, and each instrument leads to its rows in
                ' dataview_PEDIDOEMPENHO. The GROUP BY over every selected column collapses
                ' duplicate rows produced by the joins.
                glbSQL = "SELECT PE.nrEmpenho"
                glbSQL &= "    ,PE.dtAnoEmpenho"
                glbSQL &= "    ,InstrumentoContratual.nrProcesso"
                glbSQL &= "    ,InstrumentoContratual.dtAnoProcesso"
                glbSQL &= "    ,InstrumentoContratual.nrInstrumentoContratual"
                glbSQL &= "    ,InstrumentoContratual.dtAnoInstrumentoContratual"
                glbSQL &= " FROM Pedido"
                glbSQL &= " INNER JOIN InstrumentoContratual On Pedido.nrProcesso = InstrumentoContratual.nrProcesso"
                glbSQL &= "        AND Pedido.dtAnoProcesso = InstrumentoContratual.dtAnoProcesso"
                glbSQL &= "        And Pedido.cdTipoProcesso = InstrumentoContratual.cdTipoProcesso"
                glbSQL &= " INNER JOIN dataview_PEDIDOEMPENHO AS PE ON InstrumentoContratual.dtAnoProcesso = PE.dtAnoProcesso"
                glbSQL &= "        And InstrumentoContratual.nrProcesso = PE.nrProcesso"
                glbSQL &= "        AND InstrumentoContratual.cdTipoProcesso = PE.cdTipoProcesso"
                glbSQL &= "        And InstrumentoContratual.dtAnoInstrumentoContratual = PE.DTANOINSTRUMENTOCONTRATUAL"
                glbSQL &= "        AND InstrumentoContratual.nrInstrumentoContratual = PE.NRINSTRUMENTOCONTRATUAL"
                glbSQL &= " WHERE Pedido.nrProcesso = " & snpPedido("nrProcesso").Value
                glbSQL &= "   AND Pedido.dtAnoProcesso = " & If(IsNull(snpPedido("dtAnoProcesso")), "Null", snpPedido("dtAnoProcesso").Value)

                If Val(Me.mskcdAlmoxarifado.Text) = 0 Then
                    glbSQL &= " And Pedido.cdAlmoxarifado = " & 0
                End If

                If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
                    glbSQL &= " And Pedido.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
                End If
                glbSQL &= " GROUP BY PE.nrEmpenho"
                glbSQL &= "         ,PE.dtAnoEmpenho"
                glbSQL &= "         ,InstrumentoContratual.nrProcesso"
                glbSQL &= "         ,InstrumentoContratual.dtAnoProcesso"
                glbSQL &= "         ,InstrumentoContratual.nrInstrumentoContratual"
                glbSQL &= "         ,InstrumentoContratual.dtAnoInstrumentoContratual"

                If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.Somente_leitura, glbPlataformaLC, snpPedidoEmpenho) Then Exit Sub

            End If

            'nota fiscal
            glbSQL = "Select NotaFiscalPedido.nrNota "
            ' Invoices are looked up for the first order's number only. The storeroom is 0 when
            ' none or 0 was chosen; otherwise it is the chosen storeroom.
            glbSQL &= " FROM NotaFiscalPedido WHERE "

            If Val(Me.mskcdAlmoxarifado.Text) = 0 Then
                glbSQL &= " NotaFiscalPedido.cdAlmoxarifado = " & 0
            End If

            If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
                glbSQL &= " NotaFiscalPedido.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
            End If

            glbSQL &= " And NotaFiscalPedido.nrPedido = " & Chr(34) & snpPedido("nrPedido").Value & Chr(34)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_leitura, glbPlataforma, snpNotaFiscal) Then Exit Sub

        End If

        'recibo
        glbSQL = "Select Recibo.nrRecibo, Recibo.dtRecibo "
        ' Receipts are looked up directly by requisition number, not through orders, so this query
        ' runs whether or not any order was found.
        glbSQL &= " FROM Recibo WHERE "

        If Val(Me.mskcdAlmoxarifado.Text) = 0 Then
            glbSQL &= " Recibo.cdAlmoxarifado = " & 0
        End If

        If Val(Me.mskcdAlmoxarifado.Text) > 0 Then
            glbSQL &= " Recibo.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
        End If

        If Me.txtnrRequisicao.Text <> "" Then
            glbSQL &= " And Recibo.nrRequisicao = " & Chr(34) & Replace(Me.txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
            glbSQL &= " And cdLocalReduzido In " & funUsuarioXOrgaoSQLF2("")
        End If

        ' Receipt dates are filtered by dtRecibo only when no requisition number was given.
        If String.IsNullOrEmpty(Me.txtnrRequisicao.Text) Then
            If Me.mskdtInicial.Text <> "" Then
                glbSQL &= " And Recibo.dtRecibo >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If Me.mskdtFinal.Text <> "" Then
                glbSQL &= " And Recibo.dtRecibo <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_leitura, glbPlataforma, snpRecibo) Then Exit Sub

        ' Buscar nome do arquivo de impressão
        glbSQL = "Select dsCabecalho1, dsNomeArquivo FROM ParametrosRelatorio "
        ' Report parameter row 26 holds a heading and a file name. Its current values are read
        ' first so they can be written back once printing ends.
        glbSQL &= " WHERE cdRelatorio=26"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_leitura, glbPlataforma, snpVoltar) Then Exit Sub

        If snpVoltar.EOF Then

            snpVoltar.Close()

            supSMsgBox("Relatório não cadastrado !", vbExclamation)

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            Exit Sub

        End If

        ' Guarda os valores que estavam anteriormente no banco
        locDsCabecalho = snpVoltar("dsCabecalho1").Value
        ' Appending an empty string turns a null file name into text, so the restore step has a
        ' string to write.
        locNome = snpVoltar("dsNomeArquivo").Value & ""

        ' Atualiza os parâmetros referentes ao relatório que está sendo impresso
        If glbPlataforma = 1 Then

            ' Platform 1 gets double-quoted string literals and the other platforms get single
            ' quotes. Both forms write the same heading and the file name Rela70.REL into row 26.
            glbSQL = "UPDATE ParametrosRelatorio Set dsCabecalho1=" & Chr(34) & "HISTÓRICO DE REQUISIÇÕES" & Chr(34)
            glbSQL &= ", dsNomeArquivo=" & Chr(34) & "Rela70.REL" & Chr(34)
            glbSQL &= " WHERE cdRelatorio=26"

        Else

            glbSQL = "UPDATE ParametrosRelatorio Set dsCabecalho1=" & "'" & "HISTÓRICO DE REQUISIÇÕES" & "'"
            glbSQL &= ", dsNomeArquivo=" & "'" & "Rela70.REL" & "'"
            glbSQL &= " WHERE cdRelatorio=26"

        End If

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.Acao, glbPlataforma) Then Exit Sub

        ' The header puts the client name between the <@ and @> markers and then appends the text
        ' "Período de: <initial> até <final>", built from the validated dates.
        locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
        locCabecalho &= "  " & "Período de: " & " " & locdtInicial & " até " & locdtFinal

        ' The default cursor is shown while supInicializaRelatorio prepares report 26 with this
        ' header, and the hourglass appears only while the sections are written. A False return
        ' leaves without printing.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        'Inicializa Relatório
        If supInicializaRelatorio(26, locCabecalho, Nothing) = False Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Sections print in a fixed order: requisitions, then orders, then (with LC integration)
        ' survey, process, contract commitments and CP commitments, then invoices, and finally
        ' receipts.
        subMontaRelatorioRequisicao(snpRequisicao)

        ' This test still sees the first order row, because no section has moved snpPedido yet;
        ' subMontaRelatorioPedido is the routine that walks it to the end.
        If snpPedido.EOF = False Then

            subMontaRelatorioPedido(snpPedido)

            If glbinIntegradoLC <> 0 Then
                subMontaRelatorioPesquisa(snpPesquisa)
                subMontaRelatorioProcesso(snpProcesso)
                subMontaRelatorioPedidoEmpenho(snpPedidoEmpenho)
                subMontaRelatorioEmpenhoCP(snpEmpenhoCP)
            End If

            subMontaRelatorioNotaFiscal(snpNotaFiscal)

        End If

        ' Receipts print whether or not orders were found. After them, row 26 gets its saved
        ' heading and file name back through a parameterized update.
        subMontaRelatorioRecibo(snpRecibo)

        ' Devolve os parâmetros originais ao relatório que estava no banco
        If Not supCreateRecordsetParametros("UPDATE ParametrosRelatorio SET dsCabecalho1=@p0, dsNomeArquivo=@p1 WHERE cdRelatorio=26", Nothing, locDsCabecalho, locNome) Then Exit Sub

        ' The cursor is reset before supFinalizaRelatorio completes the output begun by
        ' supInicializaRelatorio.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        'Finaliza Relatório
        supFinalizaRelatorio(Nothing)

        'Fecha Recordsets
        snpRequisicao.Close()

        If snpPedido.EOF = False Then

            If glbinIntegradoLC <> 0 Then
                snpPesquisa.Close()
                snpProcesso.Close()
                snpPedidoEmpenho.Close()
                snpEmpenhoCP.Close()
            End If

            snpNotaFiscal.Close()
            snpRecibo.Close()
        End If

        snpPedido.Close()

        ' After a completed print, the form returns to its initial state, ready for a new query.
        Call sbbButtonBar_Limpa()

        Exit Sub

' Reached from any statement that fails after On Error GoTo. The translated message is shown and
' the routine exits.
TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Restores the default values, unlocks every entry field, and puts focus back on the managing
    ''' unit, the first field of the entry sequence.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            Call subInicializaCampos()

            supVoltaCampo(Me.mskUnidadeGestora)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try


    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              Form_Load
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método executado no carregamento do Form
    '-------------------------------------------------------------------------------
    Public Sub Form_Load()

        Try

            ' Sets up label transparency, help, centring and button permissions, then loads the
            ' defaults. locCabecalho is seeded here and rebuilt with the period at print time.
            supTornaLabelTransparente(Me.Form)

            funMudaHelp(Me.Form)

            supCentralizaForm(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            'inicializa campos
            Call subInicializaCampos()

            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try


    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskcdAlmoxarifado_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Evento de saída do campo mskcdAlmoxarifado
    '-------------------------------------------------------------------------------
    Public Sub mskcdAlmoxarifado_Leave()

        ' The code entered selects one of three modes. Each mode sets the description label and
        ' which product-kind boxes stay editable, and every mode that reaches the end enables
        ' Imprime and the requesting-body field.
        On Error GoTo TRATA_ERRO

        'verifica se o campo foi preenchido
        If supValidaCampo(Me.mskcdAlmoxarifado) = False Then
            Exit Sub
        End If

        ' A positive code must belong to the managing unit when a unit below 9990 is set, must
        ' exist, and must be permitted to the user. Any failure shows a message and returns focus,
        ' leaving the field editable.
        If Val(Me.mskcdAlmoxarifado.Text) > 0 Then ' Se o usuario digitou um Almoxarifado
            locMensagem = ""
            ' Validar se o Almoxarifado faz parte da Unidade Gestora
            If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
                If fugValidaAlmoxarifadoPorUGInformada(CInt(Me.mskcdAlmoxarifado.Text), CInt(Me.mskUnidadeGestora.Text), locMensagem) = False Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(Me.mskcdAlmoxarifado)
                    Exit Sub
                End If
                Me.lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(Me.mskcdAlmoxarifado.Text))
            Else
                Me.lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(Me.mskcdAlmoxarifado.Text))
            End If

            ' An empty description from funProcuraDsAlmoxarifado is treated as an unknown
            ' storeroom.
            If Me.lbldsAlmoxarifado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Sub
            End If

            If funPermissaoAlmoxarifado(CShort(Me.mskcdAlmoxarifado.Text)) = False Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Sub
            End If

            ' For an accepted storeroom, the field is locked and requisition entry is enabled. The
            ' product kind is fixed to box 0, and all three boxes are disabled.
            Me.mskcdAlmoxarifado.Enabled = False
            Me.txtnrRequisicao.Enabled = True
            Me.chkTipoProduto0.Value = 1
            Me.chkTipoProduto1.Value = 0
            Me.chkTipoProduto2.Value = 0
            Me.chkTipoProduto0.Enabled = False
            Me.chkTipoProduto1.Enabled = False
            Me.chkTipoProduto2.Enabled = False

        ElseIf Val(Me.mskcdAlmoxarifado.Text) = 0 And Not String.IsNullOrEmpty(Me.mskcdAlmoxarifado.Text) Then ' Se o usuário der ENTER
            Me.lbldsAlmoxarifado.Caption = "Bens Patrimoniais / Obras e Serviços" '...traz a descrição de BENS PATRIMONIAIS
            Me.chkTipoProduto0.Value = 0
            Me.chkTipoProduto1.Value = 1
            Me.chkTipoProduto2.Value = 0
            Me.chkTipoProduto0.Enabled = False
        Else
            Me.lbldsAlmoxarifado.Caption = "Todos"
            Me.chkTipoProduto0.Enabled = True
            Me.chkTipoProduto1.Enabled = True
            Me.chkTipoProduto2.Enabled = True
        End If

        Me.sbbButtonBar.Buttons("Imprime").Enabled = True
        Me.mskcdLocalReduzido.Enabled = True

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskcdLocalReduzido_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método que trata o evento de saída do masked edit órgão requisitante
    '-------------------------------------------------------------------------------
    Public Sub mskcdLocalReduzido_Leave()

        ' Validates the requesting body for the year of the initial date. The date must be filled
        ' first, because the location lookup takes that year.
        Dim locDescricao As String = ""

        Try

            'Verifica se o campo foi preenchido
            If supValidaCampo(Me.mskcdLocalReduzido) = False Then
                Exit Sub
            End If
            'valida se a data foi preenchida
            If supCampoPreenchido(Me.mskdtInicial) = False Then Exit Sub

            If Me.mskcdLocalReduzido.Text <> "" Then

                'Verifica se o Local existe
                locDescricao = funProcuraLocalizacao_CM(CInt(Me.mskcdLocalReduzido.Text), CShort(Year(Me.mskdtInicial.FormattedText)), "TODOS")

                If locDescricao = "" Then
                    supSMsgBox("Órgão requisitante não cadastrada!", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Sub
                End If

                ' When the description starts with S, the text between that letter and the first
                ' space is kept as the location code. For "S123 X", InStr finds the space at
                ' position 5, and Mid from position 2 for 3 characters gives 123.
                If Left(locDescricao, 1) = "S" Then
                    loccdLocalizacao = Mid(locDescricao, 2, InStr(locDescricao, " ") - 2)
                Else
                    loccdLocalizacao = ""
                End If

                'Verifica se Local do usuário não é o mesmo que o digitado
                If funUsuarioXOrgaoVerificaPermissao(CType(Me.mskcdLocalReduzido.Text, Integer), CStr(Year(Me.mskdtInicial.FormattedText))) = False And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
                    supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                    supVoltaCampo(Me.mskcdLocalReduzido)
                    Exit Sub
                End If

            End If

            ' The field is locked after an empty or accepted value. Failures exit earlier and
            ' leave it editable.
            Me.mskcdLocalReduzido.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskdtFinal_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método que trata o evento de saída da máscara de data final
    '-------------------------------------------------------------------------------
    Public Sub mskdtFinal_Leave()

        ' Validates the final date and compares it with the initial date. locdtFinal is passed to
        ' supValidaData here and later used by the print filters.
        Try

            'verifica se o campo foi preenchido
            If supValidaCampo(Me.mskdtFinal) = False Then
                Exit Sub
            End If

            'valida se a data é válida
            If supValidaData(Me.mskdtFinal, locdtFinal) = False Then
                Exit Sub
            End If

            ' Valida se data final e maior que data inicial
            If VB6Methods.CDate6(Me.mskdtFinal.FormattedText) < VB6Methods.CDate6(Me.mskdtInicial.FormattedText) Then

                supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)

                supVoltaCampo(Me.mskdtFinal)

                Exit Sub

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              mskdtInicial_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método que trata o evento de saída da máscara de data de entrada
    '-------------------------------------------------------------------------------
    Public Sub mskdtInicial_Leave()

        ' Only validates the initial date. Its order relative to the final date is checked when
        ' leaving the final date and again at print time.
        Try

            'verifica se o campo foi preenchido
            If supValidaCampo(Me.mskdtInicial) = False Then
                Exit Sub
            End If

            'valida se a data é válida
            If supValidaData(Me.mskdtInicial, locdtInicial) = False Then
                Exit Sub
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subInicializaCampos
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de inicialização de campos
    '-------------------------------------------------------------------------------
    Private Sub subInicializaCampos()

        ' Shared by Form_Load and sbbButtonBar_Limpa. It clears the codes, unlocks all entry
        ' fields, checks only box 0 and sets the period to the current month.
        Try

            Me.mskcdAlmoxarifado.Clear()
            Me.lbldsAlmoxarifado.Caption = ""
            Me.mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""
            Me.sbbButtonBar.Buttons.Item("Imprime").Enabled = True
            Me.mskcdAlmoxarifado.Enabled = True
            Me.txtnrRequisicao.Clear()
            Me.txtnrRequisicao.Enabled = True
            Me.mskcdLocalReduzido.Enabled = True
            Me.mskdtInicial.Enabled = True
            Me.mskdtFinal.Enabled = True
            Me.chkTipoProduto0.Value = 1
            Me.chkTipoProduto1.Value = 0
            Me.chkTipoProduto2.Value = 0
            Me.chkTipoProduto0.Enabled = True
            Me.chkTipoProduto1.Enabled = True
            Me.chkTipoProduto2.Enabled = True

            ' The period is the current calendar month. The initial date is day 1 of this month,
            ' and the final date is one month later minus one day; starting from 1 February, that
            ' gives 1 March minus one day, the last day of February in leap and common years
            ' alike.
            Me.mskdtInicial.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            Me.mskdtFinal.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, Me.mskdtInicial.FormattedText))

            Me.mskUnidadeGestora.Clear()
            Me.mskUnidadeGestora.Enabled = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioAutorizacao
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Autorização
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioAutorizacao(ByVal snpParametro As DAORecordset)

        ' Prints a titled list of contractual instruments as number/year, each indented five
        ' spaces, followed by a blank line. It reads nrInstrumentoContratual and
        ' dtAnoInstrumentoContratual, and an empty recordset prints nothing.
        Dim locNumAnoAS As String = ""
        Dim locNrAS As String = ""
        Dim locDtAnoAS As String = ""

        On Error GoTo TRATA_ERRO

        If snpParametro.EOF = False Then 'Se achar autorizações imprime
            Dim locTexto As String = "LC - Autorizacao de Compra"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Autorizacao de Compra Nº: "

            supImprimeLinha(locTexto, "<N>")

            Do While snpParametro.EOF = False

                locNrAS = snpParametro("nrInstrumentoContratual").Value
                locDtAnoAS = snpParametro("dtAnoInstrumentoContratual").Value
                ' The cancel flag is checked after the row's values are read but before they are
                ' printed, so a cancelled report stops with that row unprinted.
                If glbRelatorioCancelado = True Then
                    Exit Do
                End If
                locNumAnoAS = VB6Methods.String6(5, " ")
                locNumAnoAS = locNumAnoAS & locNrAS & "/" & locDtAnoAS

                supImprimeLinha(locNumAnoAS, "")

                snpParametro.MoveNext()

            Loop

            locTexto = ""

            supImprimeLinha(locTexto, "")

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioEmpenhoCP
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioEmpenhoCP(ByVal snpParametro As DAORecordset)

        ' Prints the CP commitments as number/year lines indented five spaces under two heading
        ' lines, then a blank line. An empty recordset prints nothing.
        Dim locNumAnoCP As String = ""
        Dim locNrCP As String = ""
        Dim locDtAnoCP As String = ""

        On Error GoTo TRATA_ERRO

        If snpParametro.EOF = False Then 'Se achar empenho imprime
            Dim locTexto As String = "CP - Nota de Empenho"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Empenho Nº:"

            supImprimeLinha(locTexto, "<N>")

            Do While snpParametro.EOF = False

                locNrCP = snpParametro("nrEmpenho").Value
                locDtAnoCP = snpParametro("dtAnoEmpenho").Value
                If glbRelatorioCancelado = True Then
                    Exit Do
                End If
                locNumAnoCP = VB6Methods.String6(5, " ")
                locNumAnoCP = locNumAnoCP & locNrCP & "/" & locDtAnoCP

                supImprimeLinha(locNumAnoCP, "")

                snpParametro.MoveNext()

            Loop

            locTexto = ""

            supImprimeLinha(locTexto, "")

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioNotaFiscal
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioNotaFiscal(ByVal snpParametro As DAORecordset)

        ' Prints each invoice number indented five spaces under a section title and a column
        ' heading, ending with a blank line.
        On Error GoTo TRATA_ERRO

        Dim locNrnota As String = ""
        Dim locLinha As String = ""

        If snpParametro.EOF = False Then 'Se achar notas fiscais imprime
            Dim locTexto As String = "CM - Nota Fiscal"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Nota Fiscal Nº: "

            supImprimeLinha(locTexto, "<N>")

            Do While snpParametro.EOF = False

                locNrnota = snpParametro("nrnota").Value
                If glbRelatorioCancelado = True Then
                    Exit Do
                End If
                locLinha = VB6Methods.String6(5, " ")
                locLinha = locLinha & locNrnota

                supImprimeLinha(locLinha, "")

                snpParametro.MoveNext()

            Loop

            locTexto = ""

            supImprimeLinha(locTexto, "")

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioPedido
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioPedido(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        ' The order number has a fixed width of 12, so every line is built as 5 spaces, 12
        ' characters of order number and 10 spaces; the material therefore starts at column 28 on
        ' each line.
        Dim locnrPedido As New VB6FixedString(12)
        Dim locMaterial As String = ""
        Dim locLinha As String = ""

        If snpParametro.EOF = False Then 'Se achar pedidos imprime
            Dim locTexto As String = "CM - Pedido de Compra"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Pedido de Compra Nº:       Material"

            supImprimeLinha(locTexto, "<N>")

            Do While snpParametro.EOF = False

                locnrPedido.Value = snpParametro("nrPedido").Value

                locMaterial = snpParametro("cdMaterial").Value

                If glbRelatorioCancelado = True Then
                    Exit Do
                End If

                locLinha = VB6Methods.String6(5, " ")
                locLinha &= locnrPedido.Value
                locLinha &= VB6Methods.String6(10, " ")
                ' The material text is its code, a dash, and the product description found from
                ' that code and its material type. A non-numeric code makes CInt fail and jumps to
                ' TRATA_ERRO.
                locLinha = locLinha & locMaterial & " - " & funProcuraDaProduto(CInt(locMaterial), funProcuraTpMaterial(locMaterial), 0)


                supImprimeLinha(locLinha, "")

                snpParametro.MoveNext()

            Loop

            locTexto = ""

            supImprimeLinha(locTexto, "")

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioPedidoEmpenho
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioPedidoEmpenho(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        Dim locnrEmpenho As String = ""
        Dim locdtAnoEmpenho As String = ""
        Dim locnrAutorizacao As String = ""
        Dim locdtAnoAutorizacao As String = ""

        ' The heading takes its commitment number and year from the first row. The loop then
        ' prints one indented contract line for each row, with no closing blank line.
        If snpParametro.EOF = False Then
            locnrEmpenho = snpParametro("nrEmpenho").Value
            locdtAnoEmpenho = snpParametro("dtAnoEmpenho").Value

            Dim locTexto As String = "LC - Pedido de Empenho"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Pedido de Empenho Nº: " & locnrEmpenho & "/" & locdtAnoEmpenho

            supImprimeLinha(locTexto, "")

            Do While snpParametro.EOF = False

                ' Cancelling leaves the whole routine at once.
                If glbRelatorioCancelado = True Then
                    Exit Sub
                End If

                locnrAutorizacao = snpParametro("nrInstrumentoContratual").Value
                locdtAnoAutorizacao = snpParametro("dtAnoInstrumentoContratual").Value

                locTexto = "     Autorização de Compra Nº: " & locnrAutorizacao & "/" & locdtAnoAutorizacao

                supImprimeLinha(locTexto, "")

                snpParametro.MoveNext()

            Loop
        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioPesquisa
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioPesquisa(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        Dim locNrPesquisa As String = ""
        Dim locDtAnoPesquisa As String = ""

        ' Each survey row prints its own title, number/year line and blank line, so several
        ' surveys appear as repeated blocks.
        If snpParametro.EOF = False Then 'Se achar pesquisas imprime

            Do While snpParametro.EOF = False

                locNrPesquisa = snpParametro("nrpesquisa").Value
                locDtAnoPesquisa = snpParametro("dtAnoPesquisa").Value

                If glbRelatorioCancelado = True Then
                    Exit Sub
                End If

                Dim locTexto As String = "LC - Pesquisa de Preço"

                supImprimeLinha(locTexto, "<N>")

                locTexto = "Pesquisa de Preço Nº: " & locNrPesquisa & "/" & locDtAnoPesquisa

                supImprimeLinha(locTexto, "")

                locTexto = ""

                supImprimeLinha(locTexto, "")

                snpParametro.MoveNext()

            Loop

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioProcesso
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioProcesso(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        Dim locNrProcesso As String = ""
        Dim locDtAnoProcesso As String = ""
        Dim locdsTipoProcesso As String = ""

        ' Each process row prints a title and a Processo Nº line. The type description is added
        ' only when LC integration is on and cdTipoProcesso is above enuNenhum; otherwise the dash
        ' is followed by nothing.
        Do While snpParametro.EOF = False

            If glbSistema.IntegracaoLC.Integrado AndAlso snpParametro("cdTipoProcesso").Value > modEnuProcessoLC.enuTipoProcesso.enuNenhum Then
                locdsTipoProcesso = clsTipoProcessoService.RetornaDescricaoTipoProcesso(CShort(snpParametro("cdTipoProcesso").Value), CShort(snpParametro("cdTipoModalidade").Value))
            Else
                locdsTipoProcesso = ""
            End If

            locNrProcesso = snpParametro("nrProcesso").Value
            locDtAnoProcesso = snpParametro("dtAnoProcesso").Value

            If glbRelatorioCancelado = True Then
                Exit Sub
            End If

            Dim locTexto As String = "LC - Processo Licitatório"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Processo Nº: " & locNrProcesso & "/" & locDtAnoProcesso & "       -  " & locdsTipoProcesso

            supImprimeLinha(locTexto, "")

            locTexto = ""

            supImprimeLinha(locTexto, "")

            snpParametro.MoveNext()

        Loop

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioRecibo
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioRecibo(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        Dim locNrRecibo As String = ""
        Dim locLinha As String = ""

        ' Prints receipt numbers, each indented five spaces, under a title and a heading. No blank
        ' line follows the list.
        If snpParametro.EOF = False Then 'Se achar recibos imprime
            Dim locTexto As String = "CM - Recibo de Entrega"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Recibo de Entrega Nº: "

            supImprimeLinha(locTexto, "<N>")

            Do While snpParametro.EOF = False

                locNrRecibo = snpParametro("nrRecibo").Value
                If glbRelatorioCancelado = True Then
                    Exit Sub
                End If
                locLinha = VB6Methods.String6(5, " ")
                locLinha = locLinha & locNrRecibo

                supImprimeLinha(locLinha, "")

                snpParametro.MoveNext()

            Loop

        End If

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              subMontaRelatorioRequisicao
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Rotina de montagem do relatório de Histórico de Requisição
    '-------------------------------------------------------------------------------
    Public Sub subMontaRelatorioRequisicao(ByVal snpParametro As DAORecordset)

        On Error GoTo TRATA_ERRO

        ' The requisition number is held at a fixed width of 12, so the product kind that follows
        ' it lines up across blocks.
        Dim locnrRequisicao As New VB6FixedString(12)
        Dim loctpAplicacao As String = ""

        ' Prints a three-line block per requisition: the title, the number with its product kind,
        ' and a blank line.
        Do While snpParametro.EOF = False
            If glbRelatorioCancelado = True Then
                Exit Sub
            End If

            locnrRequisicao.Value = snpParametro("nrRequisicao").Value
            loctpAplicacao = snpParametro("inAplicacao").Value

            loctpAplicacao = If(snpParametro("inAplicacao").Value = "E" Or snpParametro("inAplicacao").Value = "I", "Material de Consumo", If(snpParametro("inAplicacao").Value = "B", "Bens Patrimoniais  ", "Obras e Serviços   "))

            Dim locTexto As String = "CM - Requisição de Compra"

            supImprimeLinha(locTexto, "<N>")

            locTexto = "Requisição Nº: " & locnrRequisicao.Value & " -   " & loctpAplicacao

            supImprimeLinha(locTexto, "")

            locTexto = ""

            supImprimeLinha(locTexto, "")

            snpParametro.MoveNext()

        Loop

        Exit Sub

TRATA_ERRO:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              txtnrRequisicao_Leave
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método que trata o evento de saída da máscara nrRequisicao
    '-------------------------------------------------------------------------------
    Public Sub txtnrRequisicao_Leave()

        ' Confirms a typed requisition so a single one can be printed. It must exist in the chosen
        ' storeroom, and the user must hold permission for its requesting body in the year of the
        ' initial date.
        Try

            'verifica se o campo foi preenchido
            If supValidaCampo(Me.txtnrRequisicao) = False Then
                Exit Sub
            End If

            'valida se a data foi preenchida
            If supCampoPreenchido(Me.mskdtInicial) = False Then Exit Sub

            ' An empty number is allowed, and the period-based filters then stay in force.
            If String.IsNullOrEmpty(txtnrRequisicao.Text) Then
                Exit Sub
            End If

            'Verifica se o requisição existe
            If Not funProcuraRequisicao(Me.mskcdAlmoxarifado.Text, Me.txtnrRequisicao.Text) Then
                supSMsgBox("Requisicao não cadastrada", vbExclamation)
                supVoltaCampo(Me.txtnrRequisicao)
                Exit Sub
            End If

            'Verifica se Local do usuário não é o mesmo que o digitado
            If funUsuarioXOrgaoVerificaPermissao(funProcuraLocalRequisicao(CShort(Val(Me.mskcdAlmoxarifado.Text)), Me.txtnrRequisicao.Text), CStr(Year(Me.mskdtInicial.FormattedText))) = False And funUsuarioXOrgaoInRelatorioTotal(-1) = False Then
                ' Reached when the user lacks both full report access and permission, for that
                ' year, for the requesting body stored on the requisition, found by storeroom and
                ' number.
                supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                supVoltaCampo(Me.txtnrRequisicao)
                Exit Sub
            Else
                Call subProcuraDadosRequisicao(CShort(Me.mskcdAlmoxarifado.Text), Me.txtnrRequisicao.Text, loccdLocalizacao)
            End If

            ' A confirmed requisition locks the number, body, dates and storeroom. Printing with a
            ' number filters requisitions by it and drops the body and date filters.
            Me.txtnrRequisicao.Enabled = False
            Me.mskcdLocalReduzido.Enabled = False
            Me.mskdtInicial.Enabled = False
            Me.mskdtFinal.Enabled = False
            Me.mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' SUB:              New
    ' CRIADO EM:        31.08.2015
    '
    ' DESCRIÇÃO:        Método construtor
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        ' The base SUControlador receives the form interface that Me.Form refers to in the
        ' handlers above.
        MyBase.New(parForm)
    End Sub

#End Region

End Class
