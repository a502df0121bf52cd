' Windows form with no logic of its own: each event it handles, from the button bar, masked fields
' and grids, is forwarded to one clrCancelaRecebimentoTransferencia controller. The Controlador
' property creates that controller on demand. The controller receives the form and references to
' its controls, so it reads and writes those controls directly. CarregaCancelamentoFromRecebimento
' is the only public entry that pushes data in from outside.
Imports SULibrary
Imports [AS].Comum

Public Class frmCancelaRecebimentoTransferencia
Implements ISUFormControlado(Of clrCancelaRecebimentoTransferencia)
#Region "Definicoes do Formulario"


  ''' <summary>
  ''' Cached controller. It stays Nothing until Controlador is first read, and it stays Nothing
  ''' again if creation fails.
  ''' </summary>
  Private glfControlador As clrCancelaRecebimentoTransferencia

#End Region

#Region " Windows Form Designer generated code "


#End Region

#Region "Metodos"

    Public ReadOnly Property Controlador() As clrCancelaRecebimentoTransferencia Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrCancelaRecebimentoTransferencia).Controlador
        Get
            ' Lazy creation: whichever handler fires first builds the controller. If
            ' CriaAssociaControlador returned Nothing after an exception, the field is left
            ' Nothing and the next access tries again.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property


    Public Function CriaAssociaControlador() As clrCancelaRecebimentoTransferencia Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrCancelaRecebimentoTransferencia).CriaAssociaControlador
        Try
            ' Object initializer hands each designer-created control to the controller, so this
            ' must run after the designer code has built the controls.
            Return New clrCancelaRecebimentoTransferencia(Me) With {.sbbButtonBar = Me.sbbButtonBar _
                , .mskcdAlmoxOrigem = Me.mskcdAlmoxOrigem _
                , .mskcdAlmoxDestino = Me.mskcdAlmoxDestino _
                , .mskDocCancelamento = Me.mskDocCancelamento _
                , .mskdtMovimento = Me.mskdtMovimento _
                , .mskdtEmissao = Me.mskdtEmissao _
                , .msknrTransf = Me.msknrTransf _
                , .mskMaterial = Me.mskMaterial _
                , .mskObservacao = Me.mskObservacao _
                , .tabMaterial = Me.tabMaterial _
                , .tabTransferencias = Me.tabTransferencias _
                , .chkListaApenasGravaveis = Me.chkListaApenasGravaveis _
                , .chkListaApenasParciais = Me.chkListaApenasParciais _
                , .trgMaterial = Me.trgMaterial _
                , .trgTransferencias = Me.trgTransferencias _
                , .trgLote = Me.trgLote _
            }
        Catch ex As Exception
            ' The error is shown and the function ends without a Return, so it yields Nothing to
            ' Controlador.
            ExibeException(Nothing)
        End Try
    End Function


#End Region

#Region "Controles"

    ''' <summary>
    ''' Relaxed delegate conversion lets these handlers omit the sender and EventArgs parameters.
    ''' The Leave handlers keep those parameters but never use them.
    ''' </summary>
    Private Sub frmCancelaRecebimentoTransferencia_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

#Region "sbbButtonBar"


    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region

#Region "Cabecalho"


    Private Sub mskcdAlmoxOrigem_ButtonClick() Handles mskcdAlmoxOrigem.ButtonClick
        Controlador.mskcdAlmoxOrigem_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxOrigem_Leave(sender As Object, e As EventArgs) Handles mskcdAlmoxOrigem.Leave
        Controlador.mskcdAlmoxOrigem_Leave()
    End Sub

    Private Sub mskcdAlmoxDestino_ButtonClick() Handles mskcdAlmoxDestino.ButtonClick
        Controlador.mskcdAlmoxDestino_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxDestino_Leave(sender As Object, e As EventArgs) Handles mskcdAlmoxDestino.Leave
        Controlador.mskcdAlmoxDestino_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave(sender As Object, e As EventArgs) Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub


    Private Sub mskdtEmissao_Leave(sender As Object, e As EventArgs) Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub msknrTransf_Leave(sender As Object, e As EventArgs) Handles msknrTransf.Leave
        Controlador.msknrTransf_Leave()
    End Sub

    Private Sub msknrTransf_ButtonClick() Handles msknrTransf.ButtonClick
        Controlador.msknrTransf_ButtonClick()
    End Sub


    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub


    Private Sub mskDocCancelamento_ButtonClick() Handles mskDocCancelamento.ButtonClick
        Controlador.mskDocCancelamento_ButtonClick()
    End Sub

    Private Sub mskDocCancelamento_Leave(sender As Object, e As EventArgs) Handles mskDocCancelamento.Leave
        Controlador.mskDocCancelamento_Leave()
    End Sub


    ''' <summary>
    ''' The name string raised by the button bar is passed through unchanged, and the controller
    ''' picks the action from it.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(name As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(name)
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub


    ''' <summary>
    ''' Order matters here. Show raises Load on the first display, so Form_Load runs before the
    ''' header in pCabecalho is handed over. CarregaCancelamentoFromRecebimento then runs only after
    ''' CarregaCabecalho.
    ''' </summary>
    Public Sub CarregaCancelamentoFromRecebimento(pCabecalho As clsCancelTransfCabecalhoObject)
        Me.Show()
        Controlador.CarregaCabecalho(pCabecalho)
        Controlador.CarregaCancelamentoFromRecebimento()

    End Sub

#End Region

#Region "Transferencias"

    ''' <summary>
    ''' The Short value raised by the grid menu is forwarded untouched.
    ''' </summary>
    Private Sub trgTransferencias_ItemMenuClick(value As Short) Handles trgTransferencias.ItemMenuClick
        Controlador.trgTransferencias_ItemMenuClick(value)
    End Sub

#End Region

#Region "Material"

    ''' <summary>
    ''' Although this sits in the Material region, it is the button bar's Consulta event, handled
    ''' like the other bar events.
    ''' </summary>
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskMaterial_ButtonClick() Handles mskMaterial.ButtonClick
        Controlador.mskMaterial_ButtonClick()
    End Sub

    Private Sub mskMaterial_Leave(sender As Object, e As EventArgs) Handles mskMaterial.Leave
        Controlador.mskMaterial_Leave()
    End Sub

#End Region


#End Region

End Class
