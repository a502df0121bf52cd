' Written for GARTATOR: the menu Tabelas\Local Físico opens frmLocalFisico, which the first commit
' lacks while its controller clrLocalFisico (and its service srvLocalFisico) stands. This is the
' plainest form holding the controls that controller uses, handing them over as the other forms do.
Friend Class frmLocalFisico
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrLocalFisico)

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public and WithEvents, so the controller can read this field and the Handles clauses below
    ''' receive its events.
    ''' </summary>
    Public WithEvents txtcdLocalFisico As SUControls.SUMask
    Public WithEvents txtdsLocalFisico As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents lblCodigoReduzido As SUControls.SULabel

    ''' <summary>
    ''' Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrLocalFisico
    Public ReadOnly Property Controlador As clrLocalFisico Implements SULibrary.ISUFormControlado(Of clrLocalFisico).Controlador
        Get
            ' Builds the controller once. Afterwards the same instance serves every event.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrLocalFisico Implements SULibrary.ISUFormControlado(Of clrLocalFisico).CriaAssociaControlador
        ' The constructor receives Me before these assignments run, so inside it the five control
        ' members are not yet set.
        Return New clrLocalFisico(Me) With {.txtcdLocalFisico = txtcdLocalFisico, .txtdsLocalFisico = txtdsLocalFisico,
                                            .sbbButtonBar = sbbButtonBar, .lblReduzido = lblReduzido, .lblCodigoReduzido = lblCodigoReduzido}
    End Function

    ''' <summary>
    ''' Grava and Exclui both start disabled. No code in this form changes that.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub txtcdLocalFisico_ButtonClick() Handles txtcdLocalFisico.ButtonClick
        Controlador.txtcdLocalFisico_ButtonClick()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is ByRef, so the controller's choice flows back to the caller of this method.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are ByRef, as the KeyDown event requires, so the controller can alter what
    ''' the control sees.
    ''' </summary>
    Private Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtcdLocalFisico.KeyDown
        Controlador.txtcdLocalFisico_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short) Handles txtcdLocalFisico.KeyPress
        Controlador.txtcdLocalFisico_KeyPress(KeyAscii)
    End Sub
    Private Sub txtcdLocalFisico_Leave() Handles txtcdLocalFisico.Leave
        Controlador.txtcdLocalFisico_Leave()
    End Sub
    Private Sub txtdsLocalFisico_Leave() Handles txtdsLocalFisico.Leave
        Controlador.txtdsLocalFisico_Leave()
    End Sub

    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.components = New System.ComponentModel.Container()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtcdLocalFisico = New SUControls.SUMask()
        Me.txtdsLocalFisico = New SUControls.SUMask()
        Me.lblReduzido = New SUControls.SULabel()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        Me.SuspendLayout()
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Grava", .AccessKey = "G", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Exclui", .AccessKey = "E", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Limpa", .AccessKey = "L", .CausesValidation = False})
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(536, 39)
        Me.txtcdLocalFisico.Caption = "Código:"
        Me.txtcdLocalFisico.HelpButton = True
        Me.txtcdLocalFisico.MaxLength = 40
        Me.txtcdLocalFisico.Location = New System.Drawing.Point(21, 47)
        Me.txtcdLocalFisico.Size = New System.Drawing.Size(232, 20)
        Me.txtcdLocalFisico.Name = "txtcdLocalFisico"
        Me.txtcdLocalFisico.TabIndex = 0
        Me.txtdsLocalFisico.Caption = "Descrição:"
        Me.txtdsLocalFisico.MaxLength = 60
        Me.txtdsLocalFisico.Location = New System.Drawing.Point(5, 71)
        Me.txtdsLocalFisico.Size = New System.Drawing.Size(525, 20)
        Me.txtdsLocalFisico.Name = "txtdsLocalFisico"
        Me.txtdsLocalFisico.TabIndex = 2
        Me.lblReduzido.Text = "Reduzido:"
        Me.lblReduzido.Location = New System.Drawing.Point(252, 50)
        Me.lblReduzido.Size = New System.Drawing.Size(65, 13)
        Me.lblReduzido.Name = "lblReduzido"
        Me.lblReduzido.Visible = False
        Me.lblCodigoReduzido.BackColor = System.Drawing.Color.LightYellow
        Me.lblCodigoReduzido.Location = New System.Drawing.Point(324, 50)
        Me.lblCodigoReduzido.Size = New System.Drawing.Size(73, 13)
        Me.lblCodigoReduzido.Name = "lblCodigoReduzido"
        Me.lblCodigoReduzido.Visible = False
        Me.ClientSize = New System.Drawing.Size(536, 98)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sbbButtonBar, Me.txtcdLocalFisico, Me.txtdsLocalFisico, Me.lblReduzido, Me.lblCodigoReduzido})
        Me.HelpContextID = 104000000
        Me.KeyPreview = True
        Me.MDIChild = True
        Me.Name = "frmLocalFisico"
        Me.Text = "Local Físico"
        Me.ResumeLayout(False)
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
