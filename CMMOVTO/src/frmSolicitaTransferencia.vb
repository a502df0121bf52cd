' Links the form's controls to one clrSolicitaTransferencia controller and hands the form's events
' on to it. The Controlador property creates the controller the first time it is read and then
' keeps it, so all handlers share that one instance and the control references it was given.
' Form_Load, mskDtSolicitacao_Leave and mskNrSolicitacao_ButtonClick catch errors and show a
' translated critical message. The other handlers do not catch errors. trgMaterial_ColumnChange is
' handled in the form and is not passed to the controller.
Imports System.Windows.Forms
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Partial Friend Class frmSolicitaTransferencia
    Implements SULibrary.ISUFormControlado(Of clrSolicitaTransferencia)

    'Inclusao da chamada para restauração no Controlador
    Private glfControlador As clrSolicitaTransferencia

    ''' <summary>
    ''' The first read, by whichever handler comes first, creates the controller and stores it in
    ''' glfControlador. Every later read returns that same object.
    ''' </summary>
    Public Overloads ReadOnly Property Controlador As clrSolicitaTransferencia Implements SULibrary.ISUFormControlado(Of clrSolicitaTransferencia).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call makes a new controller and copies the form's control references into it. Calling
    ''' this directly, instead of going through Controlador, gives a second controller that is not
    ''' stored in glfControlador.
    ''' </summary>
    Public Overloads Function CriaAssociaControlador() As clrSolicitaTransferencia Implements SULibrary.ISUFormControlado(Of clrSolicitaTransferencia).CriaAssociaControlador
        Dim localControlador As clrSolicitaTransferencia = New clrSolicitaTransferencia(Me)
        With localControlador
            .mskSolicitante = mskSolicitante
            .mskDtSolicitacao = mskDtSolicitacao
            .trgMaterial = trgMaterial
            .sbbButtonBar = sbbButtonBar
            .mskNrSolicitacao = mskNrSolicitacao
            .mskSolicitado = mskSolicitado
        End With

        Return localControlador
    End Function

    Private Sub Form_Load()
        ' This runs before the error trap is armed, so an error here is not handled by trata.
        mskNrSolicitacao.RejectedCharacters = funExcluiCaracterEspeciciasDigitacao(False)


        On Error GoTo trata

        Call subPoeHelpContexIdObjetos(Me)
        Controlador.Form_Load
        Exit Sub

' The error number goes to supInicializaErro before the translated message is shown as a critical
' box.
trata:  Call supInicializaErro(Err.Number)
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
    End Sub

    Private Sub mskDtSolicitacao_Leave() Handles mskDtSolicitacao.Leave
        On Error GoTo trata
        Controlador.mskDtSolicitacao_Leave
        Exit Sub

trata:  Call supInicializaErro(Err.Number)
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
    End Sub

    Private Sub mskNrSolicitacao_ButtonClick() Handles mskNrSolicitacao.ButtonClick
        On Error GoTo trata
        Controlador.mskNrSolicitacao_ButtonClick
        Exit Sub

trata:  Call supInicializaErro(Err.Number)
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
    End Sub

    ''' <summary>
    ''' There is no error trap here, so an error raised by the controller goes back to the caller of
    ''' this handler.
    ''' </summary>
    Private Sub mskNrSolicitacao_Leave() Handles mskNrSolicitacao.Leave
        Controlador.mskNrSolicitacao_Leave
    End Sub

    Private Sub mskSolicitado_ButtonClick() Handles mskSolicitado.ButtonClick
        Controlador.mskSolicitado_ButtonClick
    End Sub

    Private Sub mskSolicitado_Leave() Handles mskSolicitado.Leave
        Controlador.mskSolicitado_Leave
    End Sub

    Private Sub mskSolicitante_ButtonClick() Handles mskSolicitante.ButtonClick
        Controlador.mskSolicitante_ButtonClick
    End Sub

    Private Sub mskSolicitante_Leave() Handles mskSolicitante.Leave
        Controlador.mskSolicitante_Leave
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub trgMaterial_ButtonClick() Handles trgMaterial.ButtonClick
        Controlador.trgMaterial_ButtonClick
    End Sub

    ''' <summary>
    ''' The grid's help context is the form's plus 100, for example 500 becomes 600. It is set again
    ''' on every column change.
    ''' </summary>
    Private Sub trgMaterial_ColumnChange() Handles trgMaterial.ColumnChange
        'Formata a tela de acordo com o help
        trgMaterial.HelpContextID = MyBase.HelpContextID + 100

    End Sub

    ''' <summary>
    ''' The row index is passed on unchanged for the controller to act on.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    Private Sub trgMaterial_RowInsert(ByVal Row As Integer) Handles trgMaterial.RowInsert
        Controlador.trgMaterial_RowInsert(Row)
    End Sub

    'Descrição: Indica que há componentes em inicialização.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False

    End Sub

End Class
