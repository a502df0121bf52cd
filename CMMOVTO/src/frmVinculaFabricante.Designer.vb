<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmVinculaFabricante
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
        Me.components = New System.ComponentModel.Container()
        Me.mskcdFabricante = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskcdBarra = New SUControls.SUMask()
        Me.cmdGrava = New SUControls.SUCommandButton()
        Me.cmdCancela = New SUControls.SUCommandButton()
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdBarra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdFabricante
        '
        Me.mskcdFabricante.Caption = "Fabricante:"
        Me.mskcdFabricante.ConsiderNullAsZero = False
        Me.mskcdFabricante.Enabled = False
        Me.mskcdFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.mskcdFabricante, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskcdFabricante.Location = New System.Drawing.Point(32, 38)
        Me.mskcdFabricante.MaxLength = 32767
        Me.mskcdFabricante.Name = "mskcdFabricante"
        Me.mskcdFabricante.Size = New System.Drawing.Size(141, 20)
        Me.mskcdFabricante.TabIndex = 9
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Enabled = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.mskcdMaterial, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(48, 12)
        Me.mskcdMaterial.MaxLength = 32767
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Size = New System.Drawing.Size(125, 20)
        Me.mskcdMaterial.TabIndex = 8
        '
        'mskcdBarra
        '
        Me.mskcdBarra.Caption = "Código de Barra:"
        Me.mskcdBarra.ConsiderNullAsZero = False
        Me.mskcdBarra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.mskcdBarra, VBLibrary.VB6UserControl).HelpContextID = 1
        CType(Me.mskcdBarra, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskcdBarra.Location = New System.Drawing.Point(8, 64)
        Me.mskcdBarra.MaxLength = 14
        Me.mskcdBarra.Name = "mskcdBarra"
        Me.mskcdBarra.Size = New System.Drawing.Size(261, 20)
        Me.mskcdBarra.TabIndex = 1
        '
        'cmdGrava
        '
        CType(Me.cmdGrava, VBLibrary.VB6CommandButton).BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(137, 90)
        CType(Me.cmdGrava, VBLibrary.VB6CommandButton).Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(97, 25)
        Me.cmdGrava.TabIndex = 2
        Me.cmdGrava.Text = "Grava"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'cmdCancela
        '
        CType(Me.cmdCancela, VBLibrary.VB6CommandButton).BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(297, 90)
        CType(Me.cmdCancela, VBLibrary.VB6CommandButton).Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(97, 25)
        Me.cmdCancela.TabIndex = 3
        Me.cmdCancela.TabStop = False
        Me.cmdCancela.Text = "Cancela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'frmVinculaFabricante
        '
        Me.ClientSize = New System.Drawing.Size(544, 121)
        Me.Controls.Add(Me.mskcdFabricante)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskcdBarra)
        Me.Controls.Add(Me.cmdGrava)
        Me.Controls.Add(Me.cmdCancela)
        Me.HelpContextID = 170000000
        Me.Location = New System.Drawing.Point(224, 192)
        Me.MaxButton = False
        Me.Name = "frmVinculaFabricante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me, VBLibrary.VB6Form).Text = "Vincula Fabricante ao Material"
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdBarra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskcdFabricante As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdBarra As SUControls.SUMask
    Public WithEvents cmdGrava As SUControls.SUCommandButton
    Public WithEvents cmdCancela As SUControls.SUCommandButton
End Class
