Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMLIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls


''' <summary>
''' Controller for the requisition inquiry. The requisition and lot grids are filled from
''' locRequisicao and locLoteMaterial, whose slot 0 is never used, while the item grid is bound to a
''' recordset.
''' </summary>
Public Class clrConsultaRequisicao
    Inherits SUControlador

#Region " Campos WithEvents  "

    Public WithEvents trgRequisicao As ISUGrid
    Public WithEvents trgDetalhesMaterial As ISUGrid
    Public WithEvents trgItemRequisicao As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents picConsulta As ISUSSTab
    Public WithEvents lblnrRequisicao As ISULabel
    Public WithEvents lbldsMaterial As ISULabel
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents txtnrRequisicao As ISUMask
    Public WithEvents mskcdOrgao As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents txtLote As ISUMask
    Public WithEvents lbldsAlmoxarifado As ISULabel
    Public WithEvents lbldsOrgao As ISULabel
    Public WithEvents lbldsMaterial2 As ISULabel
    Public WithEvents picRequisicao As ISUPictureBox
    Public WithEvents picItemRequisicao As ISUPictureBox
    Public WithEvents picVencimento As ISUPictureBox
    Public WithEvents fraSituacao As ISUFrame
    Public WithEvents chkTipoProduto0 As ISUCheckBox
    Public WithEvents chkTipoProduto1 As ISUCheckBox
    Public WithEvents chkTipoProduto2 As ISUCheckBox
    Public WithEvents chkTipoRequisicao0 As ISUCheckBox
    Public WithEvents chkTipoRequisicao1 As ISUCheckBox

#End Region

#Region "Declaração de Variáveis "

    '==============================================================================
    ' NOME            :dtInicio 
    ' OBJETIVO        :Pega o conteudo da data início para variáveis    
    '==============================================================================
    Dim locdtInicio As String = ""

    '==============================================================================
    ' NOME            :dtFim 
    ' OBJETIVO        :Pega o conteudo da data fim para variáveis    
    '==============================================================================
    Dim locdtFim As String = ""

    '==============================================================================
    ' NOME            :SQL 
    ' OBJETIVO        :Pega a condição SQL    
    '==============================================================================
    Dim locSQL As String = ""
    '==============================================================================
    ' NOME            :locTabItens 
    ' OBJETIVO        :vetor usado para armazenar as pastas da picConsulta 
    '==============================================================================
    Dim locTabItens() As String

    '==============================================================================
    ' NOME            :locRequisicao 
    ' OBJETIVO        :Vetor utilizado para carregar o Grid    
    '==============================================================================
    Dim locRequisicao() As typRequisicao

    '==============================================================================
    ' NOME            :snpConsulta 
    ' OBJETIVO        :conjunto de registros com requisições     
    '==============================================================================
    Dim snpConsulta As DAORecordset

    '==============================================================================
    ' NOME            :locLoteMaterial 
    ' OBJETIVO        :Vetor utilizado para carregar o  Grid  dos lotes
    '==============================================================================
    Dim locLoteMaterial() As glbTabMaterial

    '==============================================================================
    ' NOME            :locMensagem 
    ' OBJETIVO        :Variavel utilizada nas procuras para guardar a mensagem 	
    '==============================================================================
    Dim locMensagem As String = ""

    '==============================================================================
    ' VARIABLE NAME : locPrimeiraVez 
    ' COMMENT       : Variável usada para evento paint   
    '==============================================================================
    Dim locPrimeiraVez As Boolean = True

#End Region

    '==============================================================================
    ' SUB NAME      : New
    ' COMMENT       : Cria o controlador associado ao formulário
    '==============================================================================
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#Region " Componentes Visuais (Avisos e Msgbox) "


    '==============================================================================
    ' SUB NAME      : mskUnidadeGestora_ButtonClick
    ' COMMENT       : Preenche o campo unidade gestora
    '==============================================================================
    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            ' chama a tela de consulta passando nome_tabela e nome_campo
            funConsultaTabela(78, "", False)

            ' Verifica se existe conteudo para retorno       
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                ' The selection is reset so the next lookup does not reuse it. Tab then moves
                ' focus so the field's Leave validation runs on the picked value.
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : mskUnidadeGestora_Leave
    ' COMMENT       : Valida o campo unidade gestora
    '==============================================================================
    Public Sub mskUnidadeGestora_Leave()
        ' The management unit is required. After it passes the unit and permission checks it is
        ' locked until Limpa.
        If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

        If mskUnidadeGestora.Text <> "" Then
            If Not funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If
            If Not fugValidaPermissaoUG(glbCdUsuario, Val(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If
            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            mskUnidadeGestora.Enabled = False
        Else
            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            supVoltaCampo(mskUnidadeGestora)
            Exit Sub
        End If
        If mskUnidadeGestora.Text <> "" Then
            ' Management units below 9990 allow only the first product type, so the other two
            ' boxes are cleared and locked. At 9990 or above the three boxes stay as they were,
            ' and the query later adds no management unit filter.
            If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
                chkTipoProduto0.Enabled = False
                chkTipoProduto1.Enabled = False
                chkTipoProduto2.Enabled = False
            End If
        End If
    End Sub

    '==============================================================================
    ' SUB NAME      : picConsulta_Click
    ' COMMENT       : Não permite a mudança de folha enquanto o conteúdo estiver 
    '                 ativo
    '==============================================================================
    Public Sub picConsulta_Click()
        Select Case picConsulta.Tab
            Case 0
                ' Verifica se o grid de requisição está ativo
                If trgRequisicao.Enabled Then
                    supVoltaCampo(trgRequisicao)
                End If
            Case 1
                ' The tab labels show the selected requisition and its requester, taken from the
                ' requisition grid's current row.
                lblnrRequisicao.Caption = Trim(trgRequisicao.ColumnText(4)) & "   -   Requisitante: "
                lblnrRequisicao.Caption = lblnrRequisicao.Caption & trgRequisicao.ColumnText(6)
                ' Verifica se o grid de Itens da requisição está ativo
                If trgItemRequisicao.Enabled Then
                    supVoltaCampo(trgItemRequisicao)
                End If
            Case 2
                ' The material description is filled only when an item row is current.
                If Not trgItemRequisicao.Recordset Is Nothing Then
                    If Not trgItemRequisicao.Recordset.EOF Then
                        lbldsMaterial.Caption = Trim(funProcuraDaProduto(trgItemRequisicao.Recordset("cdMaterial").Value, trgItemRequisicao.Recordset("tpProduto").Value, 0)) & "   -   Unidade Medida: "
                        lbldsMaterial.Caption = lbldsMaterial.Caption & Trim(funProcuraUnidadeMedida(trgItemRequisicao.Recordset("cdMaterial").Value))
                    End If
                End If
                ' Verifica se o grid de detalhes do material está ativo
                If trgDetalhesMaterial.Enabled Then
                    supVoltaCampo(trgDetalhesMaterial)
                End If

        End Select

    End Sub

    '==============================================================================
    ' SUB NAME      : sbbButtonBar_Consulta
    ' COMMENT       : Monta a consulta das requisições conforme os filtros informados
    '==============================================================================
    Public Sub sbbButtonBar_Consulta()
        ' Any failure, including one inside the per-row loop, ends up in the translated message at
        ' Trata_Erro.
        On Error GoTo Trata_Erro

        Dim locOrigem As String = ""

        ' Verifica se o campo esta preenchido
        If Val(mskUnidadeGestora.Text) <> 0 Then
            If Not supCampoPreenchido(mskUnidadeGestora) Then
                Exit Sub
            End If
        End If

        ' The two situation boxes exist only in pending-requisition mode, and at least one of them
        ' must be checked.
        If glbinRequisicaoPendente = -1 Then
            If chkTipoRequisicao0.Value = 0 And chkTipoRequisicao1.Value = 0 Then
                supSMsgBox("Escolha ao menos uma situação !", vbExclamation)
                supVoltaCampo(chkTipoRequisicao0)
                Exit Sub
            End If
        End If

        ' With no product type checked, the first type is checked so the operation list built
        ' below is never empty.
        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            chkTipoProduto0.Value = 1
        End If

        ' Verifica se a data inicial é válida
        If Not supValidaData(mskdtInicio, locdtInicio) Then
            Exit Sub
        End If
        ' Verifica se a data final é válida
        If Not supValidaData(mskdtFim, locdtFim) Then
            Exit Sub
        End If


        ' A true result from funComparaData means the range was rejected, and the query stops.
        If funComparaData(mskdtInicio, mskdtFim) Then
            Exit Sub
        End If

        'Prepara a tela para receber os dados da consulta
        trgRequisicao.Enabled = True
        trgItemRequisicao.Enabled = True
        trgDetalhesMaterial.Enabled = True


        'cria a condição SQL que será usada na consulta
        locOrigem = "("
        If chkTipoProduto0.Value = 1 Then
            locOrigem = locOrigem & "1, 2, "
        End If
        If chkTipoProduto1.Value = 1 Then
            locOrigem = locOrigem & "10, "
        End If
        If chkTipoProduto2.Value = 1 Then
            locOrigem = locOrigem & "11, "
        End If
        locOrigem = Left(locOrigem, Len6(locOrigem) - 2) & ")"

        'monta o comando SQL da consulta
        glbSQL = "SELECT RIGHT('0000' + CAST(A.cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora, M.cdAlmoxarifado, M.nrDocumento, M.cdOrgaoReduzido,"
        glbSQL = glbSQL & " MAX(M.dtMovimento) AS dtMovimento, SUM(M.qtdeRequisitada) as qtdadeRequisitada,"
        glbSQL = glbSQL & " SUM(M.qtdeFornecida) as qtdadeFornecida,"
        ' Operations 1 and 2 are reported together as 1, 10 stays 10 and every other code becomes
        ' 11. The GROUP BY repeats this exact expression, so both must change together or the
        ' query stops grouping by it.
        glbSQL = glbSQL & " IIf(M.cdOperacao = 1 Or M.cdOperacao = 2, 1, IIf(M.cdOperacao = 10, 10, 11)) AS codOperacao"
        glbSQL = glbSQL & " FROM Movimento M"
        glbSQL = glbSQL & " LEFT JOIN Almoxarifado A ON A.cdAlmoxarifado = M.cdAlmoxarifado"
        ' The parenthesis opened before M.cdOperacao is closed right after the warehouse group,
        ' so the filters that follow are plain AND conditions.
        glbSQL = glbSQL & " WHERE (M.cdOperacao IN " & locOrigem
        glbSQL = glbSQL & " AND (M.cdAlmoxarifado IN"
        glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
        ' Limits warehouses to those granted to the user; warehouse 0 passes whatever the
        ' permissions are.
        glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
        ' Closes the warehouse group and the group opened before M.cdOperacao.
        glbSQL = glbSQL & " OR M.cdAlmoxarifado = 0))"

        If mskUnidadeGestora.Text <> "" Then
            If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                ' Only codes below 9990 narrow the query to one management unit; at 9990 or above
                ' every permitted warehouse is searched.
                glbSQL = glbSQL & " AND A.cdUnidadeGestora = " & Convert.ToInt32(mskUnidadeGestora.Text)
            End If
        End If

        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If

        If txtnrRequisicao.Text <> "" Then
            ' The requisition number is written between double quotes, with any double quote
            ' inside it doubled.
            glbSQL = glbSQL & " AND M.nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        If mskdtInicio.Text <> "" Then
            ' The date is written month first between # signs, whatever order the field uses.
            glbSQL = glbSQL & " AND M.dtMovimento >= " & Chr(35) & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & Chr(35)
        End If

        If mskdtFim.Text <> "" Then
            glbSQL = glbSQL & " AND M.dtMovimento <= " & Chr(35) & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & Chr(35)
        End If

        If mskcdOrgao.Text <> "" Then
            glbSQL = glbSQL & " AND M.cdOrgaoReduzido = " & Val(mskcdOrgao.Text)
        End If

        If mskcdMaterial.Text <> "" Then
            glbSQL = glbSQL & " AND M.cdMaterial = " & Val(mskcdMaterial.Text)

            ' Verifica se tem informação do lote
            If Val(txtLote.Text) > 0 Then
                glbSQL = glbSQL & " AND M.NRLANCAMENTO IN (SELECT MOVIMENTOVENCIMENTO.NRLANCAMENTO FROM MOVIMENTOVENCIMENTO"
                glbSQL = glbSQL & " WHERE MOVIMENTOVENCIMENTO.NRLANCAMENTO = M.NRLANCAMENTO"
                ' Single quotes in the lot are doubled so they stay inside the literal.
                glbSQL = glbSQL & " AND MOVIMENTOVENCIMENTO.NRLOTE ='" & Replace(txtLote.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND MOVIMENTOVENCIMENTO.QTDEMOVIMENTADA > 0)"
            End If
        End If

        ' Users who may consult every organ skip this restriction; everyone else is limited to
        ' their own organs.
        If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(True) Then
            glbSQL = glbSQL & " AND M.cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        glbSQL = glbSQL & " GROUP BY M.cdAlmoxarifado, M.nrDocumento, M.cdOrgaoReduzido, A.cdUnidadeGestora,"
        glbSQL = glbSQL & " IIf(M.cdOperacao = 1 Or M.cdOperacao = 2, 1, IIf(M.cdOperacao = 10, 10, 11))"
        glbSQL = glbSQL & " ORDER BY M.cdAlmoxarifado, M.nrDocumento"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpConsulta) Then
            Exit Sub
        End If

        'Verifica se foi encontrado algum registro
        If snpConsulta.EOF Then
            snpConsulta.Close()
            ' The query returned nothing, so the form is cleared before returning.
            supSMsgBox("Não existem requisições para a seleção !", vbExclamation)
            supLimpaForm(Form)
            Exit Sub
        End If

        ' Results above 8000 rows are rejected and the user is asked to narrow the filters.
        If snpConsulta.RecordCount > 8000 Then
            snpConsulta.Close()
            supSMsgBox("Atenção! Dentro desses parâmetros, existem muitos registros a serem listados." & vbCr &
                        "Selecione outros parâmetros e tente novamente.", vbExclamation)
            supLimpaForm(Form)
            Exit Sub
        End If

        'Verificar se exite requisição já devolvida, nesta situação não dever ser listada
        Do While Not snpConsulta.EOF
            ' The situation filter applies only when one of the two boxes is unchecked. With the
            ' first box checked, only requisitions whose requested total equals the supplied total
            ' are kept; otherwise only those where the two totals differ are kept.
            If glbinRequisicaoPendente And (chkTipoRequisicao0.Value = 0 Or chkTipoRequisicao1.Value = 0) Then
                If chkTipoRequisicao0.Value = 1 Then
                    If snpConsulta("qtdadeRequisitada").Value <> snpConsulta("qtdadeFornecida").Value Then
                        ' A skipped row gets no array slot, so the grid count below excludes it.
                        GoTo ProximoRegistro
                    End If
                Else
                    If snpConsulta("qtdadeRequisitada").Value = snpConsulta("qtdadeFornecida").Value Then
                        GoTo ProximoRegistro
                    End If
                End If
            End If

            ' Slot 0 stays empty since subInicializaCampos sizes the array with ReDim (0), so
            ' UBound6 equals the number of requisitions kept. Rows are appended to whatever the
            ' array already holds; only subInicializaCampos empties it.
            ReDim Preserve locRequisicao(UBound6(locRequisicao, 1) + 1)
            locRequisicao(UBound6(locRequisicao, 1)).cdOperacao = snpConsulta("codOperacao").Value

            If Not IsNull(snpConsulta("cdUnidadeGestora")) Then
                locRequisicao(UBound6(locRequisicao, 1)).cdUnidadeGestora = snpConsulta("cdUnidadeGestora").Value
                locRequisicao(UBound6(locRequisicao, 1)).dsUnidadeGestora = FunRetornaDsUnidadeGestora(CInt(snpConsulta("cdUnidadeGestora").Value))
            End If

            locRequisicao(UBound6(locRequisicao, 1)).cdAlmoxarifado = snpConsulta("cdAlmoxarifado").Value
            locRequisicao(UBound6(locRequisicao, 1)).nrRequisicao = snpConsulta("nrDocumento").Value
            locRequisicao(UBound6(locRequisicao, 1)).cdOrgaoReduzido = snpConsulta("cdOrgaoReduzido").Value


            glbSQL = "SELECT dsProjeto FROM Requisicao, Projeto WHERE cdAlmoxarifado = " & snpConsulta("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND nrRequisicao = '" & Replace(CStr(snpConsulta("nrDocumento").Value), "'", "''") & "'"
            glbSQL = glbSQL & " AND Requisicao.cdProjeto = Projeto.cdProjeto"

            ' Called without a recordset argument, so the result is read from glbSnapShot just
            ' below. This runs one extra query for every requisition kept, up to the 8000-row
            ' limit.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma) Then
                Exit Sub
            End If

            If Not glbSnapShot.EOF Then
                locRequisicao(UBound6(locRequisicao, 1)).dsProjeto = glbSnapShot("dsProjeto").Value
            End If

            ' glbSnapShot is reused on the next pass of the loop, so it is closed before moving
            ' on.
            glbSnapShot.Close()

            locRequisicao(UBound6(locRequisicao, 1)).dtMovimento = snpConsulta("dtMovimento").Value

ProximoRegistro:


            snpConsulta.MoveNext()
        Loop

        'Verifica se foi encontrado algum registro
        If UBound6(locRequisicao, 1) = 0 Then
            supSMsgBox("Não existem requisições para a seleção !", vbExclamation)
            supLimpaForm(Form)
            Exit Sub
        End If

        'Joga no grid as informações
        trgRequisicao.Rows = UBound6(locRequisicao, 1)
        trgRequisicao.Refresh(0)
        ' After a successful query the filters are locked; Limpa unlocks them through
        ' subInicializaCampos.
        sbbButtonBar.Buttons("Consulta").Enabled = False
        mskdtInicio.Enabled = False
        mskdtFim.Enabled = False
        If glbinRequisicaoPendente = -1 Then
            chkTipoRequisicao0.Enabled = False
            chkTipoRequisicao1.Enabled = False
        End If
        chkTipoProduto0.Enabled = False
        chkTipoProduto1.Enabled = False
        chkTipoProduto2.Enabled = False
        mskcdAlmoxarifado.Enabled = False
        lbldsAlmoxarifado.Enabled = False
        txtnrRequisicao.Enabled = False

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub


    '==============================================================================
    ' SUB NAME      : mskcdAlmoxarifado_ButtonClick
    ' COMMENT       : Preenche o conteudo do campo Almoxarifado
    '==============================================================================
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            'Pega a unidade gestora informada para a consulta
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            ' chama a tela de consulta passando nome_tabela e nome_campo
            funConsultaTabela(16, "", False)
            ' Verifica se existe conteudo para retorno       
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : trgRequisicao_FetchToolTip
    ' COMMENT       : Mostra a descrição da unidade gestora como dica
    '==============================================================================
    Public Sub trgRequisicao_FetchToolTip(ByVal Row As Integer, ByVal col As Short,
                                         ByVal ColumnText As String, ByRef Value As String)
        Try
            Select Case col
                Case 1
                    ' The tooltip is empty when the row had no management unit, since the
                    ' description is filled only then.
                    Value = locRequisicao(Row).dsUnidadeGestora
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : txtLote_ButtonClick
    ' COMMENT       : Preenche o campo lote da tabela materialvencimento
    '==============================================================================
    Public Sub txtLote_ButtonClick()
        Try
            ' Verifica se o campo esta preenchido
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            glbSQL = "SELECT  * FROM MaterialVencimento WHERE cdMaterial = " & Val(mskcdMaterial.Text)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            ' Lots are listed by validity date, then by lot number.
            glbSQL = glbSQL & " ORDER BY dtValidade, nrLote"

            ' chama a tela de consulta passando nome_tabela e nome_campo
            funConsultaTabela(999, "", False)
            ' Verifica se existe conteudo para retorno       
            If glbItemSelect <> "" Then
                ' The picked lot goes into the field, and Tab moves focus so txtLote_Leave puts it
                ' in upper case.
                txtLote.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : mskcdMaterial_ButtonClick
    ' COMMENT       : Preenche o conteúdo do campo cdMaterial
    '==============================================================================
    Public Sub mskcdMaterial_ButtonClick()
        Try
            ' chama a tela de consulta passando nome_tabela e nome_campo
            funConsultaTabela(12, "", False)
            ' Verifica se existe conteudo para retorno       
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : mskcdOrgao_ButtonClick
    ' COMMENT       : Preenche o campo órgão requisitante
    '==============================================================================
    Public Sub mskcdOrgao_ButtonClick()
        Try
            'Pega o ano da data inicial
            glbParametro = Year(mskdtInicio.FormattedText)

            'chama a tela de consulta passando nome_tabela e nome_campo
            funConsultaTabela(53, 1, False)

            'Verifica se existe conteudo para retorno		
            If glbItemSelect <> "" Then
                mskcdOrgao.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : txtnrRequisicao_ButtonClick
    ' COMMENT       : Preenche o campo nrRequisição
    '==============================================================================
    Public Sub txtnrRequisicao_ButtonClick()
        Try
            ' Application B is labelled as patrimonial goods, O as works and services, and every
            ' other value as consumption material.
            glbSQL = "SELECT iif(inAplicacao = 'B', 'Bens Patrimoniais', "
            glbSQL = glbSQL & " iif(inAplicacao = 'O', 'Obras e Serviços', "
            glbSQL = glbSQL & " 'Material de Consumo')) AS Aplicacao, Requisicao.*"
            glbSQL = glbSQL & " FROM Requisicao "
            glbSQL = glbSQL & " WHERE (Requisicao.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "
            glbSQL = glbSQL & " OR Requisicao.cdAlmoxarifado = 0) "

            If mskcdAlmoxarifado.Text <> "" Then glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)

            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao >= #" & Format6(mskdtInicio.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.dtRequisicao <= #" & Format6(mskdtFim.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            End If

            locSQL = ""

            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & "(Requisicao.inAplicacao = 'I' OR Requisicao.inAplicacao = 'E')"
            End If
            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & "Requisicao.inAplicacao = 'B' "
            End If
            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & "Requisicao.inAplicacao = 'O' "
            End If
            If locSQL <> "" Then glbSQL = glbSQL & " AND (" & locSQL & ")"

            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(True) Then
                ' Here the organ column is cdLocalReduzido of Requisicao, while the main query
                ' filters cdOrgaoReduzido of Movimento.
                glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            'Chama a consulta 
            funConsultaTabela(31, "", False)

            ' Verifica se existe conteudo para retorno
            If glbItemSelect <> "" Then
                ' supRetiraRetorno is called twice in this order. The first value goes to the
                ' warehouse and the second to the requisition number, so swapping the lines swaps
                ' the fields.
                mskcdAlmoxarifado.Text = supRetiraRetorno()
                txtnrRequisicao.Text = supRetiraRetorno()
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '==============================================================================
    ' SUB NAME      : sbbButtonBar_Limpa
    ' COMMENT       : Limpa a tela para uma nova consulta
    '==============================================================================
    Public Sub sbbButtonBar_Limpa()
        Try
            ' Returning to the first tab before clearing keeps the item and lot tabs from showing
            ' emptied grids.
            picConsulta.Tab = 0
            mskcdOrgao.Clear()
            mskcdOrgao.Enabled = True
            lbldsOrgao.Enabled = True
            lbldsOrgao.Caption = ""
            mskcdMaterial.Clear()
            mskcdMaterial.Enabled = True
            lbldsMaterial2.Caption = ""
            txtLote.Clear()
            txtnrRequisicao.Clear()
            mskdtInicio.Clear()
            mskdtFim.Clear()
            ' The lot stays disabled until a material that controls expiry is chosen.
            txtLote.Enabled = False

            'Limpa a unidade gestora
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True

            'Limpa os outros itens da tela
            subInicializaCampos()
            'coloca o foco no campo unidade gestora
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : Form_Load
    'OBJETIVO   : Prepara a tela na carga do formulário
    '=============================================================================
    Public Sub Form_Load()
        Try
            ' Chama função que centraliza o formulário.    
            supCentralizaForm(Form)

            ' Chama função que faz os labels necessários ficarem transparentes
            supTornaLabelTransparente(Form)

            ' Chama função que atribui os botões da Button Bar para o usuário logado
            supAtribuiPermissaoBotoes(Form)

            ' Quantity columns use the movement mask, so their decimals follow the configured
            ' material quantity format.
            trgItemRequisicao.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgItemRequisicao.Column(8).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgItemRequisicao.Column(9).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgItemRequisicao.Column(10).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgItemRequisicao.Column(11).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)

            'Traz as mascaras das quantidades do Grid de Lote Material
            trgDetalhesMaterial.Column(3).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgDetalhesMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)
            trgDetalhesMaterial.Column(5).Mask = glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO)

            ' Inicializa os campos e variáveis
            subInicializaCampos()

            ' Monta o grid de detalhe 
            subMontaColunasTrueGrid()

            ' Carrega vetor com nomes das pastas
            '-----------------------------------

            ' vetor com nomes das pastas
            ReDim locTabItens(3)

            ' nome dos itens no vetor
            locTabItens(1) = "&Requisições"
            locTabItens(2) = "&Itens da requisição"
            locTabItens(3) = "&Detalhes do material"

            picConsulta.Tab = 0

            ' Verifica se campo lote está habilitado para o preenchimento
            txtLote.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : Form_Paint
    'OBJETIVO   : **** Evento Paint do Form ****
    '=============================================================================
    Public Sub Form_Paint()
        Try
            'se for a primeira vez
            If locPrimeiraVez Then

                'Indica que não será a primeira vez que entra no form
                locPrimeiraVez = False

                'Limpa form
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : Form_Unload
    'OBJETIVO   : ***** Evento Unload do Form ****
    '=============================================================================
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            ' Fecha o conjunto de registros 
            If Not snpConsulta Is Nothing Then snpConsulta.Close()

        Catch ex As Exception
            supTrataErro(Err(), Nothing)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : mskcdAlmoxarifado_Leave
    'OBJETIVO   : Valida o campo cdAlmoxarifado
    '=============================================================================
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            'verifica se o cdAlmoxarifado foi informado
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                Exit Sub
            End If

            locMensagem = ""
            ' Verifica se a almoxarifado pertence a unidadeGestora
            If mskUnidadeGestora.Text <> "" AndAlso Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                ' obtem a descrição do almoxarifado escolhido
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            Else
                ' obtem a descrição do almoxarifado escolhido
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                If lbldsAlmoxarifado.Caption = "" Then
                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            'valida a permissão do usuário a este almoxarifado
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' The dates are overwritten with the month of the warehouse's movement date, replacing
            ' whatever the user typed before.
            subInicializaDatas()

            'desabilita o campo cdAlmoxarifado
            mskcdAlmoxarifado.Enabled = False
            lbldsAlmoxarifado.Enabled = False

            'habilita o botão consulta
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            If glbinRequisicaoPendente = -1 Then
                chkTipoRequisicao0.Enabled = True
                chkTipoRequisicao1.Enabled = True
            End If

            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : mskCdMaterial_Leave
    'OBJETIVO   : Valida o campo cdMaterial
    '=============================================================================
    Public Sub mskCdMaterial_Leave()
        Dim snpMaterialVencimento As DAORecordset

        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            ' An empty or zero material disables the field and leaves the lot disabled.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                mskcdMaterial.Enabled = False
                Exit Sub
            End If

            ' Obtem a descrição do material escolhido
            lbldsMaterial2.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
            If lbldsMaterial2.Caption = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Valida a informação de Lote somente se o material controla vencimento
            glbSQL = "SELECT inControleVencimento FROM PRODUTO"
            glbSQL = glbSQL & " WHERE CDMATERIAL = " & Val(mskcdMaterial.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpMaterialVencimento) Then
                Exit Sub
            End If

            ' Se o produto controla vencimento
            If Not snpMaterialVencimento.EOF Then
                ' Controla vencimento?
                If snpMaterialVencimento("inControleVencimento").Value Then
                    ' habilita campo lote
                    txtLote.Enabled = True
                    ' coloca o foco no campo lote
                    supVoltaCampo(txtLote)
                End If
            End If

            ' The recordset is closed only when the lookup succeeded; early exits above return
            ' before this.
            snpMaterialVencimento.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub


    '=============================================================================
    ' EVENTO       : mskcdOrgao_Leave
    ' COMMENT      : Valida o campo cdOrgaoReduzido
    '=============================================================================
    Public Sub mskcdOrgao_Leave()
        Dim locCompletaOrgao As String = ""

        Try
            ' Verifica se o campo foi preenchido corretamenre
            If Not supValidaCampo(mskcdOrgao) Then Exit Sub

            'inicializa campos
            lbldsOrgao.Caption = ""

            ' Se o campo não é nulo, tenta localizar um órgão com este código
            If mskcdOrgao.Text <> "" Then

                locCompletaOrgao = funProcuraLocalizacao_CM(CInt(mskcdOrgao.Text), CShort(Year(mskdtInicio.FormattedText)), "TODOS")
                If locCompletaOrgao = "" Then
                    supSMsgBox("Órgão requisitante não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdOrgao)
                    Exit Sub
                Else
                    If Left(locCompletaOrgao, 1) = "S" Then
                        ' A result starting with "S" replaces the typed code with the text between
                        ' position 2 and the first space. For "S15 Saude" the field gets "15" and
                        ' the caption "Saude".
                        mskcdOrgao.Text = Mid(locCompletaOrgao, 2, InStr(locCompletaOrgao, " ") - 2)
                        lbldsOrgao.Caption = Right(locCompletaOrgao, Len6(locCompletaOrgao) - InStr(locCompletaOrgao, " "))
                    Else
                        ' Otherwise the typed code is kept and everything after the first space
                        ' becomes the description.
                        lbldsOrgao.Caption = Right(locCompletaOrgao, Len6(locCompletaOrgao) - InStr(locCompletaOrgao, " "))
                    End If
                End If
                ' Users who may consult every organ skip this permission check.
                If Not funUsuarioXOrgaoVerificaPermissao(CInt(mskcdOrgao.Text), Year(mskdtInicio.FormattedText)) And Not funUsuarioXOrgaoInConsultaTotal(True) Then
                    supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                    supVoltaCampo(mskcdOrgao)
                    Exit Sub
                End If
            End If

            'Desabilita o campo  para não mudar o foco com o mouse
            mskcdOrgao.Enabled = False
            lbldsOrgao.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

    '=============================================================================    
    'EVENTO     : mskdtFim_Leave
    'OBJETIVO   : Valida a data final
    '=============================================================================
    Public Sub mskdtFim_Leave()
        Try
            'Verifica se o campo data esta nulo
            If Not supValidaCampo(mskdtFim) Then Exit Sub

            'Verifica se a data foi preenchida
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub

            'Compara se a data final for maior do que a inicial 
            funComparaData(mskdtInicio, mskdtFim)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

    '=============================================================================    
    'EVENTO     : MskDtInicio_Leave
    'OBJETIVO   : Valida a data inicial
    '=============================================================================
    Public Sub MskDtInicio_Leave()
        Try
            ' Verifica se o campo data esta nulo
            ' Verifica se a data foi informada
            If Not supValidaCampo(mskdtInicio) Then Exit Sub

            'Se a data inicial for preenchida a variável locdtInicio recebe o valor inicial da data
            If supValidaData(mskdtInicio, locdtInicio) Then
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

    '=============================================================================
    ' SUB NAME      : subInicializaCampos
    ' COMMENT       : Deixa todos os campos como eram quando o form foi carregado    
    '=============================================================================
    Private Sub subInicializaCampos()
        On Error GoTo Trata_Erro

        'limpa os campos da tela
        mskcdAlmoxarifado.Clear()
        lbldsAlmoxarifado.Caption = ""
        txtnrRequisicao.Clear()
        lblnrRequisicao.Caption = ""
        lbldsMaterial.Caption = ""
        If glbinRequisicaoPendente = -1 Then
            chkTipoRequisicao0.Value = 1
            chkTipoRequisicao1.Value = 1
        End If
        chkTipoProduto0.Value = 1
        chkTipoProduto1.Value = 0
        chkTipoProduto2.Value = 0

        ' Habilita o botão consulta

        sbbButtonBar.Buttons("Consulta").Enabled = True

        ' Habilita os campos da tela
        mskcdAlmoxarifado.Enabled = True
        lbldsAlmoxarifado.Enabled = True
        txtnrRequisicao.Enabled = True
        If glbinRequisicaoPendente = -1 Then
            chkTipoRequisicao0.Enabled = True
            chkTipoRequisicao1.Enabled = True
        End If
        chkTipoProduto0.Enabled = True
        chkTipoProduto1.Enabled = True
        chkTipoProduto2.Enabled = True
        mskdtInicio.Enabled = True
        mskdtFim.Enabled = True

        ' Coloca uma data inicial e final
        If String.IsNullOrEmpty(mskdtInicio.Text) Then
            ' Dates are filled only when empty. Limpa clears them first, so it always resets them
            ' to the current month.
            mskdtInicio.Text = "01/" & Format6(Now(), "mm/yyyy", 0, 0)
        End If
        If String.IsNullOrEmpty(mskdtFim.Text) Then
            ' One month after the first day, minus one day, is that month's last day, so 01/04
            ' gives 30/04.
            mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
        End If

        'Coloca o numero de linhas dos grids para 0
        trgRequisicao.Clear()
        trgRequisicao.Refresh(0)
        trgItemRequisicao.Clear()
        trgItemRequisicao.Refresh(0)
        trgDetalhesMaterial.Clear()
        trgDetalhesMaterial.Refresh(0)

        ' Desabilita os grids para consulta  
        trgRequisicao.Enabled = False
        trgItemRequisicao.Enabled = False
        trgDetalhesMaterial.Enabled = False

        ' Limpa os vetores    
        ReDim locRequisicao(0)
        ReDim locLoteMaterial(0)
        trgDetalhesMaterial.Rows = 0
        trgDetalhesMaterial.Refresh(0)

        ' Limpa o conjunto de registros   
        '=================================
        On Error Resume Next

        ' On the first load snpConsulta may not exist yet, and it may already be closed. Resume
        ' Next keeps either case from raising.
        snpConsulta.Close()

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)

    End Sub

    '=============================================================================
    ' SUB NAME      : subInicializaDatas
    ' COMMENT       : Preenche os campos data Início e Data fim    
    '=============================================================================
    Private Sub subInicializaDatas()
        Dim snpUltimoInventario As DAORecordset

        Try
            ' Busca nas tabelas de movimentação a última data de entrada do almoxarifado 
            '==================================================================================
            glbSQL = "SELECT * FROM DataMovimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND DataMovimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpUltimoInventario) Then
                Exit Sub
            End If

            ' se não há registro para a movimentação a data inicial será a primeira do mês corrente
            '=======================================================================================

            If snpUltimoInventario.EOF Then
                ' No separators are written here, so month 3 gives "0103" followed by the year.
                mskdtInicio.Text = "01" & Format6(Month(Now()), "00", 0, 0) & Year(Now())

                'Coloca a data final como o último dia do mês inicial
                mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
            Else
                'Coloca a data inicial como o primeiro dia do mês do movimento
                mskdtInicio.Text = "01" & Format6(Month(snpUltimoInventario("dtMovimento").Value), "00", 0, 0) & Year(snpUltimoInventario("dtMovimento").Value)

                'Coloca a data final como o último dia do mês inicial
                mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
            End If

            snpUltimoInventario.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================
    ' SUB NAME      : subMontaColunasTrueGrid
    ' COMMENT       : Monta o cabeçalho do grid dependendo das opções setadas
    '                 no momento    
    '=============================================================================
    Private Sub subMontaColunasTrueGrid()
        Try
            'Verifica se há controle de requisição pendente
            '==============================================

            If glbinRequisicaoPendente = -1 Then
                trgItemRequisicao.ColumnVisible(1) = True
                trgItemRequisicao.ColumnVisible(2) = False
                trgItemRequisicao.ColumnVisible(3) = True
                trgItemRequisicao.ColumnVisible(4) = False
                trgItemRequisicao.ColumnVisible(5) = True
                trgItemRequisicao.ColumnVisible(6) = True
                trgItemRequisicao.ColumnVisible(7) = False
                trgItemRequisicao.ColumnVisible(8) = False
                trgItemRequisicao.ColumnVisible(9) = True
                trgItemRequisicao.ColumnVisible(10) = True
                trgItemRequisicao.ColumnVisible(11) = True
                trgItemRequisicao.ColumnVisible(12) = False
                trgItemRequisicao.ColumnVisible(13) = True
                trgItemRequisicao.ColumnVisible(14) = False
                trgItemRequisicao.ColumnVisible(15) = True
                fraSituacao.Visible = True
            Else
                trgItemRequisicao.ColumnVisible(1) = False
                trgItemRequisicao.ColumnVisible(2) = False
                trgItemRequisicao.ColumnVisible(3) = False
                trgItemRequisicao.ColumnVisible(4) = False
                trgItemRequisicao.ColumnVisible(5) = True
                trgItemRequisicao.ColumnVisible(6) = True
                trgItemRequisicao.ColumnVisible(7) = True
                trgItemRequisicao.ColumnVisible(8) = True
                trgItemRequisicao.ColumnVisible(9) = False
                trgItemRequisicao.ColumnVisible(10) = True
                trgItemRequisicao.ColumnVisible(11) = True
                trgItemRequisicao.ColumnVisible(12) = True
                trgItemRequisicao.ColumnVisible(13) = False
                trgItemRequisicao.ColumnVisible(14) = True
                trgItemRequisicao.ColumnVisible(15) = False
                fraSituacao.Visible = False
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : trgDetalhesMaterial_Fetch
    'OBJETIVO   : Carrega o vetor com os valores q serão colocados na Grid
    'PARAMETROS : (Row) Linha corrente da Grid
    '             (col) Coluna corrente da Grid
    '             (Value) Valor que será armazenado na linha e coluna corrente da Grid
    '=============================================================================
    Public Sub trgDetalhesMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDetalhesMaterial.Fetch
        Dim snpLoteMovimento As DAORecordset

        On Error GoTo Trata_Erro

        Select Case col
            Case 1
                Value = locLoteMaterial(Row).lote
            Case 2
                Value = locLoteMaterial(Row).dtValidade
            Case 3
                Value = locLoteMaterial(Row).qtdeMaterial
            Case 4
                ' Starts at zero so a lot with no matching movement shows 0.
                Value = "0"
                ' Verifica a quantidade devolvida
                glbSQL = "SELECT SUM(MOVIMENTOVENCIMENTO.QTDEMOVIMENTADA) as QTDEMOVIMENTADA"
                glbSQL = glbSQL & " FROM MOVIMENTO, MOVIMENTOVENCIMENTO"
                glbSQL = glbSQL & " WHERE MOVIMENTO.NRLANCAMENTO = MOVIMENTOVENCIMENTO.NRLANCAMENTO"
                glbSQL = glbSQL & " AND NRLOTE = '" & Replace(CStr(locLoteMaterial(Row).lote), "'", "''") & "'"
                ' An empty requisition cell is sent as a single space rather than an empty
                ' literal. The lot's quantity is summed over operation 3 movements whose
                ' requisition or document number matches.
                glbSQL = glbSQL & " AND (MOVIMENTO.NRREQUISICAO = '" & Replace(If(trgRequisicao.ColumnText(4) = "", " ", trgRequisicao.ColumnText(4)), "'", "''") & "'"
                glbSQL = glbSQL & " OR MOVIMENTO.NRDOCUMENTO = '" & Replace(If(trgRequisicao.ColumnText(4) = "", " ", trgRequisicao.ColumnText(4)), "'", "''") & "')"
                glbSQL = glbSQL & " AND MOVIMENTO.CDOPERACAO = 3"

                ' This query runs each time the grid fetches column 4 of a lot row.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpLoteMovimento) Then
                    Exit Sub
                End If

                If Not snpLoteMovimento.EOF Then
                    ' SUM yields null when no movement matches, which is shown as 0.
                    Value = If(IsNull(snpLoteMovimento("qtdeMovimentada")), 0, snpLoteMovimento("qtdeMovimentada").Value)
                End If

                snpLoteMovimento.Close()
            Case 5
                ' Reads the texts already in columns 3 and 4 of the row, treating blanks as 0. For
                ' example, 10 and 4 give 6.
                Value = If(trgDetalhesMaterial.ColumnText(3) = "", 0, trgDetalhesMaterial.ColumnText(3)) - If(trgDetalhesMaterial.ColumnText(4) = "", 0, trgDetalhesMaterial.ColumnText(4))
        End Select

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    '=============================================================================    
    'EVENTO     : trgDetalhesMaterial_FetchUnBound
    'OBJETIVO   : Carrega o vetor com os valores q serão calculados na Grid
    'PARAMETROS : (Row) Linha corrente da Grid
    '             (col) Coluna corrente da Grid
    '             (Bookmark) Marca a linha da coluna ativa da Grid
    '             (Value) Valor que será armazenado na linha e coluna corrente da Grid
    '=============================================================================
    Public Sub trgDetalhesMaterial_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgDetalhesMaterial.FetchUnBound
        Dim snpLoteMovimento As DAORecordset

        On Error GoTo Trata_Erro

        Select Case col
            Case 4
                Value = "0"
                ' Verifica a quantidade movimentada
                glbSQL = "SELECT MOVIMENTOVENCIMENTO.*"
                glbSQL = glbSQL & " FROM MOVIMENTO, MOVIMENTOVENCIMENTO"
                glbSQL = glbSQL & " WHERE MOVIMENTO.NRLANCAMENTO = MOVIMENTOVENCIMENTO.NRLANCAMENTO"
                glbSQL = glbSQL & " AND MOVIMENTO.NRDOCUMENTO = '" & Replace(If(trgRequisicao.ColumnText(4) = "", " ", trgRequisicao.ColumnText(4)), "'", "''") & "'"
                glbSQL = glbSQL & " AND MOVIMENTO.CDMATERIAL = " & Val(trgItemRequisicao.ColumnText(4))

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpLoteMovimento) Then
                    Exit Sub
                End If

                ' Only the first matching movement's quantity is shown.
                If Not snpLoteMovimento.EOF Then
                    Value = snpLoteMovimento("qtdeMovimentada").Value
                End If

                snpLoteMovimento.Close()
            Case 5
                ' Same balance as in trgDetalhesMaterial_Fetch: column 3 minus column 4, with
                ' blanks read as 0.
                Value = If(trgDetalhesMaterial.ColumnText(3) = "", 0, trgDetalhesMaterial.ColumnText(3)) - If(trgDetalhesMaterial.ColumnText(4) = "", 0, trgDetalhesMaterial.ColumnText(4))
        End Select

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    '=============================================================================    
    'EVENTO     : trgItemRequisicao_Click
    'OBJETIVO   : Traz informações sobre o material selecionado
    'PARAMETROS : 
    '=============================================================================
    Public Sub trgItemRequisicao_Click()
        Dim snpMaterialVencimento As DAORecordset

        On Error GoTo Trata_Erro

        ' Verifica se o material escolhido existe
        '========================================
        If trgItemRequisicao.Recordset.EOF Then Exit Sub

        ' Busca o vencimento do material movimento
        '=========================================
        If glbinRequisicaoPendente Then
            'Pesquisa o vencimento da requisição
            glbSQL = "SELECT * FROM MovimentoVencimento "
            glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento IN ("
            glbSQL = glbSQL & " SELECT nrLancamento FROM Movimento WHERE nrDocumento = '" _
                            & Replace(CStr(trgItemRequisicao.Recordset("nrDocumento").Value), "'", "''") & "')"
            glbSQL = glbSQL & " AND qtdeMovimentada > 0"
        Else
            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " _
                     & trgItemRequisicao.Recordset("cdMaterial").Value
            glbSQL = glbSQL & " AND nrLancamento = " & trgItemRequisicao.Recordset("nrLancamento").Value
            glbSQL = glbSQL & " AND qtdeMovimentada > 0"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpMaterialVencimento) Then
            Exit Sub
        End If

        ' Limpa o vetor dos lotes
        locLoteMaterial = New glbTabMaterial(0) {}

        ' Verifica o conjunto de registros
        Do While Not snpMaterialVencimento.EOF
            ReDim Preserve locLoteMaterial(UBound6(locLoteMaterial, 1) + 1)
            locLoteMaterial(UBound6(locLoteMaterial, 1)).cdMaterial = snpMaterialVencimento("cdMaterial").Value
            locLoteMaterial(UBound6(locLoteMaterial, 1)).lote = snpMaterialVencimento("nrLote").Value
            locLoteMaterial(UBound6(locLoteMaterial, 1)).dtValidade = snpMaterialVencimento("dtValidade").Value
            locLoteMaterial(UBound6(locLoteMaterial, 1)).qtdeMaterial = snpMaterialVencimento("qtdeMovimentada").Value
            locLoteMaterial(UBound6(locLoteMaterial, 1)).sldMaterial = snpMaterialVencimento("sldQuantidade").Value

            snpMaterialVencimento.MoveNext()
        Loop

        ' Fecha conjunto de registros
        snpMaterialVencimento.Close()

        ' Preenche o grid
        trgDetalhesMaterial.Rows = UBound6(locLoteMaterial, 1)
        trgDetalhesMaterial.Refresh(0)

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    '=============================================================================    
    'EVENTO     : trgItemRequisicao_DblClick
    'OBJETIVO   : Traz informações sobre o produto selecionado
    'PARAMETROS : 
    '=============================================================================
    Public Sub trgItemRequisicao_DblClick()
        Try
            ' Verifica se o material escolhido existe
            '========================================
            If trgItemRequisicao.Recordset.EOF Then Exit Sub

            ' Chama o modal de consulta de material
            '======================================
            subMaterialModal(CInt(trgItemRequisicao.Recordset("cdMaterial").Value), CStr(CInt(Val(trgRequisicao.ColumnText(2)))))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : trgItemRequisicao_FetchUnBound
    'OBJETIVO   : Carrega o vetor com os valores q serão calculados na Grid
    'PARAMETROS : (Row) Linha corrente da Grid
    '             (col) Coluna corrente da Grid
    '             (Bookmark) Marca a linha da coluna ativa da Grid
    '             (Value) Valor que será armazenado na linha e coluna corrente da Grid
    '=============================================================================
    Public Sub trgItemRequisicao_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemRequisicao.FetchUnBound
        Try
            Select Case col
                Case 3
                    ' A type value of 2 is shown as immediate application. Otherwise a nonzero
                    ' column 7 means the item is still requested, and zero means it was delivered.
                    If trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = "Apl.Imediata"
                    Else
                        If trgItemRequisicao.ColumnText(7) <> 0 Then
                            Value = "Requisitado"
                        Else
                            Value = "Entregue"
                        End If
                    End If
                Case 5
                    ' A delivered item (column 7 zero and type not 2) shows blank description and
                    ' unit. The quantity columns below take their values from columns 8, 10, 12
                    ' and 14 instead.
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = ""
                    Else
                        Value = funProcuraDaProduto(Val(trgItemRequisicao.ColumnText(4)),
                                                    trgItemRequisicao.Recordset("tpProduto").Value, 0)
                    End If
                Case 6
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = ""
                    Else
                        Value = funProcuraSgUnidadeMedidaMaterial(Val(trgItemRequisicao.ColumnText(4)))
                    End If
                ' Delivered items show the quantity from column 8; all other items show the
                ' quantity from column 7.
                Case 9
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = Format6(trgItemRequisicao.ColumnText(8),
                                         glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO), 0, 0)
                    Else
                        Value = Format6(trgItemRequisicao.ColumnText(7),
                                         glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO), 0, 0)
                    End If
                Case 12
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = Format6(trgItemRequisicao.ColumnText(10),
                                         glbMascaraQtdeMaterial.Mascara(EnuMascaraMOVIMENTO), 0, 0)
                    Else
                        Value = ""
                    End If
                Case 13
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = Format6(trgItemRequisicao.ColumnText(12), "#,##0.0000", 0, 0)
                    Else
                        Value = ""
                    End If
                Case 14
                    ' Val turns an empty or null cost into 0, so the column always shows a
                    ' four-decimal number.
                    Value = Format6(Val(trgItemRequisicao.Recordset("vlCustoMedio").Value), "#,##0.0000", 0, 0)
                Case 15
                    If trgItemRequisicao.ColumnText(7) = 0 And Not trgItemRequisicao.ColumnText(2) = 2 Then
                        Value = Format6(trgItemRequisicao.ColumnText(14), "#,##0.0000", 0, 0)
                    Else
                        Value = ""
                    End If
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : trgRequisicao_Click
    'OBJETIVO   : Traz informações sobre a requisição clicada
    'PARAMETROS : 
    '=============================================================================
    Public Sub trgRequisicao_Click()
        Try
            ' Fecha o recordset do grid de itens
            If Not trgItemRequisicao.Recordset Is Nothing Then trgItemRequisicao.Recordset.Close()

            ' Without a warehouse or a requisition number in the clicked row there is nothing to
            ' load.
            If trgRequisicao.ColumnText(3) = "" Or trgRequisicao.ColumnText(5) = "" Then Exit Sub

            ' Operations 1 and 2 map to product type 1, 10 to 2 and 11 to 3. The 4 is never
            ' reached because the IN list below admits only those four codes.
            glbSQL = "SELECT iif(cdOperacao = 1, 1, iif(cdOperacao = 2, 1,"
            glbSQL = glbSQL & " iif(cdOperacao = 10, 2, iif(cdOperacao = 11, 3, 4)))) AS tpProduto, Movimento.*"
            ' The balance takes the supplied quantity when nothing was requested. Requested 0,
            ' supplied 5 and returned 1 give 4; requested 8 and returned 2 give 6.
            glbSQL = glbSQL & " ,iif(qtdeRequisitada=0,(qtdeFornecida - qtdeDevolvida),(qtdeRequisitada - qtdeDevolvida)) as SALDO"
            glbSQL = glbSQL & " FROM Movimento WHERE cdAlmoxarifado = " & Val(trgRequisicao.ColumnText(3))
            glbSQL = glbSQL & " AND cdOperacao IN (1, 2, 10, 11) and nrDocumento = " & Chr(34)
            glbSQL = glbSQL & Replace(trgRequisicao.ColumnText(5), Chr(34), Chr(34) & Chr(34)) & Chr(34)
            glbSQL = glbSQL & " ORDER BY cdMaterial, dtMovimento, nrLancamento"

            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgItemRequisicao) Then
            End If

            ' Lets the grid repaint with the newly bound items before the handler returns.
            DoEvents6()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    '=============================================================================    
    'EVENTO     : trgRequisicao_DblClick
    'OBJETIVO   : Chama o modal do requisitante
    'PARAMETROS : 
    '=============================================================================
    Public Sub trgRequisicao_DblClick()
        On Error GoTo Trata_Erro

        Dim locDTemissao As String = ""

        ' Only a double click on column 7 opens the requester window.
        If trgRequisicao.ColumnIndex = 7 Then
            locDTemissao = trgRequisicao.ColumnText(6)
            ' The year comes from the item grid's current movement, so the requisition's items
            ' must already be loaded.
            subRequisitanteModal(locDTemissao, Year(trgItemRequisicao.Recordset("dtMovimento").Value))
        End If


        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    '=============================================================================    
    'EVENTO     : trgRequisicao_Fetch
    'OBJETIVO   : Carrega o vetor com os valores q serão colocados na Grid
    'PARAMETROS : (Row) Linha corrente da Grid
    '             (col) Coluna corrente da Grid
    '             (Value) Valor que será armazenado na linha e coluna corrente da Grid
    '=============================================================================
    Public Sub trgRequisicao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgRequisicao.Fetch
        On Error GoTo Trata_Erro

        ' With only the empty slot 0, nothing is filled and Value is left unchanged.
        If UBound6(locRequisicao, 1) = 0 Then Exit Sub

        Select Case col

            Case 1
                Value = locRequisicao(Row).cdUnidadeGestora

            Case 2
                Value = locRequisicao(Row).cdOperacao

            Case 3
                Value = locRequisicao(Row).cdAlmoxarifado

            Case 4
                ' Operation 10 is labelled as patrimonial goods and 11 as works and services;
                ' anything else shows the warehouse description.
                If Not String.IsNullOrEmpty(locRequisicao(Row).cdOperacao) Then
                    If locRequisicao(Row).cdOperacao = 10 Then
                        Value = "Bens Patrimoniais"
                    ElseIf locRequisicao(Row).cdOperacao = 11 Then
                        Value = "Obras e Serviços"
                    Else
                        Value = funProcuraDsAlmoxarifado(Val(locRequisicao(Row).cdAlmoxarifado))
                    End If
                End If
            Case 5
                Value = locRequisicao(Row).nrRequisicao

            Case 6
                Value = locRequisicao(Row).cdOrgaoReduzido

            Case 7
                ' Organ descriptions are resolved for the year of the start date.
                Value = funProcuraDsLocal(Val(locRequisicao(Row).cdOrgaoReduzido), Year(mskdtInicio.FormattedText))

            Case 9
                Value = locRequisicao(Row).dsProjeto

            Case 10
                Value = locRequisicao(Row).dtMovimento

            Case 11
                If Not glbinRequisicaoGeral Then
                    Value = funProcuradtEmissao(Val(locRequisicao(Row).cdAlmoxarifado), locRequisicao(Row).nrRequisicao)
                Else
                    Value = funProcuradtEmissao(Val(locRequisicao(Row).cdAlmoxarifado), locRequisicao(Row).nrRequisicao)
                    Exit Sub
                End If
        End Select

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    '=============================================================================    
    'EVENTO     : txtLote_Leave
    'OBJETIVO   : Coloca o lote em maiúsculas
    '=============================================================================
    Public Sub txtLote_Leave()
        ' Coloca em maiúsculo o campo texto da variável de entrada do lote
        txtLote.Text = UCase(txtLote.Text)
    End Sub

    '=============================================================================    
    'EVENTO     : txtnrRequisicao_Leave
    'OBJETIVO   : Valida o campo nrRequisicao
    'PARAMETROS : 
    '=============================================================================
    Public Sub txtnrRequisicao_Leave()
        Dim snpRequisicao As DAORecordset

        Try
            ' Verifica se o campo está nulo
            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub

            If String.IsNullOrEmpty(txtnrRequisicao.Text) Then Exit Sub

            If Not funProcuraRequisicao("", txtnrRequisicao.Text) Then
                'Não faz nada, fica na mesma tela
            End If

            ' The requisition must exist in the chosen warehouse; an empty warehouse is read as 0.
            glbSQL = "SELECT * FROM Requisicao WHERE nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, snpRequisicao) Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            ' Verifica se a requisição existe
            '=================================
            If snpRequisicao.EOF Then
                supSMsgBox("Requisicao não cadastrada.", vbExclamation)
                supVoltaCampo(txtnrRequisicao)
                snpRequisicao.Close()
                Exit Sub
            End If

            ' Access is checked against the requisition's cdLocalReduzido for the start date's
            ' year, unless the user may consult every organ.
            If Not funUsuarioXOrgaoVerificaPermissao(CInt(snpRequisicao("cdLocalReduzido").Value), Year(mskdtInicio.FormattedText)) And Not funUsuarioXOrgaoInConsultaTotal(True) Then
                supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                snpRequisicao.Close()
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            snpRequisicao.Close()

            ' Desabilita o campo texto
            txtnrRequisicao.Enabled = False
            mskcdAlmoxarifado.Enabled = False
            lbldsAlmoxarifado.Enabled = False
            If glbinRequisicaoPendente = -1 Then
                chkTipoRequisicao0.Enabled = False
                chkTipoRequisicao1.Enabled = False
            End If
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

            ' Marca as duas situações da requisição
            If glbinRequisicaoPendente = -1 Then
                ' Both situations are checked so that neither the pending nor the fulfilled filter
                ' drops the chosen requisition.
                chkTipoRequisicao0.Value = 1
                chkTipoRequisicao1.Value = 1
            End If

            ' Desabilita os campos de data
            '-------------------------------
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

#End Region

End Class
