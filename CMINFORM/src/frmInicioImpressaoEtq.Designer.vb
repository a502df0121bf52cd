<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInicioImpressaoEtq
    Inherits Global.SUControls.SUForm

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
    
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mskLinhaMaxima = New SUControls.SUMask
        Me.mskColunaMaxima = New SUControls.SUMask
        Me.panImprime = New SUControls.SUPictureBox
        Me.cmdCancela = New SUControls.SUCommandButton
        Me.cmdImprime2 = New SUControls.SUCommandButton
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskColunaInicio = New SUControls.SUMask
        Me.mskLinhaInicio = New SUControls.SUMask
        CType(Me.mskLinhaMaxima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskColunaMaxima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panImprime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panImprime.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskColunaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLinhaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskLinhaMaxima
        '
        Me.mskLinhaMaxima.ConsiderNullAsZero = False
        Me.mskLinhaMaxima.DataType = CType(1, Short)
        Me.mskLinhaMaxima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLinhaMaxima.HelpContextID = 990120006
        Me.mskLinhaMaxima.KeyPreview = True
        Me.mskLinhaMaxima.Location = New System.Drawing.Point(72, 152)
        Me.mskLinhaMaxima.Mask = "#0"
        Me.mskLinhaMaxima.Name = "mskLinhaMaxima"
        Me.mskLinhaMaxima.Scrollbars = CType(4, Short)
        Me.mskLinhaMaxima.Size = New System.Drawing.Size(25, 20)
        Me.mskLinhaMaxima.TabIndex = 7
        Me.mskLinhaMaxima.Visible = False
        '
        'mskColunaMaxima
        '
        Me.mskColunaMaxima.ConsiderNullAsZero = False
        Me.mskColunaMaxima.DataType = CType(1, Short)
        Me.mskColunaMaxima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskColunaMaxima.HelpContextID = 990120006
        Me.mskColunaMaxima.KeyPreview = True
        Me.mskColunaMaxima.Location = New System.Drawing.Point(16, 152)
        Me.mskColunaMaxima.Mask = "#0"
        Me.mskColunaMaxima.Name = "mskColunaMaxima"
        Me.mskColunaMaxima.Scrollbars = CType(4, Short)
        Me.mskColunaMaxima.Size = New System.Drawing.Size(25, 20)
        Me.mskColunaMaxima.TabIndex = 6
        Me.mskColunaMaxima.Visible = False
        '
        'panImprime
        '
        Me.panImprime.BackColor = System.Drawing.SystemColors.Control
        Me.panImprime.BorderStyle = CType(0, Short)
        Me.panImprime.Controls.Add(Me.cmdCancela)
        Me.panImprime.Controls.Add(Me.cmdImprime2)
        Me.panImprime.Controls.Add(Me.Frame3D1)
        Me.panImprime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panImprime.ForeColor = System.Drawing.SystemColors.Control
        Me.panImprime.Location = New System.Drawing.Point(0, 0)
        Me.panImprime.Name = "panImprime"
        Me.panImprime.Size = New System.Drawing.Size(207, 123)
        Me.panImprime.TabIndex = 0
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 990120000
        Me.cmdCancela.Location = New System.Drawing.Point(114, 88)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancela.TabIndex = 5
        Me.cmdCancela.Text = "Ca&ncela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'cmdImprime2
        '
        Me.cmdImprime2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImprime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprime2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImprime2.HelpContextID = 990120000
        Me.cmdImprime2.Location = New System.Drawing.Point(12, 88)
        Me.cmdImprime2.Name = "cmdImprime2"
        Me.cmdImprime2.Size = New System.Drawing.Size(81, 23)
        Me.cmdImprime2.TabIndex = 4
        Me.cmdImprime2.Text = "I&mprime"
        Me.cmdImprime2.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskColunaInicio)
        Me.Frame3D1.Controls.Add(Me.mskLinhaInicio)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 8)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(183, 71)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Primeira Etiqueta"
        '
        'mskColunaInicio
        '
        Me.mskColunaInicio.Caption = "Coluna:"
        Me.mskColunaInicio.ConsiderNullAsZero = False
        Me.mskColunaInicio.DataType = CType(1, Short)
        Me.mskColunaInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskColunaInicio.HelpContextID = 990120006
        Me.mskColunaInicio.KeyPreview = True
        Me.mskColunaInicio.Location = New System.Drawing.Point(60, 48)
        Me.mskColunaInicio.Mask = "#0"
        Me.mskColunaInicio.Name = "mskColunaInicio"
        Me.mskColunaInicio.Scrollbars = CType(4, Short)
        Me.mskColunaInicio.Size = New System.Drawing.Size(69, 20)
        Me.mskColunaInicio.TabIndex = 3
        '
        'mskLinhaInicio
        '
        Me.mskLinhaInicio.Caption = "Linha:"
        Me.mskLinhaInicio.ConsiderNullAsZero = False
        Me.mskLinhaInicio.DataType = CType(1, Short)
        Me.mskLinhaInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLinhaInicio.HelpContextID = 990120006
        Me.mskLinhaInicio.KeyPreview = True
        Me.mskLinhaInicio.Location = New System.Drawing.Point(64, 24)
        Me.mskLinhaInicio.Mask = "#0"
        Me.mskLinhaInicio.Name = "mskLinhaInicio"
        Me.mskLinhaInicio.Scrollbars = CType(4, Short)
        Me.mskLinhaInicio.Size = New System.Drawing.Size(65, 20)
        Me.mskLinhaInicio.TabIndex = 2
        '
        'frmInicioImpressaoEtq
        '
        Me.BorderStyle = CType(0, Short)
        Me.ClientSize = New System.Drawing.Size(207, 121)
        Me.Controls.Add(Me.mskLinhaMaxima)
        Me.Controls.Add(Me.mskColunaMaxima)
        Me.Controls.Add(Me.panImprime)
        Me.Location = New System.Drawing.Point(375, 216)
        Me.Name = "frmInicioImpressaoEtq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmInicioImpressaoEtq"
        CType(Me.mskLinhaMaxima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskColunaMaxima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panImprime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panImprime.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskColunaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLinhaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskLinhaMaxima As SUControls.SUMask
    Public WithEvents mskColunaMaxima As SUControls.SUMask
    Public WithEvents panImprime As SUControls.SUPictureBox
    Public WithEvents cmdCancela As SUControls.SUCommandButton
    Public WithEvents cmdImprime2 As SUControls.SUCommandButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskColunaInicio As SUControls.SUMask
    Public WithEvents mskLinhaInicio As SUControls.SUMask
End Class
