<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmCentroCustoMascara
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim saveButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim saveButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim saveButtonBar_B03 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCentroCustoMascara))
		Me.mskdtAnoExercicio = New SUControls.SUMask
		Me.sbbButtonBar = New SUControls.SUButtonBar
		Me.mskMascara = New SUControls.SUMask
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		CType(Me.mskdtAnoExercicio, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskMascara, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'mskdtAnoExercicio
		'
		Me.mskdtAnoExercicio.Caption = "Exercício:"
		Me.mskdtAnoExercicio.ConsiderNullAsZero = False
		Me.mskdtAnoExercicio.DataType = SUControls.SUMaskDataType.sumBoth
		Me.mskdtAnoExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtAnoExercicio.HelpButton = True
		Me.mskdtAnoExercicio.KeyPreview = True
		Me.mskdtAnoExercicio.Location = New System.Drawing.Point(29, 43)
		Me.mskdtAnoExercicio.Mask = "####"
		Me.mskdtAnoExercicio.Name = "mskdtAnoExercicio"
		Me.mskdtAnoExercicio.Size = New System.Drawing.Size(113, 20)
		Me.mskdtAnoExercicio.TabIndex = 0
		'
		'sbbButtonBar
		'
		Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
		saveButtonBar_B01.AccessKey = "G"
		saveButtonBar_B01.Default = True
		saveButtonBar_B01.Enabled = False
		saveButtonBar_B01.Text = "Grava"
		saveButtonBar_B02.AccessKey = "E"
		saveButtonBar_B02.Default = True
		saveButtonBar_B02.Enabled = False
		saveButtonBar_B02.Text = "Exclui"
		saveButtonBar_B03.AccessKey = "L"
		saveButtonBar_B03.CausesValidation = False
		saveButtonBar_B03.Default = True
		saveButtonBar_B03.Text = "Limpa"
		Me.sbbButtonBar.Buttons.Add(saveButtonBar_B01)
		Me.sbbButtonBar.Buttons.Add(saveButtonBar_B02)
		Me.sbbButtonBar.Buttons.Add(saveButtonBar_B03)
		Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
		Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sbbButtonBar.KeyPreview = True
		Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
		Me.sbbButtonBar.Name = "sbbButtonBar"
		Me.sbbButtonBar.Size = New System.Drawing.Size(538, 39)
		Me.sbbButtonBar.TabIndex = 4
		'
		'mskMascara
		'
		Me.mskMascara.Caption = "Máscara:"
		Me.mskMascara.ConsiderNullAsZero = False
		Me.mskMascara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskMascara.KeyPreview = True
		Me.mskMascara.Location = New System.Drawing.Point(33, 70)
		Me.mskMascara.MaxLength = 15
		Me.mskMascara.Name = "mskMascara"
		Me.mskMascara.Size = New System.Drawing.Size(254, 20)
		Me.mskMascara.TabIndex = 3
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(289, 72)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(18, 19)
		Me.PictureBox1.TabIndex = 5
		Me.PictureBox1.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PictureBox1, "A máscara deverá ser composta pelo dígito 9 (nove) e se necessário separado por p" & _
		"onto (exemplo: 9.99.999).")
		'
		'frmCentroCustoMascara
		'
		Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
		Me.CancelButton = Me.sbbButtonBar
		Me.ClientSize = New System.Drawing.Size(538, 113)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.Add(Me.mskdtAnoExercicio)
		Me.Controls.Add(Me.mskMascara)
		Me.HelpContextID = 994000001
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(342, 356)
		Me.MaxButton = False
		Me.MDIChild = True
		Me.Name = "frmCentroCustoMascara"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Máscara de Centro de Custo"
		CType(Me.mskdtAnoExercicio, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskMascara, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents mskdtAnoExercicio As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
	Public WithEvents mskMascara As SUControls.SUMask
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
