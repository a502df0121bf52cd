' Acts as a thin view over a clrMovimentoPeriodo controller. The form creates the controller
' lazily, gives it references to its input controls and button bar, and then forwards each click,
' leave, load, paint and button-bar event to the controller method of the same name. No decision
' logic lives here, since the controller reads and changes the controls through the references it
' received. Every forwarded event goes through Controlador, so whichever event fires first creates
' the controller and all later events share that one instance.
Partial Class frmMovimentoPeriodo
    Implements SULibrary.ISUFormControlado(Of clrMovimentoPeriodo)

    ''' <summary>
    ''' Cached controller, Nothing until Controlador is first read and never reset in this class.
    ''' </summary>
    Private glfControlador As clrMovimentoPeriodo

    Public ReadOnly Property Controlador() As clrMovimentoPeriodo Implements SULibrary.ISUFormControlado(Of clrMovimentoPeriodo).Controlador
        Get
            ' Creates the controller at most once per form, so state the controller keeps between
            ' events survives for the form's lifetime.
            If glfControlador Is Nothing Then
                ' Calling CriaAssociaControlador directly, outside this getter, would return a
                ' separate instance that is not stored in the field.
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrMovimentoPeriodo Implements SULibrary.ISUFormControlado(Of clrMovimentoPeriodo).CriaAssociaControlador
        ' Passes the form plus the very control objects shown on screen, so the controller's
        ' changes to them are visible immediately. The object initializer assigns these members
        ' after the constructor returns, so the constructor itself cannot use them. A new control
        ' the controller needs must be added both here and on the controller.
        Return New clrMovimentoPeriodo(Me) With _
        {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
         .mskcdMaterial = Me.mskcdMaterial, _
         .mskdtInicial = Me.mskdtInicial, _
         .mskdtFinal = Me.mskdtFinal, _
         .chkTodas = Me.chkTodas, _
         .chkImplantacaoSaldo = Me.chkImplantacaoSaldo, _
         .chkDevRequisicao = Me.chkDevRequisicao, _
         .chkTransferenciaEntrada = Me.chkTransferenciaEntrada, _
         .chkNota = Me.chkNota, _
         .chkAcertoEntrada = Me.chkAcertoEntrada, _
         .chkRequisicao = Me.chkRequisicao, _
         .chkAplicacaoImediata = Me.chkAplicacaoImediata, _
         .chkDevNota = Me.chkDevNota, _
         .chkTransferenciaSaida = Me.chkTransferenciaSaida, _
         .chkAcertoSaida = Me.chkAcertoSaida, _
         .mskcdClasseReduzido = Me.mskcdClasseReduzido, _
         .chkNotaDoacao = Me.chkNotaDoacao, _
         .chkBaixaInserviveis = Me.chkBaixaInserviveis, _
         .chkImprimeNrNFe = Me.chkImprimeNrNFe, _
         .mskUnidadeGestora = Me.mskUnidadeGestora, _
         .sbbButtonBar = Me.sbbButtonBar, _
        .chkexibir_total_08_casas_decimais = Me.chkexibir_total_08_casas_decimais, _
        .ChkExibir_Ajuste_Saldo_Lotes = Me.ChkExibir_Ajuste_Saldo_Lotes _
        }
    End Function

    ''' <summary>
    ''' Handlers omit the sender and event arguments, which Visual Basic accepts through relaxed
    ''' delegate conversion, and pass nothing on to the controller.
    ''' </summary>
    Private Sub chkAcertoEntrada_Click() Handles chkAcertoEntrada.Click
        Controlador.chkAcertoEntrada_Click()
    End Sub
    Private Sub chkAcertoSaida_Click() Handles chkAcertoSaida.Click
        Controlador.chkAcertoSaida_Click()
    End Sub
    Private Sub chkAplicacaoImediata_Click() Handles chkAplicacaoImediata.Click
        Controlador.chkAplicacaoImediata_Click()
    End Sub
    Private Sub chkBaixaInserviveis_Click() Handles chkBaixaInserviveis.Click
        Controlador.chkBaixaInserviveis_Click()
    End Sub
    Private Sub chkDevNota_Click() Handles chkDevNota.Click
        Controlador.chkDevNota_Click()
    End Sub
    Private Sub chkDevRequisicao_Click() Handles chkDevRequisicao.Click
        Controlador.chkDevRequisicao_Click()
    End Sub
    Private Sub chkImplantacaoSaldo_Click() Handles chkImplantacaoSaldo.Click
        Controlador.chkImplantacaoSaldo_Click()
    End Sub
    Private Sub chkNota_Click() Handles chkNota.Click
        Controlador.chkNota_Click()
    End Sub
    Private Sub chkNotaDoacao_Click() Handles chkNotaDoacao.Click
        Controlador.chkNotaDoacao_Click()
    End Sub
    Private Sub chkRequisicao_Click() Handles chkRequisicao.Click
        Controlador.chkRequisicao_Click()
    End Sub
    Private Sub chkTodas_Click() Handles chkTodas.Click
        Controlador.chkTodas_Click()
    End Sub
    Private Sub chkTransferenciaEntrada_Click() Handles chkTransferenciaEntrada.Click
        Controlador.chkTransferenciaEntrada_Click()
    End Sub
    Private Sub chkTransferenciaSaida_Click() Handles chkTransferenciaSaida.Click
        Controlador.chkTransferenciaSaida_Click()
    End Sub
    ''' <summary>
    ''' ButtonClick handlers for the masked fields forward without arguments, so the controller
    ''' works from its own references to these controls.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the field, letting the controller act after the user finishes typing
    ''' rather than on each keystroke.
    ''' </summary>
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub
    ''' <summary>
    ''' Print and clear requests from the button bar go to the controller like every other event.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' If no earlier event has touched Controlador, this access is the one that builds the
    ''' controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    ''' <summary>
    ''' Paint is raised on every repaint, so the controller's Form_Paint can run many times, not
    ''' just once.
    ''' </summary>
    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
