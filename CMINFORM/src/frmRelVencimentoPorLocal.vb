''' <summary>
''' Formulario para o relatório de validade de produtos por local físico.
''' </summary>
Partial Friend Class frmRelVencimentoPorLocal
    Implements SULibrary.ISUFormControlado(Of clrRelVencimentoPorLocal)

    ''' <summary>
    ''' Holds the controller once it has been created, and stays Nothing until Controlador is read
    ''' for the first time.
    ''' </summary>
    Private glfControlador As clrRelVencimentoPorLocal

    Public ReadOnly Property Controlador() As clrRelVencimentoPorLocal Implements SULibrary.ISUFormControlado(Of clrRelVencimentoPorLocal).Controlador
        Get
            ' The controller is created lazily: the first read of Controlador, usually from
            ' whichever event handler fires first, builds and caches it. Every later call then
            ' reuses that same instance and whatever state it keeps between events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelVencimentoPorLocal Implements SULibrary.ISUFormControlado(Of clrRelVencimentoPorLocal).CriaAssociaControlador
        ' The controller is constructed with the form, and the object initializer then assigns
        ' each control reference after the constructor has returned. Code inside the constructor
        ' can therefore reach only the form, not these controls. Any control the controller needs
        ' must be listed here, or its property stays unset.
        Return New clrRelVencimentoPorLocal(Me) With {
                .mskcdAlmoxarifado = mskcdAlmoxarifado,
                .mskdtInicial = mskdtInicial,
                .mskdtFinal = mskdtFinal,
                .chkinVencido = chkinVencido,
                .mskcdClasseReduzido = mskcdClasseReduzido,
                .chkSaldoZero = chkSaldoZero,
                .chkSomenteSaldoZero = chkSomenteSaldoZero,
                .mskUnidadeGestora = mskUnidadeGestora,
                .mskCdLocalFisico = mskCdLocalFisico,
                .mskcdMaterial = mskcdMaterial,
                .sbbButtonBar = sbbButtonBar,
                .chkBloqueado = chkBloqueado,
                .optLocalFisicoNumerico = optLocalFisicoNumerico,
                .lbldsAlmoxarifado = lbldsAlmoxarifado,
                .lbldsClassificacao = lbldsClassificacao,
                .lbldsMaterial = lbldsMaterial,
                .lbldsLocalFisico = lbldsLocalFisico,
                .optLocalFisicoAlfabetico = optLocalFisicoAlfabetico
            }
    End Function

    ''' <summary>
    ''' Each handler below only forwards to the controller method with the matching name. All
    ''' per-control behaviour lives in the controller, and going through Controlador makes sure the
    ''' controller exists before the call.
    ''' </summary>
    Private Sub chkinVencido_Leave() Handles chkinVencido.Leave
            Controlador.chkinVencido_Leave()
    End Sub

    Private Sub chkSaldoZero_Click() Handles chkSaldoZero.Click
            Controlador.chkSaldoZero_Click()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
            Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
            Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskCdLocalFisico_ButtonClick() Handles mskCdLocalFisico.ButtonClick
            Controlador.mskCdLocalFisico_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
            Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
            Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
            Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' The button bar raises its own Imprime and Limpa events instead of standard Click events, and
    ''' each is passed straight to the controller.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
            Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
            Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
            Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
            Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
            Controlador.mskcdClasseReduzido_Leave()
    End Sub

    ''' <summary>
    ''' Visual Basic identifiers ignore case, so mskCdLocalFisico and mskcdLocalFisico refer to the
    ''' same control here.
    ''' </summary>
    Private Sub mskcdLocalFisico_Leave() Handles mskCdLocalFisico.Leave
            Controlador.mskcdLocalFisico_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
            Controlador.mskCdMaterial_Leave()
    End Sub

    ''' <summary>
    ''' Both date fields forward Enter as well as Leave, so the controller is told when focus
    ''' arrives at each date box and when it leaves.
    ''' </summary>
    Private Sub mskdtFinal_Enter() Handles mskdtFinal.Enter
            Controlador.mskdtFinal_Enter()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
            Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
            Controlador.mskdtInicial_Enter()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
            Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub Form_Paint()
            Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

End Class
