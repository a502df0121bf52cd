' Written for GARTATOR: the menu Tabelas\Unidade Gestora opens frmUnidadeGestora, which the first
' commit lacks while its controller clrUnidadeGestora stands. This is the plainest form holding the
' controls that controller uses, handing them over as the other forms do.
Friend Class frmUnidadeGestora
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrUnidadeGestora)

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to each control. The links are made when
    ''' InitializeComponents assigns these fields.
    ''' </summary>
    Public WithEvents mskcdUG As SUControls.SUMask
    Public WithEvents mskExercicio As SUControls.SUMask
    Public WithEvents txtdsUG As SUControls.SUMask
    Public WithEvents mskNrCNPJ As SUControls.SUMask
    Public WithEvents txtcdUGTCE As SUControls.SUMask
    Public WithEvents lblTipoInstituicao As SUControls.SULabel
    Public WithEvents cboTipoInstituicao As SUControls.SUComboBox
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents cboSituacao As SUControls.SUComboBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar

    ''' <summary>
    ''' Holds this form's one controller. It stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrUnidadeGestora
    Public ReadOnly Property Controlador As clrUnidadeGestora Implements SULibrary.ISUFormControlado(Of clrUnidadeGestora).Controlador
        Get
            ' The controller is created on the first read, so every handler below works on the
            ' same instance. Calling CriaAssociaControlador directly builds another controller
            ' that is not stored here.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrUnidadeGestora Implements SULibrary.ISUFormControlado(Of clrUnidadeGestora).CriaAssociaControlador
        ' The controller is built around this form and given the control references it works on.
        ' Of the two labels, only Label2 is handed over.
        Return New clrUnidadeGestora(Me) With {.mskcdUG = mskcdUG, .mskExercicio = mskExercicio, .txtdsUG = txtdsUG, .mskNrCNPJ = mskNrCNPJ,
                                               .txtcdUGTCE = txtcdUGTCE, .cboTipoInstituicao = cboTipoInstituicao, .Label2 = Label2,
                                               .cboSituacao = cboSituacao, .sbbButtonBar = sbbButtonBar}
    End Function

    ''' <summary>
    ''' Each handler only forwards to the controller method of the same name, where the behaviour
    ''' lives. The first event to arrive creates the controller through Controlador.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub mskcdUG_ButtonClick() Handles mskcdUG.ButtonClick
        Controlador.mskcdUG_ButtonClick()
    End Sub
    Private Sub mskExercicio_ButtonClick() Handles mskExercicio.ButtonClick
        Controlador.mskExercicio_ButtonClick()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Each field's Leave goes to its own controller method as focus moves on. Tab order, set in
    ''' InitializeComponents, runs from mskcdUG (1) to cboSituacao (7).
    ''' </summary>
    Private Sub mskcdUG_Leave() Handles mskcdUG.Leave
        Controlador.mskcdUG_Leave()
    End Sub
    Private Sub mskExercicio_Leave() Handles mskExercicio.Leave
        Controlador.mskExercicio_Leave()
    End Sub
    Private Sub txtdsUG_Leave() Handles txtdsUG.Leave
        Controlador.txtdsUG_Leave()
    End Sub
    Private Sub mskNrCNPJ_Leave() Handles mskNrCNPJ.Leave
        Controlador.mskNrCNPJ_Leave()
    End Sub
    Private Sub txtcdUGTCE_Leave() Handles txtcdUGTCE.Leave
        Controlador.txtcdUGTCE_Leave()
    End Sub
    Private Sub cboTipoInstituicao_Leave() Handles cboTipoInstituicao.Leave
        Controlador.cboTipoInstituicao_Leave()
    End Sub
    Private Sub cboSituacao_Leave() Handles cboSituacao.Leave
        Controlador.cboSituacao_Leave()
    End Sub

    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.components = New System.ComponentModel.Container()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdUG = New SUControls.SUMask()
        Me.mskExercicio = New SUControls.SUMask()
        Me.txtdsUG = New SUControls.SUMask()
        Me.mskNrCNPJ = New SUControls.SUMask()
        Me.txtcdUGTCE = New SUControls.SUMask()
        Me.lblTipoInstituicao = New SUControls.SULabel()
        Me.cboTipoInstituicao = New SUControls.SUComboBox()
        Me.Label2 = New SUControls.SULabel()
        Me.cboSituacao = New SUControls.SUComboBox()
        Me.SuspendLayout()
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Grava", .AccessKey = "G", .Enabled = False})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Limpa", .AccessKey = "L", .CausesValidation = False})
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(536, 39)
        Me.mskcdUG.Caption = "Código:"
        Me.mskcdUG.HelpButton = True
        Me.mskcdUG.DataType = SUControls.SUMaskDataType.Numero
        Me.mskcdUG.Mask = "####"
        Me.mskcdUG.Location = New System.Drawing.Point(40, 47)
        Me.mskcdUG.Size = New System.Drawing.Size(130, 20)
        Me.mskcdUG.Name = "mskcdUG"
        Me.mskcdUG.TabIndex = 1
        Me.mskExercicio.Caption = "Vigência:"
        Me.mskExercicio.HelpButton = True
        Me.mskExercicio.DataType = SUControls.SUMaskDataType.Data
        Me.mskExercicio.Mask = "DD/MM/YYYY"
        Me.mskExercicio.Location = New System.Drawing.Point(220, 47)
        Me.mskExercicio.Size = New System.Drawing.Size(160, 20)
        Me.mskExercicio.Name = "mskExercicio"
        Me.mskExercicio.TabIndex = 2
        Me.txtdsUG.Caption = "Descrição:"
        Me.txtdsUG.MaxLength = 60
        Me.txtdsUG.Location = New System.Drawing.Point(29, 73)
        Me.txtdsUG.Size = New System.Drawing.Size(500, 20)
        Me.txtdsUG.Name = "txtdsUG"
        Me.txtdsUG.TabIndex = 3
        Me.mskNrCNPJ.Caption = "CNPJ:"
        Me.mskNrCNPJ.Location = New System.Drawing.Point(50, 99)
        Me.mskNrCNPJ.Size = New System.Drawing.Size(200, 20)
        Me.mskNrCNPJ.Name = "mskNrCNPJ"
        Me.mskNrCNPJ.TabIndex = 4
        Me.txtcdUGTCE.Caption = "Código TCE:"
        Me.txtcdUGTCE.Location = New System.Drawing.Point(280, 99)
        Me.txtcdUGTCE.Size = New System.Drawing.Size(160, 20)
        Me.txtcdUGTCE.Name = "txtcdUGTCE"
        Me.txtcdUGTCE.TabIndex = 5
        Me.txtcdUGTCE.Visible = False
        Me.lblTipoInstituicao.Text = "Tipo:"
        Me.lblTipoInstituicao.Location = New System.Drawing.Point(20, 128)
        Me.lblTipoInstituicao.Size = New System.Drawing.Size(60, 13)
        Me.lblTipoInstituicao.Name = "lblTipoInstituicao"
        Me.cboTipoInstituicao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoInstituicao.Location = New System.Drawing.Point(86, 125)
        Me.cboTipoInstituicao.Size = New System.Drawing.Size(200, 21)
        Me.cboTipoInstituicao.Name = "cboTipoInstituicao"
        Me.cboTipoInstituicao.TabIndex = 6
        Me.Label2.Text = "Situação:"
        Me.Label2.Location = New System.Drawing.Point(300, 128)
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.Name = "Label2"
        Me.cboSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSituacao.Location = New System.Drawing.Point(366, 125)
        Me.cboSituacao.Size = New System.Drawing.Size(120, 21)
        Me.cboSituacao.Name = "cboSituacao"
        Me.cboSituacao.TabIndex = 7
        Me.ClientSize = New System.Drawing.Size(536, 156)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sbbButtonBar, Me.mskcdUG, Me.mskExercicio, Me.txtdsUG, Me.mskNrCNPJ, Me.txtcdUGTCE,
                                                                 Me.lblTipoInstituicao, Me.cboTipoInstituicao, Me.Label2, Me.cboSituacao})
        Me.HelpContextID = 405090000
        Me.KeyPreview = True
        Me.MDIChild = True
        Me.Name = "frmUnidadeGestora"
        Me.Text = "Unidade Gestora"
        Me.ResumeLayout(False)
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
