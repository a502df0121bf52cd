<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatoriosTCERJ22
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonBar_Botao01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBar_Botao02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.Frame1 = New SUControls.SUFrame()
        Me.optModelo24 = New SUControls.SUOptionButton()
        Me.optModelo25 = New SUControls.SUOptionButton()
        Me.optModelo26 = New SUControls.SUOptionButton()
        Me.OptModelo23 = New SUControls.SUOptionButton()
        Me.optModelo22 = New SUControls.SUOptionButton()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame1.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optModelo24)
        Me.Frame1.Controls.Add(Me.optModelo25)
        Me.Frame1.Controls.Add(Me.optModelo26)
        Me.Frame1.Controls.Add(Me.OptModelo23)
        Me.Frame1.Controls.Add(Me.optModelo22)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 72)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(431, 100)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Modelo "
        '
        'optModelo24
        '
        Me.optModelo24.BackColor = System.Drawing.SystemColors.Control
        Me.optModelo24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optModelo24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModelo24.Location = New System.Drawing.Point(7, 48)
        Me.optModelo24.Name = "optModelo24"
        Me.optModelo24.Size = New System.Drawing.Size(386, 18)
        Me.optModelo24.TabIndex = 2
        Me.optModelo24.TabStop = True
        Me.optModelo24.Text = "Modelo 2&4 TCE/RJ - Declaração do responsável pelo setor contábil"
        Me.optModelo24.UseVisualStyleBackColor = False
        '
        'optModelo25
        '
        Me.optModelo25.BackColor = System.Drawing.SystemColors.Control
        Me.optModelo25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optModelo25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModelo25.Location = New System.Drawing.Point(7, 64)
        Me.optModelo25.Name = "optModelo25"
        Me.optModelo25.Size = New System.Drawing.Size(335, 18)
        Me.optModelo25.TabIndex = 3
        Me.optModelo25.TabStop = True
        Me.optModelo25.Text = "Modelo 2&5 TCE/RJ - Termo de transferência de responsabilidade"
        Me.optModelo25.UseVisualStyleBackColor = False
        '
        'optModelo26
        '
        Me.optModelo26.BackColor = System.Drawing.SystemColors.Control
        Me.optModelo26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optModelo26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModelo26.Location = New System.Drawing.Point(7, 80)
        Me.optModelo26.Name = "optModelo26"
        Me.optModelo26.Size = New System.Drawing.Size(353, 18)
        Me.optModelo26.TabIndex = 4
        Me.optModelo26.TabStop = True
        Me.optModelo26.Text = "Modelo 2&6 TCE/RJ - Termo de entrega de bens e valores"
        Me.optModelo26.UseVisualStyleBackColor = False
        '
        'OptModelo23
        '
        Me.OptModelo23.BackColor = System.Drawing.SystemColors.Control
        Me.OptModelo23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptModelo23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptModelo23.Location = New System.Drawing.Point(7, 32)
        Me.OptModelo23.Name = "OptModelo23"
        Me.OptModelo23.Size = New System.Drawing.Size(319, 18)
        Me.OptModelo23.TabIndex = 1
        Me.OptModelo23.TabStop = True
        Me.OptModelo23.Text = "Modelo 2&3 TCE/RJ - Pronunciamento do dirigente"
        Me.OptModelo23.UseVisualStyleBackColor = False
        '
        'optModelo22
        '
        Me.optModelo22.BackColor = System.Drawing.SystemColors.Control
        Me.optModelo22.Checked = True
        Me.optModelo22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optModelo22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModelo22.Location = New System.Drawing.Point(7, 16)
        Me.optModelo22.Name = "optModelo22"
        Me.optModelo22.Size = New System.Drawing.Size(313, 18)
        Me.optModelo22.TabIndex = 0
        Me.optModelo22.TabStop = True
        Me.optModelo22.Text = "Modelo 2&2 TCE/RJ - Termo de verificação"
        Me.optModelo22.UseVisualStyleBackColor = False
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Vertical_Integrado
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Alfa
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(9, 45)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(433, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = Global.VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBar_Botao01.AccessKey = "I"
        SbbButtonBar_Botao01.Default = True
        SbbButtonBar_Botao01.Text = "Imprime"
        SbbButtonBar_Botao02.AccessKey = "L"
        SbbButtonBar_Botao02.CausesValidation = False
        SbbButtonBar_Botao02.Default = True
        SbbButtonBar_Botao02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Botao01)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Botao02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(448, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'frmRelatoriosTCERJ22
        '
        Me.AcceptButton = Me.sbbButtonBar
        Me.BorderStyle = Global.VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(448, 181)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.HelpContextID = 412030000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(438, 306)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatoriosTCERJ22"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Modelos 22 a 26 TCE/RJ"
        Me.Frame1.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents optModelo24 As SUControls.SUOptionButton
    Public WithEvents optModelo25 As SUControls.SUOptionButton
    Public WithEvents optModelo26 As SUControls.SUOptionButton
    Public WithEvents OptModelo23 As SUControls.SUOptionButton
    Public WithEvents optModelo22 As SUControls.SUOptionButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
