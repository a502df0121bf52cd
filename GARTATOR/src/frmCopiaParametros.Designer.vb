<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopiaParametros
    Inherits SUControls.SUForm

    Implements SULibrary.ISUFormControlado(Of clrCopiaParametros)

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
        Me.cmdCancelar = New SUControls.SUCommandButton()
        Me.cmdOK = New SUControls.SUCommandButton()
        Me.PanTitulo = New SUControls.SUSSPanel()
        Me.mskcdUsuario = New SUControls.SUMask()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancelar
        '
        Me.CancelButton = Me.cmdCancelar
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(162, 90)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancelar.TabIndex = 3
        Me.cmdCancelar.Text = "Cancelar"
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(78, 90)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'PanTitulo
        '
        Me.PanTitulo.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.PanTitulo.BackColor = VBLibrary.VB6Support.FromOleColor6(14215660)
        Me.PanTitulo.Caption = "Selecione o código do usuário do qual os parâmetros de Liberação/Bloqueio serão c" & _
            "opiados."
        Me.PanTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanTitulo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanTitulo.Location = New System.Drawing.Point(0, 0)
        Me.PanTitulo.Name = "PanTitulo"
        Me.PanTitulo.Size = New System.Drawing.Size(315, 47)
        Me.PanTitulo.TabIndex = 0
        '
        'mskcdUsuario
        '
        Me.mskcdUsuario.Caption = "Usuário:"
        Me.mskcdUsuario.ConsiderNullAsZero = False
        Me.mskcdUsuario.DataType = SUControls.SUMaskDataType.Usuario
        Me.mskcdUsuario.DescriptionLength = 15
        Me.mskcdUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUsuario.HelpButton = True
        Me.mskcdUsuario.Location = New System.Drawing.Point(10, 56)
        Me.mskcdUsuario.Mask = "#####"
        Me.mskcdUsuario.Name = "mskcdUsuario"
        Me.mskcdUsuario.Size = New System.Drawing.Size(291, 19)
        Me.mskcdUsuario.TabIndex = 1
        Me.mskcdUsuario.Text = ""
        Me.mskcdUsuario.Version = SUControls.SUMaskButton.ConsultaAvancada
        '
        'frmCopiaParametros
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.ClientSize = New System.Drawing.Size(315, 122)
        Me.Location = New System.Drawing.Point(404, 169)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmCopiaParametros"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.Manual
        Me.Text = "Cópia de Parâmetros"
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PanTitulo)
        Me.Controls.Add(Me.mskcdUsuario)
        Me.Controls.SetChildIndex(Me.PanTitulo, 0)
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancelar As SUControls.SUCommandButton
    Public WithEvents cmdOK As SUControls.SUCommandButton
    Public WithEvents PanTitulo As SUControls.SUSSPanel
    Public WithEvents mskcdUsuario As SUControls.SUMask
End Class
