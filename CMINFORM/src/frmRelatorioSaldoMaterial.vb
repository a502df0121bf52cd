' Hands each form event to a controller object, so the form's only job is wiring. The controller
' is built on first read of Controlador and kept in a field, so every handler talks to the same
' instance and any state it keeps survives between events. Building it gives the controller
' references to this form's own controls. Each handler calls the controller method of the same
' name. InitializeComponents raises ObjectIsInitializing only while InitializeComponent runs.
Partial Class frmRelatorioSaldoMaterial
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioSaldoMaterial)

    ''' <summary>
    ''' Nothing until Controlador is first read; after that it holds the only controller this form
    ''' creates.
    ''' </summary>
    Private glfControlador As clrRelatorioSaldoMaterial
    ReadOnly Property Controlador As clrRelatorioSaldoMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoMaterial).Controlador
        Get
            ' Lazy creation: the first event that reaches Controlador builds the controller, and
            ' later reads return the cached one.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrRelatorioSaldoMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoMaterial).CriaAssociaControlador
        ' The controller gets the form itself plus the same control objects the form shows, not
        ' copies, so values it reads or sets appear on screen. A controller member not listed here
        ' stays unassigned.
        Return New clrRelatorioSaldoMaterial(Me) With
            {
                .mskcdClasseReduzido = Me.mskcdClasseReduzido,
                .mskcdMaterial = Me.mskcdMaterial,
                .optMaterialNumerico = Me.optMaterialNumerico,
                .optMaterialAlfabetico = Me.optMaterialAlfabetico,
                .chkinSaldoZero = Me.chkinSaldoZero,
                .chkSomenteSaldoZero = Me.chkSomenteSaldoZero,
                .sbbButtonBar = Me.sbbButtonBar,
                .optTipoRelatorio0 = Me.optTipoRelatorio0,
                .chkBloqueio = Me.chkBloqueio,
                .optTipoRelatorio1 = Me.optTipoRelatorio1,
                .optTipoRelatorio2 = Me.optTipoRelatorio2,
                .optDescricaoMaterial1 = Me.optDescricaoMaterial1,
                .optDescricaoMaterial0 = Me.optDescricaoMaterial0
            }
    End Function

    Private Sub chkinSaldoZero_Click() Handles chkinSaldoZero.Click
        Controlador.chkinSaldoZero_Click()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Load reaches the controller through the same lazy property as every other handler.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
