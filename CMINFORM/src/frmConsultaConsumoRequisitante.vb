' Every event on this consultation form is forwarded to a clrConsultaConsumoRequisitante
' controller, which holds all the behaviour; the form only owns the controls. The controller is
' created the first time Controlador is read. It is built with the form itself, then handed
' references to the date and code inputs, both grids, the panels, labels, check boxes, option
' buttons and the button bar. Each handler calls the controller method of the same name inside a
' With block. Apart from the cached controller, the form keeps no state of its own.
Imports SULibrary
Friend Class frmConsultaConsumoRequisitante
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrConsultaConsumoRequisitante)

    ''' <summary>
    ''' Cached controller, Nothing until the first read of Controlador; all handlers share this one
    ''' instance.
    ''' </summary>
    Private _controlador As clrConsultaConsumoRequisitante

    Public ReadOnly Property Controlador() As clrConsultaConsumoRequisitante Implements ISUFormControlado(Of clrConsultaConsumoRequisitante).Controlador
        Get
            ' Lazy creation means whichever event fires first builds and wires the controller.
            ' Later reads return the same object, so control references are assigned once.
            If _controlador Is Nothing Then _controlador = CriaAssociaControlador()
            Return _controlador
        End Get
    End Property

    ''' <summary>
    ''' The PreviousTab argument is not passed on, because the controller's picConsulta_Click takes
    ''' no parameters.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
        With Controlador
            .picConsulta_Click()
        End With
    End Sub

    ''' <summary>
    ''' Both option-button handlers are Public, unlike the other handlers, so other code can call
    ''' them directly as well as through the Click event.
    ''' </summary>
    Public Sub optTipoValores0_Click() Handles optTipoValores0.Click
        With Controlador
            .optTipoValores0_Click()
        End With
    End Sub

    Public Sub optTipoValores1_Click() Handles optTipoValores1.Click
        With Controlador
            .optTipoValores1_Click()
        End With
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        With Controlador
            .sbbButtonBar_Consulta()
        End With
    End Sub

    ''' <summary>
    ''' ButtonClick on a masked code field goes to the controller's ButtonClick method, while Leave
    ''' goes to its Leave method. The two paths are kept distinct on the controller side.
    ''' </summary>
    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        With Controlador
            .mskcdClasseReduzido_ButtonClick()
        End With
    End Sub

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick
        With Controlador
            .mskcdLocalReduzido_ButtonClick()
        End With
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        With Controlador
            .mskCdMaterial_ButtonClick()
        End With
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        With Controlador
            .sbbButtonBar_Limpa()
        End With
    End Sub

    ''' <summary>
    ''' If no earlier event has read Controlador, the controller is created and wired here, before
    ''' its Form_Load runs.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        With Controlador
            .Form_Load()
        End With
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        With Controlador
            .mskcdClasseReduzido_Leave()
        End With
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        With Controlador
            .mskcdLocalReduzido_Leave()
        End With
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        With Controlador
            .mskCdMaterial_Leave()
        End With
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        With Controlador
            .mskdtFim_Leave()
        End With
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        With Controlador
            .MskDtInicio_Leave()
        End With
    End Sub

    ''' <summary>
    ''' Both grids forward CellChange and Enter; only trgConsumoMaterial also forwards DblClick.
    ''' </summary>
    Private Sub trgConsumoClasse_CellChange() Handles trgConsumoClasse.CellChange
        With Controlador
            .trgConsumoClasse_CellChange()
        End With
    End Sub

    Private Sub trgConsumoClasse_Enter() Handles trgConsumoClasse.Enter
        With Controlador
            .trgConsumoClasse_Enter()
        End With
    End Sub


    Private Sub trgConsumoMaterial_CellChange() Handles trgConsumoMaterial.CellChange
        With Controlador
            .trgConsumoMaterial_CellChange()
        End With
    End Sub

    Private Sub trgConsumoMaterial_DblClick() Handles trgConsumoMaterial.DblClick
        With Controlador
            .trgConsumoMaterial_DblClick()
        End With
    End Sub

    Private Sub trgConsumoMaterial_Enter() Handles trgConsumoMaterial.Enter
        With Controlador
            .trgConsumoMaterial_Enter()
        End With
    End Sub

    ''' <summary>
    ''' Any control the controller relies on must be assigned in this block. Assignments with and
    ''' without the Me qualifier both refer to this form's controls. The controller is constructed
    ''' with Me before the references are set, so its constructor receives the form before any of
    ''' these fields are assigned.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaConsumoRequisitante Implements ISUFormControlado(Of clrConsultaConsumoRequisitante).CriaAssociaControlador
        Dim clConsultaConsumo As New clrConsultaConsumoRequisitante(Me)
        With clConsultaConsumo
            .mskdtInicio = Me.mskdtInicio
            .mskdtFim = Me.mskdtFim
            .mskcdMaterial = Me.mskcdMaterial
            .mskcdClasseReduzido = mskcdClasseReduzido
            .mskcdLocalReduzido = Me.mskcdLocalReduzido
            .trgConsumoClasse = trgConsumoClasse
            .trgConsumoMaterial = trgConsumoMaterial
            .picConsulta = Me.picConsulta
            .picCriterios = Me.picCriterios
            .picMaterial = Me.picMaterial
            .picClassificacao = Me.picClassificacao
            .sbbButtonBar = Me.sbbButtonBar
            .lbldsLocal = Me.lbldsLocal
            .lbldaMaterial = Me.lbldaMaterial
            .lbldsClassificacao = Me.lbldsClassificacao
            .chkTipoProduto0 = chkTipoProduto0
            .chkTipoProduto1 = chkTipoProduto1
            .chkTipoProduto2 = chkTipoProduto2
            .optTipoValores0 = optTipoValores0
            .optTipoValores1 = optTipoValores1
            .optOrdemMaterial0 = optOrdemMaterial0
            .optOrdemMaterial1 = optOrdemMaterial1
        End With
        Return clConsultaConsumo
    End Function

    ''' <summary>
    ''' Paint fires on every repaint, so the controller's Form_Paint may run many times over the
    ''' form's lifetime.
    ''' </summary>
    Private Sub frmConsultaConsumoRequisitante_Paint() Handles Me.Paint
        With Controlador
            .Form_Paint()
        End With
    End Sub
End Class
