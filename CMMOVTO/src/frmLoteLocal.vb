' A form that passes its user events to a single clrLoteLocal controller, created on first use.
' Creation hands the controller the form itself and references to its input fields, grids, tab
' strip, panels and buttons. Every handler goes through the Controlador property, so all of them
' share that one instance. Load, paint, unload and the tab, button bar, field and grid events are
' forwarded unchanged. The type field also sets the form caption and help context before it
' notifies the controller.
Partial Class frmLoteLocal
    Implements SULibrary.ISUFormControlado(Of clrLoteLocal)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller for the life of
    ''' the form.
    ''' </summary>
    Private glfControlador As clrLoteLocal
    Public ReadOnly Property Controlador() As clrLoteLocal Implements SULibrary.ISUFormControlado(Of clrLoteLocal).Controlador
        Get
            ' Lazy creation: whichever handler or property runs first builds the controller, and
            ' later calls reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Setting this also creates the controller if it does not exist yet, because it goes through
    ''' Controlador.
    ''' </summary>
    WriteOnly Property QtdeMaterial() As Decimal
        Set(ByVal vlData As Decimal)
            Controlador.QtdeMaterial = vlData
        End Set
    End Property

    Public Function CriaAssociaControlador() As clrLoteLocal Implements SULibrary.ISUFormControlado(Of clrLoteLocal).CriaAssociaControlador
        ' The object initializer copies whatever the control fields hold at call time. It must
        ' therefore first run after the controls exist, or the controller would receive Nothing
        ' for them. A control field reassigned later is not seen by the controller.
        Return New clrLoteLocal(Me) With { _
            .mskdtValidade = Me.mskdtValidade, _
            .txtTipo = Me.txtTipo, _
            .mskLote = Me.mskLote, _
            .txtTotalMaterial = Me.txtTotalMaterial, _
            .txtsldQuantidade = Me.txtsldQuantidade, _
            .txtqtdeMaterial = Me.txtqtdeMaterial, _
            .trgMaterial = Me.trgMaterial, _
            .mskcdLocalFisico = Me.mskcdLocalFisico, _
            .mskdtFabricacao = Me.mskdtFabricacao, _
            .picTabs = Me.picTabs, _
            .picVencimento = Me.picVencimento, _
            .picLocalFisico = Me.picLocalFisico, _
            .sbbButtonBar = Me.sbbButtonBar, _
            .lbldaMaterial = Me.lbldaMaterial, _
            .lblTipo = Me.lblTipo, _
            .trgLocalFisico = Me.trgLocalFisico, _
            .txtqtdeMaterialL = Me.txtqtdeMaterialL, _
            .txtSaldoLocal = Me.txtSaldoLocal, _
            .txtTotalLote = Me.txtTotalLote, _
            .lbldsLocalFisico = Me.lbldsLocalFisico, _
            .lbldtMovimento = Me.lbldtMovimento, _
            .panTotQuantidade = Me.panTotQuantidade, _
            .panTotQuantidadeL = Me.panTotQuantidadeL, _
            .cmdDigitaLocal = Me.cmdDigitaLocal}
    End Function

    Private Sub mskcdLocalFisico_ButtonClick() Handles mskcdLocalFisico.ButtonClick
        Controlador.mskcdLocalFisico_ButtonClick()
    End Sub

    Private Sub mskLote_ButtonClick() Handles mskLote.ButtonClick
        Controlador.mskLote_ButtonClick()
    End Sub

    ''' <summary>
    ''' PreviousTab is not passed on, so the controller only learns that a tab was clicked.
    ''' </summary>
    Private Sub picTabs_Click(ByRef PreviousTab As Short) Handles picTabs.Click
        Controlador.picTabs_Click()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
        ' These run after the controller's load logic, so the two picture containers end up
        ' borderless even if that logic changed their style.
        Me.picVencimento.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picLocalFisico.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdLocalFisico_Leave() Handles mskcdLocalFisico.Leave
        Controlador.mskcdLocalFisico_Leave()
    End Sub

    Private Sub mskdtValidade_Leave() Handles mskdtValidade.Leave
        Controlador.mskdtValidade_Leave()
    End Sub

    Private Sub mskLote_Leave() Handles mskLote.Leave
        Controlador.mskLote_Leave()
    End Sub

    Private Sub trgLocalFisico_DblClick() Handles trgLocalFisico.DblClick
       Controlador.trgLocalFisico_DblClick()
    End Sub

    Private Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgLocalFisico.KeyDown
        Controlador.trgLocalFisico_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub trgMaterial_Click() Handles trgMaterial.Click
        Controlador.trgMaterial_Click()
    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub

    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtqtdeMaterial_Enter() Handles txtqtdeMaterial.Enter
        Controlador.txtqtdeMaterial_Enter()
    End Sub

    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub

    Private Sub txtqtdeMaterialL_Leave() Handles txtqtdeMaterialL.Leave
        Controlador.txtqtdeMaterialL_Leave()
    End Sub

    Private Sub txtTipo_Change() Handles txtTipo.Change
        ' The comparison is on the exact text. For example, "SAIDA" gives the exit caption and
        ' help context 200990000. "ENTRADA" gives the entry caption and 200980000. Any other
        ' value, empty text included, gives the change caption and also 200980000.
        If txtTipo.Text = "SAIDA" Then
            Me.Text = "Saída de Materiais com Vencimento "
            Me.HelpContextID = 200990000
        Else
            If txtTipo.Text = "ENTRADA" Then
                Me.Text = "Entrada de Materiais com Vencimento "
                Me.HelpContextID = 200980000
            Else
                Me.Text = "Alteração de Materiais com Vencimento "
                Me.HelpContextID = 200980000
            End If
        End If
        ' Runs after the caption and help context are set, so the controller sees the form already
        ' updated for the new type.
        Controlador.txtTipo_Change()
    End Sub

    Private Sub cmdDigitaLocal_Click() Handles cmdDigitaLocal.Click
        Controlador.cmdDigitaLocal_Click()
    End Sub

    Private Sub mskdtFabricacao_Leave() Handles mskdtFabricacao.Leave
        Controlador.mskdtFabricacao_Leave()
    End Sub

End Class
