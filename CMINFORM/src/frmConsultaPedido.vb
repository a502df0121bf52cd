' Code-behind for an order lookup form that keeps no logic of its own: each event handler here
' forwards to a controller object, and Form_Load first adjusts panel layout. The controller is
' created lazily on first use of the Controlador property and receives the form plus references to
' its input boxes, grids, panels, check boxes and button bar, so it reads and changes those
' controls directly. All handlers share that single controller instance.
Partial Class frmConsultaPedido
    Implements SULibrary.ISUFormControlado(Of clrConsultaPedido)

    ''' <summary>
    ''' Holds the controller once created; stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador as clrConsultaPedido

    Public ReadOnly Property Controlador As clrConsultaPedido Implements SULibrary.ISUFormControlado(Of clrConsultaPedido).Controlador
      Get
        ' Lazy creation means the controller, and its wiring to the controls, exists from the
        ' first event onward, and repeated reads return the same instance.
        If glfControlador Is Nothing Then
          glfControlador = CriaAssociaControlador()
        End If
        Return glfControlador
      End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaPedido Implements SULibrary.ISUFormControlado(Of clrConsultaPedido).CriaAssociaControlador
      ' The object initializer copies each control reference into the controller, so a control
      ' that the controller must reach has to be listed here as well as on the form.
      Return New clrConsultaPedido(Me) With { _
      .mskcdAlmoxarifado = mskcdAlmoxarifado, _
      .txtnrPedido = txtnrPedido, _
      .mskdtInicio = mskdtInicio, _
      .mskdtFim = mskdtFim, _
      .trgItemPedido = trgItemPedido, _
      .trgPedido = trgPedido, _
      .mskUnidadeGestora = mskUnidadeGestora, _
      .picConsulta = picConsulta, _
      .picPedido = picPedido, _
      .picItemPedido = picItemPedido, _
      .lblnrPedido = lblnrPedido, _
      .sbbButtonBar = sbbButtonBar, _
      .lbldsAlmoxarifado = lbldsAlmoxarifado, _
      .chkTipoPedido0 = chkTipoPedido0, _
      .chkTipoPedido1 = chkTipoPedido1, _
      .chkTipoProduto0 = chkTipoProduto0, _
      .chkTipoProduto1 = chkTipoProduto1, _
      .chkTipoProduto2 = chkTipoProduto2 _
      }
    End Function

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
      Controlador.mskUnidadeGestora_buttonClick()
    End Sub

    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
      Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
      Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' The PreviousTab argument is not passed on; the controller's handler gets no tab information.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
      Controlador.picConsulta_Click()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
      Controlador.mskcdAlmoxarifado_buttonClick()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
      Controlador.sbbButtonBar_Consulta()
    End Sub

    ''' <summary>
    ''' Value is ByRef, so the text the controller writes into it becomes the tooltip the grid
    ''' displays for that row and column.
    ''' </summary>
    Private Sub trgItemPedido_FetchToolTip (ByVal Row As Integer,ByVal col As short,ByVal ColumnText As string,ByRef Value As String) Handles trgItemPedido.FetchToolTip
    	Controlador.trgItemPedido_FetchToolTip(Row,col,ColumnText, Value)
    End Sub

    Private Sub txtnrPedido_ClickButton() Handles txtnrPedido.ButtonClick
      Controlador.txtnrPedido_buttonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
      Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Places the query panel and removes the borders of both order panels before the controller's
    ''' own load logic runs.
    ''' </summary>
    Private Sub Form_Load()
        picConsulta.Left = 60
        picConsulta.Top = 2410
        picPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        picItemPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed ByRef, so any change the controller makes to them flows back to
    ''' the control's KeyDown event.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_KeyDown(ByRef KeyCode as Short, ByRef Shift as Short) Handles mskcdAlmoxarifado.KeyDown
        Controlador.mskcdAlmoxarifado_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
      Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgItemPedido_DblClick() Handles trgItemPedido.DblClick
      Controlador.trgItemPedido_DblClick()
    End Sub

    Private Sub trgPedido_Click() Handles trgPedido.Click
        Controlador.trgPedido_Click()
    End Sub

    Private Sub txtnrPedido_KeyDown(ByRef KeyCode as Short, ByRef Shift as Short) Handles txtnrPedido.KeyDown
        Controlador.txtnrPedido_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Controlador.txtnrPedido_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents() 
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
