' Acts as a thin view for entering a reversal date and justification, forwarding its date property
' and each event routine to one clrDadosEstorno controller. The controller is created lazily on
' first access, receiving the form plus its date mask, justification mask and button bar. Each
' routine simply calls the controller method of the same name.
Imports SULibrary
Imports SUControls

Friend Class frmDadosEstorno
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrDadosEstorno)

    Private _glfDtEstorno As Date
    ''' <summary>
    ''' Stores its value only in this form's field, unlike DtEstorno, which goes through the
    ''' controller.
    ''' </summary>
    Property glfDtEstorno() As Date
        Get
            glfDtEstorno = _glfDtEstorno
        End Get
        Set(Valor As Date)
            _glfDtEstorno = Valor
        End Set
    End Property

#Region "Controlador"
    Private glfControlador As clrDadosEstorno
    Public ReadOnly Property Controlador() As clrDadosEstorno Implements ISUFormControlado(Of clrDadosEstorno).Controlador
        Get
            ' Built on first use, so DtEstorno or any handler wires the controls; later calls
            ' reuse this instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrDadosEstorno Implements ISUFormControlado(Of clrDadosEstorno).CriaAssociaControlador
        ' Passes references to the form's own controls, letting the controller read and change
        ' them directly.
        Return New clrDadosEstorno(Me) With {.mskdtEstorno = mskdtEstorno, _
                                             .sbbButtonBar = sbbButtonBar, _
                                             .mskJustificativa = mskJustificativa} 
    End Function
#End Region


#Region "Métodos / Funções Form"
    Public Property DtEstorno() As Date
        Get
            Return Controlador.DtEstorno
        End Get
        Set(Valor As Date)
            Controlador.DtEstorno = Valor
        End Set
    End Property
#End Region


#Region "Métodos / Funções Sub Rotinas"
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is passed ByRef, so the controller can set it.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskdtEstorno_Leave() Handles mskdtEstorno.Leave
        Controlador.mskdtEstorno_Leave()
    End Sub

    Private Sub mskJustificativa_Leave() Handles mskJustificativa.Leave
        Controlador.mskJustificativa_Leave()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub cmdEstorno_Click()
        Controlador.cmdEstorno_Click()
    End Sub
#End Region

End Class
