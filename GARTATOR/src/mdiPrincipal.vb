' The MDI main window passes its menu clicks and button-bar events to a controller of type
' clrMdiPrincipal, which it creates on first use. Each menu handler first stores the clicked item
' in the controller's mnuMenu and then calls the controller method with the same name, so the
' controller can tell which item started the call. The items of the mnuProgramaExterno array share
' one handler, which reads the index back from the item's name. Button-bar events arrive as
' caption strings and are sent to local handlers, and any exception is shown as a translated error
' message.
Imports [AS].Comum
Imports SULibrary
Imports CM.Comum
Imports [AS].Atualizacao
Imports CM.Comum.CMBase
Imports CM.Comum.GlobCM
Imports SULibrary.modSULIB
Imports VBLibrary.VB6.VB6Support
Imports VBLibrary
Imports VBLibrary.VB6Methods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class mdiPrincipal
    Inherits SUControls.SUMdiForm
    Implements ISUFormControlado(Of clrMdiPrincipal)
    Dim frmAlmoxarifado As clsFormGenerico(Of frmTabelas)
    Dim frmMaterial As clsFormGenerico(Of frmMaterial)
    Dim frmBens As clsFormGenerico(Of frmBens)
    Dim frmObras As clsFormGenerico(Of frmObras)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, and no shown code resets it, so one
    ''' controller serves the form's whole lifetime.
    ''' </summary>
    Private glfControlador As clrMdiPrincipal 'atributo controlador

    Private components As System.ComponentModel.IContainer
    Public mnuProgramaExterno As VBLibrary.VB6ControlArray(Of SUControls.SUMenu)
    Public stbMDI_P01 As SUControls.SUStatusBarPanel
    Public stbMDI_P02 As SUControls.SUStatusBarPanel
    Public stbMDI_P03 As SUControls.SUStatusBarPanel
    Public stbMDI_P04 As SUControls.SUStatusBarPanel
    Public stbMDI_P05 As SUControls.SUStatusBarPanel
    Public stbMDI_P06 As SUControls.SUStatusBarPanel
    Public stbMDI_P07 As SUControls.SUStatusBarPanel
    Public stbMDI_P08 As SUControls.SUStatusBarPanel

    Public ReadOnly Property Controlador() As clrMdiPrincipal Implements ISUFormControlado(Of clrMdiPrincipal).Controlador
        Get
            ' Every handler goes through this property, so the first menu click or button-bar
            ' event builds the controller, bound to this form.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new, separate controller, and only the Controlador property caches it.
    ''' Callers should use the property so that mnuMenu and later calls reach the same instance.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrMdiPrincipal Implements ISUFormControlado(Of clrMdiPrincipal).CriaAssociaControlador
        Return New clrMdiPrincipal(Me)
    End Function

    Private Sub mnuAgendamento_Click() Handles mnuAgendamento.Click
        ' The order matters: mnuMenu has to be set before the call, because the controller reads
        ' it to learn which item fired. Every handler below follows the same order.
        Controlador.mnuMenu = mnuAgendamento
        Controlador.mnuAgendamento_Click()
    End Sub

    Private Sub mnuAutTemporaria_Click() Handles mnuAutTemporaria.Click
        Controlador.mnuMenu = mnuAutTemporaria
        Controlador.mnuAutTemporaria_Click()
    End Sub

    Private Sub mnuConexaoServidorDados_Click() Handles mnuConexaoServidorDados.Click
        Controlador.mnuMenu = mnuConexaoServidorDados
        Controlador.mnuConexaoServidorDados_Click()
    End Sub

    Private Sub mnuFabricante_Click() Handles mnuFabricante.Click
        Controlador.mnuMenu = mnuFabricante
        Controlador.mnuFabricante_Click()
    End Sub

    Private Sub mnuGruposUsuarios_Click() Handles mnuGruposUsuarios.Click
        Controlador.mnuMenu = mnuGruposUsuarios
        Controlador.mnuGruposUsuarios_Click()
    End Sub

    Private Sub mnuIntegraCP_Click() Handles mnuIntegraCP.Click
        Controlador.mnuMenu = mnuIntegraCP
        Controlador.mnuIntegraCP_Click()
    End Sub

    Private Sub mnuModuloGeral_Click() Handles mnuModuloGeral.Click
        Controlador.mnuMenu = mnuModuloGeral
        Controlador.mnuModuloGeral_Click()
    End Sub

    Private Sub mnuOperacaoFiscal_Click() Handles mnuOperacaoFiscal.Click
        Controlador.mnuMenu = mnuOperacaoFiscal
        Controlador.mnuOperacaoFiscal_Click()
    End Sub

    Private Sub mnuParametros_Click() Handles mnuParametros.Click
        Controlador.mnuMenu = mnuParametros
        Controlador.mnuParametros_Click()
    End Sub

    Private Sub mnuControle_Click() Handles mnuControle.Click
        Controlador.mnuMenu = mnuControle
        Controlador.mnuControle_Click()
    End Sub

    Private Sub mnuParNotaRecebimento_Click() Handles mnuParNotaRecebimento.Click
        Controlador.mnuMenu = mnuParNotaRecebimento
        Controlador.mnuParNotaRecebimento_Click()
    End Sub

    ''' <summary>
    ''' Runs for each entry of the mnuProgramaExterno array with its index (the number after the
    ''' last "_" of its name). The same Index both selects the item in the array and is passed on
    ''' to the controller, so the two always refer to the same entry.
    ''' </summary>
    Private Sub mnuProgramaExterno_Click(ByRef Index As Short)
        Controlador.mnuMenu = mnuProgramaExterno(Index)
        Controlador.mnuProgramaExterno_Click(Index)
    End Sub

    Private Sub mnuProgramaExterno_ItemClick(sender As Object, e As EventArgs) Handles mnuProgramaExterno_000.Click, mnuProgramaExterno_002.Click, mnuProgramaExterno_003.Click, mnuProgramaExterno_004.Click, mnuProgramaExterno_005.Click, mnuProgramaExterno_006.Click, mnuProgramaExterno_007.Click, mnuProgramaExterno_008.Click, mnuProgramaExterno_009.Click, mnuProgramaExterno_010.Click, mnuProgramaExterno_011.Click
        ' For a sender named "mnuProgramaExterno_005", Len gives 19 and Mid from position 20 gives
        ' "005", which CShort turns into 5. That selects mnuProgramaExterno(5). A suffix that is
        ' not numeric makes CShort throw, and this handler has no Try.
        mnuProgramaExterno_Click(CShort(Mid(DirectCast(sender, ToolStripItem).Name, Len("mnuProgramaExterno_") + 1)))
    End Sub

    Private Sub mnuSuporteFormatacaoDocumentos_Click() Handles mnuSuporteFormatacaoDocumentos.Click
        Controlador.mnuMenu = mnuSuporteFormatacaoDocumentos
        Controlador.mnuSuporteFormatacaoDocumentos_Click()
    End Sub

    Private Sub mnuUnidadeGestora_Click() Handles mnuUnidadeGestora.Click
        Controlador.mnuMenu = mnuUnidadeGestora
        Controlador.mnuUnidadeGestora_Click()
    End Sub

    Private Sub mnuUsuarioOrgao_Click() Handles mnuUsuarioOrgao.Click
        Controlador.mnuMenu = mnuUsuarioOrgao
        Controlador.mnuUsuarioOrgao_Click()
    End Sub


    ''' <summary>
    ''' parEvento is compared with exact captions, accents included. Any string not listed falls
    ''' through and does nothing.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            Select Case parEvento
                Case "Recálculo" : mnuRecalculo_Click()
                Case "Calculadora" : mnuCalculadora_Click()
                Case "Cadastro de Materiais" : mnuMaterial_Click()
                Case "Visualização de Relatórios" : mnuVisualizacaoRelatorios_Click()
                Case "Troca de Usuário" : cmdTrocaUsuario_Click()
                Case "Sobre" : mnuSobre_Click()
            End Select

        Catch ex As Exception
            ' The message is built from the VB Err object, not from ex, so the translation uses
            ' whatever Err holds when the exception is caught.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub cmdSaida_Click()
        Try
            ' Closes this main form through the VB6-style unload. A failure is reported in a
            ' message box instead of being passed up to the button-bar caller.
            VB6Methods.Unload6(Me)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub cmdTrocaUsuario_Click()
        Try
            ' Switching users is done by simulating an F9 keypress, not a direct call, so the
            ' switch runs through whatever handles that key.
            modRotinas.SendKeys("{F9}", False)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
