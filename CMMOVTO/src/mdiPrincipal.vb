' Main MDI window of the movement module. Menu clicks are forwarded to a controller that is
' created on first use, after the controller is given the menu item that was clicked. The button
' bar and the side explorer bar reach the same handlers by matching item text. Three toggle panels
' choose a material type, rebuild the side menu for it and store 0, 1 or 2 in the side bar's Tag,
' which later picks among per-type handlers. Load sizes the window, tags the buttons, fills the
' status bar and opens the consumption panel; unload closes the database connections and clears
' shared globals.
Imports System.ComponentModel

Imports [AS].Comum
Imports CM.Comum
Imports CM.Comum.modControleMenu
Imports Torravo.Financeiro
Imports SUControls
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Friend Class mdiPrincipal
    Inherits SUMdiForm
    Implements ISUFormControlado(Of clrMdiMovimento)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first access, then holds one
    ''' controller for the rest of the form's life.
    ''' </summary>
    Private glfControlador As clrMdiMovimento

    Public ReadOnly Property Controlador As clrMdiMovimento Implements ISUFormControlado(Of clrMdiMovimento).Controlador
        Get
            ' Lazy creation: the first access builds a controller bound to this form, and later
            ' accesses return that same instance, so any state set on it, such as mnuMenu, carries
            ' across clicks.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Interface factory; every call builds a new controller, so callers should use Controlador to
    ''' get the cached one rather than calling this directly.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrMdiMovimento Implements ISUFormControlado(Of clrMdiMovimento).CriaAssociaControlador
        Return New clrMdiMovimento(Me)
    End Function


    ''' <summary>
    ''' Pattern used by every forwarding handler below: record the originating menu item on the
    ''' controller first, then call the controller's matching method, so the action runs knowing
    ''' which item triggered it.
    ''' </summary>
    Private Sub mnuAcertoData_Click() Handles mnuAcertoData.Click
        Controlador.mnuMenu = Me.mnuAcertoData
        Controlador.mnuAcertoData_Click()
    End Sub
    Private Sub mnuAltReqPen_Click() Handles mnuAltReqPen.Click
        Controlador.mnuMenu = Me.mnuAltReqPen
        Controlador.mnuAltReqPen_Click()
    End Sub
    Private Sub mnuBaixaInservivel_Click() Handles mnuBaixaInservivel.Click
        Controlador.mnuMenu = Me.mnuBaixaInservivel
        Controlador.mnuBaixaInservivel_Click()
    End Sub
    Private Sub mnuConferencia_Click() Handles mnuConferencia.Click
        Controlador.mnuMenu = Me.mnuConferencia
        Controlador.mnuConferencia_Click()
    End Sub
    Private Sub mnuGerNF_Click() Handles mnuGerNF.Click
        Controlador.mnuMenu = Me.mnuGerNF
        Controlador.mnuGerNF_Click()
    End Sub
    Private Sub mnuManutValor_Click() Handles mnuManutValor.Click
        Controlador.mnuMenu = Me.mnuManutValor
        Controlador.mnuManutValor_Click()
    End Sub
    Private Sub mnuRecebeTransferencia_Click() Handles mnuRecebeTransferencia.Click
        Controlador.mnuMenu = Me.mnuRecebeTransferencia
        Controlador.mnuRecebeTransferencia_Click()
    End Sub
    Private Sub mnuCancelRecebeTr_Click() Handles mnuCancelRecebeTr.Click
        Controlador.mnuMenu = Me.mnuCancelRecebeTr
        Controlador.mnuCancelRecebeTr_Click()
    End Sub
    Private Sub mnuSolicitaTransf_Click() Handles mnuSolicitaTransf.Click
        Controlador.mnuMenu = Me.mnuSolicitaTransf
        Controlador.mnuSolicitaTransf_Click()
    End Sub
    Private Sub mnuAcerto_Click() Handles mnuAcerto.Click
        Controlador.mnuMenu = Me.mnuAcerto
        Controlador.mnuAcerto_Click()
    End Sub
    Private Sub mnuDefinicaoRelatorios_Click() Handles mnuDefinicaoRelatorios.Click
        Controlador.mnuMenu = Me.mnuDefinicaoRelatorios
        Controlador.mnuDefinicaoRelatorios_Click()
    End Sub
    Private Sub mnuDevNota_Click() Handles mnuDevNota.Click
        Controlador.mnuMenu = Me.mnuDevNota
        Controlador.mnuDevNota_Click()
    End Sub
    Private Sub mnuDevRequisicao_Click() Handles mnuDevRequisicao.Click
        Controlador.mnuMenu = Me.mnuDevRequisicao
        Controlador.mnuDevRequisicao_Click()
    End Sub
    Private Sub mnuDigNota_Click() Handles mnuDigNota.Click
        Controlador.mnuMenu = Me.mnuDigNota
        Controlador.mnuDigNota_Click()
    End Sub
    Private Sub mnuDoacao_Click() Handles mnuDoacao.Click
        Controlador.mnuMenu = Me.mnuDoacao
        Controlador.mnuDoacao_Click()
    End Sub
    Private Sub mnuDReqAFcetil_Click() Handles mnuDReqAFcetil.Click
        Controlador.mnuMenu = Me.mnuDReqAFcetil
        Controlador.mnuDReqAFcetil_Click()
    End Sub
    Private Sub mnuDReqBens_Click() Handles mnuDReqBens.Click
        Controlador.mnuMenu = Me.mnuDReqBens
        Controlador.mnuDReqBens_Click()
    End Sub
    Private Sub mnuDReqMaterial_Click() Handles mnuDReqMaterial.Click
        Controlador.mnuMenu = Me.mnuDReqMaterial
        Controlador.mnuDReqMaterial_Click()
    End Sub
    Private Sub mnuDReqObras_Click() Handles mnuDReqObras.Click
        Controlador.mnuMenu = Me.mnuDReqObras
        Controlador.mnuDReqObras_Click()
    End Sub
    Private Sub mnuEntrega_Click() Handles mnuEntrega.Click
        Controlador.mnuMenu = Me.mnuEntrega
        Controlador.mnuEntrega_Click()
    End Sub
    Private Sub mnuEntregaAFcetil_Click() Handles mnuEntregaAFcetil.Click
        Controlador.mnuMenu = Me.mnuEntregaAFcetil
        Controlador.mnuEntregaAFcetil_Click()
    End Sub
    Private Sub mnuEquivalenciaFontes_Click() Handles mnuEquivalenciaFontes.Click
        Controlador.mnuMenu = Me.mnuEquivalenciaFontes
        Controlador.mnuEquivalenciaFontes_Click()
    End Sub
    Private Sub mnuImplantaSaldo_Click() Handles mnuImplantaSaldo.Click
        Controlador.mnuMenu = Me.mnuImplantaSaldo
        Controlador.mnuImplantaSaldo_Click()
    End Sub
    Private Sub mnuInventarioAlmoxarifado_Click() Handles mnuInventarioAlmoxarifado.Click
        Controlador.mnuMenu = Me.mnuInventarioAlmoxarifado
        Controlador.mnuInventarioAlmoxarifado_Click()
    End Sub
    Private Sub mnuPedBens_Click() Handles mnuPedBens.Click
        Controlador.mnuMenu = Me.mnuPedBens
        Controlador.mnuPedBens_Click()
    End Sub
    Private Sub mnuPedMaterial_Click() Handles mnuPedMaterial.Click
        Controlador.mnuMenu = Me.mnuPedMaterial
        Controlador.mnuPedMaterial_Click()
    End Sub
    Private Sub mnuPedObras_Click() Handles mnuPedObras.Click
        Controlador.mnuMenu = Me.mnuPedObras
        Controlador.mnuPedObras_Click()
    End Sub
    Private Sub mnuRecepcaoBens_Click() Handles mnuRecepcaoBens.Click
        Controlador.mnuMenu = Me.mnuRecepcaoBens
        Controlador.mnuRecepcaoBens_Click()
    End Sub
    Private Sub mnuRecepcaoObras_Click() Handles mnuRecepcaoObras.Click
        Controlador.mnuMenu = Me.mnuRecepcaoObras
        Controlador.mnuRecepcaoObras_Click()
    End Sub
    ''' <summary>
    ''' Handled here instead of by the controller: the item must pass the authorization check before
    ''' the click is logged and the dialog shown; when authorization fails nothing happens and no
    ''' message is given.
    ''' </summary>
    Private Sub mnuSobre_Click() Handles mnuSobre.Click
        Dim objSobre As New clsSobre
        Try
            If supVerificaAutorizacao(Me.mnuSobre, "") Then
                supLog(Me.mnuSobre, "")

                objSobre.MostraJanelaSobre()

                objSobre = Nothing
            End If
        Catch
            ' Errors are not propagated; they are translated and shown as a critical message box,
            ' the same pattern used by most handlers in this form.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Private Sub mnuTransfere_Click() Handles mnuTransfere.Click
        Controlador.mnuMenu = Me.mnuTransfere
        Controlador.mnuTransfere_Click()
    End Sub
    Private Sub mnuTransfereGlobal_Click() Handles mnuTransfereGlobal.Click
        Controlador.mnuMenu = Me.mnuTransfereGlobal
        Controlador.mnuTransfereGlobal_Click()
    End Sub
    Private Sub mnuTransfereLocalFisico_Click() Handles mnuTransfereLocalFisico.Click
        Controlador.mnuMenu = Me.mnuTransfereLocalFisico
        Controlador.mnuTransfereLocalFisico_Click()
    End Sub
    Private Sub mnuVisualizacaoRelatorios_Click() Handles mnuVisualizacaoRelatorios.Click
        Controlador.mnuMenu = Me.mnuVisualizacaoRelatorios
        Controlador.mnuVisualizacaoRelatorios_Click()
    End Sub
    ''' <summary>
    ''' Forwards the clicked panel's name to the controller, always with mnuAcerto recorded as the
    ''' origin item, whichever panel was clicked.
    ''' </summary>
    Private Sub stbMDI_PanelClick(name As String) Handles stbMDI.PanelClick
        Controlador.mnuMenu = Me.mnuAcerto
        Controlador.stbMDI_PanelClick(name)
    End Sub
    ''' <summary>
    ''' Outside development mode (the command line, upper-cased, lacks "#DESENVOLVIMENTO#"), the
    ''' form minimizes and activates the window titled "CM - Principal - " plus the client name, but
    ''' only when an earlier instance exists; otherwise nothing happens. In development mode pending
    ''' events are processed and the form unloads.
    ''' </summary>
    Private Sub mnuVoltar_Click() Handles mnuVoltar.Click
        Try
            If InStr(UCase(Command()), "#DESENVOLVIMENTO#") = 0 Then
                If glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    'Minimiza o form principal
                    Me.WindowState = FormWindowState.Minimized

                    AppActivate6("CM - Principal - " & glbGenericas.NomeCliente, False)
                End If
            Else
                DoEvents6()
                Unload6(Me)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Places the window at the top-left corner at full screen width, with a height of the screen
    ''' height plus 160 applied through supFormHeight.
    ''' </summary>
    Public Sub MDIForm_Load()
        Try
            Me.Top = 0

            Me.Left = 0

            Me.Width = Screen6.Width

            supFormHeight(Me, 160 + Screen6.Height)

            ' Appends the client name to whatever caption is current, so running this twice would
            ' append it twice.
            Me.Caption = Me.Caption & " - " & glbGenericas.NomeCliente

            ' Button keys are the exact display texts that sbbButtonBar_OutrosEventos also matches
            ' on; a changed text must be changed in both places. Tags are cleared here before
            ' being set below.
            sbbButtonBar.Buttons("Digitação da Requisição").Tag = ""
            sbbButtonBar.Buttons("Entrega de Materiais").Tag = ""
            sbbButtonBar.Buttons("Digitação da Nota Fiscal").Tag = ""
            sbbButtonBar.Buttons("Transferência de Almoxarifados").Tag = ""
            sbbButtonBar.Buttons("Acerto do Inventário").Tag = ""
            sbbButtonBar.Buttons("Pedido de Compra").Tag = ""

            sbbButtonBar.Buttons("Digitação da Requisição").Tag = "026mnuDReqMaterial"
            sbbButtonBar.Buttons("Entrega de Materiais").Tag = "027mnuEntrega"
            sbbButtonBar.Buttons("Digitação da Nota Fiscal").Tag = "028mnuDigNota"
            sbbButtonBar.Buttons("Transferência de Almoxarifados").Tag = "029mnuTransfereAlmox"
            sbbButtonBar.Buttons("Acerto do Inventário").Tag = "030mnuAcerto"
            sbbButtonBar.Buttons("Pedido de Compra").Tag = "031mnuPedido"

            ' Calculator and About buttons get short tags, unlike the six above, which carry a
            ' menu name after a numeric prefix.
            sbbButtonBar.Buttons("Calculadora").Tag = "002"
            sbbButtonBar.Buttons("Sobre").Tag = "009"

            ' The status bar is filled before the route fields are created and the first panel is
            ' opened.
            Atualiza_StatusBar()

            sugCriaCamposRoteiro(glbRoteiro)

            ' Simulates a click on the consumption panel. It opens the side menu with Tag 0 only
            ' if that panel's back color is InactiveCaption at this point; otherwise the same call
            ' hides the side menu.
            ptbMaterialConsumo_Click(ptbMaterialConsumo, EventArgs.Empty)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' In development mode the instrumentation is written out as XML and the method returns without
    ''' touching Cancel. That check is case-sensitive, unlike the UCase check in mnuVoltar_Click.
    ''' </summary>
    Private Sub MDIForm_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        'para evitar travamento quando for executando em modo #DESENVOLVIMENTO#
        Try
            If InStr(Command(), "#DESENVOLVIMENTO#") > 0 Then
                clsInstrumentacao.Instrumentacao.ToXml()
                Exit Sub
            End If

            ' Cancel is a Short, so False stores 0 and True stores -1.
            Cancel = False

            ' With no password informed, closing proceeds without asking anything.
            If glbInformouSenha = 0 Then Exit Sub

            ' supMDIFormQueryUnload decides Cancel first. glbInformouSenha is checked again
            ' afterwards, so if it is 0 by then no confirmation is asked.
            Cancel = supMDIFormQueryUnload()

            If glbInformouSenha = 0 Then Exit Sub

            ' Only a No answer forces Cancel to True; a Yes keeps whatever supMDIFormQueryUnload
            ' returned.
            If supFMsgBox("Confirma saída do Módulo?", (vbQuestion + vbYesNo), 0) = vbNo Then
                Cancel = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Same behavior as mnuVoltar_Click; it is reached from the button bar's "Retorna ao Módulo
    ''' Principal" event.
    ''' </summary>
    Private Sub mnuRetorna_Click()
        Try
            If InStr(UCase(Command()), "#DESENVOLVIMENTO#") = 0 Then
                If glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    'Minimiza o form principal
                    Me.WindowState = FormWindowState.Minimized

                    AppActivate6("CM - Principal - " & glbGenericas.NomeCliente, False)
                End If
            Else
                DoEvents6()
                Unload6(Me)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Private Sub cmdSaida_Click()
        Try
            ' Unloads the form; any error raised while unloading is shown as a translated message.
            Unload6(Me)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches button bar events by button text, and unmatched texts are ignored. "Pedido de
    ''' Compra" always goes to the consumption-material handler here, whereas the side bar chooses
    ''' by Tag.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            Select Case parEvento

                Case "Calculadora"
                    mnuCalculadora_Click()

                Case "Digitação da Requisição"
                    mnuDReqMaterial_Click()

                Case "Entrega de Materiais"
                    mnuEntrega_Click()

                Case "Digitação da Nota Fiscal"
                    mnuDigNota_Click()

                Case "Transferência de Almoxarifados"
                    mnuTransfere_Click()

                Case "Acerto do Inventário"
                    mnuAcerto_Click()

                Case "Pedido de Compra"
                    mnuPedMaterial_Click()

                Case "Sobre"
                    mnuSobre_Click()

                Case "Retorna ao Módulo Principal"
                    mnuRetorna_Click()
            End Select
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Private Sub mnuAjudaSistema_Click() Handles mnuAjudaSistema.Click
        Try
            ' Opens the application's help file on its default topic through HtmlHelp; the return
            ' value is kept in glbErro.
            glbErro = HtmlHelp(Me.hWnd, App6.HelpFile, HH_DISPLAY_TOPIC, 0)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Private Sub mnuCalculadora_Click() Handles mnuCalculadora.Click
        Dim lngRetorno As Short

        ' The handler in effect is Resume Next, so a failing shell call falls through to the
        ' Err.Number test below instead of jumping to Rotina_Erro.
        On Error GoTo Rotina_Erro
        On Error Resume Next

        ' Clears any earlier error so that only a failure of the shell call can trigger the
        ' message.
        Err.Number = 0

        'Mode: SW_SHOWNORMAL

        lngRetorno = supExecutaShell("CALC.EXE", SW_SHOWNORMAL)

        ' Any nonzero error after the shell call is reported as CALC.EXE not being found, whatever
        ' its actual cause.
        If Err.Number <> 0 Then

            supSMsgBox("O arquivo CALC.EXE não foi encontrado !", vbExclamation + vbOKOnly)

        End If

        ' Keeps the normal path from falling into the error label.
        Exit Sub

Rotina_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Sub
    ''' <summary>
    ''' Three item texts are resolved by sebMenuLateral.Tag, which the panel handlers set to 0 for
    ''' consumption, 1 for assets and 2 for works/services. For example, with the assets panel
    ''' active (Tag 1), "Nota de Compra" opens mnuRecepcaoBens_Click. A Tag outside 0 to 2 does
    ''' nothing for these items; all other texts go to subAbreOpcaoMenu.
    ''' </summary>
    Private Sub sebMenuLateral_ItemClick(ByRef itm As SUExplorerBarItem) Handles sebMenuLateral.ItemClick
        Select Case itm.Text
            Case "Pedido de Compra"
                Select Case sebMenuLateral.Tag
                    Case 0
                        mnuPedMaterial_Click()
                    Case 1
                        mnuPedBens_Click()
                    Case 2
                        mnuPedObras_Click()
                End Select
            Case "Nota de Compra"
                Select Case sebMenuLateral.Tag
                    Case 0
                        mnuDigNota_Click()
                    Case 1
                        mnuRecepcaoBens_Click()
                    Case 2
                        mnuRecepcaoObras_Click()
                End Select
            Case "Requisição de Material"
                Select Case sebMenuLateral.Tag
                    Case 0
                        mnuDReqMaterial_Click()
                    Case 1
                        mnuDReqBens_Click()
                    Case 2
                        mnuDReqObras_Click()
                End Select
            Case Else
                subAbreOpcaoMenu(itm)
        End Select
    End Sub
    ''' <summary>
    ''' Collapses the side panel to the width of the button column and puts the title strip behind
    ''' the other controls.
    ''' </summary>
    Private Sub subEscondeMenuLateral()
        sebMenuLateral.Visible = False
        pMenuT.SendToBack()
        pMenuLateral.Width = pMenuBotoes.Width
    End Sub
    ''' <summary>
    ''' Rebuilds the menu definition in glbRoteiro for the given material type and fills the
    ''' explorer bar from it, then widens both panels to 265.
    ''' </summary>
    Private Sub subExibeMenuLateral(parTipoMaterial As enuTipoMaterial)
        CriaDefinicaoMenuCMMovimento(glbRoteiro, enuTipoChamadaRoteiro.roteiroNormal, parTipoMaterial)
        CriaRoteiroRequisicao(sebMenuLateral, parTipoMaterial)
        pMenuLateral.Width = 265

        pMenuT.Width = 265
        pMenuT.BackColor = System.Drawing.Color.FromName("InactiveCaption")

        If sebMenuLateral.Visible = False Then
            sebMenuLateral.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The three panels act as exclusive toggles whose back color holds their state:
    ''' InactiveCaption means off and HotTrack means on. Clicking an off panel shows the menu for
    ''' its type, sets Tag and turns the other two off. Clicking the on panel turns it off and hides
    ''' the menu; the Tag keeps its last value.
    ''' </summary>
    Private Sub ptbMaterialConsumo_Click(sender As Object, e As EventArgs) Handles ptbMaterialConsumo.Click
        ' The title strip is brought forward while the panels change and sent back once the menu
        ' is shown.
        pMenuT.BringToFront()

        If ptbMaterialConsumo.BackColor = System.Drawing.Color.FromName("InactiveCaption") Then

            subExibeMenuLateral(enuTipoMaterial.Consumo)
            sebMenuLateral.Tag = 0

            ptbMaterialConsumo.BackColor = System.Drawing.Color.FromName("HotTrack")
            ptbBensPatrimoniais.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            ptbObrasServicos.BackColor = System.Drawing.Color.FromName("InactiveCaption")

            pMenuT.SendToBack()
        Else
            ptbMaterialConsumo.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            subEscondeMenuLateral()
        End If
    End Sub
    ''' <summary>
    ''' Same toggle as the consumption panel, for the assets type with Tag 1.
    ''' </summary>
    Private Sub ptbBensPatrimoniais_Click(sender As Object, e As EventArgs) Handles ptbBensPatrimoniais.Click
        pMenuT.BringToFront()
        If ptbBensPatrimoniais.BackColor = System.Drawing.Color.FromName("InactiveCaption") Then

            subExibeMenuLateral(enuTipoMaterial.Bens)
            sebMenuLateral.Tag = 1

            ptbBensPatrimoniais.BackColor = System.Drawing.Color.FromName("HotTrack")
            ptbMaterialConsumo.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            ptbObrasServicos.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            pMenuT.SendToBack()
        Else
            ptbBensPatrimoniais.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            subEscondeMenuLateral()
        End If
    End Sub
    ''' <summary>
    ''' Same toggle as the consumption panel, for the works/services type with Tag 2.
    ''' </summary>
    Private Sub ptbObrasServicos_Click(sender As Object, e As EventArgs) Handles ptbObrasServicos.Click
        pMenuT.BringToFront()
        If ptbObrasServicos.BackColor = System.Drawing.Color.FromName("InactiveCaption") Then
            subExibeMenuLateral(enuTipoMaterial.ObraServico)
            sebMenuLateral.Tag = 2
            ptbObrasServicos.BackColor = System.Drawing.Color.FromName("HotTrack")
            ptbMaterialConsumo.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            ptbBensPatrimoniais.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            pMenuT.SendToBack()
        Else
            ptbObrasServicos.BackColor = System.Drawing.Color.FromName("InactiveCaption")
            subEscondeMenuLateral()
        End If
    End Sub
    ''' <summary>
    ''' Maps explorer item texts to handlers; the texts must match exactly and unknown texts are
    ''' ignored. Here "Digitação da Requisição" and "Entrega de Materiais" open the AFcetil
    ''' handlers, while the same texts on the button bar open mnuDReqMaterial and mnuEntrega. The
    ''' singular "Entrega de Material" opens mnuEntrega.
    ''' </summary>
    Private Sub subAbreOpcaoMenu(ByRef parMenu As SUExplorerBarItem)
        Select Case parMenu.Text
            Case "Implantação de Saldo"
                mnuImplantaSaldo_Click()
            Case "Conferência da Nota"
                mnuConferencia_Click()
            Case "Entrada por Doação"
                mnuDoacao_Click()
            Case "Devolução da Nota de Compra"
                mnuDevNota_Click()
            Case "Solicitação de Transferência"
                mnuSolicitaTransf_Click()
            Case "Transferência de Almoxarifado"
                mnuTransfere_Click()
            Case "Transferência de Almoxarifado - Global"
                mnuTransfereGlobal_Click()
            Case "Transferência de Local Físico"
                mnuTransfereLocalFisico_Click()
            Case "Recebimento da Transferência"
                mnuRecebeTransferencia_Click()
            Case "Cancelamento do Recebimento da Transferência"
                mnuCancelRecebeTr_Click()
            Case "Acerto do Inventário"
                mnuAcerto_Click()
            Case "Inventário de Almoxarifado"
                mnuInventarioAlmoxarifado_Click()
            Case "Baixa de Inservível"
                mnuBaixaInservivel_Click()
            Case "Gerenciamento de NF-e/NFS-e"
                mnuGerNF_Click()
            Case "Entrega de Material"
                mnuEntrega_Click()
            Case "Alteração de Requisição Pendente"
                mnuAltReqPen_Click()
            Case "Devolução da Entrega de Materiais"
                mnuDevRequisicao_Click()
            Case "Digitação da Requisição"
                mnuDReqAFcetil_Click()
            Case "Entrega de Materiais"
                mnuEntregaAFcetil_Click()
            Case "Definição de Relatórios"
                mnuDefinicaoRelatorios_Click()
            Case "Equivalência de Fontes"
                mnuEquivalenciaFontes_Click()
            Case "Visualização de Relatórios"
                mnuVisualizacaoRelatorios_Click()
            Case "Manutenção de Valor de Compra"
                mnuManutValor_Click()
            Case "Manutenção de Lote"
                mnuAcertoData_Click()
            Case "Ajuda do CM"
                mnuAjudaSistema_Click()
            Case "Sobre"
                mnuSobre_Click()

        End Select
    End Sub
    Private Sub mdiFORM_Unload(ByRef Cancel As Short)
        On Error GoTo Rotina_Erro
        On Error Resume Next
        On Error GoTo 0

        ' glbInformouSenha is tested as a Boolean here, so any nonzero value logs the exit against
        ' mnuVoltar.
        If glbInformouSenha Then
            supLog(Me.mnuVoltar, "")
        End If

        ' Each global connection is closed only when it exists, so modules that never opened one
        ' are skipped.
        If Not glbDatabase Is Nothing Then
            glbDatabase.Close()
        End If

        If Not glbDataBaseODBC Is Nothing Then
            glbDataBaseODBC.Close()
        End If

        If Not glbDataBaseLC Is Nothing Then
            glbDataBaseLC.Close()
        End If

        If Not glbDataBaseODBCLC Is Nothing Then
            glbDataBaseODBCLC.Close()
        End If

        If Not glbDataBaseSP Is Nothing Then
            glbDataBaseSP.Close()
        End If

        If Not glbDataBaseODBCSP Is Nothing Then
            glbDataBaseODBCSP.Close()
        End If

        If Not glbDataBasePP Is Nothing Then
            glbDataBasePP.Close()
        End If

        If Not glbDataBaseODBCPP Is Nothing Then
            glbDataBaseODBCPP.Close()
        End If

        If Not glbDataBasePAODBC Is Nothing Then
            glbDataBasePAODBC.Close()
        End If

        ' Shared globals are released only after every connection has been closed.
        glbGenericas = Nothing

        glbHierarquiaMenus = Nothing
        glbProtecaoTela = Nothing

        'Limpa classe das Cotas de Consumo
        glbCotasConsumo = Nothing

        Exit Sub

Rotina_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Sub
    ''' <summary>
    ''' Walks a Win32 menu handle recursively. Each item with text becomes a line indented by five
    ''' spaces per level, cut at the first null character. The Tag of a VB6Menu control whose
    ''' indented caption matches is appended, and the line is written to numArquivo; submenus
    ''' recurse one level deeper. Example: an item "Sobre" at level 2 becomes ten spaces plus
    ''' "Sobre", then " - " and the matching control's Tag. The global glbSQL is overwritten as the
    ''' working buffer.
    ''' </summary>
    Private Sub ProcuraNíveisInferiores(ByVal lochWndMenu As Integer, ByVal locNível As Integer)
        Dim I As Short
        Dim X As Short
        Dim strNomeMenu As New VB6FixedString(50)
        Dim numArquivo As Short

        Try
            For X = 0 To GetMenuItemCount(lochWndMenu)
                If GetMenuString(lochWndMenu, X, strNomeMenu.Value, 50, MF_BYPOSITION) > 0 Then
                    glbSQL = Space(locNível * 5) & Mid(strNomeMenu.Value, 1, InStr(strNomeMenu.Value, Chr(0)) - 1)

                    For I = 0 To Me.Controls6.Count - 1
                        If TypeOf Controls6(I) Is VB6Menu Then
                            ' The control's caption gets the same indentation before comparing, so
                            ' only a control whose caption equals the item text exactly at this
                            ' level matches; the first such control wins.
                            If Space(locNível * 5) & Controls6(I).Caption = glbSQL Then
                                glbSQL = glbSQL & " - " & Controls6(I).Tag
                                Exit For
                            End If
                        End If
                    Next I

                    VB6FileMethods.FilePrintLine6(numArquivo, glbSQL)

                    ' Clears the buffer so that a shorter next item does not keep the tail of this
                    ' one.
                    strNomeMenu.Value = ""
                End If

                ' A nonzero submenu handle means the item opens a submenu, which is walked before
                ' moving on to the next item.
                If GetSubMenu(lochWndMenu, X) > 0 Then
                    ProcuraNíveisInferiores(GetSubMenu(lochWndMenu, X), locNível + 1)
                End If
            Next X
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' An almoxarifado code of 0 shows the unparameterized text; otherwise the code and its
    ''' description are shown, e.g. code 5 gives "Almoxarifado: 5-" followed by the description.
    ''' </summary>
    Public Sub Atualiza_StatusBar()
        Try
            If glbcdAlmoxarifadoPadrao = 0 Then
                stbMDI.Panels.Item("Almox").Text = "Almoxarifado: Não parâmetrizado"
            Else
                stbMDI.Panels.Item("Almox").Text = "Almoxarifado: " & CStr(glbcdAlmoxarifadoPadrao) & "-" & funProcuraDsAlmoxarifado(glbcdAlmoxarifadoPadrao)
            End If

            If glbcdOrgaoPadrao = 0 Then
                stbMDI.Panels.Item("OrgaoPadrao").Text = "Órgão: Não parâmetrizado"
            Else
                ' Mid from position 2 drops the first character of the location text before it is
                ' shown.
                stbMDI.Panels.Item("OrgaoPadrao").Text = "Órgão: " & Mid(funProcuraLocalizacao_CM(glbcdOrgaoPadrao, 0, "TODOS"), 2)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub


    Private Sub mdiPrincipal_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch
            ExibeException(Nothing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
