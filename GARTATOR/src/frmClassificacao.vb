' Written for GARTATOR: the menu Tabelas\Classificação\Materiais de Consumo opens frmClassificacao,
' which the first commit lacks while its controller clrClassificacao stands. This is the plainest
' form holding the controls that controller uses, handing them over as the other forms do.
Friend Class frmClassificacao
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrClassificacao)

    Private components As System.ComponentModel.IContainer
    Public WithEvents mskCdClassificacao As SUControls.SUMask
    Public WithEvents mskDsClassificacao As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents lblCodigoReduzido As SUControls.SULabel

    ''' <summary>
    ''' Holds the single controller for this form. It stays Nothing until Controlador is first read,
    ''' and every handler below reads it.
    ''' </summary>
    Private glfControlador As clrClassificacao
    Public ReadOnly Property Controlador As clrClassificacao Implements SULibrary.ISUFormControlado(Of clrClassificacao).Controlador
        Get
            ' Whichever event arrives first builds the controller. Each later read returns that
            ' same instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrClassificacao Implements SULibrary.ISUFormControlado(Of clrClassificacao).CriaAssociaControlador
        ' The With block runs after the constructor, so the constructor sees the form but not yet
        ' these controls. The block copies the control references held at this moment, so it needs
        ' InitializeComponents to have filled them first. Calling this function directly builds a
        ' fresh controller that is not cached in glfControlador.
        Return New clrClassificacao(Me) With {.mskCdClassificacao = mskCdClassificacao, .mskDsClassificacao = mskDsClassificacao,
                                              .sbbButtonBar = sbbButtonBar, .lblReduzido = lblReduzido, .lblCodigoReduzido = lblCodigoReduzido}
    End Function

    ''' <summary>
    ''' InitializeComponents adds Grava and Exclui disabled, and nothing in this form enables them.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    ''' <summary>
    ''' Limpa is the only button here added with CausesValidation = False and left enabled.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub mskCdClassificacao_ButtonClick() Handles mskCdClassificacao.ButtonClick
        Controlador.mskCdClassificacao_ButtonClick()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is ByRef, so a value the controller assigns reaches the caller of this method.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are ByRef, as the event declares, so values the controller assigns flow
    ''' back to the control that raised it.
    ''' </summary>
    Private Sub mskCdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskCdClassificacao.KeyDown
        Controlador.mskCdClassificacao_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskCdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles mskCdClassificacao.KeyPress
        Controlador.mskCdClassificacao_KeyPress(KeyAscii)
    End Sub
    Private Sub mskCdClassificacao_Leave() Handles mskCdClassificacao.Leave
        Controlador.mskCdClassificacao_Leave()
    End Sub
    Private Sub mskDsClassificacao_Leave() Handles mskDsClassificacao.Leave
        Controlador.mskDsClassificacao_Leave()
    End Sub

    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.components = New System.ComponentModel.Container()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskCdClassificacao = New SUControls.SUMask()
        Me.mskDsClassificacao = New SUControls.SUMask()
        Me.lblReduzido = New SUControls.SULabel()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        Me.SuspendLayout()
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Grava", .AccessKey = "G", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Exclui", .AccessKey = "E", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Limpa", .AccessKey = "L", .CausesValidation = False})
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(536, 39)
        Me.mskCdClassificacao.Caption = "Código:"
        Me.mskCdClassificacao.HelpButton = True
        Me.mskCdClassificacao.MaxLength = 40
        Me.mskCdClassificacao.Location = New System.Drawing.Point(21, 47)
        Me.mskCdClassificacao.Size = New System.Drawing.Size(232, 20)
        Me.mskCdClassificacao.Name = "mskCdClassificacao"
        Me.mskCdClassificacao.TabIndex = 0
        Me.mskDsClassificacao.Caption = "Descrição:"
        Me.mskDsClassificacao.MaxLength = 60
        Me.mskDsClassificacao.Location = New System.Drawing.Point(5, 71)
        Me.mskDsClassificacao.Size = New System.Drawing.Size(525, 20)
        Me.mskDsClassificacao.Name = "mskDsClassificacao"
        Me.mskDsClassificacao.TabIndex = 2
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
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sbbButtonBar, Me.mskCdClassificacao, Me.mskDsClassificacao, Me.lblReduzido, Me.lblCodigoReduzido})
        Me.HelpContextID = 102010000
        Me.KeyPreview = True
        Me.MDIChild = True
        Me.Name = "frmClassificacao"
        Me.Text = "Classificação (Materiais de Consumo)"
        Me.ResumeLayout(False)
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
