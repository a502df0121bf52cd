' Puts all of the manufacturer form's behavior in a clrFabricante controller and keeps only event
' forwarding in the form. Each control event handler calls the matching controller method, and the
' controller works on the form's own controls, which are handed to it when it is created. The
' controller is created on first access to Controlador and cached in glfControlador, so every
' handler shares one instance. On load the form runs the controller's Form_Load and then sets its
' height from two integration flags.
Partial Class frmFabricante
    Implements SULibrary.ISUFormControlado(Of clrFabricante)

    Public ReadOnly Property Controlador As clrFabricante Implements SULibrary.ISUFormControlado(Of clrFabricante).Controlador
        Get
            ' Lazy creation means the first handler or property call builds the controller and
            ' wires the controls, and later calls reuse it.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()

            Return glfControlador
        End Get
    End Property : Private glfControlador As clrFabricante
    Public Function CriaAssociaControlador() As clrFabricante Implements SULibrary.ISUFormControlado(Of clrFabricante).CriaAssociaControlador
        ' The function name serves as the result variable, so the With block sets fields on the
        ' instance that is returned.
        CriaAssociaControlador = New clrFabricante(Me)
        With CriaAssociaControlador
            .mskcdFabricante = mskcdFabricante
            .sbbButtonBar = sbbButtonBar
            .mskdsFabricante = mskdsFabricante
            .msknrCNPJ = msknrCNPJ
            .mskEndereco = mskEndereco
            .mskSigla = mskSigla
            .mskCEP = mskCEP
            .mskCidade = mskCidade
            .msksgUF = msksgUF
            .msknrTelefone = msknrTelefone
            .mskContato = mskContato
            .trgFabrMat = trgFabrMat
        End With

    End Function

    Private Sub mskcdFabricante_ClickButton() Handles mskcdFabricante.ButtonClick
        Controlador.mskcdFabricante_ButtonClick()
    End Sub
    Private Sub mskcdFabricante_Enter() Handles mskcdFabricante.Enter
        Controlador.mskcdFabricante_Enter()
    End Sub
    Private Sub mskcdFabricante_Leave() Handles mskcdFabricante.Leave
        Controlador.mskcdFabricante_Leave()
    End Sub
    ''' <summary>
    ''' KeyAscii is ByRef, so any change the controller makes to it is seen by the code that raised
    ''' the event.
    ''' </summary>
    Private Sub mskdsFabricante_KeyPress(ByRef KeyAscii As Short) Handles mskdsFabricante.KeyPress
        Controlador.mskdsFabricante_KeyPress(KeyAscii)
    End Sub
    Private Sub mskdsFabricante_Leave() Handles mskdsFabricante.Leave
        Controlador.mskdsFabricante_Leave()
    End Sub
    Private Sub mskNrCNPJ_Leave() Handles msknrCNPJ.Leave
        Controlador.mskNrCNPJ_Leave()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()

        ' Or evaluates both flags, and the form uses 8700 when either integration is on and 4050
        ' only when both are off.
        If [AS].Comum.modXLIB.glbSistema.IntegracaoCM.Integrado Or [AS].Comum.modXLIB.glbSistema.IntegracaoLC.Integrado Then
            Me.Height = 8700
        Else
            Me.Height = 4050
        End If
    End Sub

    Private Sub trgFabrMat_ClickButton() Handles trgFabrMat.ButtonClick
        Controlador.trgFabrMat_ButtonClick()
    End Sub
    ''' <summary>
    ''' Value is ByRef so the controller can set the text returned for the tooltip.
    ''' </summary>
    Private Sub trgFabrMat_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgFabrMat.FetchToolTip
        Controlador.trgFabrMat_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub trgFabrMat_RowInsert(ByVal Row As Integer) Handles trgFabrMat.RowInsert
        Controlador.trgFabrMat_RowInsert(Row)
    End Sub
    Private Sub trgFabrMat_RowDelete(ByVal Row As Integer) Handles trgFabrMat.RowDelete
        Controlador.trgFabrMat_RowDelete(Row)
    End Sub
    Private Sub msksgUF_KeyPress(ByRef KeyAscii As Short) Handles msksgUF.KeyPress
        Controlador.msksgUF_KeyPress(KeyAscii)
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
