' The form of clrMaterialVencimento (lots of a material with expiry control, without physical
' locations), opened by modCMVENLOC.funChamaJanelaVencimento; missing in the first commit.
' Written after frmLoteLocal, whose lots tab it has.
Partial Class frmMaterialVencimento
    Implements SULibrary.ISUFormControlado(Of clrMaterialVencimento)

    ''' <summary>
    ''' Holds the one controller for this form instance; it is filled only through the Controlador
    ''' getter.
    ''' </summary>
    Private glfControlador As clrMaterialVencimento
    Public ReadOnly Property Controlador() As clrMaterialVencimento Implements SULibrary.ISUFormControlado(Of clrMaterialVencimento).Controlador
        Get
            ' The controller is built on first access, whichever event arrives first (load, paint
            ' or a control event), and every later access returns the same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller, and only the one stored by Controlador receives the
    ''' form's events. New clrMaterialVencimento(Me) runs before the With assignments, so the
    ''' controller's constructor cannot rely on these controls being set yet.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrMaterialVencimento Implements SULibrary.ISUFormControlado(Of clrMaterialVencimento).CriaAssociaControlador
        Return New clrMaterialVencimento(Me) With {
            .txtTipo = Me.txtTipo,
            .lblTipo = Me.lblTipo,
            .lbldtMovimento = Me.lbldtMovimento,
            .lbldaMaterial = Me.lbldaMaterial,
            .mskLote = Me.mskLote,
            .mskdtValidade = Me.mskdtValidade,
            .txtqtdeMaterial = Me.txtqtdeMaterial,
            .txtsldQuantidade = Me.txtsldQuantidade,
            .txtTotalMaterial = Me.txtTotalMaterial,
            .trgMaterial = Me.trgMaterial,
            .sbbButtonBar = Me.sbbButtonBar}
    End Function

    ''' <summary>
    ''' Each handler below only forwards to Controlador, where the screen's logic lives.
    ''' </summary>
    Private Sub mskLote_ButtonClick() Handles mskLote.ButtonClick
        Controlador.mskLote_ButtonClick()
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

    Private Sub mskLote_Leave() Handles mskLote.Leave
        Controlador.mskLote_Leave()
    End Sub

    Private Sub mskdtValidade_Leave() Handles mskdtValidade.Leave
        Controlador.mskdtValidade_Leave()
    End Sub

    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are ByRef, so values the controller changes flow back to the grid's key
    ''' event.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' The title depends on the exact text: "SAIDA" gives the exit title, "ENTRADA" the entry
    ''' title, and any other text, including an empty box, gives the alteration title.
    ''' </summary>
    Private Sub txtTipo_Change() Handles txtTipo.Change
        Me.Text = If(txtTipo.Text = "SAIDA", "Saída de Materiais com Vencimento ", If(txtTipo.Text = "ENTRADA", "Entrada de Materiais com Vencimento ", "Alteração de Materiais com Vencimento "))
    End Sub

End Class
