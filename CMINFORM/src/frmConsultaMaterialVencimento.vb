' The form holds only controls and forwards each wired event to a controller object, which does
' the actual work. The controller is built lazily the first time the Controlador property is read.
' It receives the form itself plus references to its mask fields, check boxes, option buttons,
' grid and button bar, so it can read and change them directly. Every handler here is a one-line
' call into that controller, so behaviour changes belong in the controller rather than in the
' form.
Imports Torravo.CM.clrConsultaMaterialVencimento
Imports SULibrary
Partial Friend Class frmConsultaMaterialVencimento
    Implements ISUFormControlado(Of Torravo.CM.clrConsultaMaterialVencimento)

	''' <summary>
	''' Backing field for Controlador. It stays Nothing until the property is first read, so no
	''' controller exists before an event or the load routine needs one.
	''' </summary>
	Private glfControlador As Torravo.CM.clrConsultaMaterialVencimento

    Public ReadOnly Property Controlador As clrConsultaMaterialVencimento Implements ISUFormControlado(Of clrConsultaMaterialVencimento).Controlador
        Get
            ' Later reads reuse the same instance, so any state the controller keeps between
            ' events persists for the life of the form.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As Torravo.CM.clrConsultaMaterialVencimento Implements ISUFormControlado(Of clrConsultaMaterialVencimento).CriaAssociaControlador
        ' Each controller member is set to the form's own control instance. A control the
        ' controller must touch therefore has to be added both to the controller and to this
        ' initializer.
        Return New Torravo.CM.clrConsultaMaterialVencimento(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
                                                                    .mskcdMaterial = Me.mskcdMaterial,
                                                                    .mskdtInicio = Me.mskdtInicio,
                                                                    .mskdtFim = Me.mskdtFim,
                                                                    .chkinVencido = Me.chkinVencido,
                                                                    .trgMaterialVencimento = Me.trgMaterialVencimento,
                                                                    .mskUnidadeGestora = Me.mskUnidadeGestora,
                                                                    .sbbButtonBar = Me.sbbButtonBar,
                                                                    .chkBloqueado = Me.chkBloqueado,
                                                                    .optOrdem0 = Me.optOrdem0,
                                                                    .optOrdem1 = Me.optOrdem1}
    End Function

    Private Sub chkinVencido_Click() Handles chkinVencido.Click
        Controlador.chkinVencido_Click()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() 

        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.mskdtInicio_Leave()
    End Sub

    Private Sub trgMaterialVencimento_DblClick() Handles trgMaterialVencimento.DblClick
        Controlador.trgMaterialVencimento_DblClick()
    End Sub

    ''' <summary>
    ''' value is passed ByRef, so the controller can change it and the caller of this routine sees
    ''' the change.
    ''' </summary>
    Private Sub frmConsultaMaterialVencimento_Unload(ByRef value As Short)
        Controlador.frmConsultaMaterialVencimento_Unload(value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
