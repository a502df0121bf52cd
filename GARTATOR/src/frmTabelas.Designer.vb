<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabelas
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Cancel_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim Exclui_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim Limpa_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.chkTransferencia = New SUControls.SUCheckBox
        Me.mskdtBloqueio = New SUControls.SUMask
        Me.txtTipoTabela = New SUControls.SUMask
        Me.mskcdTabela = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.dsTabela = New SUControls.SUMask
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.fraParametrosControle = New SUControls.SUFrame
        Me.mskNumeroMesesCalculoMediaConsumo = New SUControls.SUMask
        Me.mskNumeroMesesEstoqueMinimo = New SUControls.SUMask
        Me.mskNumeroMesesEstoqueMaximo = New SUControls.SUMask
        CType(Me.mskdtBloqueio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTipoTabela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTabela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsTabela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraParametrosControle.SuspendLayout()
        CType(Me.mskNumeroMesesCalculoMediaConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNumeroMesesEstoqueMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNumeroMesesEstoqueMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkTransferencia
        '
        Me.chkTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferencia.Location = New System.Drawing.Point(316, 96)
        Me.chkTransferencia.Name = "chkTransferencia"
        Me.chkTransferencia.Size = New System.Drawing.Size(185, 18)
        Me.chkTransferencia.TabIndex = 3
        Me.chkTransferencia.Text = "&Almoxarifado para Transferência"
        Me.chkTransferencia.UseVisualStyleBackColor = False
        Me.chkTransferencia.Visible = False
        '
        'mskdtBloqueio
        '
        Me.mskdtBloqueio.Caption = "Bloqueio:"
        Me.mskdtBloqueio.ConsiderNullAsZero = False
        Me.mskdtBloqueio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtBloqueio.Enabled = False
        Me.mskdtBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtBloqueio.KeyPreview = True
        Me.mskdtBloqueio.Location = New System.Drawing.Point(48, 95)
        Me.mskdtBloqueio.Mask = "00/0000"
        Me.mskdtBloqueio.Name = "mskdtBloqueio"
        Me.mskdtBloqueio.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtBloqueio.Size = New System.Drawing.Size(113, 20)
        Me.mskdtBloqueio.TabIndex = 2
        Me.mskdtBloqueio.Visible = False
        '
        'txtTipoTabela
        '
        Me.txtTipoTabela.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTipoTabela.ConsiderNullAsZero = False
        Me.txtTipoTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoTabela.KeyPreview = True
        Me.txtTipoTabela.Location = New System.Drawing.Point(340, 47)
        Me.txtTipoTabela.MaxLength = 32767
        Me.txtTipoTabela.Name = "txtTipoTabela"
        Me.txtTipoTabela.Size = New System.Drawing.Size(97, 20)
        Me.txtTipoTabela.TabIndex = 5
        Me.txtTipoTabela.Text = "Tipo da Tabela"
        Me.txtTipoTabela.Visible = False
        '
        'mskcdTabela
        '
        Me.mskcdTabela.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdTabela.Caption = "Código:"
        Me.mskcdTabela.ConsiderNullAsZero = False
        Me.mskcdTabela.DataType = SUControls.SUMaskDataType.Date
        Me.mskcdTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTabela.HelpButton = True
        Me.mskcdTabela.KeyPreview = True
        Me.mskcdTabela.Location = New System.Drawing.Point(56, 47)
        Me.mskcdTabela.Mask = "####"
        Me.mskcdTabela.Name = "mskcdTabela"
        Me.mskcdTabela.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdTabela.Size = New System.Drawing.Size(107, 20)
        Me.mskcdTabela.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        Cancel_B01.AccessKey = "G"
        Cancel_B01.[Default] = True
        Cancel_B01.Enabled = False
        Cancel_B01.Text = "Grava"
        Exclui_B01.AccessKey = "E"
        Exclui_B01.[Default] = True
        Exclui_B01.Enabled = False
        Exclui_B01.Text = "Exclui"
        Limpa_B01.AccessKey = "L"
        Limpa_B01.CausesValidation = False
        Limpa_B01.[Default] = True
        Limpa_B01.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(Cancel_B01)
        Me.sbbButtonBar.Buttons.Add(Exclui_B01)
        Me.sbbButtonBar.Buttons.Add(Limpa_B01)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(498, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'dsTabela
        '
        Me.dsTabela.Caption = "Descrição:"
        Me.dsTabela.ConsiderNullAsZero = False
        Me.dsTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dsTabela.KeyPreview = True
        Me.dsTabela.Location = New System.Drawing.Point(40, 71)
        Me.dsTabela.MaxLength = 40
        Me.dsTabela.Name = "dsTabela"
        Me.dsTabela.Size = New System.Drawing.Size(450, 20)
        Me.dsTabela.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Date
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(8, 124)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 4
        Me.mskUnidadeGestora.Visible = False
        '
        'fraParametrosControle
        '
        Me.fraParametrosControle.Controls.Add(Me.mskNumeroMesesCalculoMediaConsumo)
        Me.fraParametrosControle.Controls.Add(Me.mskNumeroMesesEstoqueMinimo)
        Me.fraParametrosControle.Controls.Add(Me.mskNumeroMesesEstoqueMaximo)
        Me.fraParametrosControle.Location = New System.Drawing.Point(12, 156)
        Me.fraParametrosControle.Name = "fraParametrosControle"
        Me.fraParametrosControle.Size = New System.Drawing.Size(478, 108)
        Me.fraParametrosControle.TabIndex = 7
        Me.fraParametrosControle.TabStop = False
        Me.fraParametrosControle.Text = "Parâmetros de Controle do Estoque por Consumo Mensal"
        Me.fraParametrosControle.Visible = False
        '
        'mskNumeroMesesCalculoMediaConsumo
        '
        Me.mskNumeroMesesCalculoMediaConsumo.Caption = "N° de Meses para Cálculo da Média de Consumo:"
        Me.mskNumeroMesesCalculoMediaConsumo.ConsiderNullAsZero = False
        Me.mskNumeroMesesCalculoMediaConsumo.DataType = SUControls.SUMaskDataType.Date
        Me.mskNumeroMesesCalculoMediaConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumeroMesesCalculoMediaConsumo.KeyPreview = True
        Me.mskNumeroMesesCalculoMediaConsumo.Location = New System.Drawing.Point(12, 78)
        Me.mskNumeroMesesCalculoMediaConsumo.Mask = "##"
        Me.mskNumeroMesesCalculoMediaConsumo.Name = "mskNumeroMesesCalculoMediaConsumo"
        Me.mskNumeroMesesCalculoMediaConsumo.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNumeroMesesCalculoMediaConsumo.Size = New System.Drawing.Size(305, 20)
        Me.mskNumeroMesesCalculoMediaConsumo.TabIndex = 5
        '
        'mskNumeroMesesEstoqueMinimo
        '
        Me.mskNumeroMesesEstoqueMinimo.Caption = "N° de Meses para Estoque Mínimo:"
        Me.mskNumeroMesesEstoqueMinimo.ConsiderNullAsZero = False
        Me.mskNumeroMesesEstoqueMinimo.DataType = SUControls.SUMaskDataType.Date
        Me.mskNumeroMesesEstoqueMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumeroMesesEstoqueMinimo.KeyPreview = True
        Me.mskNumeroMesesEstoqueMinimo.Location = New System.Drawing.Point(80, 52)
        Me.mskNumeroMesesEstoqueMinimo.Mask = "##"
        Me.mskNumeroMesesEstoqueMinimo.Name = "mskNumeroMesesEstoqueMinimo"
        Me.mskNumeroMesesEstoqueMinimo.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNumeroMesesEstoqueMinimo.Size = New System.Drawing.Size(237, 20)
        Me.mskNumeroMesesEstoqueMinimo.TabIndex = 4
        '
        'mskNumeroMesesEstoqueMaximo
        '
        Me.mskNumeroMesesEstoqueMaximo.Caption = "N° de Meses para Estoque Máximo:"
        Me.mskNumeroMesesEstoqueMaximo.ConsiderNullAsZero = False
        Me.mskNumeroMesesEstoqueMaximo.DataType = SUControls.SUMaskDataType.Date
        Me.mskNumeroMesesEstoqueMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumeroMesesEstoqueMaximo.KeyPreview = True
        Me.mskNumeroMesesEstoqueMaximo.Location = New System.Drawing.Point(76, 26)
        Me.mskNumeroMesesEstoqueMaximo.Mask = "##"
        Me.mskNumeroMesesEstoqueMaximo.Name = "mskNumeroMesesEstoqueMaximo"
        Me.mskNumeroMesesEstoqueMaximo.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNumeroMesesEstoqueMaximo.Size = New System.Drawing.Size(241, 20)
        Me.mskNumeroMesesEstoqueMaximo.TabIndex = 3
        '
        'frmTabelas
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(498, 275)
        Me.Controls.Add(Me.fraParametrosControle)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkTransferencia)
        Me.Controls.Add(Me.mskdtBloqueio)
        Me.Controls.Add(Me.txtTipoTabela)
        Me.Controls.Add(Me.mskcdTabela)
        Me.Controls.Add(Me.dsTabela)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.FillColor = System.Drawing.Color.Silver
        Me.HelpContextID = 1
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(227, 134)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmTabelas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.mskdtBloqueio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTipoTabela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdTabela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsTabela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraParametrosControle.ResumeLayout(False)
        CType(Me.mskNumeroMesesCalculoMediaConsumo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNumeroMesesEstoqueMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNumeroMesesEstoqueMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkTransferencia As SUControls.SUCheckBox
    Public WithEvents mskdtBloqueio As SUControls.SUMask
    Public WithEvents txtTipoTabela As SUControls.SUMask
    Public WithEvents mskcdTabela As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents dsTabela As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Friend WithEvents fraParametrosControle As SUControls.SUFrame
    Public WithEvents mskNumeroMesesCalculoMediaConsumo As SUControls.SUMask
    Public WithEvents mskNumeroMesesEstoqueMinimo As SUControls.SUMask
    Public WithEvents mskNumeroMesesEstoqueMaximo As SUControls.SUMask
End Class
