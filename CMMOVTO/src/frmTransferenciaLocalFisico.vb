' A form that holds no transfer logic of its own. It passes every property and each event handler
' below to one controller object of type clrTransferenciaLocalFisico, which is created the first
' time Controlador is read. That controller is built with a reference to the form and to its
' masked inputs, grid, lot picture, button bar, unit label, total panel, balance text boxes and
' frame, so the state for those controls lives in the controller. Two handlers, the ones leaving
' the physical-location fields, skip the controller call depending on where focus has moved.
Partial Friend Class frmTransferenciaLocalFisico
    Implements SULibrary.ISUFormControlado(Of clrTransferenciaLocalFisico)

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read, and after that every
    ''' property and handler reuses the same instance.
    ''' </summary>
    Private glfControlador As clrTransferenciaLocalFisico

#Region "Controlador"
    Public ReadOnly Property Controlador() As clrTransferenciaLocalFisico Implements SULibrary.ISUFormControlado(Of clrTransferenciaLocalFisico).Controlador
        Get
            ' Lazy creation means the first handler or property access builds the controller. The
            ' control references are copied at that moment, so a read that happens before the
            ' designer has created the controls would hand Nothing to the controller.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Every call returns a brand-new controller and does not store it in glfControlador. Calling
    ''' this directly therefore gives an instance that is separate from the one the form's handlers
    ''' use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrTransferenciaLocalFisico Implements SULibrary.ISUFormControlado(Of clrTransferenciaLocalFisico).CriaAssociaControlador
        Return New clrTransferenciaLocalFisico(Me) With {
            .mskcdAlmoxarifadoDestino = mskcdAlmoxarifadoDestino,
            .mskcdAlmoxarifadoOrigem = mskcdAlmoxarifadoOrigem,
            .mskdtMovimento = mskdtMovimento,
            .mskcdMaterial = mskcdMaterial,
            .mskcdLocalFisicoOrigem = mskcdLocalFisicoOrigem,
            .mskcdLocalFisicoDestino = mskcdLocalFisicoDestino,
            .txtqtdeMaterial = txtqtdeMaterial,
            .trgLocalfisico = trgLocalfisico,
            .mskdtValidade = mskdtValidade,
            .mskLote = mskLote,
            .picLote = picLote,
            .sbbButtonBar = sbbButtonBar,
            .lblDsUnidade = lblDsUnidade,
            .panTotQuantidade = panTotQuantidade,
            .txtsldQuantidadeOrigem = txtsldQuantidadeOrigem,
            .txtsldQuantidadeDestino = txtsldQuantidadeDestino,
            .fraLocalFisico = fraLocalFisico}
    End Function

#End Region
#Region "Propriedades"

    ''' <summary>
    ''' The eight String properties in this region keep no value on the form. Each getter and setter
    ''' reads or writes the controller member of the same name, so a value set before the form loads
    ''' already lands in the controller.
    ''' </summary>
    Public Property TipoOperacao() As String
        Get
            Return Controlador.TipoOperacao
        End Get
        Set(ByVal Value As String)
            Controlador.TipoOperacao = Value
        End Set
    End Property

    Public Property ControlaLote() As String
        Get
            Return Controlador.ControlaLote
        End Get
        Set(ByVal Value As String)
            Controlador.ControlaLote = Value
        End Set
    End Property

    Public Property AlmoxarifadoOrigem() As String
        Get
            Return Controlador.AlmoxarifadoOrigem
        End Get
        Set(ByVal Value As String)
            Controlador.AlmoxarifadoOrigem = Value
        End Set
    End Property

    Public Property AlmoxarifadoDestino() As String
        Get
            Return Controlador.AlmoxarifadoDestino
        End Get
        Set(ByVal Value As String)
            Controlador.AlmoxarifadoDestino = Value
        End Set
    End Property

    Public Property CodMaterial() As String
        Get
            Return Controlador.CodMaterial
        End Get
        Set(ByVal Value As String)
            Controlador.CodMaterial = Value
        End Set
    End Property

    Public Property QuantidadeMat() As String
        Get
            Return Controlador.QuantidadeMat
        End Get
        Set(ByVal Value As String)
            Controlador.QuantidadeMat = Value
        End Set
    End Property

    Public Property DataMovimento() As String
        Get
            Return Controlador.DataMovimento
        End Get
        Set(ByVal Value As String)
            Controlador.DataMovimento = Value
        End Set
    End Property

    Public Property LocalFisicoDestinoHabilitado() As String
        Get
            Return Controlador.LocalFisicoDestinoHabilitado
        End Get
        Set(ByVal Value As String)
            Controlador.LocalFisicoDestinoHabilitado = Value
        End Set
    End Property

#End Region
#Region "eventos Padrao"
    ''' <summary>
    ''' Each handler in this region calls the controller method of the same name with no checks, so
    ''' the reaction to lookup-button clicks, saving and clearing is decided entirely in the
    ''' controller.
    ''' </summary>
    Private Sub mskcdAlmoxarifadoDestino_ClickButton() Handles mskcdAlmoxarifadoDestino.ButtonClick

        Controlador.mskcdAlmoxarifadoDestino_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifadoOrigem_ButtonClick() Handles mskcdAlmoxarifadoOrigem.ButtonClick

        Controlador.mskcdAlmoxarifadoOrigem_ButtonClick()
    End Sub

    Private Sub mskcdLocalFisicoDestino_ButtonClick() Handles mskcdLocalFisicoDestino.ButtonClick

        Controlador.mskcdLocalFisicoDestino_ButtonClick()
    End Sub

    Private Sub mskcdLocalFisicoOrigem_ButtonClick() Handles mskcdLocalFisicoOrigem.ButtonClick

        Controlador.mskcdLocalFisicoOrigem_ButtonClick()
    End Sub

    Private Sub mskLote_ButtonClick() Handles mskLote.ButtonClick

        Controlador.mskLote_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick

        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region
#Region "Eventos de Form"
    Private Sub Form_Load()

        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()

        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef. If the controller declares it ByRef too, a value it sets comes back to the
    ''' caller of Form_Unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)

        Controlador.Form_Unload(Cancel)
    End Sub

#End Region
#Region "Eventos de Mask"
    Private Sub mskcdAlmoxarifadoDestino_Leave() Handles mskcdAlmoxarifadoDestino.Leave

        Controlador.mskcdAlmoxarifadoDestino_Leave()
    End Sub

    Private Sub mskcdAlmoxarifadoOrigem_Leave() Handles mskcdAlmoxarifadoOrigem.Leave

        Controlador.mskcdAlmoxarifadoOrigem_Leave()
    End Sub

    Private Sub mskcdLocalFisicoDestino_Leave() Handles mskcdLocalFisicoDestino.Leave

        ' The handle of the control now holding focus is compared with the grid's window handle.
        ' If the user leaves the destination field by moving into the grid, the controller's leave
        ' step is skipped. Any other focus target still triggers it.
        If Me.ActiveControl.Handle.ToInt32() <> trgLocalfisico.hWnd Then

            Controlador.mskcdLocalFisicoDestino_Leave()
        End If
    End Sub

    Private Sub mskcdLocalFisicoOrigem_Leave() Handles mskcdLocalFisicoOrigem.Leave

        ' The origin field uses the same test against the grid as the destination field.
        If Me.ActiveControl.Handle.ToInt32() <> trgLocalfisico.hWnd Then

            ' The origin field also skips the leave step when focus moves into the lot field. It
            ' runs only when focus goes to some third control, for example the quantity box.
            If Me.ActiveControl.Handle.ToInt32() <> mskLote.hWnd Then
                Controlador.mskcdLocalFisicoOrigem_Leave()
            End If

        End If
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so a value the controller writes back through its own ByRef parameter
    ''' reaches the key event.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress

        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave

        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter

        Controlador.mskdtMovimento_Enter()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave

        Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub mskLote_Leave() Handles mskLote.Leave

        Controlador.mskLote_Leave()
    End Sub

#End Region
#Region "Eventos de Grid"
    Private Sub trgLocalFisico_DblClick() Handles trgLocalfisico.DblClick

        Controlador.trgLocalFisico_DblClick()
    End Sub

    ''' <summary>
    ''' The deleted row index is passed by value, so the controller cannot change which row the grid
    ''' treats as deleted.
    ''' </summary>
    Private Sub trgLocalfisico_RowDelete(ByVal Row As Integer) Handles trgLocalfisico.RowDelete

        Controlador.trgLocalfisico_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are forwarded ByRef, so the controller can alter the key state that the
    ''' grid sees after the handler returns.
    ''' </summary>
    Private Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgLocalfisico.KeyDown

        Controlador.trgLocalFisico_KeyDown(KeyCode, Shift)
    End Sub

#End Region
#Region "Eventos de Text"
    ''' <summary>
    ''' Leaving the quantity box hands control to the controller, which holds references to both
    ''' balance boxes and the total panel.
    ''' </summary>
    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave

        Controlador.txtqtdeMaterial_Leave()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()

        Me.ObjectIsInitializing = False
    End Sub

End Class
