''' <summary>
''' Every control event is forwarded to a single controller object that does the actual work, so the
''' form itself holds almost no logic. The controller is created on first use and is handed the form
''' and references to its controls. Only the type-text change handler does anything before
''' delegating: it picks a help context from the text.
''' </summary>
Friend Class frmDigitacaoLocalFisico
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrDigitacaoLocalFisico)

    Private glfControlador As clrDigitacaoLocalFisico

    Public ReadOnly Property Controlador() As clrDigitacaoLocalFisico Implements SULibrary.ISUFormControlado(Of clrDigitacaoLocalFisico).Controlador
        Get
            ' The controller is created lazily on first access and then reused, so every handler
            ' and QtdeMaterial share one instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public WriteOnly Property QtdeMaterial() As Decimal
        Set(ByVal value As Decimal)
            ' Reading Controlador here creates the controller if it does not exist yet.
            Controlador.QtdeMaterial = value
        End Set
    End Property

    Public Function CriaAssociaControlador() As clrDigitacaoLocalFisico Implements SULibrary.ISUFormControlado(Of clrDigitacaoLocalFisico).CriaAssociaControlador
        ' The control references are read when this runs, so calling it before the controls exist
        ' would leave the controller holding Nothing.
        Return New clrDigitacaoLocalFisico(Me) With {
            .mskcdLocalFisico = mskcdLocalFisico,
            .sbbButtonBar = sbbButtonBar,
            .txtTotalMaterial = txtTotalMaterial,
            .txtqtdeMaterial = txtqtdeMaterial,
            .txtsldQuantidade = txtsldQuantidade,
            .lbldaMaterial = lbldaMaterial,
            .txtTipo = txtTipo,
            .trgLocalFisico = trgLocalFisico,
            .lblTotQuantidade = lblTotQuantidade}
    End Function

    Private Sub mskcdLocalFisico_ButtonClick() Handles mskcdLocalFisico.ButtonClick
        Controlador.mskcdLocalFisico_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdLocalFisico_Leave() Handles mskcdLocalFisico.Leave
        Controlador.mskcdLocalFisico_Leave()
    End Sub

    Private Sub trgLocalFisico_DblClick() Handles trgLocalFisico.DblClick
        Controlador.trgLocalFisico_DblClick()
    End Sub

    Private Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgLocalFisico.KeyDown
        ' ByRef passes the key values through, so any change the controller makes to them reaches
        ' the caller.
        Controlador.trgLocalFisico_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub

    Private Sub txtTipo_Change() Handles txtTipo.Change
        ' "SAIDA" selects 200970000, while "ENTRADA" and any other text, including empty, select
        ' 200960000. The help ID is set before the controller runs.
        If (txtTipo.Text = "SAIDA") Then
            Me.HelpContextID = 200970000
        ElseIf (txtTipo.Text = "ENTRADA") Then
            Me.HelpContextID = 200960000
        Else
            Me.HelpContextID = 200960000
        End If
        Controlador.txtTipo_Change()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
