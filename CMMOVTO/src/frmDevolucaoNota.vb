''' <summary>
''' Hosts the screen for returning goods against an invoice and delegates its behaviour to a
''' clrDevolucaoNota controller. The controller is created on first use, given the form itself plus
''' references to its input controls, button bar and picture box, and cached for the form's
''' lifetime. The event handlers hold no logic of their own and only forward the event to the
''' matching controller method, passing along the event's arguments. Because all shared state lives
''' in the controller, each forwarded call works on that same cached instance.
''' </summary>
Friend Class frmDevolucaoNota
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrDevolucaoNota)

#Region "Implementações do controlador"
    ''' <summary>
    ''' Lazily creates the controller the first time any handler asks for it, so whichever event
    ''' fires first triggers construction.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrDevolucaoNota Implements SULibrary.ISUFormControlado(Of clrDevolucaoNota).Controlador
        Get
            ' Caching matters: without it each event would get a fresh controller holding none of
            ' the state built up by earlier events.
            If IsNothing(glfControlador) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Nothing until the first read of Controlador; afterwards it keeps the one instance for this
    ''' form.
    ''' </summary>
    Private glfControlador As clrDevolucaoNota

    ''' <summary>
    ''' Calling this directly builds a separate controller that is not stored in glfControlador, so
    ''' the handlers would not use it.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrDevolucaoNota Implements SULibrary.ISUFormControlado(Of clrDevolucaoNota).CriaAssociaControlador
        ' The object initializer assigns these control references only after the constructor has
        ' run, so the clrDevolucaoNota constructor cannot rely on them yet.
        Return New clrDevolucaoNota(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                                              .mskdtMovimento = Me.mskdtMovimento, _
                        .mskcdFornecedor = Me.mskcdFornecedor, _
                                              .txtnrDevolucao = Me.txtnrDevolucao, _
                                              .mskdtEmissao = Me.mskdtEmissao, _
                                              .mskcdMotivo = Me.mskcdMotivo, _
                                              .msknrNota = Me.msknrNota, _
                                              .mskdtNota = Me.mskdtNota, _
                                              .mskcdMaterial = Me.mskcdMaterial, _
                                              .txtqtdeMaterial = Me.txtqtdeMaterial, _
                                              .txtnrSerie = Me.txtnrSerie, _
                                              .txtnrDevolucaoEntrega = Txtnrdevolucaoentrega, _
                                              .txtsgUnidade = Txtsgunidade, _
                                              .txtvlCustoItem = Txtvlcustoitem, _
                                              .trgMaterial = Trgmaterial, _
                                              .sbbButtonBar = sbbButtonBar, _
                        .picResto = picResto}
    End Function

#End Region

    '--------------------------------------------------
    'Eventos dos botões
    '--------------------------------------------------
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' The event name string arrives from the button bar and is handed on unchanged; the
        ' controller decides what each name means.
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub txtnrDevolucao_ButtonClick() Handles txtnrDevolucao.ButtonClick
        Controlador.txtnrDevolucao_ButtonClick()
    End Sub

    Private Sub mskcdFornecedor_ButtonClick() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        ' Saving is handled entirely by the controller, which reads the values from the control
        ' references it received at creation.
        Controlador.sbbButtonBar_Grava()
    End Sub


    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        ' Cancel is received by reference, so a value the controller writes back through it
        ' reaches the Unload event's raiser and can stop the form from closing.
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        ' KeyAscii is passed by reference so the controller can change or suppress the typed key
        ' before the material field sees it.
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub
    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.MskcdMotivo_Leave()
    End Sub
    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        ' Enter and Leave on the issue date are forwarded separately, letting the controller
        ' prepare the field on entry and validate it on exit.
        Controlador.mskdtEmissao_Enter()
    End Sub
    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub
    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub
    Private Sub msknrNota_Leave() Handles msknrNota.Leave
        Controlador.msknrNota_Leave()
    End Sub
    Private Sub trgMaterial_Click() Handles trgMaterial.Click
        Controlador.trgMaterial_Click()
    End Sub
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        ' Both the key code and the shift state are passed by reference, so the controller may
        ' alter either before the material tree handles the key.
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub txtnrDevolucao_Leave() Handles txtnrDevolucao.Leave
        Controlador.txtnrDevolucao_Leave()
    End Sub
    Private Sub txtnrDevolucaoEntrega_Enter() Handles txtnrDevolucaoEntrega.Enter
        Controlador.txtnrDevolucaoEntrega_Enter()
    End Sub
    Private Sub txtnrDevolucaoEntrega_Leave() Handles txtnrDevolucaoEntrega.Leave
        Controlador.txtnrDevolucaoEntrega_Leave()
    End Sub
    Private Sub txtnrSerie_ButtonClick() Handles txtnrSerie.ButtonClick
        Controlador.txtnrSerie_ButtonClick()
    End Sub
    Private Sub txtnrSerie_KeyPress(ByRef KeyAscii As Short) Handles txtnrSerie.KeyPress
        ' As with the material field, the controller can alter or suppress the typed character in
        ' the serial number field.
        Controlador.txtnrSerie_KeyPress(KeyAscii)
    End Sub
    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
        Controlador.txtnrSerie_Leave()
    End Sub
    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub
    Private Sub cmdCadFornecedor_Click()
        Controlador.cmdCadFornecedor_Click()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
