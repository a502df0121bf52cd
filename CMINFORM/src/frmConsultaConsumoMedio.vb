' Forwards the query form's user events to a controller object that does the actual work. These
' events are lookup-button clicks, focus entering or leaving the masked fields, the button bar's
' query and clear actions, and the grid's double-click and tooltip requests. The controller is
' built on first use of the Controlador property and is handed the form plus references to its
' masked fields, button bar and grid. The handlers here keep no state of their own, and whichever
' of them runs first triggers that creation.
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.Support
Imports VBLibrary.VB6
Imports CM.Comum
Imports [AS].Comum

Friend Class frmConsultaConsumoMedio
    Implements ISUFormControlado(Of clrConsultaConsumoMedio)

    ''' <summary>
    ''' Cache for the controller: it stays Nothing until the Controlador getter first runs and then
    ''' holds that same instance from then on.
    ''' </summary>
    Private _controlador As clrConsultaConsumoMedio

    ''' <summary>
    ''' Controlador do formulário
    ''' </summary>
    Public ReadOnly Property Controlador As clrConsultaConsumoMedio Implements ISUFormControlado(Of clrConsultaConsumoMedio).Controlador
        Get
            ' Lazy creation means the first access builds the controller and later accesses reuse
            ' it, so every handler works against one shared controller and its state.
            If _controlador Is Nothing Then
                _controlador = CriaAssociaControlador()
            End If
            Return _controlador
        End Get
    End Property

    ''' <summary>
    '''  Cria o controlador e o coloca em _controlador
    ''' </summary>
    Function CriaAssociaControlador() As clrConsultaConsumoMedio Implements ISUFormControlado(Of clrConsultaConsumoMedio).CriaAssociaControlador
        ' The object initializer assigns the control references only after the constructor has run
        ' with Me, so the constructor cannot rely on these fields being set yet.
        Return New clrConsultaConsumoMedio(Me) With
               {.mskUnidadeGestora = Me.mskUnidadeGestora,
                .sbbButtonBar = Me.sbbButtonBar,
                .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
                .mskdtInicio = Me.mskdtInicio,
                .mskdtFim = Me.mskdtFim,
                .mskcdProduto = Me.mskcdProduto,
                .mskcdClasseReduzido = Me.mskcdClasseReduzido,
                .trgSaldoProduto = Me.trgSaldoProduto
                }
    End Function

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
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

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgSaldoProduto_DblClick() Handles trgSaldoProduto.DblClick
        Controlador.trgSaldoProduto_DblClick()
    End Sub

    ''' <summary>
    ''' Value is passed ByRef so the controller can write the tooltip text back through it, while
    ''' Row, col and ColumnText identify the grid cell being asked about.
    ''' </summary>
    Private Sub trgSaldoProduto_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgSaldoProduto.FetchToolTip
        Controlador.trgSaldoProduto_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
