<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCentroCusto
    Inherits SUControls.SUForm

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
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub InitializeComponents()

        'Chamada exigida pelo Criador de Formulários do Windows
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False

    End Sub

    'Exigido pelo Criador de Formulários do Windows
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Criador de Formulários do Windows
    'Pode ser modificado usando o Criador de Formulários do Windows.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskCdCentroCusto = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskDsCentroCusto = New SUControls.SUMask()
        Me.mskdsResponsavel = New SUControls.SUMask()
        Me.mskdtAnoExercicio = New SUControls.SUMask()
        CType(Me.mskCdCentroCusto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDsCentroCusto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsResponsavel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoExercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCdCentroCusto
        '
        Me.mskCdCentroCusto.Caption = "Centro de Custo:"
        Me.mskCdCentroCusto.ConsiderNullAsZero = False
        Me.mskCdCentroCusto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdCentroCusto.HelpButton = True
        Me.mskCdCentroCusto.KeyPreview = True
        Me.mskCdCentroCusto.Location = New System.Drawing.Point(12, 68)
        Me.mskCdCentroCusto.MaxLength = 32767
        Me.mskCdCentroCusto.Name = "mskCdCentroCusto"
        Me.mskCdCentroCusto.Size = New System.Drawing.Size(277, 20)
        Me.mskCdCentroCusto.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBarButton1.AccessKey = "G"
        SbbButtonBarButton1.[Default] = True
        SbbButtonBarButton1.Enabled = False
        SbbButtonBarButton1.Text = "Grava"
        SbbButtonBarButton2.AccessKey = "E"
        SbbButtonBarButton2.[Default] = True
        SbbButtonBarButton2.Enabled = False
        SbbButtonBarButton2.Text = "Exclui"
        SbbButtonBarButton3.AccessKey = "L"
        SbbButtonBarButton3.CausesValidation = False
        SbbButtonBarButton3.[Default] = True
        SbbButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(556, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskDsCentroCusto
        '
        Me.mskDsCentroCusto.Caption = "Descrição:"
        Me.mskDsCentroCusto.ConsiderNullAsZero = False
        Me.mskDsCentroCusto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDsCentroCusto.KeyPreview = True
        Me.mskDsCentroCusto.Location = New System.Drawing.Point(40, 97)
        Me.mskDsCentroCusto.MaxLength = 200
        Me.mskDsCentroCusto.MultiLine = True
        Me.mskDsCentroCusto.Name = "mskDsCentroCusto"
        Me.mskDsCentroCusto.Size = New System.Drawing.Size(505, 50)
        Me.mskDsCentroCusto.TabIndex = 3
        '
        'mskdsResponsavel
        '
        Me.mskdsResponsavel.Caption = "Responsável:"
        Me.mskdsResponsavel.ConsiderNullAsZero = False
        Me.mskdsResponsavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsResponsavel.KeyPreview = True
        Me.mskdsResponsavel.Location = New System.Drawing.Point(24, 154)
        Me.mskdsResponsavel.MaxLength = 200
        Me.mskdsResponsavel.MultiLine = True
        Me.mskdsResponsavel.Name = "mskdsResponsavel"
        Me.mskdsResponsavel.Size = New System.Drawing.Size(521, 50)
        Me.mskdsResponsavel.TabIndex = 4
        '
        'mskdtAnoExercicio
        '
        Me.mskdtAnoExercicio.Caption = "Exercício:"
        Me.mskdtAnoExercicio.ConsiderNullAsZero = False
        Me.mskdtAnoExercicio.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskdtAnoExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoExercicio.KeyPreview = True
        Me.mskdtAnoExercicio.Location = New System.Drawing.Point(44, 42)
        Me.mskdtAnoExercicio.Mask = "####"
        Me.mskdtAnoExercicio.Name = "mskdtAnoExercicio"
        Me.mskdtAnoExercicio.Size = New System.Drawing.Size(92, 20)
        Me.mskdtAnoExercicio.TabIndex = 1
        '
        'frmCentroCusto
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(556, 216)
        Me.Controls.Add(Me.mskdtAnoExercicio)
        Me.Controls.Add(Me.mskdsResponsavel)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskCdCentroCusto)
        Me.Controls.Add(Me.mskDsCentroCusto)
        Me.HelpContextID = 994000002
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(342, 356)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCentroCusto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Centro de Custo"
        CType(Me.mskCdCentroCusto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDsCentroCusto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsResponsavel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoExercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskCdCentroCusto As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskDsCentroCusto As SUControls.SUMask
    Public WithEvents mskdsResponsavel As SUControls.SUMask
    Public WithEvents mskdtAnoExercicio As SUControls.SUMask
End Class
