' Acts as the view side of a form whose behavior lives entirely in a clrRelatorioNotaCompra
' controller. The Controlador property builds that controller on first use and hands it the form
' itself plus references to its inputs, option buttons, check boxes and button bar. Each handler
' below only forwards to the controller method of the same name. So the first forwarded call is
' what creates the controller, and behavior changes belong in the controller rather than here.
Partial Friend Class frmRelatorioNotaCompra
    Implements SULibrary.ISUFormControlado(Of clrRelatorioNotaCompra)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first read, then holds the single
    ''' cached controller, which nothing in this form resets.
    ''' </summary>
    Private glfControlador As clrRelatorioNotaCompra


#Region "Método Criação Controlador"


    ''' <summary>
    ''' Handlers go through this property rather than the field, so the controller always exists
    ''' before any forwarded call runs.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrRelatorioNotaCompra Implements SULibrary.ISUFormControlado(Of clrRelatorioNotaCompra).Controlador
        Get
            ' Without this check, each access would build a new controller and successive events
            ' would not share one instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds and returns a new controller on every call without storing it. Only Controlador
    ''' caches the result, so code that needs the shared instance should use the property.
    ''' </summary>
    Function CriaAssociaControlador() As clrRelatorioNotaCompra Implements SULibrary.ISUFormControlado(Of clrRelatorioNotaCompra).CriaAssociaControlador
        ' The object initializer assigns these members after the constructor has run with Me, so
        ' that constructor cannot yet rely on any of these control references being set.
        Return New clrRelatorioNotaCompra(Me) _
            With {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
                  .mskcdFornecedor = mskcdFornecedor, _
                  .txtnrEmpenho = txtnrEmpenho, _
                  .txtnrNota = txtnrNota, _
                  .mskdtInicial = mskdtInicial, _
                  .mskdtFinal = mskdtFinal, _
                  .optAlmoxarifadoNumerico = optAlmoxarifadoNumerico, _
                  .optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico, _
                  .optFornecedorAlfabetico = optFornecedorAlfabetico, _
                  .optFornecedorNumerico = optFornecedorNumerico, _
                  .txtnrSerie = txtnrSerie, _
                  .optDescricaoMaterial0 = optDescricaoMaterial0, _
                  .optDescricaoMaterial1 = optDescricaoMaterial1, _
                  .chkTipoProduto0 = chkTipoProduto0, _
                  .chkTipoProduto1 = chkTipoProduto1, _
                  .chkTipoProduto2 = chkTipoProduto2, _
                  .optdtEmissao = optdtEmissao, _
                  .optdtMovimento = optdtMovimento, _
                  .mskUnidadeGestora = mskUnidadeGestora, _
                  .mskNrNFe = mskNrNFe, _
                  .mskNrNFSe = mskNrNFSe, _
                  .mskcdCategoria = mskcdCategoria, _
                  .sbbButtonBar = sbbButtonBar, _
                  .chkImprimeNrNFeNFSe = chkImprimeNrNFeNFSe, _
                  .optNota0 = optNota0, _
                  .optNota1 = optNota1, _
                  .optNota2 = optNota2}
    End Function

    Private Sub mskcdCategoria_ButtonClick() Handles mskcdCategoria.ButtonClick
        Controlador.mskcdCategoria_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskNrNFe_ButtonClick() Handles mskNrNFe.ButtonClick
        Controlador.mskNrNFe_ButtonClick()
    End Sub
    Private Sub mskNrNFe_Leave() Handles mskNrNFe.Leave
        Controlador.mskNrNFe_Leave()
    End Sub
    Private Sub mskNrNFSe_ButtonClick() Handles mskNrNFSe.ButtonClick
        Controlador.mskNrNFSe_ButtonClick()
    End Sub
    Private Sub mskNrNFSe_Leave() Handles mskNrNFSe.Leave
        Controlador.mskNrNFSe_Leave()
    End Sub
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub txtnrEmpenho_ButtonClick() Handles txtnrEmpenho.ButtonClick
        Controlador.txtnrEmpenho_ButtonClick()
    End Sub

    Private Sub mskcdFornecedor_ButtonClick() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Unlike the handlers around it, this method and Form_Paint have no Handles clause, so their
    ''' declarations alone do not subscribe them to any event.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskcdCategoria_Leave() Handles mskcdCategoria.Leave
        Controlador.mskcdCategoria_Leave()
    End Sub
    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub
    Private Sub txtnrEmpenho_Leave() Handles txtnrEmpenho.Leave
        Controlador.txtnrEmpenho_Leave()
    End Sub
    Private Sub txtnrNota_ButtonClick() Handles txtnrNota.ButtonClick
        Controlador.txtnrNota_ButtonClick()
    End Sub
    ''' <summary>
    ''' KeyAscii is ByRef and is passed straight to the controller. If the controller's parameter is
    ''' also ByRef, a value it writes there reaches the code that raised the event.
    ''' </summary>
    Private Sub txtnrNota_KeyPress(ByRef KeyAscii As Short) Handles txtnrNota.KeyPress
        Controlador.txtnrNota_KeyPress(KeyAscii)
    End Sub
    Private Sub txtnrNota_Leave() Handles txtnrNota.Leave
        Controlador.txtnrNota_Leave()
    End Sub

    Private Sub txtnrSerie_ButtonClick() Handles txtnrSerie.ButtonClick
        Controlador.txtnrSerie_ButtonClick()
    End Sub

    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
        Controlador.txtnrSerie_Leave()
    End Sub

    ''' <summary>
    ''' Each check box has its own handler and its own initializer member above. Adding another box
    ''' means adding both, or the controller never learns of it.
    ''' </summary>
    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
