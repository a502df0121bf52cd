' Runs a requisition report form. Lookup buttons and Leave handlers check the UG, warehouse,
' requester, date range and requisition number, and lock each field once its value is accepted.
' sbbButtonBar_Imprime turns the filled form into a grouped Movimento query and passes the
' recordset to subMontaRelatorioRequisicao. That routine prints one header line per document and
' calls subMontaRelatorioItens for the document's movement lines, and both add delivered values
' and a document count to the class fields. Printing needs supInicializaRelatorio before the rows
' and supFinalizaRelatorio after them, and subInicializaCampos resets the form on load and after
' each print.
Imports [AS].Comum
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary
Imports CM.Comum

Public Class clrRelRequisicao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Report header, rebuilt in sbbButtonBar_Imprime from the client name, the chosen status and
    ''' the period; Form_Load seeds it with the client name only.
    ''' </summary>
    Dim locCabecalho As String = ""
    ''' <summary>
    ''' Holds the start date after supValidaData accepts it; it is printed in the header and used in
    ''' the Movimento date filter, so Imprime validates both dates before building the query.
    ''' </summary>
    Dim locdtInicial As String = ""
    Dim locdtFinal As String = ""
    ''' <summary>
    ''' Running totals of delivered value. subMontaRelatorioRequisicao resets them at the start of
    ''' each report, and subMontaRelatorioItens adds to them for each delivered row;
    ''' locValorRequisitante is also zeroed after each requester subtotal.
    ''' </summary>
    Dim locValorTotal As Decimal
    Dim locValorRequisitante As Decimal
    ''' <summary>
    ''' Set by mskcdLocalReduzido_Leave from the lookup text, and passed to
    ''' subProcuraDadosRequisicao when a requisition number is accepted.
    ''' </summary>
    Dim loccdLocalizacao As String = ""
    ''' <summary>
    ''' Count of documents printed by subMontaRelatorioRequisicao; Imprime reads it afterwards to
    ''' warn when the filters left nothing to print.
    ''' </summary>
    Dim locqtde As Double
    ''' <summary>
    ''' Copy of the operation code list that Imprime builds from the product type boxes.
    ''' </summary>
    Dim locInECV As String = ""
    ''' <summary>
    ''' Receives the text returned by fugValidaAlmoxarifadoPorUGInformada, which is shown when the
    ''' warehouse does not match the UG.
    ''' </summary>
    Dim glfMensagem As String = ""
#Region " Windows Form Designer generated code "

    '-Declaracao de Objetos.
    '-------------------------------------------------------------------------------------------
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents txtnrRequisicao As SUControls.ISUMask
    ''' <summary>
    ''' This pair picks the description lookup for item lines: option 0 uses funProcuraDsProduto and
    ''' any other choice uses funProcuraDaProduto. subInicializaCampos selects option 1.
    ''' </summary>
    Public WithEvents optDescricaoMaterial0 As SUControls.ISUOptionButton
    Public WithEvents optDescricaoMaterial1 As SUControls.ISUOptionButton
    Public WithEvents mskcdLocalReduzido As SUControls.ISUMask
    Public WithEvents mskdtInicial As SUControls.ISUMask
    Public WithEvents mskdtFinal As SUControls.ISUMask
    ''' <summary>
    ''' Status filters, and at least one must be checked to print. Both report routines read them to
    ''' keep requisitions whose requested and supplied totals differ (pending) or match (fulfilled).
    ''' </summary>
    Public WithEvents chkAtendida As SUControls.ISUCheckBox
    Public WithEvents chkPendente As SUControls.ISUCheckBox
    ''' <summary>
    ''' In Imprime the product type boxes map to operation codes: box 0 to 1 and 2, box 1 to 10, box
    ''' 2 to 11. In the requisition lookup query they map to inAplicacao values instead.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.ISUCheckBox
    ''' <summary>
    ''' When checked, the query also orders by requester, and the report prints a subtotal and
    ''' starts a new page at each change of requester.
    ''' </summary>
    Public WithEvents chkQuebraRequisitante As SUControls.ISUCheckBox
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lbldsAlmoxarifado As SUControls.ISULabel

    '-Fim da Declaração de Objetos.
    '-------------------------------------------------------------------------------------------

#End Region ' Windows Form Designer generated code 

    ''' <summary>
    ''' Only passes the form to the base controller; the field setup happens in Form_Load.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens the warehouse lookup. When a UG is typed, its trimmed value goes into glbCondicaoSQL
    ''' first. A selected item fills the field and tabs forward, which moves focus off the field and
    ''' so runs its Leave validation.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            If mskUnidadeGestora.Text <> "" Then
                glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            End If

            funConsultaTabela(16, "", False)

            ' The lookup's choice comes back in glbItemSelect; empty means nothing was chosen.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The requester lookup uses the year of the start date, passed through glbParametro, so
    ''' nothing happens until that date is filled.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            If Not supCampoPreenchido(mskdtInicial) Then Exit Sub
            glbParametro = Year(mskdtInicial.FormattedText)
            funConsultaTabela(53, 2, False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                ' Clears the shared selection so a later lookup cannot reuse this value.
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty UG means all UGs and only sets the description. A filled UG must exist and be
    ''' allowed for the current user. Once both checks pass, the field is locked, so later warehouse
    ''' checks work against a fixed UG until the form is cleared.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        'OBJETIVO:                Validar a UG e seu preenchimento.
        'PARAMETROS:              Nenhum

        On Error GoTo Trata_Erro

        'Verifica preenchimento e guarda valor.
        If Not supValidaCampo(mskUnidadeGestora) Then
            Exit Sub
        End If

        'Testa se foi informada a unidade gestora.
        If mskUnidadeGestora.Text <> "" Then
            ' On either failure supVoltaCampo returns focus here and the field stays editable.
            If Not funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            'Valida preenchimento da Unidade Gestora pelo Usuario (modCMUG).
            If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            'Mostra Nome da Unidade Gestora
            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

            mskUnidadeGestora.Enabled = False

        Else
            mskUnidadeGestora.Description = "Todas"

        End If
        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Builds the requisition lookup query from the current filters and requires the start date.
    ''' Its date filter is on dtRequisicao, whereas the printed report filters Movimento by
    ''' dtMovimento.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()
        Dim lsWhere As String = ""

        Try

            If Not supCampoPreenchido(mskdtInicial) Then Exit Sub

            ' The lookup labels each requisition by inAplicacao: B and O get their own names, and
            ' any other value is shown as material de consumo.
            glbSQL = "SELECT    iif(inAplicacao = 'B', 'Bens Patrimoniais', "
            glbSQL += " iif(inAplicacao = 'O', 'Obras e Serviços', "
            glbSQL += " 'Material de Consumo')) AS Aplicacao, "
            glbSQL += " Requisicao.cdAlmoxarifado, Requisicao.nrRequisicao, Requisicao.dtRequisicao, Requisicao.dtMovimento FROM Requisicao"
            ' Keeps warehouses the user is permitted, plus rows with warehouse 0, which are kept
            ' for every user.
            glbSQL += " WHERE (Requisicao.cdAlmoxarifado IN "
            glbSQL += " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "
            glbSQL += " OR Requisicao.cdAlmoxarifado = 0) "

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            If mskdtInicial.Text <> "" Then
                ' Dates are written mm/dd/yyyy between # signs, the date literal form of Access
                ' SQL. For example, a typed 05/03/yyyy becomes #03/05/yyyy#.
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao >= #" & Format6(mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao <= #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskcdLocalReduzido.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
            End If

            ' The product group opens here and closes after lsWhere. If no box is checked, lsWhere
            ' becomes 1 = 1, so the parentheses never hold an empty condition. For example, with
            ' only box 1 checked the clause is AND (Requisicao.inAplicacao = 'B' ).
            glbSQL += " AND ("

            'Produtos
            lsWhere = ""

            If chkTipoProduto0.Value = 1 Then
                If lsWhere <> "" Then
                    lsWhere = lsWhere & " OR "
                End If
                lsWhere = lsWhere & "(Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E')"
            End If

            If chkTipoProduto1.Value = 1 Then
                If lsWhere <> "" Then
                    lsWhere = lsWhere & " OR "
                End If
                lsWhere = lsWhere & "Requisicao.inAplicacao = 'B' "
            End If

            If chkTipoProduto2.Value = 1 Then
                If lsWhere <> "" Then
                    lsWhere = lsWhere & " OR "
                End If
                lsWhere = lsWhere & "Requisicao.inAplicacao = 'O' "
            End If

            If lsWhere = "" Then lsWhere = "1 = 1"
            glbSQL = glbSQL & lsWhere & ")"

            ' Unless the user may see every requester, results are also limited to the requester
            ' list built by funUsuarioXOrgaoSQLF2.
            If glbInControlaUsuarioOrgao And (funUsuarioXOrgaoInRelatorioTotal(-1) = False) Then
                'Utiliza condição de acesso da tabela USUARIOXORGAOREDUZIDO
                'Criado em 02/08/07
                glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            glbSQL += " ORDER BY Requisicao.cdAlmoxarifado, Requisicao.inAplicacao"
            funConsultaTabela(31, "", False)

            ' The first value taken from the selection fills the warehouse and the second fills
            ' the requisition number, so the two calls must stay in this order. A warehouse of 0
            ' is cleared, which leaves the warehouse filter empty.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = supRetiraRetorno()
                If mskcdAlmoxarifado.Text = 0 Then
                    mskcdAlmoxarifado.Clear()
                End If
                txtnrRequisicao.Text = supRetiraRetorno()
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the form, builds the grouped Movimento query and prints the report. Errors before the
    ''' report body jump to Trata_Erro; after the body, On Error Resume Next lets the closing steps
    ''' run even if one of them fails.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        On Error GoTo Trata_Erro

        Dim locWhereTipoProduto As String
        Dim locPendencia As String = ""

        'Verifica período inicial informado.
        If Not supValidaData(mskdtInicial, locdtInicial) Then
            Exit Sub
        End If

        'Verifica período final informado.
        If Not supValidaData(mskdtFinal, locdtFinal) Then
            Exit Sub
        End If

        'O período final deve ser maior ou igual ao inicial.
        If CDate6(mskdtFinal.FormattedText) < CDate6(mskdtInicial.FormattedText) Then
            supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)
            supVoltaCampo(mskdtFinal)
            Exit Sub
        End If

        ' Rejecting two clear boxes here is what subMontaRelatorioItens relies on: its status
        ' clause needs at least one checked box to close its parentheses.
        If chkAtendida.Value = 0 And chkPendente.Value = 0 Then
            supSMsgBox("Deve ser escolhido no mínimo uma Situação da Requisição para ser impresso!", vbExclamation)
            chkAtendida.Enabled = True
            chkPendente.Enabled = True
            supVoltaCampo(chkAtendida)
            Exit Sub

        ElseIf glbinRequisicaoPendente = 0 And chkAtendida.Value = 0 And chkPendente.Value = 1 Then
            supSMsgBox("O sistema está customizado para não controlar requisição pendente, portanto, não " & _
                       "existem registros a serem impressos com esta opção!", vbExclamation)
            supVoltaCampo(chkAtendida)
            Exit Sub
        End If

        'Ativa Ampulheta.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'Tipo Produto.
        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            chkTipoProduto0.Value = 1
        End If

        locWhereTipoProduto = ""

        'Tratamento para ver o tipo do produto, ou seja, se é o Almoxarifado ou Patrimonio
        If chkTipoProduto0.Value = 1 Then locWhereTipoProduto = locWhereTipoProduto & "1, 2, "
        If chkTipoProduto1.Value = 1 Then locWhereTipoProduto = locWhereTipoProduto & "10, "
        If chkTipoProduto2.Value = 1 Then locWhereTipoProduto = locWhereTipoProduto & "11, "
        ' Each code is followed by a comma and a space, so the last two characters are cut. For
        ' example, boxes 0 and 1 give "1, 2, 10, ", which becomes "1, 2, 10".
        locWhereTipoProduto = Left(locWhereTipoProduto, Len6(locWhereTipoProduto) - 2)
        locInECV = locWhereTipoProduto
        ' Returns one row per UG, warehouse, document, requester and operation group, with summed
        ' requested and supplied quantities. Operations 1 and 2 are folded into group 1 by the
        ' IIf, so both count as one group.
        glbSQL = "SELECT A.cdUnidadeGestora, M.cdAlmoxarifado, nrDocumento, cdOrgaoReduzido, "
        glbSQL = glbSQL & " SUM(qtdeRequisitada) as qtdadeRequisitada, "
        glbSQL = glbSQL & " SUM(qtdeFornecida) as qtdadeFornecida "
        glbSQL = glbSQL & " , IIf([cdOperacao]=1 Or [cdOperacao]=2,1,IIf([cdOperacao]=10,10,11)) AS codOperacao"
        ' The left join takes the warehouse's UG from its latest record with idSituacao -1. A
        ' warehouse with no such record still appears, with no UG value.
        glbSQL = glbSQL & " FROM Movimento M LEFT JOIN ALMOXARIFADO A"
        glbSQL = glbSQL & " ON M.cdAlmoxarifado = A.cdAlmoxarifado"
        glbSQL = glbSQL & " AND A.idSituacao = -1"
        glbSQL = glbSQL & " AND A.dtVigencia = (SELECT MAX(dtVigencia) FROM ALMOXARIFADO AA"
        glbSQL = glbSQL & "                                            WHERE AA.cdAlmoxarifado = A.cdAlmoxarifado"
        glbSQL = glbSQL & "                                              AND AA.idSituacao = -1)"
        glbSQL = glbSQL & " WHERE (cdOperacao IN (" & locWhereTipoProduto & "))"

        ' A chosen warehouse replaces the permission subquery. Otherwise warehouses come from the
        ' user's permissions, narrowed to the typed UG when it is below 9990, and warehouse 0 is
        ' always allowed.
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND  M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        Else

            If mskUnidadeGestora.Text <> "" AndAlso Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                glbSQL &= " AND (M.cdAlmoxarifado IN "
                glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario)
                glbSQL = glbSQL & "   AND cdUnidadeGestora = " & mskUnidadeGestora.Text & ")"
            Else
                'Se usuario com Outros Orgaos que nao tem mskUnidadeGestora. # 04/06/2019
                glbSQL &= " AND (M.cdAlmoxarifado IN "
                glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"

            End If
            glbSQL &= " OR M.cdAlmoxarifado = 0)"
        End If

        If txtnrRequisicao.Text <> "" Then
            ' A requisition number makes the requester and date filters unnecessary, so they are
            ' applied only when no number is given. Embedded double quotes are doubled so the
            ' number stays inside the literal.
            glbSQL = glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
        Else
            If mskcdLocalReduzido.Text <> "" Then
                glbSQL = glbSQL & " AND cdOrgaoReduzido = " & Val(mskcdLocalReduzido.Text)
            End If
            If mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "
            End If
            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "
            End If

        End If

        If glbInControlaUsuarioOrgao And (funUsuarioXOrgaoInRelatorioTotal(-1) = False) Then
            'Utiliza condição de acesso da tabela USUARIOXORGAOREDUZIDO
            'Criado em 30/01/09
            glbSQL = glbSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        ' The GROUP BY repeats the codOperacao expression exactly as it is selected. Ordering by
        ' warehouse, then by requester when the break is on, then by document keeps the rows of
        ' one document next to each other, which the print loop uses to detect a new document.
        glbSQL = glbSQL & locPendencia & " GROUP BY A.cdUnidadeGestora, M.cdALmoxarifado, nrDocumento, cdOrgaoReduzido, IIf([cdOperacao]=1 Or [cdOperacao]=2,1,IIf([cdOperacao]=10,10,11)) "
        glbSQL = glbSQL & " ORDER BY M.cdAlmoxarifado, "
        If chkQuebraRequisitante.Value = 1 Then
            glbSQL = glbSQL & " cdOrgaoReduzido, "
        End If
        glbSQL = glbSQL & "nrDocumento "

        Dim rs As DAORecordset
        ' supCreateRecordset fills rs; if it fails, printing stops here.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpConsulta, glbPlataforma, rs) Then Return

        ' With no rows, the recordset is closed, the hourglass is reset and the form is cleared,
        ' so no report is started.
        If rs.EOF Then
            supSMsgBox("Não existem Requisições para a seleção!", vbExclamation)
            rs.Close()
            'Desativa Ampulheta
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Me.Form)
            Exit Sub
        End If

        ' The header is rebuilt on every print: the client name, then a status segment (blank when
        ' both statuses are chosen), then the validated period.
        locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
        If chkAtendida.Value = 1 And chkPendente.Value = 1 Then
            locCabecalho &= "<@ @>"
        ElseIf chkAtendida.Value = 1 Then
            locCabecalho &= "<@ATENDIDAS@> "
        Else
            locCabecalho &= "<@PENDENTES@> "
        End If
        locCabecalho = locCabecalho & " <@ Período de:  " & locdtInicial & " até " & locdtFinal & "@>"

        'Desativa Ampulheta
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' If the report cannot be started, the recordset is closed and nothing is printed.
        If Not supInicializaRelatorio(26, locCabecalho, Nothing) Then rs.Close() : Exit Sub

        ''Mensagem de aguardando processamento.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'Monta Relatório.
        subMontaRelatorioRequisicao(rs)

        ' From here on, errors are skipped, so the report is finished and the form cleared even if
        ' the count message fails.
        On Error Resume Next
        ' locqtde stays 0 when the status filter in subMontaRelatorioRequisicao skipped every row,
        ' even though the query returned rows.
        If locqtde = 0 Then supSMsgBox("Não há dados a serem impressos !", vbExclamation)

        supFinalizaRelatorio(Nothing)

        'Limpa campos do form.
        sbbButtonBar_Limpa()

        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Resets the form and puts focus back on the UG field, where the filter sequence starts.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try
            'Limpa campos do formulário.
            subInicializaCampos()

            'Coloca o foco no primeiro campo.
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            'Tratamento de erros.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form's appearance, help and button permissions, then sets the field defaults
    ''' through subInicializaCampos.
    ''' </summary>
    Public Sub Form_Load()

        Try
            'Ativa label transparente.
            supTornaLabelTransparente(Form)
            'Muda o Help.
            funMudaHelp(Form)
            'Centraliza o Form.
            supCentralizaForm(Form)
            'Permissão de Botões.
            supAtribuiPermissaoBotoes(Form)
            'Tabela de Retorno.
            subInicializaCampos()

            ' Seeds the header with the client name; Imprime rebuilds it before each report.
            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch ex As Exception
            'Tratamento de erros.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Empty or 0 means all warehouses. A positive code must match the typed UG, exist and be
    ''' permitted. Once accepted, the warehouse is locked and the product types are fixed to box 0
    ''' only.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        On Error GoTo Trata_Erro

        'Verifica preenchimento.
        If Not supValidaCampo(mskcdAlmoxarifado) Then
            Exit Sub
        End If

        '# Inserido código para validar Almoxarifado da UG digitada e padronizar como
        '    realmente esta no ALMOXARIFADO :: IN - 05/02/2019
        If Trim(mskUnidadeGestora.Text) <> "" And Val(mskcdAlmoxarifado.Text) <> 0 Then
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), glfMensagem) Then
                supSMsgBox(glfMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If


        If Val(mskcdAlmoxarifado.Text) > 0 Then
            lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            ' An empty description means the code was not found.
            If lbldsAlmoxarifado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            Else
                If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' Locking the accepted warehouse keeps it consistent with the UG checked above until
            ' the form is cleared.
            mskcdAlmoxarifado.Enabled = False
            lbldsAlmoxarifado.Enabled = False


            txtnrRequisicao.Enabled = True
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
        Else
            lbldsAlmoxarifado.Caption = "Todos"
        End If


        ' Runs on both the all-warehouses path and the accepted-warehouse path, re-enabling
        ' printing and the requester field.
        sbbButtonBar.Buttons.Item("Imprime").Enabled = True
        mskcdLocalReduzido.Enabled = True
        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Checks the requester against the start year. It must exist for that year, and the user must
    ''' have permission for it or be allowed every requester. On success the field is locked.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Dim lsAux As String = ""
        Try

            If Not supValidaCampo(mskcdLocalReduzido) Then
                Exit Sub
            End If
            ' The lookup and the permission check both use the year of the start date, so the
            ' start date must be filled first.
            If Not supCampoPreenchido(mskdtInicial) Then
                Exit Sub
            End If

            If mskcdLocalReduzido.Text <> "" Then
                lsAux = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), Year(CDate(mskdtInicial.FormattedText)), "TODOS")
                If lsAux = "" Then
                    supSMsgBox("Órgão requisitante não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub

                ElseIf Left(lsAux, 1) = "S" Then
                    loccdLocalizacao = Mid(lsAux, 2, InStr(lsAux, " ") - 2)
                Else
                    loccdLocalizacao = ""
                End If

                'Usa Rela de Relacao  USUARIOXORGAO.
                'Criado em 21/12/06
                'com Function declarada em modCMLIB
                If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(CDate(mskdtInicial.FormattedText))) And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                    supSMsgBox("Usuário " & _
                               funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & _
                               " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub
                End If

            End If

            mskcdLocalReduzido.Enabled = False

        Catch ex As Exception
            'Tratamento de erros.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Every exit goes through Exit_Function. An empty or invalid end date, or a missing start
    ''' date, ends the checks early. supValidaData stores the accepted end date in locdtFinal.
    ''' </summary>
    Public Sub mskdtFinal_Leave()

        On Error GoTo Trata_Erro

        'Verifica período final informado.
        If Not supValidaCampo(mskdtFinal) Then
            GoTo Exit_Function
        End If
        'Verifica período inicial informado.
        If Not supCampoPreenchido(mskdtInicial) Then
            GoTo Exit_Function
        End If
        If Not supValidaData(mskdtFinal, locdtFinal) Then
            GoTo Exit_Function
        End If

        'O período final deve ser maior ou igual ao inicial.
        If CDate6(mskdtFinal.FormattedText) < CDate6(mskdtInicial.FormattedText) Then
            supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)
            supVoltaCampo(mskdtFinal)
            GoTo Exit_Function
        End If

Exit_Function:
        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Only checks and stores the start date in locdtInicial. The end date is not rechecked here,
    ''' which is why Imprime repeats the order check.
    ''' </summary>
    Public Sub mskdtInicial_Leave()

        On Error GoTo Trata_Erro

        'Verifica período inicial informado.
        If Not supValidaCampo(mskdtInicial) Then
            GoTo Exit_Function
        End If

        If Not supValidaData(mskdtInicial, locdtInicial) Then
            GoTo Exit_Function
        End If

Exit_Function:
        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Puts every filter back to its default and re-enables the fields that the Leave handlers
    ''' locked, including the UG field, so a new selection can start.
    ''' </summary>
    Private Sub subInicializaCampos()
        '
        '======================================================================================================================
        'PROCEDIMENTO:            subInicializaCampos
        'OBJETIVO:                Procedimento utilizado para inicializar os campos do formulário.
        'PARAMETROS:              Nenhum.
        'OBSERVAÇÃO:              Chamado pelo sbbButtonBar_Limpa.
        '======================================================================================================================
        Try

            mskcdAlmoxarifado.Clear()
            lbldsAlmoxarifado.Caption = ""
            mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""

            ' The default selection is both statuses plus product type box 0.
            chkAtendida.Value = 1
            chkPendente.Value = 1
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            chkQuebraRequisitante.Value = 0

            sbbButtonBar.Buttons.Item("Imprime").Enabled = True
            mskcdAlmoxarifado.Enabled = True

            txtnrRequisicao.Clear()
            txtnrRequisicao.Enabled = True
            mskcdLocalReduzido.Enabled = True

            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True

            chkAtendida.Enabled = True
            chkPendente.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            optDescricaoMaterial1.Value = True
            optDescricaoMaterial0.Value = False

            ' The date fields are not cleared above, so after a print they keep the last period.
            ' Only when they are empty does the period default to the current month: day 01 of
            ' this month, and an end one month later minus one day. For example, 01/02/yyyy plus
            ' one month is 01/03/yyyy, and minus one day it is the last day of February.
            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                mskdtInicial.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            End If
            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                mskdtFinal.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicial.FormattedText))
            End If

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True

        Catch ex As Exception
            'Tratamento de erros.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the movement lines of one requisition. It queries Movimento for the document's
    ''' operations and warehouse, filtered by the status boxes, and walks the rows by material. It
    ''' prints requested lines and a pending remainder per material, and adds delivered values to
    ''' locValorTotal and locValorRequisitante.
    ''' </summary>
    Private Sub subMontaRelatorioItens(ByVal parTipoProduto As Short, ByVal parcdAlmoxarifado As Short, ByVal parnrRequisicao As String)
        'PROCEDIMENTO:            subMontaRelatorioItens
        'OBJETIVO:                Procedimento utilizado para montar o relatório de itens.
        'PARAMETROS:              parTipoProduto    -> Tipo de produto a ser filtrado na consulta.

        Dim lscdOperacao As String = ""
        Dim slParanTipoProduto As Short
        Dim rs As DAORecordset
        Dim sdSQLItem As String
        Dim lsLinhaTitulo As String = ""
        Dim lsLinhaItem1 As String = ""
        Dim lsLinhaItem2 As String = ""

        Dim flDescricaoOperacao As New VB6FixedString(10)
        Dim flStatusItem As New VB6FixedString(11)
        Dim flDescricaoItem As New VB6FixedString(37)
        Dim flSiglaUnidade As New VB6FixedString(4)
        Dim lsQuantidade As String = ""
        Dim lsValor As String = ""
        Dim lsCustoMedio As String = ""
        Dim lsCodMaterial As Integer
        Dim nQtdeRequisitada As Decimal


        On Error GoTo Trata_Erro

        ' parTipoProduto comes from subMontaRelatorioRequisicao: 1 selects operations 1, 2 and 3,
        ' 2 selects 10, and 3 selects 11. Any other value leaves the list empty.
        If parTipoProduto = 1 Then
            lscdOperacao = "1, 2, 3"
        ElseIf parTipoProduto = 2 Then
            lscdOperacao = "10"
        ElseIf parTipoProduto = 3 Then
            lscdOperacao = "11"
        End If


        lsLinhaTitulo = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
        lsLinhaItem2 = "        Movimento    Operação      Material                                Unid    Quantidade                   Valor      Custo Médio"

        glbSQL = "SELECT * FROM Movimento AS Mov1 WHERE cdOperacao IN (" & lscdOperacao & ")"
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifado
        ' The document number is a quoted string, with embedded quotes doubled.
        glbSQL = glbSQL & " AND nrDocumento = """ & Replace(parnrRequisicao, """", """""") & """"

        glbSQL = glbSQL & " AND (Mov1.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
        glbSQL = glbSQL & " OR cdAlmoxarifado = 0)"

        ' Each checked status adds a correlated comparison of summed requested against summed
        ' supplied quantity, for the same warehouse, document, requester and material. Pending
        ' uses not-equal and fulfilled uses equal, joined by OR when both are checked. The clause
        ' opens a parenthesis that is closed before ORDER BY, so at least one box must be checked,
        ' which Imprime ensures.
        sdSQLItem = ""

        'Pedidos Pendentes.
        If chkPendente.Value = 1 Then
            If sdSQLItem = "" Then
                sdSQLItem = sdSQLItem & " AND ("
            Else
                sdSQLItem = sdSQLItem & " OR "
            End If
            sdSQLItem = sdSQLItem & "(SELECT SUM(qtdeRequisitada) as Requisitada "
            sdSQLItem = sdSQLItem & "FROM Movimento WHERE cdOperacao IN (" & lscdOperacao & ") AND "
            sdSQLItem = sdSQLItem & "cdAlmoxarifado = Mov1.cdAlmoxarifado AND "
            sdSQLItem = sdSQLItem & "nrDocumento = Mov1.nrDocumento AND "
            sdSQLItem = sdSQLItem & "cdOrgaoReduzido = Mov1.cdOrgaoReduzido AND "
            sdSQLItem = sdSQLItem & "cdMaterial = Mov1.cdMaterial "
            sdSQLItem = sdSQLItem & "GROUP BY cdAlmoxarifado, nrDocumento, cdOrgaoReduzido"
            sdSQLItem = sdSQLItem & ") <> ("
            sdSQLItem = sdSQLItem & "SELECT SUM(qtdeFornecida) as Fornecida "
            sdSQLItem = sdSQLItem & "FROM Movimento WHERE cdOperacao IN (" & lscdOperacao & ") AND "
            sdSQLItem = sdSQLItem & "cdAlmoxarifado = Mov1.cdAlmoxarifado AND "
            sdSQLItem = sdSQLItem & "nrDocumento = Mov1.nrDocumento AND "
            sdSQLItem = sdSQLItem & "cdOrgaoReduzido = Mov1.cdOrgaoReduzido AND "
            sdSQLItem = sdSQLItem & "cdMaterial = Mov1.cdMaterial "
            sdSQLItem = sdSQLItem & "GROUP BY cdAlmoxarifado, nrDocumento, cdOrgaoReduzido) "
        End If

        'Pedidos Atendidos.
        If chkAtendida.Value = 1 Then
            If sdSQLItem = "" Then
                sdSQLItem = sdSQLItem & " AND ("
            Else
                sdSQLItem = sdSQLItem & " OR "
            End If
            sdSQLItem = sdSQLItem & "(SELECT SUM(qtdeRequisitada) as Requisitada "
            sdSQLItem = sdSQLItem & "FROM Movimento WHERE cdOperacao IN (" & lscdOperacao & ") AND "
            sdSQLItem = sdSQLItem & "cdAlmoxarifado = Mov1.cdAlmoxarifado AND "
            sdSQLItem = sdSQLItem & "nrDocumento = Mov1.nrDocumento AND "
            sdSQLItem = sdSQLItem & "cdOrgaoReduzido = Mov1.cdOrgaoReduzido AND "
            sdSQLItem = sdSQLItem & "cdMaterial = Mov1.cdMaterial "
            sdSQLItem = sdSQLItem & "GROUP BY cdAlmoxarifado, nrDocumento, cdOrgaoReduzido"
            sdSQLItem = sdSQLItem & ") = ("
            sdSQLItem = sdSQLItem & "SELECT SUM(qtdeFornecida) as Fornecida "
            sdSQLItem = sdSQLItem & "FROM Movimento WHERE cdOperacao IN (" & lscdOperacao & ") AND "
            sdSQLItem = sdSQLItem & "cdAlmoxarifado = Mov1.cdAlmoxarifado AND "
            sdSQLItem = sdSQLItem & "nrDocumento = Mov1.nrDocumento AND "
            sdSQLItem = sdSQLItem & "cdOrgaoReduzido = Mov1.cdOrgaoReduzido AND "
            sdSQLItem = sdSQLItem & "cdMaterial = Mov1.cdMaterial "
            sdSQLItem = sdSQLItem & "GROUP BY cdAlmoxarifado, nrDocumento, cdOrgaoReduzido)"
        End If

        glbSQL = glbSQL & sdSQLItem & ") ORDER BY cdAlmoxarifado, nrDocumento, "
        ' Ordering by material and then by entry number groups each material's rows together, and
        ' the pending logic below depends on that.
        glbSQL = glbSQL & "cdMaterial, nrLancamento"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpConsulta, glbPlataforma, rs) Then Return

        If rs.EOF Then
            rs.Close()
            Exit Sub
        Else
            ' Starts from the first row's material, so the first row does not count as a change of
            ' material.
            lsCodMaterial = rs("cdMaterial").Value
            Do While Not rs.EOF

                ' A cancelled print stops the loop, but the pending remainder after the loop may
                ' still print.
                If glbRelatorioCancelado = True Then 'Verifica se foi cancelada a impressão
                    Exit Do
                End If

                flDescricaoOperacao.Value = Format6(rs("dtMovimento").Value, "dd/mm/yyyy", 0, 0)

                ' The product type for the description lookup is taken from each row's own
                ' operation code.
                If rs("cdOperacao").Value = 1 Or rs("cdOperacao").Value = 2 Or rs("cdOperacao").Value = 3 Then
                    slParanTipoProduto = 1

                ElseIf rs("cdOperacao").Value = 10 Then
                    slParanTipoProduto = 2
                ElseIf rs("cdOperacao").Value = 11 Then
                    slParanTipoProduto = 3
                End If

                'Quando mudar o prod imprime o pendente
                If rs("cdMaterial").Value <> lsCodMaterial Then
                    If nQtdeRequisitada > 0 Then
                        flStatusItem.Value = "Pendente"
                        flDescricaoItem.Value = String6(37, " ")
                        flSiglaUnidade.Value = funProcuraSgUnidadeMedidaMaterial(lsCodMaterial)
                        lsQuantidade = Format6(nQtdeRequisitada, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        lsValor = ""
                        lsCustoMedio = ""
                        lsLinhaItem1 = String6(8, " ")
                        lsLinhaItem1 = lsLinhaItem1 & String6(10, " ")
                        lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                        lsLinhaItem1 = lsLinhaItem1 & flStatusItem.Value
                        lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                        lsLinhaItem1 = lsLinhaItem1 & flDescricaoItem.Value
                        lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                        lsLinhaItem1 = lsLinhaItem1 & flSiglaUnidade.Value
                        lsLinhaItem1 = lsLinhaItem1 & String6(14 - Len6(lsQuantidade), " ")
                        lsLinhaItem1 = lsLinhaItem1 & lsQuantidade
                        lsLinhaItem1 = lsLinhaItem1 & String6(24 - Len6(lsValor), " ")
                        lsLinhaItem1 = lsLinhaItem1 & lsValor
                        lsLinhaItem1 = lsLinhaItem1 & String6(17 - Len6(lsCustoMedio), " ")
                        lsLinhaItem1 = lsLinhaItem1 & lsCustoMedio

                        lsLinhaTitulo = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
                        lsLinhaItem2 = "        Movimento    Operação      Material                                Unid       Quantidade                Valor      Custo Médio"

                        ' glbSaltouPagina marks a page break, so the column headings are printed
                        ' again before the next line.
                        If glbSaltouPagina Then

                            supImprimeLinha(lsLinhaTitulo, "<N>")
                            supImprimeLinha(lsLinhaItem2, "<N>")
                            supImprimeLinha("", "") 'Linha em Branco.

                        End If

                        'Imprime Pendente
                        supImprimeLinha(lsLinhaItem1, "")
                    End If

                    lsCodMaterial = rs("cdMaterial").Value

                End If

                ' A row with nothing supplied is a request, and it sets the pending counter to its
                ' requested quantity. Any other row is a delivery: its value is quantity times
                ' vlCustoItem, added to both totals, and its supplied quantity is subtracted from
                ' the counter.
                If rs("qtdeFornecida").Value = 0 Then
                    flStatusItem.Value = "Requisitado"
                    flDescricaoItem.Value = String6(37, " ")
                    flSiglaUnidade.Value = funProcuraSgUnidadeMedidaMaterial(rs("cdMaterial").Value)
                    lsQuantidade = Format6(rs("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    lsValor = ""
                    lsCustoMedio = ""
                    nQtdeRequisitada = rs("qtdeRequisitada").Value
                Else
                    flStatusItem.Value = "Entregue"
                    flDescricaoItem.Value = String6(37, " ")
                    flSiglaUnidade.Value = funProcuraSgUnidadeMedidaMaterial(rs("cdMaterial").Value)
                    lsQuantidade = Format6(rs("qtdeFornecida").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)

                    ' For operation 2 the unit cost shown is vlCustoItem; for other operations it
                    ' is vlCustoMedio. The value always uses vlCustoItem.
                    If rs("cdOperacao").Value = 2 Then
                        lsValor = Format6(lsQuantidade * rs("vlCustoItem").Value, "#,##0.00", 0, 0)
                        lsCustoMedio = Format6(rs("vlCustoItem").Value, "#,##0.0000", 0, 0)
                        locValorTotal += lsValor
                        locValorRequisitante += lsValor
                    Else
                        lsValor = Format6(lsQuantidade * rs("vlCustoItem").Value, "#,##0.00", 0, 0)
                        lsCustoMedio = Format6(rs("vlCustoMedio").Value, "#,##0.0000", 0, 0)
                        locValorTotal += lsQuantidade * rs("vlCustoItem").Value
                        locValorRequisitante += lsQuantidade * rs("vlCustoItem").Value
                    End If

                    nQtdeRequisitada = nQtdeRequisitada - rs("qtdeFornecida").Value

                End If

                ' Columns are padded to fixed widths: the quantity is right-aligned in 16
                ' characters, the value in 21 and the average cost in 17. For example, a quantity
                ' of 12,50 gets 11 leading spaces.
                lsLinhaItem1 = String6(8, " ")
                lsLinhaItem1 = lsLinhaItem1 & flDescricaoOperacao.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flStatusItem.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flDescricaoItem.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flSiglaUnidade.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(16 - Len6(lsQuantidade), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsQuantidade
                lsLinhaItem1 = lsLinhaItem1 & String6(21 - Len6(lsValor), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsValor
                lsLinhaItem1 = lsLinhaItem1 & String6(17 - Len6(lsCustoMedio), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsCustoMedio

                lsLinhaTitulo = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
                lsLinhaItem2 = "        Movimento    Operação      Material                                Unid       Quantidade                Valor      Custo Médio"


                If glbSaltouPagina Then

                    supImprimeLinha(lsLinhaTitulo, "<N>")
                    supImprimeLinha(lsLinhaItem2, "<N>")
                    supImprimeLinha("", "") 'Linha em Branco.

                End If

                ' Delivered rows only change the totals and the pending counter. Requested rows
                ' are printed, followed by the material code and description wrapped by
                ' supWordWrapString.
                If flStatusItem.Value <> "Entregue" Then
                    If optDescricaoMaterial0.Value = True Then
                        supImprimeLinha(lsLinhaItem1, "<CR>")
                        supWordWrapString(rs("cdMaterial").Value & " - " & funRemoveEspacoDuplo(funProcuraDsProduto(rs("cdMaterial").Value, slParanTipoProduto)), 37, 35, True)
                    Else
                        supImprimeLinha(lsLinhaItem1, "<CR>")
                        supWordWrapString(rs("cdMaterial").Value & " - " & funRemoveEspacoDuplo(funProcuraDaProduto(rs("cdMaterial").Value, slParanTipoProduto, 0)), 37, 35, True)
                    End If
                End If
                rs.MoveNext()
            Loop

            ' After the last row, the remainder for the last material is printed the same way as
            ' on a change of material.
            If nQtdeRequisitada > 0 Then
                flStatusItem.Value = "Pendente"
                flDescricaoItem.Value = String6(37, " ")
                flSiglaUnidade.Value = funProcuraSgUnidadeMedidaMaterial(lsCodMaterial)
                lsQuantidade = Format6(nQtdeRequisitada, glbMascaraQtdeMaterial.Mascara, 0, 0)
                lsValor = ""
                lsCustoMedio = ""
                lsLinhaItem1 = String6(8, " ")
                lsLinhaItem1 = lsLinhaItem1 & String6(10, " ")
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flStatusItem.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flDescricaoItem.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(3, " ")
                lsLinhaItem1 = lsLinhaItem1 & flSiglaUnidade.Value
                lsLinhaItem1 = lsLinhaItem1 & String6(16 - Len6(lsQuantidade), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsQuantidade
                lsLinhaItem1 = lsLinhaItem1 & String6(21 - Len6(lsValor), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsValor
                lsLinhaItem1 = lsLinhaItem1 & String6(17 - Len6(lsCustoMedio), " ")
                lsLinhaItem1 = lsLinhaItem1 & lsCustoMedio

                lsLinhaTitulo = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
                lsLinhaItem2 = "        Movimento    Operação      Material                                Unid       Quantidade                Valor      Custo Médio"


                If glbSaltouPagina Then

                    supImprimeLinha(lsLinhaTitulo, "<N>")
                    supImprimeLinha(lsLinhaItem2, "<N>")
                    supImprimeLinha("", "") 'Linha em Branco.

                End If

                'Impressão daQtde Pendente
                supImprimeLinha(lsLinhaItem1, "")

            End If

            rs.Close()
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' On error, rs is closed only if it was created.
        If Not rs Is Nothing Then rs.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Walks the grouped recordset from Imprime and filters its rows by the status boxes against
    ''' their summed quantities. The first kept row of each document prints a header line, then the
    ''' document's items through subMontaRelatorioItens. Requester subtotals, the overall delivered
    ''' total and the document count are printed at the end.
    ''' </summary>
    Public Sub subMontaRelatorioRequisicao(ByVal snpParametro As DAORecordset)
        'PROCEDIMENTO:            subMontaRelatorioRequisicao
        'OBJETIVO:                Procedimento utilizado para montar o relatório de produtos.
        'PARAMETROS:              snpParametro -> RecordSet correspondente ao relatório.
        'OBSERVAÇÃO:              Chamado pelo subMontaRelatorio
        Dim slParanTipoProduto As Short

        On Error GoTo Trata_Erro

        Dim lsLinhaLocal As String = ""
        Dim lsLinhaTitulo As String = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
        Dim lsLinhaItem1 As String = "        Movimento    Operação      Material                                Unid       Quantidade               Valor      Custo Médio"

        Dim flDsAlmoxarifado As New VB6FixedString(25)
        Dim flNrRequisicao As New VB6FixedString(15)
        Dim flDsLocal As New VB6FixedString(25)
        Dim flDsProjeto As New VB6FixedString(20)
        Dim flTamanhoLimite As New VB6FixedString(10)
        Dim flDtEmissao As New VB6FixedString(10)
        Dim flAplicacao As New VB6FixedString(10)
        Dim flcdUg As New VB6FixedString(4)
        Dim locCd As Short
        Dim locNrDocumento As String = ""

        ' The caller has already checked that the recordset is not empty, so reading the first
        ' row's requester is valid.
        snpParametro.MoveFirst()

        ' Seeding locCd with the first requester stops a subtotal and page break from appearing
        ' before the first document.
        locCd = snpParametro("cdOrgaoReduzido").Value

        ' The totals and the count are zeroed for each report, because subMontaRelatorioItens adds
        ' to these class fields.
        locValorTotal = Nothing
        locValorRequisitante = Nothing
        Dim locXX As String

        'Criado p/ contagem das Requisicoes Emitidas em fucao das Selecoes
        locqtde = Nothing

        Do While Not snpParametro.EOF
            'Vê se já foi impressa algum item da requisição caso esteja selecionado requisição pendente
            'e chkAtendida.Value não, para finalizar a iteração apartir do nrDocumento, ou esteja selecionado
            'requisição atendida e não pendente
            'Situações abaixo para Relatório Requisição = Se Atendida     : Qtd Atendida
            '                                                   Se Atendida E Pendente : Todas
            '                                                   Se Pendente            : Atendida E Fornecida
            '                                                   Nunca Atendida (n) E nunca antes Pendente (n)
            If chkAtendida.Value = 1 And chkPendente.Value = 1 Then     'Trata Caso 2=3
                'Apresenta todas as movimentações

            ElseIf chkAtendida.Value = 1 And chkPendente.Value = 0 Then     'Trata Caso 1=3
                'Apresenta aquelas que tenham itens fornecidos
                If snpParametro("qtdadeFornecida").Value < snpParametro("qtdadeRequisitada").Value Then
                    GoTo ProximoRecordset
                End If

            ElseIf chkAtendida.Value = 0 And chkPendente.Value = 0 Then     'Trata Caso 3=3
                'Apresenta aquelas que não tenham itens fornecidos
                If snpParametro("qtdadeFornecida").Value >= snpParametro("qtdadeRequisitada").Value Then
                    GoTo ProximoRecordset
                End If

            ElseIf chkAtendida.Value = 0 And chkPendente.Value = 1 Then     'Trata Caso 1=2 ** Alterado p/ > ( Era >= ) - 02/04/2010
                'Apresenta todos ja requisitados e ainda não entregues
                If snpParametro("qtdadeRequisitada").Value > snpParametro("qtdadeFornecida").Value Then 'Este esta ok, pois nunca trará quando qtdatend > qtdadereq
                    'Ok Imprime
                Else
                    GoTo ProximoRecordset
                End If
            End If

            ' A document can span several grouped rows (different requesters or operation groups),
            ' so only the first row with a new number prints. Filtered rows also record their
            ' number at ProximoRecordset, so a later row of the same document does not print
            ' either.
            If locNrDocumento <> snpParametro("nrDocumento").Value Then

                If glbRelatorioCancelado = True Then 'Verifica se foi cancelada a impressão
                    Exit Do
                End If

                ' With the requester break on, a change of requester prints the previous
                ' requester's delivered subtotal, zeroes it and starts a new page.
                If chkQuebraRequisitante.Value = 1 Then
                    If locCd <> snpParametro("cdOrgaoReduzido").Value Then
                        locXX = ""
                        supImprimeLinha(locXX, "")
                        locXX = " Valor Entregue para o Requisitante : " & Format6(locValorRequisitante, "0.00", 0, 0)
                        supImprimeLinha(locXX, "<N>")

                        locValorRequisitante = Nothing

                        locCd = snpParametro("cdOrgaoReduzido").Value

                        supNovaPagina()
                    End If
                End If

                ' Warehouse 0 has no record, so its name comes from the operation group: 10 and 11
                ' get fixed labels, and any other group keeps the field's previous value.
                If snpParametro("cdAlmoxarifado").Value = 0 Then
                    Select Case snpParametro("codOperacao").Value
                        Case 10
                            flDsAlmoxarifado.Value = "Bens Patrimoniais"
                        Case 11
                            flDsAlmoxarifado.Value = "Obras e Serviços"
                    End Select
                Else
                    flDsAlmoxarifado.Value = funProcuraDsAlmoxarifado(snpParametro("cdAlmoxarifado").Value)
                End If

                ' The UG is shown as four digits; for example, 12 prints as 0012.
                flcdUg.Value = Format6(snpParametro("cdUnidadeGestora").Value, "0000", 0, 0)
                flNrRequisicao.Value = snpParametro("nrDocumento").Value
                ' The requester description is looked up for the year of the start date.
                flDsLocal.Value = funProcuraDsLocal(snpParametro("cdOrgaoReduzido").Value, Year(CDate(mskdtInicial.FormattedText)))
                flDsProjeto.Value = funProcuraProjeto(snpParametro("cdAlmoxarifado").Value, snpParametro("nrDocumento").Value)
                flDtEmissao.Value = funProcuradtEmissao(snpParametro("cdAlmoxarifado").Value, snpParametro("nrDocumento").Value)
                flAplicacao.Value = funProcuraAplicacao(snpParametro("cdAlmoxarifado").Value, snpParametro("nrDocumento").Value)

                lsLinhaLocal = String6(2, " ")
                lsLinhaLocal = lsLinhaLocal & flcdUg.Value
                lsLinhaLocal = lsLinhaLocal & String6(2, " ")
                lsLinhaLocal = lsLinhaLocal & flDsAlmoxarifado.Value
                lsLinhaLocal = lsLinhaLocal & String6(4, " ")
                lsLinhaLocal = lsLinhaLocal & flNrRequisicao.Value
                lsLinhaLocal = lsLinhaLocal & String6(3, " ")
                lsLinhaLocal = lsLinhaLocal & flDsLocal.Value
                lsLinhaLocal = lsLinhaLocal & String6(3, " ")
                lsLinhaLocal = lsLinhaLocal & flDsProjeto.Value
                lsLinhaLocal = lsLinhaLocal & String6(2, " ")
                lsLinhaLocal = lsLinhaLocal & flDtEmissao.Value
                lsLinhaLocal = lsLinhaLocal & String6(2, " ")
                lsLinhaLocal = lsLinhaLocal & flAplicacao.Value

                lsLinhaTitulo = "  UG    Almoxarifado/Tipo Produto    Requisição        Requisitante                Projeto                  Emissão  Aplicação"
                lsLinhaItem1 = "        Movimento    Operação      Material                                Unid       Quantidade               Valor      Custo Médio"

                If glbSaltouPagina Then
                    supImprimeLinha(lsLinhaTitulo, "<N>")
                    supImprimeLinha(lsLinhaItem1, "<N>")
                End If

                locXX = ""
                supImprimeLinha(locXX, "")
                supImprimeLinha(lsLinhaLocal, "")


                'Chamada para montar relatório por item.
                If snpParametro("codOperacao").Value = 1 Or snpParametro("codOperacao").Value = 2 Then
                    slParanTipoProduto = 1

                ElseIf snpParametro("codOperacao").Value = 10 Then
                    slParanTipoProduto = 2

                ElseIf snpParametro("codOperacao").Value = 11 Then
                    slParanTipoProduto = 3

                End If

                subMontaRelatorioItens(slParanTipoProduto, snpParametro("cdAlmoxarifado").Value, snpParametro("nrDocumento").Value)


                'Total de Requisicoes Emitidas
                locqtde += 1
            End If
' Filtered rows jump here, so the current document number is recorded whether or not it was
' printed.
ProximoRecordset:
            locNrDocumento = snpParametro("nrDocumento").Value

            snpParametro.MoveNext()
        Loop

        'Imprime Ultimo Total
        If chkQuebraRequisitante.Value = 1 Then
            locXX = ""
            supImprimeLinha(locXX, "")
            locXX = " Valor Entregue para o Requisitante : " & Format6(locValorRequisitante, "0.00", 0, 0)
            supImprimeLinha(locXX, "<N>")
        End If

        locXX = ""
        supImprimeLinha(locXX, "")
        locXX = " Valor Total Entregue............... : " & Format6(locValorTotal, "0.00", 0, 0)
        supImprimeLinha(locXX, "<N>")

        ' The recordset opened in Imprime is closed here rather than by the caller.
        snpParametro.Close()
        snpParametro = Nothing

        locXX = ""
        supImprimeLinha(locXX, "")
        locXX = " Total de Requisições Listadas...... : " & locqtde
        supImprimeLinha(locXX, "<N>")
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

        'Tratamento de erros.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Not snpParametro Is Nothing Then snpParametro.Close()
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Accepts a requisition number. It must exist in the chosen warehouse, and its requester must
    ''' be allowed for the user in the start year unless the user sees every requester. Once it is
    ''' accepted, the requisition data is loaded and the filters are locked with both statuses
    ''' checked.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()
        '======================================================================================================================
        'OBJETIVO: Verifica se a requisição submetida é válida
        '======================================================================================================================
        Try

            ' Both dates must be filled: the permission check uses the start year, and Imprime
            ' later validates the period.
            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub
            If Not supCampoPreenchido(mskdtInicial) Then Exit Sub
            If Not supCampoPreenchido(mskdtFinal) Then Exit Sub
            If String.IsNullOrEmpty(txtnrRequisicao.Text) Then
                Exit Sub
            End If

            If Not funProcuraRequisicao(mskcdAlmoxarifado.Text, txtnrRequisicao.Text) Then
                supSMsgBox("Requisicao não cadastrada.", vbExclamation)
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            Else
                'Usa Rela de Relacao  USUARIOXORGAO.
                'Criado em 21/12/06
                ' Nova Funcao p/ Processura por Localizacao para Conferir se Usuario Permitido
                If Not funUsuarioXOrgaoVerificaPermissao(funProcuraLocalRequisicao(Val(mskcdAlmoxarifado.Text), txtnrRequisicao.Text), Year(CDate(mskdtInicial.FormattedText))) And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                    supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                    supVoltaCampo(txtnrRequisicao)
                    Exit Sub
                End If

            End If

            ' loccdLocalizacao, which mskcdLocalReduzido_Leave may have set, is passed along with
            ' the warehouse and the number.
            subProcuraDadosRequisicao(mskcdAlmoxarifado.Text, txtnrRequisicao.Text, loccdLocalizacao)

            txtnrRequisicao.Enabled = False
            mskcdLocalReduzido.Enabled = False
            mskdtInicial.Enabled = False
            mskdtFinal.Enabled = False


            ' A number is accepted only when it is filled, so both statuses are always checked at
            ' this point.
            If Trim(txtnrRequisicao.Text) <> "" Then
                chkAtendida.Value = 1
                chkPendente.Value = 1
            End If

            chkAtendida.Enabled = False
            chkPendente.Enabled = False

            mskcdAlmoxarifado.Enabled = False

            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
