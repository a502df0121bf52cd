' Handles the main window's menu commands: each public method reacts to one menu item and opens a
' screen, runs a tool or starts a separate module executable. Most handlers run the same chain on
' the shared mnuMenu item: supVerificaAutorizacao, then supLePermissoesFuncao, then supLog, then
' supAbreForm with a lambda that creates or shows the form. Some screens read settings that the
' handler writes into shared state just before showing them: the global glbParametro, the
' TipoFuncao of frmViradaMensal, or a form's txtTipoTabela text. Failures in most handlers are
' caught and shown as a translated error message instead of reaching the caller.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Strings
Imports VBLibrary.VB6
Imports VBLibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSULIBMensagens
Imports SULibrary.modSUFORMS
Imports SULibrary.modSUSQL
Imports SUControls.SUControlsLibrary
Imports SULibrary

''' <summary>
''' Derives from SUControlador and is built around the main form; it holds three form wrappers and
''' the current menu item, and the rest is one handler per menu entry.
''' </summary>
Public Class clrMdiPrincipal
    Inherits SUControlador

    ''' <summary>
    ''' These wrappers are created once with the controller and reused by every click on their menu
    ''' item, unlike handlers that build a new form inside their lambda. What a second Show does on
    ''' an already used wrapper is decided by clsFormGenerico.
    ''' </summary>
    Dim frmAlmoxarifado As New Global.CM.Comum.clsFormGenerico(Of frmTabelas)
    Dim frmMaterial As New Global.CM.Comum.clsFormGenerico(Of [AS].Comum.frmMaterial)
    Dim frmBens As New Global.CM.Comum.clsFormGenerico(Of [AS].Comum.frmBens)
    Dim frmObras As New Global.CM.Comum.clsFormGenerico(Of [AS].Comum.frmObras)

    ''' <summary>
    ''' The form is only passed to the SUControlador base; this class keeps no other reference to
    ''' it.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Backing field for mnuMenu. Nothing in this class assigns it, so the caller must set it
    ''' before any handler that uses it runs.
    ''' </summary>
    Private _mnuMenu As ISUMenu
    ''' <summary>
    ''' The menu item being handled. Authorization, permission loading, logging and supAbreForm all
    ''' take it as their first argument, so a stale value would check and log the wrong item.
    ''' </summary>
    Public Property mnuMenu() As ISUMenu
        Get
            Return _mnuMenu
        End Get
        Set(ByVal value As ISUMenu)
            _mnuMenu = value
        End Set
    End Property


    ''' <summary>
    ''' Standard handler shape: a denied authorization leaves before anything is logged or opened,
    ''' and permissions are loaded before the log entry and the form.
    ''' </summary>
    Public Sub mnuAgendamento_Click()
        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If


            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            ' The opening code goes to supAbreForm as a delegate rather than being run here, so
            ' supAbreForm controls whether and when the form is shown.
            modSULIB.supAbreForm(mnuMenu, Sub() frmAgeRec.Show(0, Nothing))

        Catch ex As Exception
            ' Inside a Catch block VB fills Err from the caught exception, so passing Err instead
            ' of ex still describes this failure.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The clsAbertura instance is created before the Try, so a failure in its constructor is not
    ''' turned into a message by this handler's Catch.
    ''' </summary>
    Public Sub mnuAutTemporaria_Click()
        Dim objAbertura As New clsAbertura

        Try


            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            ' The window is requested as modal through enuJanelaSistema.JanelaModal rather than
            ' through a Show argument.
            modSULIB.supAbreForm(mnuMenu, Sub() objAbertura.AbreForm(enuJanelaSistema.JanelaModal))
            objAbertura = Nothing

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the connection management window for the system's own database, and only on SQL
    ''' Server.
    ''' </summary>
    Public Sub mnuConexaoServidorDados_Click()
        Dim objConexoes As New clsConexoes

        Try

            ' The platform test comes before authorization, so on other platforms the user gets
            ' the message whether or not they are authorized, and nothing is logged.
            If (glbPlataforma <> enuPlataforma.SQLSERVER) Then
                Call supSMsgBox("M0597 - Este procedimento não está disponível para plataformas diferentes de SQL Server!", vbExclamation)
                Exit Sub
            End If

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If


            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")


            ' The "CM" connection is registered before permissions are applied and the window is
            ' shown. The literal code passed to AplicaPermissoesUsuario is used as it stands.
            Call objConexoes.AdicionaConexao("CM", glbDataBaseODBC)
            Call objConexoes.AplicaPermissoesUsuario("09871017368")

            objConexoes.MostraJanela(mnuMenu)

            objConexoes = Nothing

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuFabricante_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If


            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() frmFabricante.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike most handlers this one does not call supLePermissoesFuncao. Each click builds a new
    ''' clsSeguranca inside the delegate.
    ''' </summary>
    Public Sub mnuGruposUsuarios_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If


            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() Call New clsSeguranca().AdministraGruposeUsuarios())

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' There is no Try here, so any exception from authorization, logging or the form goes up to
    ''' whoever raised the click.
    ''' </summary>
    Public Sub mnuIntegraCP_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        modSULIB.supAbreForm(mnuMenu, Sub() frmIntegracaoCP.Show(0, Nothing))

    End Sub

    ''' <summary>
    ''' Starts the separate registration executable, or brings forward a running copy. There is no
    ''' authorization check, and the log entry is written only when a new process is started.
    ''' </summary>
    Public Sub mnuModuloGeral_Click()
        Dim strTitulo As String = ""

        Try
            ' The same title string is passed to supChamaModulo below, so after a launch
            ' FindWindow can find that window again by title on the next click.
            strTitulo = "CM - Cadastros - " & glbGenericas.NomeCliente

            ' FindWindow returns a window handle. Under Option Strict Off a nonzero handle counts
            ' as True and zero as False.
            If FindWindow(Nothing, strTitulo) Then
                VB6Methods.AppActivate6(strTitulo, False)

                '  * When the routine runs and there is a previous instance of the module running
                '    SendKeys are used to ensure that the app is restored and sized correctly
                SendKeys("%{ }r%", True)
                ' The True argument makes each SendKeys call wait until its keystrokes are
                ' processed before the next one is sent.
                SendKeys("%", True)

            Else
                supLog(mnuMenu, "")

                ' A backslash is added only when the application path lacks one: "C:\App" and
                ' "C:\App\" both give "C:\App\CADASTRO.EXE". The third argument is the system
                ' identifier prefixed with "@".
                supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CADASTRO.EXE", "CM - Cadastros - " & glbGenericas.NomeCliente, "@" & glbGenericas.CodigoIdentificadorSistema)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuOperacaoFiscal_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If


            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() frmCFOP.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A new clsParametros is created inside the delegate on each click, so no state from an
    ''' earlier window is kept in this class.
    ''' </summary>
    Public Sub mnuParametros_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then : Exit Sub : End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() Call New clsParametros().MostraJanela())
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Same chain as the other handlers, opening the stock control form.
    ''' </summary>
    Public Sub mnuControle_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() FrmControleEstoque.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' One of eight handlers (O, A, N, D, E, P, R, T) that open frmParametroFormulario and differ
    ''' only in the letter written to glbParametro.
    ''' </summary>
    Public Sub mnuParNotaRecebimento_Click()
        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        ' The letter is assigned inside the delegate just before the form is created, so it is set
        ' only if supAbreForm runs the delegate. It stays in the global after the form opens.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "O"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    ''' <summary>
    ''' Dispatches on Index without an authorization check: 0 registers a new external program, 1 to
    ''' 10 run that slot, and anything above 10 lists the rest. A negative Index also takes the
    ''' second branch, for example -1 calls ExecutaProgramaExterno(-1).
    ''' </summary>
    Public Sub mnuProgramaExterno_Click(ByRef Index As Short)
        Dim objProgramaExterno As New clsProgramaExterno

        Try
            ' The log entry is written before the branch, so every index is logged, including 0.
            supLog(mnuMenu, "")
            If (Index = 0) Then
                Call objProgramaExterno.AdicionaProgramaExterno()

            Else
                If (Index <= 10) Then
                    Call objProgramaExterno.ExecutaProgramaExterno(Index)

                Else
                    Call objProgramaExterno.ApresentaMaisProgramasExternos()
                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub mnuSuporteFormatacaoDocumentos_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' Unlike most forms in this class, this one is shown with vbModal.
            modSULIB.supAbreForm(mnuMenu, Sub() frmFormatacaoDocumento.Show(vbModal, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mnuUnidadeGestora_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() frmUnidadeGestora.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuUsuarioOrgao_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() frmUsuarioOrgao.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuAcertoF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "A"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)


    End Sub

    ''' <summary>
    ''' Reuses the shared frmAlmoxarifado wrapper and sets its table type to "ALMOXARIFADO" on each
    ''' click before Show.
    ''' </summary>
    Public Sub mnuAlmoxarifado_Click()

        Dim strTipoTabela As New VB6FixedString(50)

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            modSULIB.supAbreForm(mnuMenu, Sub()
                                              ' Writing the text box on each click puts the type
                                              ' back even if the shared form was changed during an
                                              ' earlier use.
                                              frmAlmoxarifado.Form.txtTipoTabela.Text = "ALMOXARIFADO"
                                              frmAlmoxarifado.Show()
                                          End Sub)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    Public Sub mnuBens_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            ' Shows the shared frmBens wrapper, so later clicks reuse the wrapper created with the
            ' controller.
            modSULIB.supAbreForm(mnuMenu, Sub() frmBens.Show())

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuBloqueio_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' Same chain as the other handlers, opening the blocking form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmBloqueio.Show(0, Nothing))
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the calculator through supExecutaShell and reports a failure as a missing file.
    ''' </summary>
    Public Sub mnuCalculadora_Click()
        Dim lngLibShell As Short

        On Error GoTo TrataErro
        ' This later On Error Resume Next is the handler in effect, so an error from the shell
        ' call falls through to the Err.Number test instead of jumping to TrataErro.
        On Error Resume Next

        ' Clearing Err first means the test below reflects only the shell call. Any error from it,
        ' whatever its cause, produces the missing-file message.
        Err.Number = 0


        ' Executa a Calculadora
        lngLibShell = supExecutaShell("CALC.EXE", vbNormalFocus)

        If Err.Number Then
            Call supSMsgBox("O arquivo CALC.EXE não foi encontrado !", vbExclamation)
        End If


        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Under On Error Resume Next an error in authorization, permissions, logging or opening moves
    ''' on to the next statement with no message. The same pattern is used by the other
    ''' classification, cotas and location handlers.
    ''' </summary>
    Public Sub mnuClasseBem_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        modSULIB.supAbreForm(mnuMenu, Sub() frmClassificacaoBens.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mnuClasseMaterial_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        modSULIB.supAbreForm(mnuMenu, Sub() frmClassificacao.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mnuClasseObra_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        modSULIB.supAbreForm(mnuMenu, Sub() frmClassificacaoObras.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' frmViradaMensal is shared by three handlers that differ only in TipoFuncao: CNT_ORGAO here,
    ''' CNT_FINAL in mnuVirada_Click and CNT_ORGAO_CENTRO_CUSTO in mnuCopiaCentroCusto_Click.
    ''' </summary>
    Public Sub mnuCopiaOrgao_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            modSULIB.supAbreForm(mnuMenu, Sub()
                                              ' TipoFuncao is written just before Show, so the
                                              ' value left by one of the other two handlers does
                                              ' not carry over.
                                              frmViradaMensal.TipoFuncao = Global.CM.Comum.enuTipoFuncao.CNT_ORGAO
                                              frmViradaMensal.Show(0, Nothing)
                                          End Sub)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuCotasConsumo_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")
        modSULIB.supAbreForm(mnuMenu, Sub() frmCotasConsumo.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mnuDefinicaoRelatorios_Click()

        Try
            If Not modSULIB.supVerificaAutorizacao(mnuMenu, "") Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' The report definition form is shown modally through supAbreForm.
            modSULIB.supAbreForm(mnuMenu, Sub() frmDefinicaoRelatorio.Show(vbModal, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuDevolucaoF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
        supLePermissoesFuncao(mnuMenu)
        supLog(mnuMenu, "")
        ' Writes "N" to glbParametro for frmParametroFormulario; see mnuParNotaRecebimento_Click
        ' for the shared pattern.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "N"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    Public Sub mnuEntregaF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        ' Writes "D" to glbParametro before the new frmParametroFormulario is created.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "D"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    Public Sub mnuEquivalenciaFontes_Click()

        Try


            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' This handler calls Show directly with vbModal and does not go through supAbreForm,
            ' unlike its neighbours.
            frmEquivalenciaFontes.Show(vbModal, Nothing)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuEtiquetaF_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' Same chain as the other handlers, opening the label parameters form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmParametroEtiqueta.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuHistoricoAcessos_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' A new clsEventos is created inside the delegate on each click.
            modSULIB.supAbreForm(mnuMenu, Sub() Call New clsEventos().MostraJanela())

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    Public Sub mnuIntegraSP_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub() frmIntegracaoSPcetil.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the license configuration and warns when any of its key fields changed, because other
    ''' stations only see the change after they restart.
    ''' </summary>
    Public Sub mnuLicencaUso_Click()

        Dim objSeguranca As New clsSeguranca
        Dim rdoAtual As DAORecordset
        Dim rdoOriginal As DAORecordset


        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            ' No supLePermissoesFuncao call here; only authorization and the log entry come before
            ' the license work.
            supLog(mnuMenu, "")

            ' rdoAtual is opened before ConfiguraLicencaUsoChavePublica and rdoOriginal after it.
            ' Despite their names, the first holds the earlier read. If either open fails the
            ' handler simply leaves.
            If Not supCreateRecordset("Parametros", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Instantanea, glbPlataforma, rdoAtual) Then : Exit Sub : End If

            Call objSeguranca.ConfiguraLicencaUsoChavePublica(False, mnuMenu)
            objSeguranca = Nothing

            If Not supCreateRecordset("Parametros", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Instantanea, glbPlataforma, rdoOriginal) Then : Exit Sub : End If

            ' A change in any one of the four fields (name, serial, user count or expiry) is
            ' enough to show the restart notice. If all four are equal, no message appears.
            If (rdoAtual!nmPrefeitura.Value <> rdoOriginal!nmPrefeitura.Value) Or (rdoAtual!NrSerie.Value <> rdoOriginal!NrSerie.Value) Or (rdoAtual!NrUsuarios.Value <> rdoOriginal!NrUsuarios.Value) Or (rdoAtual!DtExpiracao.Value <> rdoOriginal!DtExpiracao.Value) Then
                Call supSMsgBox("M0301 - As alterações somente estarão disponíveis nas outras estações quando o Sistema for reinicializado em cada uma delas.", vbInformation)
            End If

            rdoAtual.Close()
            rdoOriginal.Close()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuLimpeza_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' The cleanup form is opened modally through supAbreForm.
            modSULIB.supAbreForm(mnuMenu, Sub() frmLimpeza.Show(vbModal, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuLocalFisico_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")
        ' Errors here are also absorbed by On Error Resume Next; see mnuClasseBem_Click.
        modSULIB.supAbreForm(mnuMenu, Sub() frmLocalFisico.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Public Sub mnuLocalizacao_Click()

        On Error GoTo TrataErro
        On Error Resume Next

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")
        modSULIB.supAbreForm(mnuMenu, Sub() frmLocalizacao.Show(0, Nothing))

        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mnuMaterial_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' Shows the shared frmMaterial wrapper, so later clicks reuse it instead of creating a
            ' new one.
            modSULIB.supAbreForm(mnuMenu, Sub() frmMaterial.Show())

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the information module only when funVerificaUGxAlmoxarifado returns 2. Any other
    ''' result does nothing here, and no authorization check or running-window check is made.
    ''' </summary>
    Public Sub mnuModuloInformacoes_Click()

        Try
            If funVerificaUGxAlmoxarifado() = 2 Then

                supLog(mnuMenu, "")

                ' The title "CM - Informações - " plus the client name must match the one
                ' mnuRecalculo_Click looks for, or the recalculation guard would miss a running
                ' module.
                supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CMINFORM.EXE", "CM - Informações - " & glbGenericas.NomeCliente, "")

            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuModuloMovimentacao_Click()

        Try

            If funVerificaUGxAlmoxarifado() = 2 Then

                supLog(mnuMenu, "")
                ' Same launch pattern for the movements module. Its title is also the one
                ' mnuRecalculo_Click checks before recalculating.
                supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CMMOVTO.EXE", "CM - Movimentações - " & glbGenericas.NomeCliente, "")

            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuMotivoMovimentacao_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
        supLePermissoesFuncao(mnuMenu)
        supLog(mnuMenu, "")


        ' A new frmTabelas is created on each click with table type "MOTIVO", unlike
        ' mnuAlmoxarifado_Click, which reuses its wrapper.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          Dim frmComTabela = New frmTabelas()
                                          frmComTabela.txtTipoTabela.Text = "MOTIVO"
                                          frmComTabela.Show(0, Nothing)
                                      End Sub)

    End Sub


    Public Sub mnuObras_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' Shows the shared frmObras wrapper created with the controller.
            modSULIB.supAbreForm(mnuMenu, Sub() frmObras.Show())

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuParametroE_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
        supLePermissoesFuncao(mnuMenu)
        supLog(mnuMenu, "")
        ' Writes "E" to glbParametro before the new frmParametroFormulario is created.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "E"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    Public Sub mnuParametrosGerais_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)
        supLog(mnuMenu, "")
        ' Same chain as the other handlers, opening the general parameters form.
        modSULIB.supAbreForm(mnuMenu, Sub() frmParametrosGerais.Show(0, Nothing))

    End Sub

    Public Sub mnuPedidoF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)
        supLog(mnuMenu, "")

        ' Writes "P" to glbParametro before the new frmParametroFormulario is created.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "P"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    Public Sub mnuPermissaoAcesso_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If
            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            ' Same chain as the other handlers, opening the access permission form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmPermissaoAcesso.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuProjeto_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        ' A fresh frmTabelas with table type "PROJETO"; it differs from the motive handler only in
        ' that text.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          Dim frmComTabela As New frmTabelas
                                          frmComTabela.txtTipoTabela.Text = "PROJETO"
                                          frmComTabela.Show(0, Nothing)
                                      End Sub)

    End Sub

    ''' <summary>
    ''' Opens stock recalculation only when neither the movements nor the information module is
    ''' running.
    ''' </summary>
    Public Sub mnuRecalculo_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If


            ' Permissions and the log entry come before the running-module checks, so a refused
            ' recalculation is still logged.
            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' The window checks run only when supAmbienteDesktop is true. Otherwise recalculation
            ' opens without them.
            If (supAmbienteDesktop()) Then
                ' The movements module is checked first; if it is running, the information module
                ' is not checked and only its message is shown.
                If supAplicacaoAtiva("CM - Movimentações - " & glbGenericas.NomeCliente, False) Then
                    Call clsMsg.Exclamacao("Não é possível efetuar o recálculo enquanto o Módulo de Movimentações não for finalizado. Feche-o e tente novamente.")
                    Exit Sub
                Else
                    If supAplicacaoAtiva("CM - Informações - " & glbGenericas.NomeCliente, False) Then
                        Call clsMsg.Exclamacao("Não é possível efetuar o recálculo enquanto o Módulo de Informações não for finalizado. Feche-o e tente novamente.")
                        Exit Sub
                    End If
                End If
            End If

            ' A new frmRecalculoMovimento is created inside the delegate on each click.
            modSULIB.supAbreForm(mnuMenu, Sub() Call New Global.CM.Comum.frmRecalculoMovimento().Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mnuRequisicaoF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        ' Writes "R" to glbParametro before the new frmParametroFormulario is created.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "R"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)
    End Sub

    Public Sub mnuSaída_Click()

        Try

            ' Passes the controller itself to Unload6, with no authorization check or log entry.
            VB6Methods.Unload6(Me)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the about window after authorization and logging; supLePermissoesFuncao is not called.
    ''' </summary>
    Public Sub mnuSobre_Click()
        Dim objSobre As New clsSobre

        Try


            If Not modSULIB.supVerificaAutorizacao(mnuMenu, "") Then
                Exit Sub
            End If

            supLog(mnuMenu, "")
            objSobre.MostraJanelaSobre()

            objSobre = Nothing


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuTransferenciaF_Click()

        If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

        supLePermissoesFuncao(mnuMenu)

        supLog(mnuMenu, "")

        ' Writes "T" to glbParametro before the new frmParametroFormulario is created.
        modSULIB.supAbreForm(mnuMenu, Sub()
                                          glbParametro = "T"
                                          Call New frmParametroFormulario().Show(0, Nothing)
                                      End Sub)

    End Sub

    Public Sub mnuUnidadeMedida_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            ' Same chain as the other handlers, opening the unit of measure form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmUnidadeMedida.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuVirada_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            ' Writes CNT_FINAL to the shared frmViradaMensal's TipoFuncao before showing it; see
            ' mnuCopiaOrgao_Click.
            modSULIB.supAbreForm(mnuMenu, Sub()
                                              frmViradaMensal.TipoFuncao = Global.CM.Comum.enuTipoFuncao.CNT_FINAL
                                              frmViradaMensal.Show(0, Nothing)
                                          End Sub)


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The clsImpressao is created before the Try. The viewer is shown after authorization and
    ''' logging, without supLePermissoesFuncao.
    ''' </summary>
    Public Sub mnuVisualizacaoRelatorios_Click()
        Dim objImpressao As New clsImpressao

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLog(mnuMenu, "")
            objImpressao.ApresentaVisualizacaoRelatorio()

            objImpressao = Nothing

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub mnuNovidades_Click()
        Try
            ' Shows the contents of "NovidadesCM.xml" with no authorization check and no log
            ' entry.
            Call sugExibeNovidades("NovidadesCM.xml", 0, 0, Nothing, True)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Uses an event-handler signature unlike the other handlers, and runs without authorization or
    ''' logging. Its only gate is the user's confirmation.
    ''' </summary>
    Public Sub mnuExclusaoFornecedor_Click(sender As Object, e As EventArgs)

        ' vbQuestion + vbYesNo combines the icon and button flags. Only a vbYes answer continues.
        If supFMsgBox("Será feito a exclusão dos fornecedores sem o CPF e CNPJ informados." & Chr(13) & Chr(10) &
                        "Esta opção de menu estará disponível até a data 29/01/2018." & Chr(13) & Chr(10) &
                        "O processo pode demorar alguns minutos. Deseja Continuar?", vbQuestion + vbYesNo, 0) = vbYes Then

            Dim Obj As New Global.CM.Comum.clsExclusaoFornecedoresNaoUtilizados
            Dim rdoBaseAF As DAORecordset
            Dim strPrefixoTabelaInstance As String = ""

            ' The deletion runs only if exclusive Migracao access to the system database is
            ' granted. If it is not, the handler does nothing more here.
            If funAcessoExclusivo(glbSistema.NomeBase, Enum_TipoAcessoExclusivo.Migracao, "") Then
                ' If AbreBaseAF fails, the whole application is shut down through EncerraAplicacao
                ' rather than just leaving this handler.
                If (Not AbreBaseAF(rdoBaseAF, strPrefixoTabelaInstance)) Then
                    Call EncerraAplicacao()
                Else
                    ' An exception here still propagates to the caller, but FechaBaseAF below is
                    ' reached first.
                    Try
                        Call Obj.ExcluiFornecedoresSemDocumentos()
                        Obj = Nothing
                    Finally
                        ' FechaBaseAF runs whether or not the deletion succeeds. There is no Catch
                        ' at any level here, so an exception from ExcluiFornecedoresSemDocumentos
                        ' still reaches the caller.
                        Call FechaBaseAF()
                    End Try
                End If
            End If
        End If

    End Sub

    Public Sub mnuCentroCMascara_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' Same chain as the other handlers, opening the cost center mask form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmCentroCustoMascara.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub mnuCentroCusto_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            ' Same chain as the other handlers, opening the cost center form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmCentroCusto.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuCopiaCentroCusto_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then
                Exit Sub
            End If


            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            modSULIB.supAbreForm(mnuMenu, Sub()
                                              ' Writes CNT_ORGAO_CENTRO_CUSTO to the shared
                                              ' frmViradaMensal's TipoFuncao; see
                                              ' mnuCopiaOrgao_Click.
                                              frmViradaMensal.TipoFuncao = Global.CM.Comum.enuTipoFuncao.CNT_ORGAO_CENTRO_CUSTO
                                              frmViradaMensal.Show(0, Nothing)
                                          End Sub)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens custom reports on the main database without going through supAbreForm.
    ''' </summary>
    Public Sub mnuRelCustomizados_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")

            Dim objRelatorioPersonalizado As New clsRelatorioPersonalizado

            ' This passes the Connect string of glbDataBaseODBC, while
            ' mnuConexaoServidorDados_Click passes the database object itself. The connection is
            ' set before permissions are applied and the window is shown.
            objRelatorioPersonalizado.DefinirConexaoPrincipal("CM", glbDataBaseODBC.Connect)
            objRelatorioPersonalizado.AplicaPermissoesUsuario("09871030044", "")

            Call objRelatorioPersonalizado.MostraJanela()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' This handler, mnuIntegrante_Click and mnuComissaoInvetario_Click check authorization and
    ''' load permissions but do not call supLog.
    ''' </summary>
    Public Sub mnuCargo_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
            supLePermissoesFuncao(mnuMenu)

            modSULIB.supAbreForm(mnuMenu, Sub() frmCadastroCargo.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuIntegrante_Click()

        Try
            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
            supLePermissoesFuncao(mnuMenu)

            ' Same shape as mnuCargo_Click: authorization and permissions, no log entry.
            modSULIB.supAbreForm(mnuMenu, Sub() frmCadastroIntegrante.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuComissaoInvetario_Click()

        Try

            If (Not modSULIB.supVerificaAutorizacao(mnuMenu, "")) Then Exit Sub
            supLePermissoesFuncao(mnuMenu)

            ' Same shape as mnuCargo_Click, opening the inventory committee form.
            modSULIB.supAbreForm(mnuMenu, Sub() frmComissaoInventario.Show(0, Nothing))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
