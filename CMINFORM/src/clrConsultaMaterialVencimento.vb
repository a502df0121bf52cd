Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports SUControls

''' <summary>
''' Controller for the expiry-date query screen. Its public fields are the form's controls, and its
''' handlers follow the control names.
''' </summary>
Public Class clrConsultaMaterialVencimento
    Inherits SUControlador

#Region "Form Declarations"
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
#End Region

#Region "Objects Declarations"
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents chkinVencido As ISUCheckBox
    Public WithEvents trgMaterialVencimento As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkBloqueado As ISUCheckBox
    Public WithEvents optOrdem0 As ISUOptionButton
    Public WithEvents optOrdem1 As ISUOptionButton

#End Region

#Region "Local Variable Declarations"
    Private glfDtInicio As String = ""
    Private glfDtFim As String = ""
    Private glfMensagem As String = ""
    ''' <summary>
    ''' Holds the last query result. The grid rows and the double-click read it by position.
    ''' </summary>
    Private glfValidadeProduto As New clsContainer
#End Region

#Region "UserProcedures"
    Public Sub chkinVencido_Click()
        ' **********************************************************************************
        '   Descrição:      Habilita/Desabilita Campos de Data
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************
        Try
            'Habilita/Desabilita Data à Selecionar
            mskdtInicio.Enabled = Not chkinVencido.Checked
            mskdtFim.Enabled = Not chkinVencido.Checked

        Catch Exception As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub mskUnidadeGestora_Leave()
        ' **********************************************************************************
        '   Descrição:      Tratamento de saida do campo mskUnidadeGestora
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        On Error GoTo Trata_Erro

        ' When field validation fails, the handler stops and focus stays in the field.
        If Not supValidaCampo(mskUnidadeGestora) Then
            Exit Sub
        End If

        'Se Unidade Gestora estiver vazio (Todas as Unidades Gestoras)
        If mskUnidadeGestora.Text = "" Then
            'Desabilita o campo de UniGest
            mskUnidadeGestora.Enabled = False
            'Envia o cursor para o campo de Almoxarifado  
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        ' The user must have permission on the unit typed. Otherwise focus returns to the field.
        If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
            supVoltaCampo(mskUnidadeGestora)
            Exit Sub
        End If

        'Pesquisa Descrição de Unidade Gestora  
        mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

        'Desabilita o campo de Unidade Gestora
        mskUnidadeGestora.Enabled = False
        'Envia o cursor para o campo de Almoxarifado  
        supVoltaCampo(mskcdAlmoxarifado)

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    Public Sub sbbButtonBar_Consulta()
        ' **********************************************************************************
        '   Descrição:      Tratamento do click do botao Consulta
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************
        Dim MsData As String = ""

        Try
            'Se não for consulta somente de vencidos, valida as datas
            If chkinVencido.Value = 0 Then

                'Verifica se a data de início da consulta é uma data válida
                If supValidaData(mskdtInicio, glfDtInicio) = False Then
                    Exit Sub
                End If

                'Verifica se a data de fim da consulta é uma data válida
                If supValidaData(mskdtFim, glfDtFim) = False Then
                    Exit Sub
                End If

                'Verifica que as datas estão na ordem correta:
                If funComparaData(mskdtInicio, mskdtFim) = True Then
                    Exit Sub
                End If
            End If

            ' Today's date as text, used only as the expired-only limit.
            MsData = CStr(Today)

            ' Muda o cursor do mouse para ampulheta
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            trgMaterialVencimento.Enabled = True

            ' Old results are removed first, so Count and EOF reflect only this query.
            glfValidadeProduto.DeleteAll()

            'Monta SQL
            glbSQL = "SELECT DISTINCT MaterialVencimento.*, Produto.daMaterial, Almoxarifado.dsAlmoxarifado"
            glbSQL = glbSQL & " FROM MaterialVencimento, Produto, Almoxarifado"
            glbSQL = glbSQL & " WHERE MaterialVencimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND MaterialVencimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            ' Every query is limited to warehouses the user has permission for, even when no
            ' warehouse filter is given.
            glbSQL = glbSQL & " AND MaterialVencimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"

            ' A blank or zero warehouse code means all warehouses. Val returns 0 for text that
            ' does not start with a number, so such text also means all.
            If mskcdAlmoxarifado.Text <> "" And Val(mskcdAlmoxarifado.Text) <> 0 Then
                glbSQL = glbSQL & " AND MaterialVencimento.cdAlmoxarifado = " & CStr(CLng(Val(mskcdAlmoxarifado.Text)))
            End If

            ' Any non-empty unit text filters here. There is no zero test as there is for
            ' warehouse and material.
            If mskUnidadeGestora.Text <> "" Then
                glbSQL = glbSQL & " AND Almoxarifado.cdUnidadeGestora = " & CStr(CLng(Val(mskUnidadeGestora.Text)))
            End If


            If mskcdMaterial.Text <> "" And Val(mskcdMaterial.Text) <> 0 Then
                glbSQL = glbSQL & " AND MaterialVencimento.cdMaterial = " & CStr(CLng(Val(mskcdMaterial.Text)))
            End If

            If chkinVencido.Value = 0 Then
                If (mskdtInicio.Text <> "") Then
                    ' Dates go into the SQL as #mm/dd/yyyy# literals, month first, whatever the
                    ' screen shows. For example, day 5 of month 3 is written 03/05. The query
                    ' reads glfDtInicio and glfDtFim, not the mask text.
                    glbSQL = glbSQL & " AND MaterialVencimento.dtValidade >= #" & VB6Methods.Format6(glfDtInicio, "mm/dd/yyyy", 0, 0) & "# "
                End If
                If (mskdtFim.Text <> "") Then
                    glbSQL = glbSQL & " AND MaterialVencimento.dtValidade <= #" & VB6Methods.Format6(glfDtFim, "mm/dd/yyyy", 0, 0) & "# "
                End If
            Else
                ' The expired-only filter is strict: a batch whose validity date is today does not
                ' count as expired. The date fields are ignored in this mode.
                glbSQL = glbSQL & " AND MaterialVencimento.dtValidade < #" & VB6Methods.Format6(MsData, "mm/dd/yyyy", 0, 0) & "# "
            End If

            ' With the box unchecked, blocked products are left out. A NULL inBloqueio counts as
            ' not blocked.
            If chkBloqueado.Value = 0 Then
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If

            ' Both orders sort by validity date first. Option 0 then sorts by names and option 1
            ' by codes. Lot number comes last, so equal batches keep a fixed order.
            If optOrdem0.Value = True Then
                glbSQL = glbSQL & " ORDER BY MaterialVencimento.dtValidade, Almoxarifado.dsAlmoxarifado, "
                glbSQL = glbSQL & "Produto.daMaterial, MaterialVencimento.nrLote"
            Else
                glbSQL = glbSQL & " ORDER BY MaterialVencimento.dtValidade, MaterialVencimento.cdAlmoxarifado, "
                glbSQL = glbSQL & "MaterialVencimento.cdMaterial, MaterialVencimento.nrLote"
            End If

            'Carrega o clsContainer a partir do SQL
            glfValidadeProduto.LoadFromSQL(glbSQL, Nothing, 0, False)

            ' Se não houver nenhum produto
            If glfValidadeProduto.EOF Then
                ' When there are no rows, the message is shown and the screen is reset instead of
                ' showing an empty grid.
                supSMsgBox("Não existem produtos para a seleção !", vbExclamation)

                'Limpa Tela
                supLimpaForm(Me.Form)
                ' Devolve o mouse ao normal
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                Exit Sub
            End If

            'Carrega Grid
            trgMaterialVencimento.Rows = glfValidadeProduto.Count()
            trgMaterialVencimento.Refresh(0)

            ' Filters are locked after a successful query until Limpa runs subInicializaCampos
            ' again. This way the grid always matches the filters on screen.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdAlmoxarifado.Enabled = False
            mskcdMaterial.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            optOrdem1.Enabled = False
            optOrdem0.Enabled = False

            ' Devolve o mouse ao normal
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        ' **********************************************************************************
        '   Descrição:      Tratamento do click do botao mskcdAlmoxarifado
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            ' The unit code is left in glbCondicaoSQL before the warehouse lookup opens.
            If Trim(mskUnidadeGestora.Text) <> "" Then
                glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            End If

            funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect

                ' The selection is reset so that a later lookup closed without a choice does not
                ' reuse this code.
                glbItemSelect = VB6VariantMethods.Null6

                ' TAB moves focus off the field, so its Leave handler validates the code just
                ' chosen.
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_ButtonClick()
        ' **********************************************************************************
        '   Descrição:      Tratamento do click do botao mskcdMaterial
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect

                glbItemSelect = VB6VariantMethods.Null6

                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        ' **********************************************************************************
        '   Descrição:      Tratamento do click do botao Limpa
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            'Inicializacao das principais variaveis
            subInicializaCampos()
            ' Focus starts at the unit field, the first filter in the screen's order.
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Load()
        ' **********************************************************************************
        '   Descrição:      Tratamento de carregamento do formulario
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            supCentralizaForm(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)

            'Máscara da coluna de quantidade
            trgMaterialVencimento.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MaskQuantidadeMaterial)

            'Inicializacao das principais variaveis
            subInicializaCampos()
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        ' **********************************************************************************
        '   Descrição:      Tratamento de saida do campo mskcdAlmoxarifado
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            'Se Almoxarifado estiver vazio (Todos os Almoxarifados)
            If mskcdAlmoxarifado.Text = "" Or Val(mskcdAlmoxarifado.Text) = 0 Then
                'Desabilita o campo de Almoxarifado
                mskcdAlmoxarifado.Enabled = False
                Exit Sub
            End If

            'Se Unidade Gestora informada
            glfMensagem = ""

            ' Unit codes of 9990 or more skip the unit-to-warehouse check. For those codes only
            ' the description is looked up.
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then

                'Se Almoxarifado é válido ou não
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), glfMensagem) Then
                    supSMsgBox(glfMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

            Else

                'Pesquisa Descrição de Almoxarifado 
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

            End If

            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

            'Se o almoxarifado não foi localizado
            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' This is the same permission the query enforces through PermissaoAlmoxarifado.
            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            'Desabilita o campo de Almoxarifado
            mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_Leave()
        ' **********************************************************************************
        '   Descrição:      Tratamento de saida do campo mskcdMaterial
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            'Se Material estiver vazio ou zerado
            If mskcdMaterial.Text = "" Or Val(mskcdMaterial.Text) = 0 Then
                'Desabilita o campo de Material
                mskcdMaterial.Enabled = False
                Exit Sub
            End If

            'Pesquisa Descrição do Material 
            mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

            'Se o Material não foi localizado
            If mskcdMaterial.Description = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            'Se o Produto é um Material de Consumo
            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then

                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Once a single material is chosen, blocked products are included and the box is
            ' locked. This lets a blocked material still be found.
            chkBloqueado.Value = 1
            chkBloqueado.Enabled = False

            'Desabilita o campo de Material
            mskcdMaterial.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtFim_Leave()
        ' **********************************************************************************
        '   Descrição:      Tratamento de saida do campo mskdtFim
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            ' Pending window messages are processed before the masks are read.
            VB6Methods.DoEvents6()

            If Not supValidaCampo(mskdtFim) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtFim, glfDtFim) Then
                Exit Sub
            End If

            ' Order is checked only when both dates are filled.
            If mskdtInicio.Text = "" Then
                Exit Sub
            End If

            'Se a Data é menor que Data do Início
            If VB6VariantMethods.DateDiff6("d", mskdtInicio.Text, mskdtFim.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation)
                supVoltaCampo(mskdtFim)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtInicio_Leave()
        ' **********************************************************************************
        '   Descrição:      Tratamento de saida do campo mskdtInicio
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            VB6Methods.DoEvents6()

            If Not supValidaCampo(mskdtInicio) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtInicio, glfDtInicio) Then
                Exit Sub
            End If

            If mskdtFim.Text = "" Then
                Exit Sub
            End If

            'Se a Data é menor que Data do Início
            If VB6VariantMethods.DateDiff6("d", mskdtInicio.Text, mskdtFim.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation)
                supVoltaCampo(mskdtInicio)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub subInicializaCampos()
        ' **********************************************************************************
        '   Descrição:      Inicializa os Campos
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            ' A non-zero default warehouse is pre-filled. Otherwise the field starts blank,
            ' meaning all warehouses.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)
            Else
                mskcdAlmoxarifado.Clear()
            End If
            mskUnidadeGestora.Clear()
            mskcdMaterial.Clear()
            chkinVencido.Value = 0
            optOrdem0.Value = True
            optOrdem1.Value = False
            chkBloqueado.Value = 0
            chkBloqueado.Enabled = True
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdAlmoxarifado.Enabled = True
            mskcdMaterial.Enabled = True
            optOrdem0.Enabled = True
            optOrdem1.Enabled = True

            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True

            mskUnidadeGestora.Enabled = True

            ' Both dates are filled only when blank, so dates already on screen survive a Limpa.
            If mskdtInicio.Text = "" Then
                mskdtInicio.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If
            If mskdtFim.Text = "" Then
                ' The default period is the current month. The end date is the start plus one
                ' month, minus one day. For example, a start of 01/02 gives 01/03 minus a day,
                ' which is the last day of February in either year length.
                mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText)))
            End If

            ' The grid is emptied and disabled until the next query. sbbButtonBar_Consulta enables
            ' it again.
            trgMaterialVencimento.RowIndex = 0
            trgMaterialVencimento.Clear()
            trgMaterialVencimento.Refresh(0)
            trgMaterialVencimento.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgMaterialVencimento_DblClick()
        ' **********************************************************************************
        '   Descrição:      Dá um duplo click abrindo a tela do material
        '                   para consultar/alterar um material
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            'Se clicou em uma linha que está dentro do limite do ClsContainer
            If trgMaterialVencimento.RowIndex <= glfValidadeProduto.Count Then
                glfValidadeProduto.Index = trgMaterialVencimento.RowIndex
            End If

            'Se clicou em uma linha que está fora do limite do ClsContainer, não posiciona o cursor
            If glfValidadeProduto.EOF Then
                Exit Sub
            End If

            ' Chama a rotina que abre o formulário
            subMaterialModal(CStr(glfValidadeProduto.FieldByName("cdMaterial").AsInteger), CStr(glfValidadeProduto.FieldByName("cdAlmoxarifado").AsInteger))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub frmConsultaMaterialVencimento_Unload(ByRef value As Short)
        ' **********************************************************************************
        '   Descrição:      Determina as ações ao sair do formulário
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        ' Libera as variáveis utilizadas no formulário
        glfValidadeProduto = Nothing

        Exit Sub

    End Sub

    Public Sub trgMaterialVencimento_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgMaterialVencimento.Fetch
        ' **********************************************************************************
        '   Descrição:      Preenchimento do Grid
        '   Parametros:     Nenhum
        '   Retorno:        Nenhum
        ' **********************************************************************************

        Try
            ' The container is repositioned to Row on every cell request. Columns outside 1 to 6
            ' leave Value as received.
            glfValidadeProduto.Index = Row

            Select Case Col

                Case 1 'Almoxarifado
                    Value = glfValidadeProduto.FieldByName("dsAlmoxarifado").AsString

                Case 2 'Material de Consumo
                    Value = glfValidadeProduto.FieldByName("daMaterial").AsString

                Case 3 'Unidade de Medida
                    ' The unit of measure is not in the SELECT. It is looked up once for every
                    ' cell fetched in this column.
                    Value = funProcuraSgUnidadeMedidaMaterial(glfValidadeProduto.FieldByName("cdMaterial").AsInteger)

                Case 4 'Lote
                    Value = glfValidadeProduto.FieldByName("nrLote").AsString

                Case 5 'Validade
                    ' CStr formats the date using the current culture.
                    Value = CStr(glfValidadeProduto.FieldByName("dtValidade").AsDate)

                Case 6 'Quantidade
                    Value = CStr(glfValidadeProduto.FieldByName("sldQuantidade").AsCurrency)

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

End Class
