' Handles the events of the main MDI window: it sizes and captions the window on load, guards and
' performs shutdown, restarts the session, and dispatches menu clicks. Most menu handlers store
' the clicked item in Controlador.mnuMenu and then call the controller method of the same name, so
' the controller's work depends on that assignment coming first. Shutdown runs in two steps:
' QueryUnload decides whether closing may go ahead, and mdiForm_unload logs the exit and closes
' every global database connection. mnuReinicializa reuses mdiForm_unload before it reopens the
' database. A timer handler runs a periodic cheap query on the connections and reapplies menu
' enable states, and a recursive helper walks the native menu tree.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary

Partial Friend Class mdiPrincipal
    Inherits SUControls.SUMdiForm
    Implements SULibrary.ISUFormControlado(Of clrMdiPrincipal)

    Private Sub MDIForm_Load()

        Try

            ' Pins the window to the screen's top-left corner and stretches it to the full screen
            ' width. The height is the screen height plus 160, passed through supFormHeight rather
            ' than set directly.
            Me.Top = 0
            Me.Left = 0
            Me.Width = VisualBasic6_Support.Screen6.Width
            supFormHeight(Me, 160 + VisualBasic6_Support.Screen6.Height)

            ' The client name added here is the same suffix that QueryUnload and mnuReinicializa
            ' append to module window titles when they check for running modules.
            Me.Caption = Me.Caption & " - " & glbGenericas.NomeCliente

            ' Each toolbar button is looked up by its caption text, so renaming a button's caption
            ' means changing the key here as well. The tag set on the second line replaces the
            ' empty one set on the first.
            sbbButtonBar.Buttons.Item("Cadastro de Materiais").Tag = ""
            sbbButtonBar.Buttons.Item("Cadastro de Materiais").Tag = "025mnuMaterial"

            sbbButtonBar.Buttons.Item("Recálculo").Tag = "015mnuRecalculo"

            sbbButtonBar.Buttons.Item("Visualização de Relatórios").Tag = "010"
            sbbButtonBar.Buttons.Item("Calculadora").Tag = "002"
            sbbButtonBar.Buttons.Item("Troca de Usuário").Tag = "011"
            sbbButtonBar.Buttons.Item("Sobre").Tag = "009"

        Catch ex As Exception
            ' Inside a Catch block, VB fills Err from the exception, so supRetornaErroTraduzido
            ' can format it. The same reporting pattern is used by the other handlers.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub MDIForm_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        Try

            ' When launched with the exact command-line argument #DESENVOLVIMENTO#, the form
            ' closes with no confirmation and no module checks, and Cancel is left as it was
            ' received.
            If Command() = "#DESENVOLVIMENTO#" Then
                Exit Sub
            End If

            ' Cancel is cleared first, so any later Exit Sub that does not set it to -1 lets the
            ' close go ahead. Before a password has been entered there is nothing to confirm, so
            ' the form closes at once.
            Cancel = 0
            If glbInformouSenha = False Then
                Exit Sub
            End If

            ' A nonzero Cancel keeps the form open, so answering No aborts the close.
            If supFMsgBox("Confirma a saída do sistema?", vbQuestion + vbYesNo, 0) = vbNo Then
                Cancel = -1
                Exit Sub
            End If

            ' The three checks below look for a running window titled with the module name plus
            ' the client name, and any one still open blocks shutdown. They run after the
            ' confirmation, so the user may answer Yes and still be refused.
            If supAplicacaoAtiva("CM - Movimentações - " & glbGenericas.NomeCliente, False) Then
                supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
                Cancel = -1
                Exit Sub
            End If

            If supAplicacaoAtiva("CM - Informações - " & glbGenericas.NomeCliente, False) Then
                supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
                Cancel = -1
                Exit Sub
            End If

            If supAplicacaoAtiva("CM - Cadastros - " & glbGenericas.NomeCliente, False) Then
                supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
                Cancel = -1
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub mdiForm_unload(ByRef Cancel As Short)

        On Error GoTo Erro1

        ' Resume Next replaces the handler set on the previous line, so a Close that fails on one
        ' connection does not stop the remaining ones from being closed.
        On Error Resume Next
        ' The exit is logged only for a session in which a password was entered, which matches
        ' QueryUnload skipping confirmation otherwise.
        If glbInformouSenha Then
            supLog("SAIDA DO SISTEMA", "")
        End If
        ' All eight global connections are closed, and then open file handles. mnuReinicializa
        ' calls this method directly to drop them before reopening the database.
        glbDatabase.Close()
        glbDataBaseODBC.Close()
        glbDataBaseLC.Close()
        glbDataBaseODBCLC.Close()
        glbDataBaseSP.Close()
        glbDataBaseODBCSP.Close()
        glbDataBasePP.Close()
        glbDataBaseODBCPP.Close()
        VB6FileMethods.FileClose6()
        Exit Sub

Erro1:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' As in most menu handlers below, the clicked item is stored on the controller before the
    ''' controller's matching method runs, so that method can see which item invoked it. Swapping
    ''' the two lines would leave the controller holding the previous item.
    ''' </summary>
    Private Sub mnuAcertoF_Click() Handles mnuAcertoF.Click

        Controlador.mnuMenu = Me.mnuAcertoF

        Controlador.mnuAcertoF_Click()

    End Sub

    Private Sub mnuAjudaSistema_Click() Handles mnuAjudaSistema.Click

        Try

            ' Opens the application's help file with this window as its owner and stores the API
            ' result in glbErro.
            glbErro = HtmlHelp(Me.hWnd, VisualBasic6_Support.App6.HelpFile, &H0, &H0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuAlmoxarifado_Click() Handles mnuAlmoxarifado.Click
        Controlador.mnuMenu = Me.mnuAlmoxarifado
        Controlador.mnuAlmoxarifado_Click()
    End Sub

    Private Sub mnuBens_Click() Handles mnuBens.Click

        Controlador.mnuMenu = Me.mnuBens

        Controlador.mnuBens_Click()

    End Sub

    Private Sub mnuBloqueio_Click() Handles mnuBloqueio.Click
        Controlador.mnuMenu = Me.mnuBloqueio
        Controlador.mnuBloqueio_Click()
    End Sub

    ''' <summary>
    ''' Unlike the other dispatch handlers, this one does not assign Controlador.mnuMenu, so the
    ''' controller still holds whichever item was stored last.
    ''' </summary>
    Private Sub mnuCalculadora_Click() Handles mnuCalculadora.Click
        Controlador.mnuCalculadora_Click()
    End Sub

    Private Sub mnuClasseBem_Click() Handles mnuClasseBem.Click

        Controlador.mnuMenu = Me.mnuClasseBem

        Controlador.mnuClasseBem_Click()
    End Sub

    Private Sub mnuClasseMaterial_Click() Handles mnuClasseMaterial.Click

        Controlador.mnuMenu = Me.mnuClasseMaterial

        Controlador.mnuClasseMaterial_Click()

    End Sub

    Private Sub mnuClasseObra_Click() Handles mnuClasseObra.Click

        Controlador.mnuMenu = Me.mnuClasseObra

        Controlador.mnuClasseObra_Click()

    End Sub

    Private Sub mnuCopiaOrgao_Click() Handles mnuCopiaOrgao.Click

        Controlador.mnuMenu = Me.mnuCopiaOrgao

        Controlador.mnuCopiaOrgao_Click()

    End Sub

    Private Sub mnuCotasConsumo_Click() Handles mnuCotasConsumo.Click

        Controlador.mnuMenu = Me.mnuCotasConsumo

        Controlador.mnuCotasConsumo_Click()

    End Sub

    Private Sub mnuDefinicaoRelatorios_Click() Handles mnuDefinicaoRelatorios.Click

        Controlador.mnuMenu = Me.mnuDefinicaoRelatorios
        Controlador.mnuDefinicaoRelatorios_Click()

    End Sub

    Private Sub mnuDevolucaoF_Click() Handles mnuDevolucaoF.Click

        Controlador.mnuMenu = Me.mnuDevolucaoF

        Controlador.mnuDevolucaoF_Click()

    End Sub

    Private Sub mnuEntregaF_Click() Handles mnuEntregaF.Click

        Controlador.mnuMenu = Me.mnuEntregaF

        Controlador.mnuEntregaF_Click()

    End Sub

    Private Sub mnuEquivalenciaFontes_Click() Handles mnuEquivalenciaFontes.Click

        Controlador.mnuMenu = Me.mnuEquivalenciaFontes
        Controlador.mnuEquivalenciaFontes_Click()

    End Sub

    Private Sub mnuEtiquetaF_Click() Handles mnuEtiquetaF.Click

        Controlador.mnuMenu = Me.mnuEtiquetaF

        Controlador.mnuEtiquetaF_Click()

    End Sub

    Private Sub mnuHistoricoAcessos_Click() Handles mnuHistoricoAcessos.Click

        Controlador.mnuMenu = Me.mnuHistoricoAcessos
        Controlador.mnuHistoricoAcessos_Click()

    End Sub

    Private Sub mnuIntegraSP_Click() Handles mnuIntegraSP.Click

        Controlador.mnuMenu = Me.mnuIntegraSP

        Controlador.mnuIntegraSP_Click()

    End Sub

    Private Sub mnuLicencaUso_Click() Handles mnuLicencaUso.Click

        Controlador.mnuMenu = Me.mnuLicencaUso
        Controlador.mnuLicencaUso_Click()

    End Sub

    Private Sub mnuLimpeza_Click() Handles mnuLimpeza.Click

        Controlador.mnuMenu = Me.mnuLimpeza

        Controlador.mnuLimpeza_Click()

    End Sub

    Private Sub mnuLocalFisico_Click() Handles mnuLocalFisico.Click

        Controlador.mnuMenu = Me.mnuLocalFisico

        Controlador.mnuLocalFisico_Click()

    End Sub

    Private Sub mnuLocalizacao_Click() Handles mnuLocalizacao.Click

        Controlador.mnuMenu = Me.mnuLocalizacao

        Controlador.mnuLocalizacao_Click()

    End Sub

    Private Sub mnuMaterial_Click() Handles mnuMaterial.Click

        Controlador.mnuMenu = Me.mnuMaterial

        Controlador.mnuMaterial_Click()

    End Sub

    Private Sub mnuModuloInformacoes_Click() Handles mnuModuloInformacoes.Click
        Controlador.mnuMenu = Me.mnuModuloInformacoes
        Controlador.mnuModuloInformacoes_Click()

    End Sub
    Private Sub mnuModuloMovimentacao_Click() Handles mnuModuloMovimentacao.Click

        Controlador.mnuMenu = Me.mnuModuloMovimentacao
        Controlador.mnuModuloMovimentacao_Click()

    End Sub
    Private Sub mnuMotivoMovimentacao_Click() Handles mnuMotivoMovimentacao.Click

        Controlador.mnuMenu = Me.mnuMotivoMovimentacao

        Controlador.mnuMotivoMovimentacao_Click()

    End Sub

    Private Sub mnuObras_Click() Handles mnuObras.Click

        Controlador.mnuMenu = Me.mnuObras

        Controlador.mnuObras_Click()

    End Sub

    Private Sub mnuParametroE_Click() Handles mnuParametroE.Click

        Controlador.mnuMenu = Me.mnuParametroE

        Controlador.mnuParametroE_Click()

    End Sub

    Private Sub mnuParametrosGerais_Click() Handles mnuParametrosGerais.Click

        Controlador.mnuMenu = Me.mnuParametrosGerais
        Controlador.mnuParametrosGerais_Click()

    End Sub

    Private Sub mnuPedidoF_Click() Handles mnuPedidoF.Click

        Controlador.mnuMenu = Me.mnuPedidoF

        Controlador.mnuPedidoF_Click()

    End Sub

    Private Sub mnuPermissaoAcesso_Click() Handles mnuPermissaoAcesso.Click

        Controlador.mnuMenu = Me.mnuPermissaoAcesso
        Controlador.mnuPermissaoAcesso_Click()

    End Sub

    Private Sub mnuProjeto_Click() Handles mnuProjeto.Click

        Controlador.mnuMenu = Me.mnuProjeto
        Controlador.mnuProjeto_Click()

    End Sub

    Private Sub mnuRecalculo_Click() Handles mnuRecalculo.Click

        Controlador.mnuMenu = Me.mnuRecalculo

        Controlador.mnuRecalculo_Click()

    End Sub

    ''' <summary>
    ''' Restarts the session without leaving the program. Authorization is checked and the action
    ''' logged, and running modules block the restart as they do in QueryUnload. Then every child
    ''' form must agree to close before the connections are closed and reopened and the user logs in
    ''' again.
    ''' </summary>
    Private Sub mnuReinicializa_Click() Handles mnuReinicializa.Click

        On Error GoTo TrataErro

        If supVerificaAutorizacao(Me.mnuReinicializa, "") = False Then
            Exit Sub
        End If

        supLePermissoesFuncao(Me.mnuReinicializa)
        supLog(Me.mnuReinicializa, "")

        If supAplicacaoAtiva("CM - Movimentações - " & glbGenericas.NomeCliente, False) Then
            supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
            Exit Sub
        End If

        If supAplicacaoAtiva("CM - Informações - " & glbGenericas.NomeCliente, False) Then
            supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
            Exit Sub
        End If

        If supAplicacaoAtiva("CM - Cadastros - " & glbGenericas.NomeCliente, False) Then
            supSMsgBox("Não é possível finalizar uma aplicação se algum de seus módulos continua ativo. Feche-os e tente novamente.", vbExclamation)
            Exit Sub
        End If

        ' If any open form refuses to close, nothing has been torn down yet, so the current
        ' session simply continues.
        If supFechaTodosForms("") = False Then
            Exit Sub
        End If

        ' Reuses the unload handler to log the exit and close all connections and files, while the
        ' form itself stays loaded.
        mdiForm_unload(0)
        funAbreBancoDados()

        ' If the freshly opened database reports the user as unavailable, only the main connection
        ' is closed again before returning.
        If supUsuarioDisponivel() = False Then
            glbDatabase.Close()
            Exit Sub
        End If

        ' The password dialog is shown modally, so parameter loading waits until it is dismissed.
        ' If the global parameters fail to load, the application ends.
        frmSenha.Show(1, Nothing)
        If fugCarregaParametrosGlobais() = False Then
            supEncerraAplicacao()
            Exit Sub
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Private Sub mnuRequisicaoF_Click() Handles mnuRequisicaoF.Click

        Controlador.mnuMenu = Me.mnuRequisicaoF

        Controlador.mnuRequisicaoF_Click()

    End Sub

    Private Sub mnuSaída_Click()

        Try

            VB6Methods.Unload6(Me)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub mnuSobre_Click() Handles mnuSobre.Click

        Controlador.mnuMenu = Me.mnuSobre

        Controlador.mnuSobre_Click()

    End Sub

    Private Sub mnuTransferenciaF_Click() Handles mnuTransferenciaF.Click

        Controlador.mnuMenu = Me.mnuTransferenciaF

        Controlador.mnuTransferenciaF_Click()

    End Sub

    Private Sub mnuUnidadeMedida_Click() Handles mnuUnidadeMedida.Click

        Controlador.mnuMenu = Me.mnuUnidadeMedida

        Controlador.mnuUnidadeMedida_Click()

    End Sub

    Private Sub mnuVirada_Click() Handles mnuVirada.Click

        Controlador.mnuMenu = Me.mnuVirada

        Controlador.mnuVirada_Click()

    End Sub

    Private Sub mnuVisualizacaoRelatorios_Click() Handles mnuVisualizacaoRelatorios.Click

        Controlador.mnuMenu = Me.mnuVisualizacaoRelatorios

        Controlador.mnuVisualizacaoRelatorios_Click()

    End Sub

    ''' <summary>
    ''' Walks a native menu tree depth-first, building each item's indented text in glbSQL and, when
    ''' a menu control with a matching caption exists, adding that control's Tag.
    ''' </summary>
    Private Sub ProcuraNíveisInferiores(ByVal lochWndMenu As Integer, ByVal locNível As Integer)

        Dim cont_Menus_N1, cont_Menu_Integracao As Short
        Dim lobjString As New VB6FixedString(50)

        Try

            ' Items are addressed by position with MF_BYPOSITION, and each item's text is read
            ' into a 50-character buffer. Items with no text, such as separators, return 0 and are
            ' skipped.
            For cont_Menus_N1 = 0 To GetMenuItemCount(lochWndMenu)

                If GetMenuString(lochWndMenu, cont_Menus_N1, lobjString.Value, 50, MF_BYPOSITION) > 0 Then

                    ' The text is cut at the first null character and indented by five spaces per
                    ' level. At level 2, an item reading Materiais becomes ten spaces followed by
                    ' Materiais.
                    glbSQL = Space(locNível * 5) & Mid(lobjString.Value, 1, InStr(lobjString.Value, vbNullChar) - 1)

                    ' The indented text is compared with each menu control's caption under the
                    ' same indent. On the first match, the control's Tag is appended after " - ",
                    ' giving for example ten spaces, Materiais, " - X" for a Tag of X. glbSQL is
                    ' rebuilt for every item.
                    For cont_Menu_Integracao = 0 To Me.Controls6.Count - 1
                        If TypeOf Me.Controls6(cont_Menu_Integracao) Is VBLibrary.VB6Menu Then

                            If Space(locNível * 5) & Me.Controls6(cont_Menu_Integracao).Caption = glbSQL Then
                                glbSQL = glbSQL & " - " & Me.Controls6(cont_Menu_Integracao).Tag
                                Exit For
                            End If

                        End If
                    Next
                    ' The buffer is cleared so a shorter next item does not inherit leftover
                    ' characters from this one.
                    lobjString.Value = ""

                End If

                ' A positive handle from GetSubMenu means the item opens a submenu. That submenu
                ' is walked one level deeper before the loop moves on to the next item.
                If GetSubMenu(lochWndMenu, cont_Menus_N1) > 0 Then
                    ProcuraNíveisInferiores(GetSubMenu(lochWndMenu, cont_Menus_N1), locNível + 1)
                End If
            Next

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub timDataHora_Timer()

        ' The static keeps its value between ticks. It starts as Nothing, which compares equal to
        ' an empty string under late binding, so the first tick only records the current time.
        Static loclngDataHoraConectaSQL As Object
        Static loclngSemInterface As Object

        Try

            ' Unless glbPlataforma is 1, a trivial query runs once at least three minutes have
            ' passed since the last one. For example, with a stamp of 10:00, a tick at 10:02 gives
            ' 2 and does nothing, while a tick at 10:03 gives 3, runs the query and resets the
            ' stamp. Abs makes a clock that has wrapped past midnight count as elapsed too.
            If glbPlataforma <> 1 Then
                If loclngDataHoraConectaSQL = "" Then
                    loclngDataHoraConectaSQL = TimeOfDay
                Else
                    If Math.Abs(VB6VariantMethods.DateDiff6("n", loclngDataHoraConectaSQL, TimeOfDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) >= 3 Then
                        ' The query depends on glbPlataforma. A value of 2 sends SELECT @@VERSION
                        ' through supCreateRecordset, and 3 runs SELECT * FROM DUAL directly on
                        ' two ODBC connections. Any other value only resets the stamp.
                        If glbPlataforma = 2 Then
                            If supCreateRecordset("SELECT @@VERSION", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) <> 0 Then
                            End If

                        ElseIf glbPlataforma = 3 Then
                            glbDataBaseODBC.Execute("SELECT * FROM DUAL", 64)
                            glbDataBaseODBCLC.Execute("SELECT * FROM DUAL", 64)
                        End If
                        loclngDataHoraConectaSQL = TimeOfDay
                    End If
                End If
            End If

            ' Menu states are reapplied on every tick, so mnuCopiaOrgao follows
            ' glbInControlaOrgaoAno within one timer interval. mnuLimpeza is forced off again on
            ' each tick while glbPlataforma is 3, even if other code enables it.
            Me.mnuCopiaOrgao.Enabled = glbInControlaOrgaoAno


            If glbPlataforma = 3 Then
                Me.mnuLimpeza.Enabled = False
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    Private Sub mnuNovidades_Click() Handles mnuNovidades.Click
        Try
            ' Shows the contents of NovidadesCM.xml through sugExibeNovidades, and any failure is
            ' reported in the usual message box.
            sugExibeNovidades("NovidadesCM.xml", 0L, 0, Nothing, True)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms, the deletion runs only if exclusive access of the AF kind is
    ''' granted for the system's database. If access is not granted, the handler returns without any
    ''' message. If the AF database fails to open, the whole application ends.
    ''' </summary>
    Private Sub mnuExclusaoFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExclusaoFornecedor.Click
        If supFMsgBox("Será feito a exclusão dos fornecedores sem o CPF e CNPJ informados." & vbCrLf &
                      "Esta opção de menu estará disponível até a data 29/01/2018." & vbCrLf &
                      "O processo pode demorar alguns minutos. Deseja Continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, 0) = MsgBoxResult.Yes Then
            Dim objExclusao As New clsExclusaoFornecedoresNaoUtilizados
            Dim AFDataBase As DAORecordset
            Dim strMsgErrodeAcesso As String = ""
            If [AS].Comum.funAcessoExclusivo(glbSistema.NomeBase, [AS].Comum.Enum_TipoAcessoExclusivo.TipoExclusivo_AF, "") Then
                If Not AbreBaseAF(AFDataBase, strMsgErrodeAcesso) Then
                    EncerraAplicacao()
                    Exit Sub
                End If
                Try
                    ' Errors from the deletion are reported by the Catch below, and nothing is
                    ' shown to the user on success.
                    objExclusao.ExcluiFornecedoresSemDocumentos()
                    objExclusao = Nothing
                Catch ex As Exception
                    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
                Finally
                    ' The AF database is closed after the deletion returns or fails.
                    FechaBaseAF()
                End Try
            End If
        End If
    End Sub

    Private Sub mnuCentroCMascara_Click() Handles mnuCentroCMascara.Click

        ' Same dispatch pattern as the other menu handlers: the item is stored first, then the
        ' controller method runs.
        Controlador.mnuMenu = Me.mnuCentroCMascara

        Controlador.mnuCentroCMascara_Click()

    End Sub

    Private Sub mnuCentroCusto_Click() Handles mnuCentroCusto.Click

        Controlador.mnuMenu = Me.mnuCentroCusto

        Controlador.mnuCentroCusto_Click()

    End Sub

    Private Sub mnuCopiaCentroCusto_Click() Handles mnuCopiaCentroCusto.Click

        Controlador.mnuMenu = Me.mnuCopiaCentroCusto

        Controlador.mnuCopiaCentroCusto_Click()

    End Sub

    Private Sub mnuRelCustomizados_Click() Handles mnuRelCustomizados.Click

        Controlador.mnuMenu = Me.mnuRelCustomizados

        Controlador.mnuRelCustomizados_Click()

    End Sub

    Private Sub mnuCargo_Click() Handles mnuCargo.Click

        Controlador.mnuMenu = Me.mnuCargo

        Controlador.mnuCargo_Click()

    End Sub

    Private Sub mnuIntegrante_Click() Handles mnuIntegrante.Click

        Controlador.mnuMenu = Me.mnuIntegrante

        Controlador.mnuIntegrante_Click()

    End Sub

    Private Sub mnuComissaoInvetario_Click() Handles mnuComissaoInvetario.Click

        Controlador.mnuMenu = Me.mnuComissaoInvetario

        Controlador.mnuComissaoInvetario_Click()

    End Sub

    Private Sub mdiPrincipal_Activate()
        Try

        Catch ex As Exception
            ExibeException(Nothing)
        End Try

    End Sub

    ' The control arrays are built after InitializeComponent, so the form is built through
    ' InitializeComponents (the compiler-made constructor would call InitializeComponent only).
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        mnuProgramaExterno = New VBLibrary.VB6ControlArray(Of SUControls.SUMenu)(New SUControls.SUMenu() {mnuProgramaExterno_000, mnuProgramaExterno_002, mnuProgramaExterno_003, mnuProgramaExterno_004, mnuProgramaExterno_005, mnuProgramaExterno_006, mnuProgramaExterno_007, mnuProgramaExterno_008, mnuProgramaExterno_009, mnuProgramaExterno_010, mnuProgramaExterno_011})
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' The components container is disposed only for an explicit dispose. The base call sits in
    ''' Finally, so the base class still cleans up if components.Dispose throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
