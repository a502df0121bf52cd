' Turns menu clicks and toolbar button events on the main MDI window into calls on a
' clrMdiInformacao controller, and also handles the window's load, unload and exit. Most menu
' handlers record the clicked item in Controlador.mnuMenu and then call the controller method of
' the same name. The toolbar event maps a button caption to one of these handlers. A few items are
' handled here instead: return to the main module, help, calculator and the tributary module. The
' development switch "#DESENVOLVIMENTO#" on the command line changes how the window exits and
' unloads, and glbInformouSenha decides whether closing asks for confirmation and writes to the
' log.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SULibrary.modSULIB
Imports SULibrary.modSUFORMS
Imports SULibrary.modSUSQL
Imports SUControls.SUMsgBox
Imports SUControls.SUMsgBox.enumSUMsgBoxStyle
Imports SULibrary.enumSULibrary
Imports SUControls.SUMsgBox.enumSUMsgBoxReturn
Imports SUControls.SUMsgBox.enumSUMsgBoxIcon
Imports SULibrary.SQL
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum
Partial Friend Class mdiPrincipal
	Inherits SUControls.SUMdiForm
    Implements SULibrary.ISUFormControlado(Of clrMdiInformacao)

    ''' <summary>
    ''' Gives the controller on first use, so every handler below can reach it without any setup
    ''' order. All later reads return the same instance cached in glfControlador.
    ''' </summary>
    Public ReadOnly Property Controlador As clrMdiInformacao Implements SULibrary.ISUFormControlado(Of clrMdiInformacao).Controlador
        Get
            ' Created only while the cache is Nothing, so repeated clicks share one controller
            ' bound to this form.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Builds a new controller bound to this form. Callers other than the Controlador getter get a
    ''' fresh instance that is not cached.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrMdiInformacao Implements SULibrary.ISUFormControlado(Of clrMdiInformacao).CriaAssociaControlador
        Return New clrMdiInformacao(Me)
    End Function

    ''' <summary>
    ''' Each menu handler of this shape sets mnuMenu before calling the controller. The clicked item
    ''' is therefore already assigned when the controller method runs, and changing the order would
    ''' leave the previous item in place.
    ''' </summary>
    Private Sub mnuConsultaMovimento_Click() Handles mnuConsultaMovimento.Click
        Controlador.mnuMenu = mnuConsultaMovimento
        Controlador.mnuConsultaMovimento_Click()
    End Sub

    Private Sub mnuFichaMovimentacaoTCMCE_Click() Handles mnuFichaMovimentacaoTCMCE.Click
        Controlador.mnuMenu = mnuFichaMovimentacaoTCMCE
        Controlador.mnuFichaMovimentacaoTCMCE_Click()
    End Sub

    Private Sub mnuRBaixaInservivel_Click() Handles mnuRBaixaInservivel.Click
        Controlador.mnuMenu = mnuRBaixaInservivel
        Controlador.mnuRBaixaInservivel_Click()
    End Sub

    Private Sub mnuReeNotaRecebimento_Click() Handles mnuReeNotaRecebimento.Click
        Controlador.mnuMenu = mnuReeNotaRecebimento
        Controlador.mnuReeNotaRecebimento_Click()
    End Sub

    Private Sub mnuRInventarioAnual_Click() Handles mnuRInventarioAnual.Click
        Controlador.mnuMenu = mnuRInventarioAnual
        Controlador.mnuRInventarioAnual_Click()
    End Sub

    Private Sub mnuSolicitacaoTransf_Click() Handles mnuSolicitacaoTransf.Click
        Controlador.mnuMenu = mnuSolicitacaoTransf
        Controlador.mnuSolicitacaoTransf_Click()
    End Sub

    Private Sub mnuTCEES_Configura_Click() Handles mnuTCEES_Configura.Click
        Controlador.mnuMenu = mnuTCEES_Configura
        Controlador.mnuTCEES_Configura_Click()
    End Sub

    Private Sub mnuTCEES_Geracao_Click() Handles mnuTCEES_Geracao.Click
        Controlador.mnuMenu = mnuTCEES_Geracao
        Controlador.mnuTCEES_Geracao_Click()
    End Sub

    Private Sub mnuTCERO_Click() Handles mnuTCERO.Click
        Controlador.mnuMenu = mnuTCERO
        Controlador.mnuTCERO_Click()
    End Sub

    ''' <summary>
    ''' Returns to the main module when it is already running. Outside development mode, if a
    ''' previous instance exists, this window is minimized and the window titled "CM - Principal - "
    ''' plus the client name is activated. Outside development mode with no previous instance,
    ''' nothing happens.
    ''' </summary>
    Private Sub mnuVoltar_Click() Handles mnuVoltar.Click

        Try

            ' The command line is upper-cased before the search, so the switch matches in any
            ' letter case and anywhere in the arguments.
            If InStr(UCase(Command()), "#DESENVOLVIMENTO#") = 0 Then

                ' The activation title must match the caption built in MDIForm_Load: the form
                ' caption plus " - " and the client name. If the two drift apart, activation
                ' cannot find the window.
                If glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
                    Call VB6Methods.AppActivate6("CM - Principal - " & glbGenericas.NomeCliente, False)
                    Exit Sub
                End If

            Else
                ' In development mode, pending events are processed first and then this form is
                ' unloaded, which runs the QueryUnload and Unload handlers below.
                VB6Methods.DoEvents6()
                VB6Methods.Unload6(Me)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), SUMsgBoxStyle.vbOKOnly + SUMsgBoxStyle.vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Dispatches the toolbar's extra events by the button's caption text. The strings must match
    ''' the button keys used in MDIForm_Load exactly. A caption with no matching Case does nothing.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try

            ' String Select Case compares with the module's default text comparison, so a caption
            ' that differs only in accents or letter case falls through without action.
            Select Case parEvento

                Case "Balancete Mensal"

                    ' Goes through the same handler as the menu item, so mnuMenu is set to
                    ' mnuRBalancete even though the toolbar, not the menu, raised the event.
                    Call mnuRBalancete_Click()

                Case "Movimento por Período"

                    Call mnuRPeriodo_Click()

                Case "Consumo por Requisitante"

                    ' This button is routed to the consult handler mnuCConsumoRequisitante, not
                    ' mnuRConsumo, even though its tag set at load names mnuRConsumo.
                    Call mnuCConsumoRequisitante_Click()

                Case "Consulta o Saldo dos Materiais"

                    Call mnuConsultaSaldoMaterial_Click()

                Case "Consulta o Saldo por Almoxarifado"

                    Call mnuConsultaSaldoAlmoxarifado_Click()

                Case "Calculadora"

                    Call mnuCalculadora_Click()

                Case "Visualização de Relatórios"

                    Call mnuVisualizacaoRelatorios_Click()

                Case "Sobre"

                    Call mnuSobre_Click()

                ' This is the only way to reach mnuRetorna, because that method has no Handles
                ' clause.
                Case "Retorna ao Módulo Principal"

                    Call mnuRetorna_Click()

            End Select

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), SUMsgBoxStyle.vbOKOnly + SUMsgBoxStyle.vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Same behaviour as mnuVoltar_Click: outside development mode it switches to a previous
    ''' instance if one exists, and in development mode it unloads this form.
    ''' </summary>
    Private Sub mnuRetorna_Click()

        Try

            If InStr(UCase(Command()), "#DESENVOLVIMENTO#") = 0 Then

                If glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
                    Call VB6Methods.AppActivate6("CM - Principal - " & glbGenericas.NomeCliente, False)
                    Exit Sub
                End If

            Else
                VB6Methods.DoEvents6()
                VB6Methods.Unload6(Me)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), SUMsgBoxStyle.vbOKOnly + SUMsgBoxStyle.vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Sizes the window, loads the global parameters and prepares the toolbar. On any error it
    ''' shows the translated message and leaves the rest of the setup undone.
    ''' </summary>
    Private Sub MDIForm_Load()

        On Error GoTo TrataErro

        ' Places the window at the top-left corner and makes it as wide as the screen. Its height
        ' is the screen height plus 160, passed to supFormHeight as an integer.
        MyBase.Top = CSng(0)
        MyBase.Left = CSng(0)
        MyBase.Width = VisualBasic6_Support.Screen6.Width
        Call supFormHeight(Me, CInt(CSng(160) + VisualBasic6_Support.Screen6.Height))

        ' When the global parameters fail to load, the application is ended. The caption and
        ' toolbar lines below run only if supEncerraAplicacao returns.
        If (Not fugCarregaParametrosGlobais()) Then

            Call supEncerraAplicacao()

        End If

        'Mostra o nome do cliente na barra de título da aplicação

        Me.Caption = Me.Caption & " - " & glbGenericas.NomeCliente

        'Cria os componentes da barra de ferramentas

        sbbButtonBar.Buttons("Balancete Mensal").Tag = ""
        sbbButtonBar.Buttons("Movimento por Período").Tag = ""
        sbbButtonBar.Buttons("Consumo por Requisitante").Tag = ""
        sbbButtonBar.Buttons("Consulta o Saldo dos Materiais").Tag = ""
        sbbButtonBar.Buttons("Consulta o Saldo por Almoxarifado").Tag = ""

        ' The first five tags are cleared on the lines just above and then given their final
        ' values. Each value joins a numeric prefix to a menu item name.
        sbbButtonBar.Buttons("Balancete Mensal").Tag = "031mnuRBalancete"
        sbbButtonBar.Buttons("Movimento por Período").Tag = "028mnuRPeriodo"
        sbbButtonBar.Buttons("Consumo por Requisitante").Tag = "030mnuRConsumo"
        sbbButtonBar.Buttons("Consulta o Saldo dos Materiais").Tag = "026mnuCSaldoM"
        sbbButtonBar.Buttons("Consulta o Saldo por Almoxarifado").Tag = "032mnuCSaldoA"
        ' These three buttons get a number alone, with no menu item name.
        sbbButtonBar.Buttons("Visualização de Relatórios").Tag = "010"
        sbbButtonBar.Buttons("Calculadora").Tag = "002"
        sbbButtonBar.Buttons("Sobre").Tag = "009"

        Exit Sub

' Reached for any error in the load. The user sees the translated message and the procedure
' returns.
TrataErro:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

End Sub

    ''' <summary>
    ''' Decides whether the window may close. The exact command line "#DESENVOLVIMENTO#" leaves
    ''' Cancel untouched. With no password given, Cancel is forced to False and closing needs no
    ''' confirmation. Otherwise supMDIFormQueryUnload sets Cancel, and then the user is asked to
    ''' confirm.
    ''' </summary>
    Private Sub MDIForm_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        Try

            ' This is an exact, case-sensitive match on the whole command line, unlike the InStr
            ' search in mnuVoltar. A command line with more arguments or in lower case goes
            ' through the normal checks.
            If Command() = "#DESENVOLVIMENTO#" Then
                Exit Sub
            End If

            'Verifica se a senha de acesso foi informada

            Cancel = False

            ' Zero means no password was given, so the window closes with no open-form check and
            ' no prompt.
            If glbInformouSenha = 0 Then
                Exit Sub
            End If

            'Se não passou na verificação de formulários abertos

            Cancel = supMDIFormQueryUnload()

            'Confirma a saída do módulo

            If glbInformouSenha = 0 Then
                Exit Sub
            End If

            ' Answering No sets Cancel to True. Answering Yes leaves the value returned by
            ' supMDIFormQueryUnload, so that check can still block the close.
            If supFMsgBox("Confirma saída do Módulo?", vbYesNo + vbQuestion + vbDefaultButton1, 0) = vbNo Then

                Cancel = True

            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), SUMsgBoxStyle.vbOKOnly + SUMsgBoxStyle.vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Final cleanup when the window unloads. It logs the exit, closes each database connection
    ''' that exists, releases the global helper objects and closes files left open.
    ''' </summary>
    Private Sub mdiFORM_Unload(ByRef Cancel As Short)

        On Error GoTo TrataErro
        On Error Resume Next
        On Error GoTo 0

        'Registra no histórico quando o usuário encerra o sistema

        If glbInformouSenha Then supLog("SAIDA", "")

        'Fecha o banco de dados, caso não tenha sido fechado na tela principal

        'Fecha conexões com o banco de dados

        If Not glbDatabase Is Nothing Then
            ' Each connection is closed only if it is not Nothing, because a module may never open
            ' some of them. The connections come in pairs: main, LC, SP and PP, each with an ODBC
            ' counterpart.
            Call glbDatabase.Close()
        End If

        If Not glbDataBaseODBC Is Nothing Then
            Call glbDataBaseODBC.Close()
        End If

        If Not glbDataBaseLC Is Nothing Then
            Call glbDataBaseLC.Close()
        End If

        If Not glbDataBaseODBCLC Is Nothing Then
            Call glbDataBaseODBCLC.Close()
        End If

        If Not glbDataBaseSP Is Nothing Then
            Call glbDataBaseSP.Close()
        End If

        If Not glbDataBaseODBCSP Is Nothing Then
            Call glbDataBaseODBCSP.Close()
        End If

        If Not glbDataBasePP Is Nothing Then
            Call glbDataBasePP.Close()
        End If

        If Not glbDataBaseODBCPP Is Nothing Then
            Call glbDataBaseODBCPP.Close()
        End If

        'Libera memória usada no sistema
        glbGenericas = Nothing
        ' After these are set to Nothing, code that still reaches glbGenericas, glbHierarquiaMenus
        ' or glbProtecaoTela will fail, so this must stay after the last use above.
        glbHierarquiaMenus = Nothing
        glbProtecaoTela = Nothing

        'Descarrega arquivos abertos

        VB6FileMethods.FileClose6()

        Exit Sub

TrataErro:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Uses the same controller-dispatch shape as the other menu handlers.
    ''' </summary>
    Private Sub mnuAcertoR_Click() Handles mnuAcertoR.Click
        Controlador.mnuMenu = mnuAcertoR
        Controlador.mnuAcertoR_Click()
    End Sub

	''' <summary>
	''' Opens the application's help file, owned by this window. The result of HtmlHelp is kept in
	''' glbErro and is not checked here.
	''' </summary>
	Private Sub mnuAjudaSistema_Click() Handles mnuAjudaSistema.Click

		Try

            glbErro = HtmlHelp(Me.hWnd, VisualBasic6_Support.App6.HelpFile, 0, 0)

            Exit Sub

		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), SUMsgBoxStyle.vbOKOnly + SUMsgBoxStyle.vbCritical)

		End Try

	End Sub
	''' <summary>
	''' Starts the system calculator. A launch failure is reported as a missing file, not through
	''' the generic error handler.
	''' </summary>
	Private Sub mnuCalculadora_Click() Handles mnuCalculadora.Click

        On Error GoTo TrataErro

        Dim pProcId As Short

        ' Resume Next replaces the earlier GoTo, so a failed shell leaves an error number instead
        ' of jumping to TrataErro.
        On Error Resume Next

        ' The error number is reset first, so the test below sees only an error raised by the
        ' shell call.
        Err.Number = 0

        pProcId = supExecutaShell("CALC.EXE", vbNormalFocus)

        ' Any nonzero error number, not only file-not-found, produces the "not found" message.
        If Err.Number Then

            Call supSMsgBox("O arquivo CALC.EXE não foi encontrado !", vbExclamation)

        End If

        Exit Sub

TrataErro:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Private Sub mnuCAlmoxarifado_Click() Handles mnuCAlmoxarifado.Click
        Controlador.mnuMenu = mnuCAlmoxarifado
        Controlador.mnuCAlmoxarifado_Click()
    End Sub

    Private Sub mnuCBairro_Click() Handles mnuCBairro.Click
        Controlador.mnuMenu = mnuCBairro
        Controlador.mnuCBairro_Click()
    End Sub

    Private Sub mnuCBens_Click() Handles mnuCBens.Click
        Controlador.mnuMenu = mnuCBens
        Controlador.mnuCBens_Click()
    End Sub

    Private Sub mnuCCategoria_Click() Handles mnuCCategoria.Click
        Controlador.mnuMenu = mnuCCategoria
        Controlador.mnuCCategoria_Click()
    End Sub

    Private Sub mnuCCBens_Click() Handles mnuCCBens.Click
        Controlador.mnuMenu = mnuCCBens
        Controlador.mnuCCBens_Click()
    End Sub

    Private Sub mnuCCMaterial_Click() Handles mnuCCMaterial.Click
        Controlador.mnuMenu = mnuCCMaterial
        Controlador.mnuCCMaterial_Click()
    End Sub

    Private Sub mnuCCObras_Click() Handles mnuCCObras.Click
        Controlador.mnuMenu = mnuCCObras
        Controlador.mnuCCObras_Click()
    End Sub

    Private Sub mnuCConsumoRequisitante_Click() Handles mnuCConsumoRequisitante.Click
        Controlador.mnuMenu = mnuCConsumoRequisitante
        Controlador.mnuCConsumoRequisitante_Click()
    End Sub

    Private Sub mnuCDevolucao_Click() Handles mnuCDevolucao.Click
        Controlador.mnuMenu = mnuCDevolucao
        Controlador.mnuCDevolucao_Click()
    End Sub

    Private Sub mnuCEstoqueMaximo_Click() Handles mnuCEstoqueMaximo.Click
        Controlador.mnuMenu = mnuCEstoqueMaximo
        Controlador.mnuCEstoqueMaximo_Click()
    End Sub

    Private Sub mnuCFases_Click() Handles mnuCFases.Click
        Controlador.mnuMenu = mnuCFases
        Controlador.mnuCFases_Click()
    End Sub

    Private Sub mnuCLocalFisico_Click() Handles mnuCLocalFisico.Click
        Controlador.mnuMenu = mnuCLocalFisico
        Controlador.mnuCLocalFisico_Click()
    End Sub

    Private Sub mnuCLocalizacao_Click() Handles mnuCLocalizacao.Click
        Controlador.mnuMenu = mnuCLocalizacao
        Controlador.mnuCLocalizacao_Click()
    End Sub

    Private Sub mnuCLogradouro_Click() Handles mnuCLogradouro.Click
        Controlador.mnuMenu = mnuCLogradouro
        Controlador.mnuCLogradouro_Click()
    End Sub

    Private Sub mnuCMaterial_Click() Handles mnuCMaterial.Click
        Controlador.mnuMenu = mnuCMaterial
        Controlador.mnuCMaterial_Click()
    End Sub

    Private Sub mnuCMotivoMovimentacao_Click() Handles mnuCMotivoMovimentacao.Click
        Controlador.mnuMenu = mnuCMotivoMovimentacao
        Controlador.mnuCMotivoMovimentacao_Click()
    End Sub

    Private Sub mnuCMunicipio_Click() Handles mnuCMunicipio.Click
        Controlador.mnuMenu = mnuCMunicipio
        Controlador.mnuCMunicipio_Click()
    End Sub

    Private Sub mnuCNota_Click() Handles mnuCNota.Click
        Controlador.mnuMenu = mnuCNota
        Controlador.mnuCNota_Click()
    End Sub

    Private Sub mnuCObras_Click() Handles mnuCObras.Click
        Controlador.mnuMenu = mnuCObras
        Controlador.mnuCObras_Click()
    End Sub

    Private Sub mnuConsultaFornecedor_Click() Handles mnuConsultaFornecedor.Click
        Controlador.mnuMenu = mnuConsultaFornecedor
        Controlador.mnuConsultaFornecedor_Click()
    End Sub

    Private Sub mnuConsultaFornecedorMaterial_Click() Handles mnuConsultaFornecedorMaterial.Click
        Controlador.mnuMenu = mnuConsultaFornecedorMaterial
        Controlador.mnuConsultaFornecedorMaterial_Click()
    End Sub
    Private Sub mnuConsultaFabricanteProduto_Click() Handles mnuConsultaFabricanteProduto.Click
        Controlador.mnuMenu = mnuConsultaFabricanteProduto
        Controlador.mnuConsultaFabricanteProduto_Click()
    End Sub

    Private Sub mnuConsultaHistoricoPreco_Click() Handles mnuConsultaHistoricoPreco.Click
        Controlador.mnuMenu = mnuConsultaHistoricoPreco
        Controlador.mnuConsultaHistoricoPreco_Click()
    End Sub

    Private Sub mnuConsultaMaterialAlmoxarifado_Click() Handles mnuConsultaMaterialAlmoxarifado.Click
        Controlador.mnuMenu = mnuConsultaMaterialAlmoxarifado
        Controlador.mnuConsultaMaterialAlmoxarifado_Click()
    End Sub

    Private Sub mnuConsultaMaterialExclusivo_Click() Handles mnuConsultaMaterialExclusivo.Click
        Controlador.mnuMenu = mnuConsultaMaterialExclusivo
        Controlador.mnuConsultaMaterialExclusivo_Click()
    End Sub

    Private Sub mnuConsultaMaterialFornecedor_Click() Handles mnuConsultaMaterialFornecedor.Click
        Controlador.mnuMenu = mnuConsultaMaterialFornecedor
        Controlador.mnuConsultaMaterialFornecedor_Click()
    End Sub

    Private Sub mnuConsultaMaterialVencimento_Click() Handles mnuConsultaMaterialVencimento.Click
        Controlador.mnuMenu = mnuConsultaMaterialVencimento
        Controlador.mnuConsultaMaterialVencimento_Click()
    End Sub

    Private Sub mnuConsultaMovimentoMaterial_Click() Handles mnuConsultaMovimentoMaterial.Click
        Controlador.mnuMenu = mnuConsultaMovimentoMaterial
        Controlador.mnuConsultaMovimentoMaterial_Click()
    End Sub

    Private Sub mnuConsultaMovimentoRequisitante_Click() Handles mnuConsultaMovimentoRequisitante.Click
        Controlador.mnuMenu = mnuConsultaMovimentoRequisitante
        Controlador.mnuConsultaMovimentoRequisitante_Click()
    End Sub

    Private Sub mnuConsultaRequisicao_Click() Handles mnuConsultaRequisicao.Click
        Controlador.mnuMenu = mnuConsultaRequisicao
        Controlador.mnuConsultaRequisicao_Click()
    End Sub

    Private Sub mnuConsultaSaldoAlmoxarifado_Click() Handles mnuConsultaSaldoAlmoxarifado.Click
        Controlador.mnuMenu = mnuConsultaSaldoAlmoxarifado
        Controlador.mnuConsultaSaldoAlmoxarifado_Click()
    End Sub

    Private Sub mnuConsultaSaldoMaterial_Click() Handles mnuConsultaSaldoMaterial.Click
        Controlador.mnuMenu = mnuConsultaSaldoMaterial
        Controlador.mnuConsultaSaldoMaterial_Click()
    End Sub

    Private Sub mnuConsultaSaldoVirtual_Click() Handles mnuConsultaSaldoVirtual.Click
        Controlador.mnuMenu = mnuConsultaSaldoVirtual
        Controlador.mnuConsultaSaldoVirtual_Click()
    End Sub

    Private Sub mnuConsultaSLocalFisico_Click() Handles mnuConsultaSLocalFisico.Click
        Controlador.mnuMenu = mnuConsultaSLocalFisico
        Controlador.mnuConsultaSLocalFisico_Click()
    End Sub

    Private Sub mnuConsumoPr_Click() Handles mnuConsumoPr.Click
        Controlador.mnuMenu = mnuConsumoPr
        Controlador.mnuConsumoPr_Click()
    End Sub

    Private Sub mnuConsumoPrR_Click() Handles mnuConsumoPrR.Click
        Controlador.mnuMenu = mnuConsumoPrR
        Controlador.mnuConsumoPrR_Click()
    End Sub

    Private Sub mnuCPais_Click() Handles mnuCPais.Click
        Controlador.mnuMenu = mnuCPais
        Controlador.mnuCPais_Click()
    End Sub

    Private Sub mnuCPedido_Click() Handles mnuCPedido.Click
        Controlador.mnuMenu = mnuCPedido
        Controlador.mnuCPedido_Click()
    End Sub

    Private Sub mnuCPedidoMaterial_Click() Handles mnuCPedidoMaterial.Click
        Controlador.mnuMenu = mnuCPedidoMaterial
        Controlador.mnuCPedidoMaterial_Click()
    End Sub

    Private Sub mnuCPosicaoLogradouro_Click() Handles mnuCPosicaoLogradouro.Click
        Controlador.mnuMenu = mnuCPosicaoLogradouro
        Controlador.mnuCPosicaoLogradouro_Click()
    End Sub

    Private Sub mnuCProdutoSemMovimento_Click() Handles mnuCProdutoSemMovimento.Click
        Controlador.mnuMenu = mnuCProdutoSemMovimento
        Controlador.mnuCProdutoSemMovimento_Click()
    End Sub

    Private Sub mnuCProjeto_Click() Handles mnuCProjeto.Click
        Controlador.mnuMenu = mnuCProjeto
        Controlador.mnuCProjeto_Click()
    End Sub

    Private Sub mnuCSaldoMedio_Click() Handles mnuCSaldoMedio.Click
        Controlador.mnuMenu = mnuCSaldoMedio
        Controlador.mnuCSaldoMedio_Click()
    End Sub

    Private Sub mnuCSugestao_Click() Handles mnuCSugestao.Click
        Controlador.mnuMenu = mnuCSugestao
        Controlador.mnuCSugestao_Click()
    End Sub

    Private Sub mnuCTipoLogradouro_Click() Handles mnuCTipoLogradouro.Click
        Controlador.mnuMenu = mnuCTipoLogradouro
        Controlador.mnuCTipoLogradouro_Click()
    End Sub

    Private Sub mnuCTransferencia_Click() Handles mnuCTransferencia.Click
        Controlador.mnuMenu = mnuCTransferencia
        Controlador.mnuCTransferencia_Click()
    End Sub

    Private Sub mnuCUnidadeFederacao_Click() Handles mnuCUnidadeFederacao.Click
        Controlador.mnuMenu = mnuCUnidadeFederacao
        Controlador.mnuCUnidadeFederacao_Click()
    End Sub

    Private Sub mnuCUnidadeMedida_Click() Handles mnuCUnidadeMedida.Click
        Controlador.mnuMenu = mnuCUnidadeMedida
        Controlador.mnuCUnidadeMedida_Click()
    End Sub

    Private Sub mnuCurvaABC_Click() Handles mnuCurvaABC.Click
        Controlador.mnuMenu = mnuCurvaABC
        Controlador.mnuCurvaABC_Click()
    End Sub

    Private Sub mnuDefinicaoRelatorios_Click() Handles mnuDefinicaoRelatorios.Click
        Controlador.mnuMenu = mnuDefinicaoRelatorios
        Controlador.mnuDefinicaoRelatorios_Click()
    End Sub

    Private Sub mnuDemandaReprimida_Click() Handles mnuDemandaReprimida.Click
        Controlador.mnuMenu = mnuDemandaReprimida
        Controlador.mnuDemandaReprimida_Click()
    End Sub

    Private Sub mnuDevolucaoR_Click() Handles mnuDevolucaoR.Click
        Controlador.mnuMenu = mnuDevolucaoR
        Controlador.mnuDevolucaoR_Click()
    End Sub

    Private Sub mnuEntregaR_Click() Handles mnuEntregaR.Click
        Controlador.mnuMenu = mnuEntregaR
        Controlador.mnuEntregaR_Click()
    End Sub

    Private Sub mnuEquivalenciaFontes_Click() Handles mnuEquivalenciaFontes.Click
        Controlador.mnuMenu = mnuEquivalenciaFontes
        Controlador.mnuEquivalenciaFontes_Click()
    End Sub

    Private Sub mnuEtqCad_Click() Handles mnuEtqCad.Click
        Controlador.mnuMenu = mnuEtqCad
        Controlador.mnuEtqCad_Click()
    End Sub

    Private Sub mnuEtqNF_Click() Handles mnuEtqNF.Click
        Controlador.mnuMenu = mnuEtqNF
        Controlador.mnuEtqNF_Click()
    End Sub

    Private Sub mnuHistoricoRequisicao_Click() Handles mnuHistoricoRequisicao.Click
        Controlador.mnuMenu = mnuHistoricoRequisicao
        Controlador.mnuHistoricoRequisicao_Click()
    End Sub
    ''' <summary>
    ''' Starts the tributary module from the path of CONSULTA.EXE. The path is stored under section
    ''' EXECUTAVEL, key PATH, of ARCETIL.INI in the application folder. On first use the user picks
    ''' the folder and the choice is saved. Later runs read it back.
    ''' </summary>
    Private Sub mnuModuloTributario_Click() Handles mnuModuloTributario.Click

        On Error GoTo mnuModuloTributario_Click_Error

        ' The access is logged and the function's permissions are loaded before the environment
        ' check, so a web session is also logged.
        Call supLog(mnuModuloTributario, "")

        Call supLePermissoesFuncao(mnuModuloTributario)

        ' Outside the desktop environment the user is told the function is not available there,
        ' and nothing is started.
        If Not supAmbienteDesktop() Then
            Call supSMsgBox("Função ainda não convertida para web", vbCritical)
            Exit Sub
        End If

        Dim vInicializacao As String
        Dim vCaminho As String
        Dim vValorLido As String
        Dim vQtdeCaracteres As String

        ' A backslash is added between the application path and the file name only when the path
        ' does not already end with one. Dir6 returns an empty string when the INI file does not
        ' exist.
        vInicializacao = VB6Methods.Dir6(VisualBasic6_Support.App6.Path & If(Strings.Right(VisualBasic6_Support.App6.Path, 1) = "\", "", "\") & "ARCETIL.INI", FileAttribute.Normal)

        vCaminho = ""
        vValorLido = ""
        vQtdeCaracteres = ""

        ' With no INI file, the folder is asked for through frmCaminhoArquivo and saved, so the
        ' next call reads it instead of asking again.
        If vInicializacao = "" Then

            VB6Methods.Load6(frmCaminhoArquivo)

            frmCaminhoArquivo.filArquivo.Pattern = "CONSULTA.EXE"
            frmCaminhoArquivo.Caption = "Localização do arquivo CONSULTA.EXE"
            ' The label and file list are disabled and the file name is fixed to CONSULTA.EXE, so
            ' the user chooses only the directory.
            frmCaminhoArquivo.lblArquivo.Enabled = False
            frmCaminhoArquivo.filArquivo.Enabled = False

            frmCaminhoArquivo.lblNmArquivo.Caption = "CONSULTA.EXE"

            ' Shown modally, so the checks below run only after the dialog closes while its
            ' controls can still be read, because it is unloaded later.
            frmCaminhoArquivo.Show(vbModal, Nothing)

            If frmCaminhoArquivo.lblNmArquivo.Caption <> "" Then

                ' The folder is saved only if the dialog's active control is cmdOK. Any other way
                ' of closing leaves the path empty and writes no INI file.
                If frmCaminhoArquivo.ActiveControl Is frmCaminhoArquivo.cmdOK Then

                    vCaminho = Trim(frmCaminhoArquivo.dirDiretorio.Path)

                    ' Creates ARCETIL.INI if needed. Its existence is what sends later calls to
                    ' the read branch below.
                    Call WritePrivateProfileString("EXECUTAVEL", "PATH", vCaminho, VisualBasic6_Support.App6.Path & If(Strings.Right(VisualBasic6_Support.App6.Path, 1) = "\", "", "\") & "ARCETIL.INI")

                End If
            End If

            ' Unloaded on every path through this branch, including cancel.
            VB6Methods.Unload6(frmCaminhoArquivo)

        Else

            ' GetPrivateProfileString writes into a caller-supplied buffer, so 128 spaces are
            ' reserved. Longer paths are cut to fit.
            vValorLido = Space(128)

            ' Returns how many characters were copied, with 0 when the key is missing. The count
            ' is stored in a String and turned back into a number for Left.
            vQtdeCaracteres = GetPrivateProfileString("EXECUTAVEL", "PATH", "", vValorLido, 128, VisualBasic6_Support.App6.Path & "\ARCETIL.INI")

            ' Keeps only the copied characters. For example, a stored path of C:\ARC gives a count
            ' of 6, and Left takes those 6 characters out of the 128-character buffer.
            vCaminho = Strings.Left(vValorLido, vQtdeCaracteres)

        End If

        ' Called with an empty path when the user cancelled the dialog or the key was missing from
        ' the INI file.
        Call clsInicializarSistema.InicializarAR(vCaminho)

        Exit Sub

' Restores the mouse pointer before deciding how to go on, since an error can leave a busy cursor
' set.
mnuModuloTributario_Click_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The result of supVerificaErro picks the recovery. 1 retries, 2 clears the form state,
        ' and any other value just leaves the procedure.
        Select Case supVerificaErro(Err)

            Case 1

                ' Resume runs the failing statement again.
                Resume

            Case 2

                ' With Nothing as the argument, no particular form is passed in for clearing.
                Call supLimpaForm(Nothing)

        End Select

    End Sub


    ''' <summary>
    ''' From here to the end, the handlers use the same set-mnuMenu-then-call pattern.
    ''' </summary>
    Private Sub mnuPedidoR_Click() Handles mnuPedidoR.Click
        Controlador.mnuMenu = mnuPedidoR
        Controlador.mnuPedidoR_Click()
    End Sub

    Private Sub mnuRAlmoxarifado_Click() Handles mnuRAlmoxarifado.Click
        Controlador.mnuMenu = mnuRAlmoxarifado
        Controlador.mnuRAlmoxarifado_Click()
    End Sub

    Private Sub mnuRBairro_Click() Handles mnuRBairro.Click
        Controlador.mnuMenu = mnuRBairro
        Controlador.mnuRBairro_Click()
    End Sub

    ''' <summary>
    ''' Also reached from the "Balancete Mensal" toolbar button through sbbButtonBar_OutrosEventos.
    ''' </summary>
    Private Sub mnuRBalancete_Click() Handles mnuRBalancete.Click
        Controlador.mnuMenu = mnuRBalancete
        Controlador.mnuRBalancete_Click()
    End Sub

    Private Sub mnuRBalanceteAnual_Click() Handles mnuRBalanceteAnual.Click
        Controlador.mnuMenu = mnuRBalanceteAnual
        Controlador.mnuRBalanceteAnual_Click()
    End Sub

    Private Sub mnuRBalancetePeriodo_Click() Handles mnuRBalancetePeriodo.Click
        Controlador.mnuMenu = mnuRBalancetePeriodo
        Controlador.mnuRBalancetePeriodo_Click()
    End Sub

    Private Sub mnuRBens_Click() Handles mnuRBens.Click
        Controlador.mnuMenu = mnuRBens
        Controlador.mnuRBens_Click()
    End Sub

    Private Sub mnuRCategoria_Click() Handles mnuRCategoria.Click
        Controlador.mnuMenu = mnuRCategoria
        Controlador.mnuRCategoria_Click()
    End Sub

    Private Sub mnuRCBens_Click() Handles mnuRCBens.Click
        Controlador.mnuMenu = mnuRCBens
        Controlador.mnuRCBens_Click()
    End Sub

    Private Sub mnuRCMaterial_Click() Handles mnuRCMaterial.Click
        Controlador.mnuMenu = mnuRCMaterial
        Controlador.mnuRCMaterial_Click()
    End Sub
    Private Sub mnuRCObras_Click() Handles mnuRCObras.Click
        Controlador.mnuMenu = mnuRCObras
        Controlador.mnuRCObras_Click()
    End Sub
    ''' <summary>
    ''' Reached only from its menu item. The "Consumo por Requisitante" toolbar button calls
    ''' mnuCConsumoRequisitante_Click instead.
    ''' </summary>
    Private Sub mnuRConsumo_Click() Handles mnuRConsumo.Click
        Controlador.mnuMenu = mnuRConsumo
        Controlador.mnuRConsumo_Click()
    End Sub

    Private Sub mnuRConsumoMensal_Click() Handles mnuRConsumoMensal.Click
        Controlador.mnuMenu = mnuRConsumoMensal
        Controlador.mnuRConsumoMensal_Click()
    End Sub

    Private Sub mnuRConsumoMensalAlmox_Click() Handles mnuRConsumoMensalAlmox.Click
        Controlador.mnuMenu = mnuRConsumoMensalAlmox
        Controlador.mnuRConsumoMensalAlmox_Click()
    End Sub

    Private Sub mnuRDemandaReprimida_Click() Handles mnuRDemandaReprimida.Click
        Controlador.mnuMenu = mnuRDemandaReprimida
        Controlador.mnuRDemandaReprimida_Click()
    End Sub


    ''' <summary>
    ''' The last menu handler, following the same dispatch pattern.
    ''' </summary>
    Private Sub mnuReciboR_Click() Handles mnuReciboR.Click
        Controlador.mnuMenu = mnuReciboR
        Controlador.mnuReciboR_Click()
    End Sub

End Class
