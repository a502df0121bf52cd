' Acts as a thin form controller that passes each form and control event to a srvLocalFisico
' instance, which holds the real logic for the physical-location screen. Form_Load must run first,
' because it gives the service the form and every control before calling the service's own
' Form_Load. The controller keeps only one piece of state, a first-time flag that makes the first
' paint after loading clear the form once.
Imports SULibrary
Imports SUControls
Imports System
Public Class clrLocalFisico
    Inherits SUControlador
    ''' <summary>
    ''' Created together with the controller; it has no controls until Form_Load assigns them.
    ''' </summary>
    Private glfServico As New srvLocalFisico
    ''' <summary>
    ''' Set by Form_Load and reset by the first Form_Paint, so the clear in Form_Paint happens once
    ''' per load.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    Private _sbbButtonBar As ISUButtonBar
    Public Property sbbButtonBar() As ISUButtonBar
        Get
            sbbButtonBar = _sbbButtonBar
        End Get
        Set(ByVal value As ISUButtonBar)
            _sbbButtonBar = value
        End Set
    End Property
    Private _txtcdLocalFisico As ISUMask
    Public Property txtcdLocalFisico() As ISUMask
        Get
            txtcdLocalFisico = _txtcdLocalFisico
        End Get
        Set(ByVal value As ISUMask)
            _txtcdLocalFisico = value
        End Set
    End Property
    Private _txtdsLocalFisico As ISUMask
    Public Property txtdsLocalFisico() As ISUMask
        Get
            txtdsLocalFisico = _txtdsLocalFisico
        End Get
        Set(ByVal value As ISUMask)
            _txtdsLocalFisico = value
        End Set
    End Property
    Private _lblReduzido As ISULabel
    Public Property lblReduzido() As ISULabel
        Get
            lblReduzido = _lblReduzido
        End Get
        Set(value As ISULabel)
            _lblReduzido = value
        End Set
    End Property
    Private _lblCodigoReduzido As ISULabel
    Public Property lblCodigoReduzido() As ISULabel
        Get
            lblCodigoReduzido = _lblCodigoReduzido
        End Get
        Set(value As ISULabel)
            _lblCodigoReduzido = value
        End Set
    End Property

    Public Sub sbbButtonBar_Exclui()
        glfServico.sbbButtonBar_Exclui()
    End Sub
    Public Sub sbbButtonBar_Grava()
        glfServico.sbbButtonBar_Grava()
    End Sub
    Public Sub txtcdLocalFisico_ButtonClick()
        glfServico.txtcdLocalFisico_ClickButton()
    End Sub
    Public Sub sbbButtonBar_Limpa()
        glfServico.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The control references must be copied before glfServico.Form_Load runs, because its handlers
    ''' act on these properties; if the order changed, they would still be unset.
    ''' </summary>
    Public Sub Form_Load()
        glfServico.Form = Form
        glfServico.txtcdLocalFisico = txtcdLocalFisico
        glfServico.sbbButtonBar = sbbButtonBar
        glfServico.txtdsLocalFisico = txtdsLocalFisico
        glfServico.lblReduzido = lblReduzido
        glfServico.lblCodigoReduzido = lblCodigoReduzido
        glfServico.Form_Load()
        locPrimeiraVez = True
    End Sub
    ''' <summary>
    ''' Cancel is passed ByRef, so a value the service sets can stop the unload and travel back to
    ''' the caller.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        glfServico.Form_Unload(Cancel)
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are ByRef, so any change the service makes, such as swallowing a key,
    ''' reaches the form.
    ''' </summary>
    Public Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        glfServico.txtcdLocalFisico_KeyDown(KeyCode, Shift)
    End Sub
    Public Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short)
        glfServico.txtcdLocalFisico_KeyPress(KeyAscii)
    End Sub
    Public Sub txtcdLocalFisico_Leave()
        glfServico.txtcdLocalFisico_Leave()
    End Sub
    Public Sub txtdsLocalFisico_Leave()
        glfServico.txtdsLocalFisico_Leave()
    End Sub
    ''' <summary>
    ''' Paint fires repeatedly, but the flag limits supLimpaForm to the first paint after Form_Load,
    ''' so later repaints leave entered data alone.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                modSULIB.supLimpaForm(Form)
            End If
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
