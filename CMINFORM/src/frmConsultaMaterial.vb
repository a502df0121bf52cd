' Material lookup form that owns the on-screen controls but passes each event it handles to a
' clrConsultaMaterial controller. The controller is built on first use of Controlador and receives
' the form itself plus references to the button bar, material code box, labels, checkboxes and two
' grids, so it reads and writes those controls directly. Load, Paint, the button bar's query and
' clear actions, the code box's button click and focus loss, and the grid's tooltip request each
' call the controller method of matching name.
Imports VBLibrary

Partial Friend Class frmConsultaMaterial
    Implements SULibrary.ISUFormControlado(Of clrConsultaMaterial)

    ''' <summary>
    ''' Holds the controller once it has been created, and stays Nothing until Controlador is first
    ''' read.
    ''' </summary>
    Private glfControlador As clrConsultaMaterial
    Public ReadOnly Property Controlador() As clrConsultaMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaMaterial).Controlador
        Get
            ' Whichever event fires first, normally Load, builds the controller here, and every
            ' later event reuses that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaMaterial).CriaAssociaControlador
        ' The object initializer assigns the designer-created controls to the controller's
        ' members, so this has to run after InitializeComponent has created them.
        Return New clrConsultaMaterial(Me) With {.sbbButtonBar = sbbButtonBar, _
                                                 .mskcdMaterial = mskcdMaterial, _
                                                 .lbldsLocalFisico = lbldsLocalFisico, _
                                                 .lbldsMaterial = lbldsMaterial, _
                                                 .lbldaMaterial = lbldaMaterial, _
                                                 .lbldsClassificacao = lbldsClassificacao, _
                                                 .lbldsUnidadeMedida = lbldsUnidadeMedida, _
                                                 .lblperIPI = lblperIPI, _
                                                 .lblcdLocalFisico = lblcdLocalFisico, _
                                                 .chkinControleVencimento = chkinControleVencimento, _
                                                 .chkinIncideIPI = chkinIncideIPI, _
                                                 .chkinControleLocalFisico = chkinControleLocalFisico, _
                                                 .chkinEstocavel = chkinEstocavel, _
                                                 .chkBloqueio = chkBloqueio, _
                                                 .trgAlmoxarifado = trgAlmoxarifado, _
                                                 .trgParametrosConsumoMensal = trgParametrosConsumoMensal}
    End Function
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        ' The hourglass cursor shows while the controller runs the query, and the default cursor
        ' is set again afterwards.
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        Controlador.sbbButtonBar_Consulta()
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Me.Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Me.Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub frmConsultaMaterial_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Value is passed ByRef so the controller can set the tooltip text shown for the given row and
    ''' column.
    ''' </summary>
    Public Sub trgParametrosConsumoMensal_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgParametrosConsumoMensal.FetchToolTip
        Controlador.trgParametrosConsumoMensal_FetchToolTip(Row, Col, ColumnText, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
