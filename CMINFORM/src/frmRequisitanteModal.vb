Imports SULibrary

' The requisitioner window that modCMINFORM.subRequisitanteModal opens (missing in the first commit):
' a label per organ level and a Fecha button; subRequisitanteModal sizes it to the levels shown.
Partial Friend Class frmRequisitanteModal
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrRequisitanteModal)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the single controller that
    ''' CmdFecha_Click reuses.
    ''' </summary>
    Private glfControlador As clrRequisitanteModal
    Public ReadOnly Property Controlador() As clrRequisitanteModal Implements ISUFormControlado(Of clrRequisitanteModal).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Hands over the array reference itself. This must run after InitializeComponent's ReDim, or
    ''' the controller gets Nothing instead of the ten labels.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRequisitanteModal Implements ISUFormControlado(Of clrRequisitanteModal).CriaAssociaControlador
        Return New clrRequisitanteModal(Me) With {.CmdFecha = CmdFecha, _
                                  .lblRequisitante = lblRequisitante}
    End Function

    Private Sub CmdFecha_Click() Handles CmdFecha.Click
        Controlador.CmdFecha_Click()
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents CmdFecha As SUControls.SUCommandButton
    ''' <summary>
    ''' Holds ten labels, indices 0 to 9, placed 21 units apart from y=8. Label 9 sits at 197,
    ''' CmdFecha at 218, and the client height is 16+210+23=249.
    ''' </summary>
    Public lblRequisitante() As SUControls.SULabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdFecha = New SUControls.SUCommandButton()
        ' Sized here: SUForm builds the form before the field initializers run.
        ReDim Me.lblRequisitante(9)
        Me.SuspendLayout()
        For intNivel As Integer = 0 To 9
            Me.lblRequisitante(intNivel) = New SUControls.SULabel()
            Me.lblRequisitante(intNivel).AutoSize = True
            Me.lblRequisitante(intNivel).Font = New System.Drawing.Font("Courier New", 8.25!)
            Me.lblRequisitante(intNivel).Location = New System.Drawing.Point(8, 8 + intNivel * 21)
            Me.lblRequisitante(intNivel).Name = "lblRequisitante_" & intNivel
            Me.Controls.Add(Me.lblRequisitante(intNivel))
        Next
        Me.CmdFecha.Caption = "&Fecha"
        Me.CmdFecha.Location = New System.Drawing.Point(8, 8 + 10 * 21)
        Me.CmdFecha.Name = "CmdFecha"
        Me.CmdFecha.Size = New System.Drawing.Size(75, 23)
        Me.Controls.Add(Me.CmdFecha)
        Me.CancelButton = Me.CmdFecha
        Me.ClientSize = New System.Drawing.Size(520, 16 + 10 * 21 + 23)
        Me.Name = "frmRequisitanteModal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Requisitante"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
