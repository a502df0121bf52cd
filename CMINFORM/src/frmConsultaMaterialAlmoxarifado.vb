Imports SUControls
Imports SULibrary

' Consulta de Material por Almoxarifado (mnuConsultaMaterialAlmoxarifado): the first commit has its
' controller, clrConsultaMaterialAlmoxarifado, and lacks the form; this is the plainest form holding
' the controls the controller uses, handing them over as the other forms do.
Partial Friend Class frmConsultaMaterialAlmoxarifado

    ''' <summary>
    ''' Stays Nothing until Controlador is first read. From then on it holds the one controller that
    ''' every handler below forwards to.
    ''' </summary>
    Private glfControlador As clrConsultaMaterialAlmoxarifado
    Public ReadOnly Property Controlador() As clrConsultaMaterialAlmoxarifado Implements ISUFormControlado(Of clrConsultaMaterialAlmoxarifado).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Copies the four control references into the controller once, so a control not listed here is
    ''' out of the controller's reach. Each call builds a new controller, so handlers go through
    ''' Controlador, which keeps the first one it makes.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaMaterialAlmoxarifado Implements ISUFormControlado(Of clrConsultaMaterialAlmoxarifado).CriaAssociaControlador
        Return New clrConsultaMaterialAlmoxarifado(Me) With {.mskcdMaterial = mskcdMaterial, _
                                  .trgMaterialAlmoxarifado = trgMaterialAlmoxarifado, _
                                  .sbbButtonBar = sbbButtonBar, _
                                  .lbldaMaterial = lbldaMaterial}
    End Function

    ''' <summary>
    ''' Toolbar events carry no logic here: Consulta and Limpa are handled wholly by the controller.
    ''' </summary>
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The With block copies the controls' current values, Nothing included. The controls must
    ''' therefore exist before Controlador is first read, and that read is often this one.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub
    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub
    ''' <summary>
    ''' All four grid events go to the one shared controller, so state it keeps between CellChange,
    ''' DblClick and Enter carries over from one to the next.
    ''' </summary>
    Private Sub trgMaterialAlmoxarifado_CellChange() Handles trgMaterialAlmoxarifado.CellChange
        Controlador.trgMaterialAlmoxarifado_CellChange()
    End Sub
    Private Sub trgMaterialAlmoxarifado_DblClick() Handles trgMaterialAlmoxarifado.DblClick
        Controlador.trgMaterialAlmoxarifado_DblClick()
    End Sub
    Private Sub trgMaterialAlmoxarifado_Enter() Handles trgMaterialAlmoxarifado.Enter
        Controlador.trgMaterialAlmoxarifado_Enter()
    End Sub
    ''' <summary>
    ''' Value is passed on as received. Because it is ByRef, the tooltip text the controller sets
    ''' reaches the grid only if the controller's parameter is also ByRef.
    ''' </summary>
    Private Sub trgMaterialAlmoxarifado_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterialAlmoxarifado.FetchToolTip
        Controlador.trgMaterialAlmoxarifado_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
