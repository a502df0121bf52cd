' Acts as a thin view that hands each user and form event to a clrTransferenciaGlobal controller
' and holds no transfer logic of its own. The controller is built on the first read of
' Controlador, receiving the form and references to its input controls, and is then cached so
' later handlers reach the same instance and its state. Each handler calls the controller method
' of matching name and passes through any arguments, such as the button bar event name or tooltip
' cell data. InitializeComponents raises the base class ObjectIsInitializing flag while the
' designer code builds the controls and lowers it afterward.
Partial Class frmTransferenciaGlobal

    Implements SULibrary.ISUFormControlado(Of clrTransferenciaGlobal)

#Region " Associação com o arquivo Controlador "

    '----------------------------------------------------------------------
    ' NÃO DELETAR OU ALTERAR AS LINHAS DE CÓDIGO DESTA SEÇÃO
    '----------------------------------------------------------------------
    ' Controlador              Associação entre a View e Controlador
    '----------------------------------------------------------------------

    Private glfControlador As clrTransferenciaGlobal

    Public ReadOnly Property Controlador() As clrTransferenciaGlobal Implements SULibrary.ISUFormControlado(Of clrTransferenciaGlobal).Controlador
        Get
            ' The first access builds and caches the controller, so it must not happen before the
            ' controls exist, or the controller would hold Nothing in place of them.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call returns a fresh controller, so handlers go through Controlador to keep using the
    ''' cached one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrTransferenciaGlobal Implements SULibrary.ISUFormControlado(Of clrTransferenciaGlobal).CriaAssociaControlador

        ' Ten controls are copied into the controller here; a control the controller needs later
        ' must be added to this initializer too.
        Return New clrTransferenciaGlobal(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, .mskdtMovimento = mskdtMovimento, .txtnrDocumento = txtnrDocumento, .mskdtEmissao = mskdtEmissao, .mskcdAlmoxarifadoDestino = mskcdAlmoxarifadoDestino, .trgMaterial = trgMaterial, .mskcdClasseReduzido = mskcdClasseReduzido, .sbbButtonBar = sbbButtonBar, .barProgresso = barProgresso, .picResto = picResto}

    End Function

#End Region


#Region " Associação principal com o arquivo Controle "

    '----------------------------------------------------------------------
    ' Eventos do tipo Change/Click/Enter/GotFocus
    '----------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick

        ' No arguments are passed, so any field value the controller needs comes through the
        ' references wired in CriaAssociaControlador.
        Controlador.mskcdAlmoxarifado_ButtonClick()

    End Sub

    Private Sub mskcdAlmoxarifadoDestino_ClickButton() Handles mskcdAlmoxarifadoDestino.ButtonClick

        Controlador.mskcdAlmoxarifadoDestino_ButtonClick()

    End Sub

    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick

        Controlador.mskcdClasseReduzido_ButtonClick()

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        ' Grava, Imprime and Limpa from the button bar each map one to one onto a controller
        ' method.
        Controlador.sbbButtonBar_Grava()

    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        Controlador.sbbButtonBar_Imprime()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()

    End Sub

    '----------------------------------------------------------------------
    ' Eventos de controle de formulários
    '----------------------------------------------------------------------
    Private Sub Form_Load()

        Controlador.Form_Load()

    End Sub

    Private Sub Form_Paint()

        Controlador.Form_Paint()

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

        ' Cancel is received ByRef, so whatever it holds after the controller returns is what this
        ' handler's caller sees.
        Controlador.Form_Unload(Cancel)

    End Sub

    '----------------------------------------------------------------------
    ' Eventos de perda de foco de controles quaisquer
    '----------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave

        ' The Leave handlers run as focus exits each field, so the order in which they reach the
        ' controller follows the user's tabbing.
        Controlador.mskcdAlmoxarifado_Leave()

    End Sub

    Private Sub mskcdAlmoxarifadoDestino_Leave() Handles mskcdAlmoxarifadoDestino.Leave

        Controlador.mskcdAlmoxarifadoDestino_Leave()

    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave

        Controlador.mskcdClasseReduzido_Leave()

    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter

        ' Both Enter and Leave of this date field are forwarded, so the controller can act on the
        ' field before and after editing.
        Controlador.mskdtEmissao_Enter()

    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave

        Controlador.mskdtEmissao_Leave()

    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave

        Controlador.mskdtMovimento_Leave()

    End Sub

    '----------------------------------------------------------------------
    ' Tratamento de eventos com parâmetros
    '----------------------------------------------------------------------
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        ' parEvento names the button bar event that has no dedicated handler, and the controller
        ' decides what to do with it.
        Controlador.sbbButtonBar_OutrosEventos(parEvento)

    End Sub

    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip

        ' Value is ByRef, so the tooltip text for the hovered cell comes back from the controller
        ' through it.
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)

    End Sub

    Private Sub txtnrDocumento_Leave() Handles txtnrDocumento.Leave

        Controlador.txtnrDocumento_Leave()

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
