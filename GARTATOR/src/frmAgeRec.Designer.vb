<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeRec
    Inherits SUControls.SUForm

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
        Dim SbSUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbSUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbSUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgeRec))
        Me.Timer1 = New SUControls.SUTimer(Me.components)
        Me.Frame1 = New SUControls.SUFrame()
        Me.mskHora = New SUControls.SUMask()
        Me.txtHistorico = New SUControls.SUTextBox()
        Me.fraDia = New SUControls.SUFrame()
        Me.chkSabado = New SUControls.SUCheckBox()
        Me.chkSexta = New SUControls.SUCheckBox()
        Me.chkQuinta = New SUControls.SUCheckBox()
        Me.chkQuarta = New SUControls.SUCheckBox()
        Me.chkTerca = New SUControls.SUCheckBox()
        Me.chkSegunda = New SUControls.SUCheckBox()
        Me.chkDomingo = New SUControls.SUCheckBox()
        Me.fraSelecao = New SUControls.SUFrame()
        Me.optEspecifico = New SUControls.SUOptionButton()
        Me.optDiario = New SUControls.SUOptionButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Label1 = New SUControls.SULabel()
        Me.Frame1.SuspendLayout()
        CType(Me.mskHora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDia.SuspendLayout()
        Me.fraSelecao.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        Me.Timer1.Name6 = "Timer1"
        Me.Timer1.ParentForm = Me
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.mskHora)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 44)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(105, 49)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Horário"
        '
        'mskHora
        '
        Me.mskHora.ConsiderNullAsZero = False
        Me.mskHora.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskHora.KeyPreview = True
        Me.mskHora.Location = New System.Drawing.Point(28, 20)
        Me.mskHora.Mask = "HH:MM"
        Me.mskHora.Name = "mskHora"
        Me.mskHora.Size = New System.Drawing.Size(37, 21)
        Me.mskHora.TabIndex = 0
        '
        'txtHistorico
        '
        Me.txtHistorico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistorico.Location = New System.Drawing.Point(4, 164)
        Me.txtHistorico.Multiline = True
        Me.txtHistorico.Name = "txtHistorico"
        Me.txtHistorico.ReadOnly = True
        Me.txtHistorico.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbBoth
        Me.txtHistorico.Size = New System.Drawing.Size(461, 365)
        Me.txtHistorico.TabIndex = 5
        Me.txtHistorico.Text = "Text1"
        Me.txtHistorico.WordWrap = False
        '
        'fraDia
        '
        Me.fraDia.BackColor = System.Drawing.SystemColors.Control
        Me.fraDia.Controls.Add(Me.chkSabado)
        Me.fraDia.Controls.Add(Me.chkSexta)
        Me.fraDia.Controls.Add(Me.chkQuinta)
        Me.fraDia.Controls.Add(Me.chkQuarta)
        Me.fraDia.Controls.Add(Me.chkTerca)
        Me.fraDia.Controls.Add(Me.chkSegunda)
        Me.fraDia.Controls.Add(Me.chkDomingo)
        Me.fraDia.Enabled = False
        Me.fraDia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDia.Location = New System.Drawing.Point(4, 96)
        Me.fraDia.Name = "fraDia"
        Me.fraDia.Size = New System.Drawing.Size(461, 41)
        Me.fraDia.TabIndex = 3
        Me.fraDia.TabStop = False
        '
        'chkSabado
        '
        Me.chkSabado.BackColor = System.Drawing.SystemColors.Control
        Me.chkSabado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSabado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSabado.Location = New System.Drawing.Point(392, 16)
        Me.chkSabado.Name = "chkSabado"
        Me.chkSabado.Size = New System.Drawing.Size(67, 18)
        Me.chkSabado.TabIndex = 6
        Me.chkSabado.Text = "Sá&bado"
        Me.chkSabado.UseVisualStyleBackColor = False
        '
        'chkSexta
        '
        Me.chkSexta.BackColor = System.Drawing.SystemColors.Control
        Me.chkSexta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSexta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSexta.Location = New System.Drawing.Point(332, 16)
        Me.chkSexta.Name = "chkSexta"
        Me.chkSexta.Size = New System.Drawing.Size(59, 18)
        Me.chkSexta.TabIndex = 5
        Me.chkSexta.Text = "Se&xta"
        Me.chkSexta.UseVisualStyleBackColor = False
        '
        'chkQuinta
        '
        Me.chkQuinta.BackColor = System.Drawing.SystemColors.Control
        Me.chkQuinta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQuinta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuinta.Location = New System.Drawing.Point(268, 16)
        Me.chkQuinta.Name = "chkQuinta"
        Me.chkQuinta.Size = New System.Drawing.Size(63, 18)
        Me.chkQuinta.TabIndex = 4
        Me.chkQuinta.Text = "Q&uinta"
        Me.chkQuinta.UseVisualStyleBackColor = False
        '
        'chkQuarta
        '
        Me.chkQuarta.BackColor = System.Drawing.SystemColors.Control
        Me.chkQuarta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQuarta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuarta.Location = New System.Drawing.Point(204, 16)
        Me.chkQuarta.Name = "chkQuarta"
        Me.chkQuarta.Size = New System.Drawing.Size(63, 18)
        Me.chkQuarta.TabIndex = 3
        Me.chkQuarta.Text = "&Quarta"
        Me.chkQuarta.UseVisualStyleBackColor = False
        '
        'chkTerca
        '
        Me.chkTerca.BackColor = System.Drawing.SystemColors.Control
        Me.chkTerca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTerca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTerca.Location = New System.Drawing.Point(144, 16)
        Me.chkTerca.Name = "chkTerca"
        Me.chkTerca.Size = New System.Drawing.Size(59, 18)
        Me.chkTerca.TabIndex = 2
        Me.chkTerca.Text = "&Terça"
        Me.chkTerca.UseVisualStyleBackColor = False
        '
        'chkSegunda
        '
        Me.chkSegunda.BackColor = System.Drawing.SystemColors.Control
        Me.chkSegunda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSegunda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSegunda.Location = New System.Drawing.Point(76, 16)
        Me.chkSegunda.Name = "chkSegunda"
        Me.chkSegunda.Size = New System.Drawing.Size(75, 18)
        Me.chkSegunda.TabIndex = 1
        Me.chkSegunda.Text = "&Segunda"
        Me.chkSegunda.UseVisualStyleBackColor = False
        '
        'chkDomingo
        '
        Me.chkDomingo.BackColor = System.Drawing.SystemColors.Control
        Me.chkDomingo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDomingo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDomingo.Location = New System.Drawing.Point(8, 16)
        Me.chkDomingo.Name = "chkDomingo"
        Me.chkDomingo.Size = New System.Drawing.Size(75, 18)
        Me.chkDomingo.TabIndex = 0
        Me.chkDomingo.Text = "D&omingo"
        Me.chkDomingo.UseVisualStyleBackColor = False
        '
        'fraSelecao
        '
        Me.fraSelecao.BackColor = System.Drawing.SystemColors.Control
        Me.fraSelecao.Controls.Add(Me.optEspecifico)
        Me.fraSelecao.Controls.Add(Me.optDiario)
        Me.fraSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSelecao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSelecao.Location = New System.Drawing.Point(120, 44)
        Me.fraSelecao.Name = "fraSelecao"
        Me.fraSelecao.Size = New System.Drawing.Size(217, 49)
        Me.fraSelecao.TabIndex = 2
        Me.fraSelecao.TabStop = False
        Me.fraSelecao.Text = "Seleção"
        '
        'optEspecifico
        '
        Me.optEspecifico.BackColor = System.Drawing.SystemColors.Control
        Me.optEspecifico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEspecifico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEspecifico.Location = New System.Drawing.Point(120, 20)
        Me.optEspecifico.Name = "optEspecifico"
        Me.optEspecifico.Size = New System.Drawing.Size(83, 21)
        Me.optEspecifico.TabIndex = 1
        Me.optEspecifico.TabStop = True
        Me.optEspecifico.Text = "Es&pecífico"
        Me.optEspecifico.UseVisualStyleBackColor = False
        '
        'optDiario
        '
        Me.optDiario.BackColor = System.Drawing.SystemColors.Control
        Me.optDiario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDiario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDiario.Location = New System.Drawing.Point(28, 20)
        Me.optDiario.Name = "optDiario"
        Me.optDiario.Size = New System.Drawing.Size(79, 21)
        Me.optDiario.TabIndex = 0
        Me.optDiario.TabStop = True
        Me.optDiario.Text = "&Diário"
        Me.optDiario.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbSUButtonBarButton3.AccessKey = "G"
        SbSUButtonBarButton3.[Default] = True
        SbSUButtonBarButton3.Text = "Grava"
        SbSUButtonBarButton1.AccessKey = "E"
        SbSUButtonBarButton1.CausesValidation = False
        SbSUButtonBarButton1.[Default] = True
        SbSUButtonBarButton1.Enabled = False
        SbSUButtonBarButton1.Text = "Exclui"
        SbSUButtonBarButton2.AccessKey = "L"
        SbSUButtonBarButton2.CausesValidation = False
        SbSUButtonBarButton2.[Default] = True
        SbSUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbSUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SbSUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SbSUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(472, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Histórico:"
        '
        'frmAgeRec
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(472, 535)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.txtHistorico)
        Me.Controls.Add(Me.fraDia)
        Me.Controls.Add(Me.fraSelecao)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 150000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(177, 132)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAgeRec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Agendamento de Recálculo"
        Me.Frame1.ResumeLayout(False)
        CType(Me.mskHora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDia.ResumeLayout(False)
        Me.fraSelecao.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Timer1 As SUControls.SUTimer
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents mskHora As SUControls.SUMask
    Public WithEvents txtHistorico As SUControls.SUTextBox
    Public WithEvents fraDia As SUControls.SUFrame
    Public WithEvents chkSabado As SUControls.SUCheckBox
    Public WithEvents chkSexta As SUControls.SUCheckBox
    Public WithEvents chkQuinta As SUControls.SUCheckBox
    Public WithEvents chkQuarta As SUControls.SUCheckBox
    Public WithEvents chkTerca As SUControls.SUCheckBox
    Public WithEvents chkSegunda As SUControls.SUCheckBox
    Public WithEvents chkDomingo As SUControls.SUCheckBox
    Public WithEvents fraSelecao As SUControls.SUFrame
    Public WithEvents optEspecifico As SUControls.SUOptionButton
    Public WithEvents optDiario As SUControls.SUOptionButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents Label1 As SUControls.SULabel
End Class
