' A form that forwards its load, closing, field-leave, button-bar, combo and grid events to a
' clrConsultaMovimentoMaterial held in locControlador, which carries all the query and display
' logic. Each handler drops the sender and event arguments and calls the controller method of the
' same name. Closing converts e.Cancel to a Short for the controller's Form_Unload and writes it
' back, so True and False survive the round trip as nonzero and zero. The Fetch wrapper passes
' row, column and value ByRef so the text the controller computes reaches the grid.
Partial Public Class frmConsultaMovimentoMaterial
    Dim locControlador As clrConsultaMovimentoMaterial
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub mskcdMaterial_Leave(sender As System.Object, e As System.EventArgs) Handles mskcdMaterial.Leave
        Call locControlador.mskcdMaterial_Leave()
    End Sub

    Private Sub mskcdMaterial_ButtonClick(sender As System.Object, e As System.EventArgs) Handles mskcdMaterial.ButtonClick

        Call locControlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call locControlador.Form_Load()
    End Sub

    Private Sub Form_Unload(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Cancel As Short
        Cancel = e.Cancel
        Call locControlador.Form_Unload(Cancel)
        e.Cancel = Cancel
    End Sub

    Private Sub mskdtInicio_Leave(sender As System.Object, e As System.EventArgs) Handles mskdtInicio.Leave

        Call locControlador.mskdtInicio_Leave()

    End Sub
    Private Sub mskdtFim_Leave(sender As System.Object, e As System.EventArgs) Handles mskdtFim.Leave

        Call locControlador.mskdtFim_Leave()

    End Sub

    Private Sub cboAlmoxarifado_Click(sender As System.Object, e As System.EventArgs) Handles cboAlmoxarifado.SelectedIndexChanged
        Call locControlador.cboAlmoxarifado_Click()
    End Sub

    Private Sub sbbButtonBar_Consulta(sender As System.Object, e As System.EventArgs) Handles sbbButtonBar.Consulta

        Call locControlador.sbbButtonBar_Consulta()

    End Sub

    Private Sub sbbButtonBar_Limpa(sender As System.Object, e As System.EventArgs) Handles sbbButtonBar.Limpa

        Call locControlador.sbbButtonBar_Limpa()

    End Sub
    Private Sub trgMovimento_DblClick(sender As System.Object, e As System.EventArgs) Handles trgMovimento.DoubleClick

        Call locControlador.trgMovimento_DblClick()
    End Sub

    Private Sub trgMovimento_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String)
        Call locControlador.trgMovimento_Fetch(Row, col, Value)
    End Sub


End Class
