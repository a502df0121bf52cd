' Every user action on the form, including load, is passed to a controller object of type
' Torravo.CM.clrPermissaoAcesso, and the form itself holds no logic of its own. The controller is
' built the first time Controlador is read. At that point it receives the form and references to
' its user and warehouse fields, checkbox, grid, button bar and label. Each handler calls the
' controller method with the matching name, so any change in behavior belongs in the controller.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports VBLibrary.VBRUN
Imports SULibrary
Imports SUControls.DataAccess
Imports [AS].Comum
Imports SUControls

Partial Friend Class frmPermissaoAcesso
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrPermissaoAcesso)

#Region "Controlador"

    ''' <summary>
    ''' The first read builds the controller and caches it, so all handlers share one instance and
    ''' its state.
    ''' </summary>
    Public Overloads ReadOnly Property Controlador() As Torravo.CM.clrPermissaoAcesso Implements SULibrary.ISUFormControlado(Of clrPermissaoAcesso).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' This field stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As Torravo.CM.clrPermissaoAcesso

    ''' <summary>
    ''' This method is public, and calling it directly returns a new controller wired to the same
    ''' controls without replacing the cached one.
    ''' </summary>
    Public Function CriaAssociaControlador() As Torravo.CM.clrPermissaoAcesso Implements ISUFormControlado(Of clrPermissaoAcesso).CriaAssociaControlador
        Dim leRetorno As Torravo.CM.clrPermissaoAcesso

        leRetorno = New Torravo.CM.clrPermissaoAcesso(Me)

        ' The controller works only through these assigned references, so a control it needs must
        ' be assigned here.
        With leRetorno
            .mskcdUsuario = mskcdUsuario
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            .chkUsuarioAlmoxarife = chkUsuarioAlmoxarife
            .trgAlmoxarife = trgAlmoxarife
            .sbbButtonBar = sbbButtonBar
            .lblnmUnidadeGestora = lblnmUnidadeGestora
        End With

        Return leRetorno
    End Function

#End Region

#Region "Controles"

    Private Sub chkUsuarioAlmoxarife_Click() Handles chkUsuarioAlmoxarife.Click
        Controlador.chkUsuarioAlmoxarife_Click()

    End Sub

    Private Sub chkUsuarioAlmoxarife_Leave() Handles chkUsuarioAlmoxarife.Leave
        Controlador.chkUsuarioAlmoxarife_Leave()

    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()

    End Sub

    Private Sub mskcdAlmoxarifado_Enter() Handles mskcdAlmoxarifado.Enter
        Controlador.mskcdAlmoxarifado_Enter()

    End Sub

    Private Sub mskcdUsuario_ClickButton() Handles mskcdUsuario.ButtonClick
        Controlador.mskcdUsuario_ButtonClick()

    End Sub

#End Region

#Region "Botões"

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()

    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' If no earlier event has read Controlador, this call creates the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()

    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()

    End Sub

    Private Sub mskcdUsuario_Leave() Handles mskcdUsuario.Leave
        Controlador.mskcdUsuario_Leave()

    End Sub

    Private Sub trgAlmoxarife_DblClick() Handles trgAlmoxarife.DblClick
        Controlador.trgAlmoxarife_DblClick()

    End Sub

    ''' <summary>
    ''' The row index from the grid event is passed on unchanged.
    ''' </summary>
    Private Sub trgAlmoxarife_RowDelete(ByVal Row As Integer) Handles trgAlmoxarife.RowDelete
        Controlador.trgAlmoxarife_RowDelete(Row)

    End Sub

#End Region

End Class
