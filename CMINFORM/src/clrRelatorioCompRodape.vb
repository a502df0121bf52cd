' Collects the names, registration numbers, job titles and date that go into a report footer,
' using one of two field layouts chosen by glbTipoModeloTCERJ. Form_Load shows the matching panel,
' hides and disables the other, sets the caption and puts today's date in mskData. The first
' Form_Paint then runs one more setup step. cmdOk_Click copies the active layout's fields into
' shared glb variables and closes the form, so those variables are how the values leave the
' dialog; Escape closes it without copying anything. Each handler catches its own exceptions and
' shows a translated error message instead of letting them escape.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports SUControls
Imports SULibrary.modSULIB
Imports SULibrary

Public Class clrRelatorioCompRodape
    Inherits SUControlador

    ''' <summary>
    ''' Every handler below uses these controls through their properties, so they must be assigned
    ''' before Form_Load runs. If one is missing, the resulting exception is caught and shown as an
    ''' error message.
    ''' </summary>
    Private _cmdOk As ISUCommandButton
    Private _mskElaNome20 As ISUMask
    Private _mskElaMatricula20 As ISUMask
    Private _mskConfNome20 As ISUMask
    Private _mskConfMatricula20 As ISUMask
    Private _mskVistoNome20 As ISUMask
    Private _mskVistoMatricula20 As ISUMask
    Private _mskData As ISUMask
    Private _mskElaNome21 As ISUMask
    Private _mskElaCargo21 As ISUMask
    Private _mskElaMatricula21 As ISUMask
    Private _mskConfNome21 As ISUMask
    Private _mskConfCargo21 As ISUMask
    Private _mskConfMatricula21 As ISUMask
    Private _mskVistoNome21 As ISUMask
    Private _mskVistoCargo21 As ISUMask
    Private _mskVistoMatricula21 As ISUMask
    Private _PanModelo20 As ISUPictureBox
    Private _PanModelo21 As ISUPictureBox
    Private _fraData As ISUFrame

    ''' <summary>
    ''' Set to True in Form_Load and cleared on the first Form_Paint, so the clearing and focusing
    ''' in Form_Paint happen once and not on every repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean

    Sub New(parForm As ISUForm)
        MyBase.new(parForm)
    End Sub

    Public Property cmdOk As ISUCommandButton
        Get
            cmdOk = _cmdOk
        End Get
        Set(ByVal Value As ISUCommandButton)
            _cmdOk = Value
        End Set
    End Property

    Public Property mskElaNome20 As ISUMask
        Get
            mskElaNome20 = _mskElaNome20
        End Get
        Set(ByVal Value As ISUMask)
            _mskElaNome20 = Value
        End Set
    End Property

    Public Property mskElaMatricula20 As ISUMask
        Get
            mskElaMatricula20 = _mskElaMatricula20
        End Get
        Set(ByVal Value As ISUMask)
            _mskElaMatricula20 = Value
        End Set
    End Property

    Public Property mskConfNome20 As ISUMask
        Get
            mskConfNome20 = _mskConfNome20
        End Get
        Set(ByVal Value As ISUMask)
            _mskConfNome20 = Value
        End Set
    End Property

    Public Property mskConfMatricula20 As ISUMask
        Get
            mskConfMatricula20 = _mskConfMatricula20
        End Get
        Set(ByVal Value As ISUMask)
            _mskConfMatricula20 = Value
        End Set
    End Property

    Public Property mskVistoNome20 As ISUMask
        Get
            mskVistoNome20 = _mskVistoNome20
        End Get
        Set(ByVal Value As ISUMask)
            _mskVistoNome20 = Value
        End Set
    End Property

    Public Property mskVistoMatricula20 As ISUMask
        Get
            mskVistoMatricula20 = _mskVistoMatricula20
        End Get
        Set(ByVal Value As ISUMask)
            _mskVistoMatricula20 = Value
        End Set
    End Property

    Public Property mskData As ISUMask
        Get
            mskData = _mskData
        End Get
        Set(ByVal Value As ISUMask)
            _mskData = Value
        End Set
    End Property

    Public Property mskElaNome21 As ISUMask
        Get
            mskElaNome21 = _mskElaNome21
        End Get
        Set(ByVal Value As ISUMask)
            _mskElaNome21 = Value
        End Set
    End Property

    Public Property mskElaCargo21 As ISUMask
        Get
            mskElaCargo21 = _mskElaCargo21
        End Get
        Set(ByVal Value As ISUMask)
            _mskElaCargo21 = Value
        End Set
    End Property

    Public Property mskElaMatricula21 As ISUMask
        Get
            mskElaMatricula21 = _mskElaMatricula21
        End Get
        Set(ByVal Value As ISUMask)
            _mskElaMatricula21 = Value
        End Set
    End Property

    Public Property mskConfNome21 As ISUMask
        Get
            mskConfNome21 = _mskConfNome21
        End Get
        Set(ByVal Value As ISUMask)
            _mskConfNome21 = Value
        End Set
    End Property

    Public Property mskConfCargo21 As ISUMask
        Get
            mskConfCargo21 = _mskConfCargo21
        End Get
        Set(ByVal Value As ISUMask)
            _mskConfCargo21 = Value
        End Set
    End Property

    Public Property mskConfMatricula21 As ISUMask
        Get
            mskConfMatricula21 = _mskConfMatricula21
        End Get
        Set(ByVal Value As ISUMask)
            _mskConfMatricula21 = Value
        End Set
    End Property

    Public Property mskVistoNome21 As ISUMask
        Get
            mskVistoNome21 = _mskVistoNome21
        End Get
        Set(ByVal Value As ISUMask)
            _mskVistoNome21 = Value
        End Set
    End Property

    Public Property mskVistoCargo21 As ISUMask
        Get
            mskVistoCargo21 = _mskVistoCargo21
        End Get
        Set(ByVal Value As ISUMask)
            _mskVistoCargo21 = Value
        End Set
    End Property

    Public Property mskVistoMatricula21 As ISUMask
        Get
            mskVistoMatricula21 = _mskVistoMatricula21
        End Get
        Set(ByVal Value As ISUMask)
            _mskVistoMatricula21 = Value
        End Set
    End Property

    Public Property PanModelo20 As ISUPictureBox
        Get
            PanModelo20 = _PanModelo20
        End Get
        Set(ByVal Value As ISUPictureBox)
            _PanModelo20 = Value
        End Set
    End Property

    Public Property PanModelo21 As ISUPictureBox
        Get
            PanModelo21 = _PanModelo21
        End Get
        Set(ByVal Value As ISUPictureBox)
            _PanModelo21 = Value
        End Set
    End Property

    Public Property fraData As ISUFrame
        Get
            fraData = _fraData
        End Get
        Set(ByVal Value As ISUFrame)
            _fraData = Value
        End Set
    End Property

    ''' <summary>
    ''' Any value of glbTipoModeloTCERJ other than exactly "Modelo20" is treated as model 21,
    ''' matching Form_Load. Model 20 has no job-title fields, so glbElaCargo, glbConfCargo and
    ''' glbVistoCargo keep their earlier values on that path. The fields are copied as typed, with
    ''' no validation here.
    ''' </summary>
    Public Sub cmdOk_Click()

        Try
            If glbTipoModeloTCERJ = "Modelo20" Then
                glbElaNome = mskElaNome20.Text
                glbElaMatr = mskElaMatricula20.Text
                glbConfNome = mskConfNome20.Text
                glbConfMatr = mskConfMatricula20.Text
                glbVistoNome = mskVistoNome20.Text
                glbVistoMatr = mskVistoMatricula20.Text
                glbData = mskData.Text
                ' The form closes only after every global has been written. If reading a field
                ' throws, the globals assigned before it keep their new values and the form stays
                ' open.
                supFechaForm(Form)
            Else
                glbElaNome = mskElaNome21.Text
                glbElaCargo = mskElaCargo21.Text
                glbElaMatr = mskElaMatricula21.Text
                glbConfNome = mskConfNome21.Text
                glbConfCargo = mskConfCargo21.Text
                glbConfMatr = mskConfMatricula21.Text
                glbVistoNome = mskVistoNome21.Text
                glbVistoCargo = mskVistoCargo21.Text
                glbVistoMatr = mskVistoMatricula21.Text
                glbData = mskData.Text
                supFechaForm(Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' KeyAscii 27 is the Escape key. It closes the dialog without touching the glb variables, so
    ''' they keep whatever they held before. KeyAscii is not changed, even though it is passed
    ''' ByRef.
    ''' </summary>
    Public Sub Form_KeyPress(ByRef KeyAscii As Short)

        Try
            If KeyAscii = 27 Then
                supFechaForm(Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Load()

        Try
            VBLibrary.VB6Methods.DoEvents6()
            ' Set before the form can paint, so the first Form_Paint sees True and runs its
            ' one-time block.
            locPrimeiraVez = True
            subInicializaForm(Form)
            supCentralizaForm(Form)

            ' The same exact comparison is used in cmdOk_Click, so the layout shown here is always
            ' the one whose fields OK reads.
            If glbTipoModeloTCERJ = "Modelo20" Then
                ' Each panel is hidden and disabled together, so the unused layout is both out of
                ' view and not enabled for input.
                PanModelo20.Visible = True
                PanModelo20.Enabled = True
                PanModelo21.Visible = False
                PanModelo21.Enabled = False
                Form.Text = "Dados para Composição do Rodapé do Relatório - Modelo 20 TCE/RJ"
            Else
                PanModelo20.Visible = False
                PanModelo20.Enabled = False
                PanModelo21.Visible = True
                PanModelo21.Enabled = True
                Form.Text = "Dados para Composição do Rodapé do Relatório - Modelo 21 TCE/RJ"
            End If

            ' Form_Paint writes the date again after supLimpaForm. The date on screen is therefore
            ' the one written after that call, in the format that CStr gives for the current
            ' culture.
            mskData.Text = CStr(Today)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()

        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
                mskData.Text = CStr(Today)
                ' Only model 21 gets explicit focus, on its first name field. Model 20 is left
                ' with whatever focus the form already had.
                If glbTipoModeloTCERJ <> "Modelo20" Then
                    supVoltaCampo(mskElaNome21)
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskData_Leave()

        Try
            ' A blank date skips validation, so OK can store an empty glbData. Whitespace-only
            ' text is not caught by IsNullOrEmpty and still goes to supValidaData.
            If String.IsNullOrEmpty(mskData.Text) Then
                Exit Sub
            End If

            supValidaData(mskData, True)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
End Class
