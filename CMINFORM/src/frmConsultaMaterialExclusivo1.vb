' Form that hands every event it handles (button bar query and clear, the material code field's
' button and leave, the grid's cell change, double click and enter, and form load) straight to a
' controller object that holds the logic. The controller is built on first use and gets the form
' and its controls, so the handlers carry no state of their own.
Imports SUControls
Imports SULibrary
Imports CM.Comum
Imports [AS].Comum

Partial Friend Class frmConsultaMaterialExclusivo1

#Region "Props/Atributos"
    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrConsultaMaterialExclusivo1
    Public ReadOnly Property Controlador() As clrConsultaMaterialExclusivo1 Implements ISUFormControlado(Of clrConsultaMaterialExclusivo1).Controlador
        Get
            ' Whichever event fires first creates the controller, and every later event reuses
            ' that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As Torravo.CM.clrConsultaMaterialExclusivo1 Implements ISUFormControlado(Of clrConsultaMaterialExclusivo1).CriaAssociaControlador
        ' The controller works on these four controls directly, and a second call here would
        ' create an uncached, separate controller.
        Return New clrConsultaMaterialExclusivo1(Me) With {.mskcdMaterial = mskcdMaterial, _
                                  .trgMaterialExclusivo = trgMaterialExclusivo, _
                                  .sbbButtonBar = sbbButtonBar, _
                                  .lbldsMaterial = lbldsMaterial}
    End Function

#End Region

#Region "Delegações"

#Region "Métodos"


    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub
    Private Sub trgMaterialExclusivo_CellChange() Handles trgMaterialExclusivo.CellChange
        Controlador.trgMaterialExclusivo_CellChange()
    End Sub
    Private Sub trgMaterialExclusivo_DblClick() Handles trgMaterialExclusivo.DblClick
        Controlador.trgMaterialExclusivo_DblClick()
    End Sub
    Private Sub trgMaterialExclusivo_Enter() Handles trgMaterialExclusivo.Enter
        Controlador.trgMaterialExclusivo_Enter()
    End Sub
#End Region

#Region "Propriedades"


#End Region


#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
