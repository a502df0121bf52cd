' Written for GARTATOR: the menu Tabelas\Classificação\Bens Patrimoniais opens frmClassificacaoBens,
' which the first commit lacks while its controller clrClassificacaoBens stands. This is the plainest
' form holding the controls that controller uses, handing them over as the other forms do.
Friend Class frmClassificacaoBens
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrClassificacaoBens)

    Private components As System.ComponentModel.IContainer
    Public WithEvents TxtCdClassificacao As SUControls.SUMask
    Public WithEvents TxtDsClassificacao As SUControls.SUMask
    ''' <summary>
    ''' These fields are Public so CriaAssociaControlador can hand them out. WithEvents lets the
    ''' Handles clauses bind to the instances InitializeComponents creates.
    ''' </summary>
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents lblCodigoReduzido As SUControls.SULabel

    ''' <summary>
    ''' Backing field for Controlador. It is filled on the first read and kept for the form's
    ''' lifetime.
    ''' </summary>
    Private glfControlador As clrClassificacaoBens
    Public ReadOnly Property Controlador As clrClassificacaoBens Implements SULibrary.ISUFormControlado(Of clrClassificacaoBens).Controlador
        Get
            ' Every handler goes through this property, so the first event handled creates the
            ' controller.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrClassificacaoBens Implements SULibrary.ISUFormControlado(Of clrClassificacaoBens).CriaAssociaControlador
        ' The controller receives the five control references as they stand now. Called before
        ' InitializeComponents, it would receive Nothing for each, and controls replaced later are
        ' not seen by it.
        Return New clrClassificacaoBens(Me) With {.TxtCdClassificacao = TxtCdClassificacao, .TxtDsClassificacao = TxtDsClassificacao,
                                                  .sbbButtonBar = sbbButtonBar, .lblReduzido = lblReduzido, .lblCodigoReduzido = lblCodigoReduzido}
    End Function

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub TxtCdClassificacao_ButtonClick() Handles TxtCdClassificacao.ButtonClick
        Controlador.TxtCdClassificacao_ButtonClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are taken ByRef, so changes the controller makes return to whoever calls
    ''' this method.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub TxtCdClassificacao_Enter() Handles TxtCdClassificacao.Enter
        ' Visual Basic names are case-insensitive, so txtcdClassificacao_Enter binds to the
        ' controller's member however that member is spelled.
        Controlador.txtcdClassificacao_Enter()
    End Sub
    Private Sub TxtCdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles TxtCdClassificacao.KeyDown
        Controlador.txtcdClassificacao_KeyDown(KeyCode, Shift)
    End Sub
    ''' <summary>
    ''' KeyAscii is ByRef, as the KeyPress event declares, so a value the controller sets goes back
    ''' to the control.
    ''' </summary>
    Private Sub TxtCdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles TxtCdClassificacao.KeyPress
        Controlador.txtcdClassificacao_KeyPress(KeyAscii)
    End Sub
    Private Sub TxtCdClassificacao_Leave() Handles TxtCdClassificacao.Leave
        Controlador.TxtCdClassificacao_Leave()
    End Sub
    ''' <summary>
    ''' The description field forwards both Enter and Leave, while the frmClassificacao description
    ''' field forwards only Leave.
    ''' </summary>
    Private Sub TxtDsClassificacao_Enter() Handles TxtDsClassificacao.Enter
        Controlador.TxtDsClassificacao_Enter()
    End Sub
    Private Sub TxtDsClassificacao_Leave() Handles TxtDsClassificacao.Leave
        Controlador.TxtDsClassificacao_Leave()
    End Sub

    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.components = New System.ComponentModel.Container()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.TxtCdClassificacao = New SUControls.SUMask()
        Me.TxtDsClassificacao = New SUControls.SUMask()
        Me.lblReduzido = New SUControls.SULabel()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        Me.SuspendLayout()
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Grava", .AccessKey = "G", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Exclui", .AccessKey = "E", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Limpa", .AccessKey = "L", .CausesValidation = False})
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(536, 39)
        Me.TxtCdClassificacao.Caption = "Código:"
        Me.TxtCdClassificacao.HelpButton = True
        Me.TxtCdClassificacao.MaxLength = 40
        Me.TxtCdClassificacao.Location = New System.Drawing.Point(21, 47)
        Me.TxtCdClassificacao.Size = New System.Drawing.Size(232, 20)
        Me.TxtCdClassificacao.Name = "TxtCdClassificacao"
        Me.TxtCdClassificacao.TabIndex = 0
        Me.TxtDsClassificacao.Caption = "Descrição:"
        Me.TxtDsClassificacao.MaxLength = 60
        Me.TxtDsClassificacao.Location = New System.Drawing.Point(5, 71)
        Me.TxtDsClassificacao.Size = New System.Drawing.Size(525, 20)
        Me.TxtDsClassificacao.Name = "TxtDsClassificacao"
        Me.TxtDsClassificacao.TabIndex = 2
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
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sbbButtonBar, Me.TxtCdClassificacao, Me.TxtDsClassificacao, Me.lblReduzido, Me.lblCodigoReduzido})
        Me.HelpContextID = 102020000
        Me.KeyPreview = True
        Me.MDIChild = True
        Me.Name = "frmClassificacaoBens"
        Me.Text = "Classificação (Bens Patrimoniais)"
        Me.ResumeLayout(False)
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
