<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurvaABC
    Inherits SUControls.SUForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        components = New System.ComponentModel.Container
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurvaABC))
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optMaterial = New SUControls.SUOptionButton
        Me.optAlmoxarifado = New SUControls.SUOptionButton
        Me.Frame3D9 = New SUControls.SUFrame
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskdtFinal = New SUControls.SUMask
        Me.mskdtInicial = New SUControls.SUMask
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D9.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterial)
        Me.Frame3D2.Controls.Add(Me.optAlmoxarifado)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 131)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(484, 47)
        Me.Frame3D2.TabIndex = 3
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Agrupar por"
        '
        'optMaterial
        '
        Me.optMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterial.HelpContextID = CType(14, Short)
        Me.optMaterial.Location = New System.Drawing.Point(128, 24)
        Me.optMaterial.Name = "optMaterial"
        Me.optMaterial.Size = New System.Drawing.Size(99, 18)
        Me.optMaterial.TabIndex = 1
        Me.optMaterial.TabStop = True
        Me.optMaterial.Text = "Material"
        Me.optMaterial.UseVisualStyleBackColor = False
        '
        'optAlmoxarifado
        '
        Me.optAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifado.Checked = True
        Me.optAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifado.HelpContextID = CType(14, Short)
        Me.optAlmoxarifado.Location = New System.Drawing.Point(28, 24)
        Me.optAlmoxarifado.Name = "optAlmoxarifado"
        Me.optAlmoxarifado.Size = New System.Drawing.Size(103, 18)
        Me.optAlmoxarifado.TabIndex = 0
        Me.optAlmoxarifado.TabStop = True
        Me.optAlmoxarifado.Text = "Almoxarifado"
        Me.optAlmoxarifado.UseVisualStyleBackColor = False
        '
        'Frame3D9
        '
        Me.Frame3D9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D9.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D9.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D9.Location = New System.Drawing.Point(4, 91)
        Me.Frame3D9.Name = "Frame3D9"
        Me.Frame3D9.Size = New System.Drawing.Size(484, 37)
        Me.Frame3D9.TabIndex = 2
        Me.Frame3D9.TabStop = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Número
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 2
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(12, 12)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Nenhum
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 0
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(164, 12)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(297, 17)
        Me.lbldsClassificacao.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = Global.Microsoft.VisualBasic.ChrW(73)
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Imprime"
        sbbButtonBar_B02.AccessKey = Global.Microsoft.VisualBasic.ChrW(76)
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(491, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskdtFinal)
        Me.Frame3D1.Controls.Add(Me.mskdtInicial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(484, 47)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 5
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(117, 20)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Nenhum
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 4
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(2, 20)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Nenhum
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'frmCurvaABC
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(491, 184)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.Frame3D9)
        Me.Controls.Add(Me.Frame3D1)
        Me.HelpContextID = 405070000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(452, 75)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCurvaABC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Cálculo Econômico pela Curva ABC"
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D9.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterial As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifado As SUControls.SUOptionButton
    Public WithEvents Frame3D9 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
End Class
