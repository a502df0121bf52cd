' Shows help text in an embedded web browser at a given screen position as a modal window. A
' lazily created clrASToolTip controller prepares the content and leaves it in two fields, an
' address to navigate to and markup to write. Each public method first calls the matching
' controller method, then applies both fields to the browser in that order, and the display
' methods then set caption and position and show the form.
Imports SULibrary.modSULIB
Imports System.Runtime.InteropServices
Friend Class frmASToolTip
    Implements SULibrary.ISUFormControlado(Of clrASToolTip)

    Private glfControlador As clrASToolTip
    'VB6 DEBEND VB6Form
    Public ReadOnly Property Controlador() As clrASToolTip Implements SULibrary.ISUFormControlado(Of clrASToolTip).Controlador
        Get
            ' The controller is built on first access, so every caller goes through this property.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrASToolTip Implements SULibrary.ISUFormControlado(Of clrASToolTip).CriaAssociaControlador
        ' Both browser fields start empty until a controller method fills them.
        Return New clrASToolTip(Me) With {.glfWebBrowserDocument6Write = "", _
                                        .glfWebBrowserNavigate = ""}
    End Function
    'VB6 DEBEND VB6Form
    Private Sub Form_Leave() Handles MyBase.Leave
        Controlador.Form_Leave()
    End Sub
    'VB6 DEBEND VB6Form
    Private Sub Form_Resize()
        Try
            ' Margins keep the browser inside the window, so a 3000 by 2000 form gives a 2450 by
            ' 1780 browser. An exception is shown as a translated critical message.
            WebBrowser.Height = Height - 550
            WebBrowser.Width = Width - 220
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Function AtualizaTexto(ByVal parTexto As String) As String
        ' The controller must run first, since the following lines read the fields it sets.
        Controlador.AtualizaTexto(parTexto)
        WebBrowser.Navigate(
            Controlador.glfWebBrowserNavigate)
        WebBrowser.Document6.Write(
            Controlador.glfWebBrowserDocument6Write)

    End Function

    Public Sub sugExibeToolTipGenerica(ByVal parTop As Single, ByVal parLeft As Single, ByVal parTexto As String, ByVal parCaption As String)
        Controlador.sugExibeToolTipGenerica(parTop, parLeft, parTexto, parCaption)
        WebBrowser.Navigate(
            Controlador.glfWebBrowserNavigate)
        WebBrowser.Document6.Write(
            Controlador.glfWebBrowserDocument6Write)

        ' Caption and position are set before Show, because the modal call blocks until the window
        ' closes.
        Caption = parCaption
        Top = parTop
        Left = parLeft
        Show(vbModal, Nothing)
    End Sub
    Public Sub sugExibeToolTipTipoExecucao(ByVal parTop As Single, ByVal parLeft As Single)
        Controlador.sugExibeToolTipTipoExecucao(parTop, parLeft)
        WebBrowser.Navigate(
            Controlador.glfWebBrowserNavigate)
        WebBrowser.Document6.Write(
            Controlador.glfWebBrowserDocument6Write)
        ' This variant takes no text, and the controller supplies the content for the
        ' execution-type topic.
        Caption = "Tipo de Execução"
        Top = parTop
        Left = parLeft
        Show(vbModal, Nothing)
    End Sub
End Class
