<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLimpeza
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLimpeza))
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.Panel3D1 = New SUControls.SUPictureBox()
        Me.Label2 = New SUControls.SULabel()
        Me.fraAte = New SUControls.SUFrame()
        Me.picOK0 = New SUControls.SUPictureBox()
        Me.picRelogio0 = New SUControls.SUPictureBox()
        Me.FimMovimentoLocal = New SUControls.SULabel()
        Me.InicioMovimentoLocal = New SUControls.SULabel()
        Me.FimSaldomensalLocal = New SUControls.SULabel()
        Me.InicioSaldomensalLocal = New SUControls.SULabel()
        Me.FimMovimentoVencimento = New SUControls.SULabel()
        Me.FimNotaFiscal = New SUControls.SULabel()
        Me.FimSaldomensal = New SUControls.SULabel()
        Me.FimMovimento = New SUControls.SULabel()
        Me.FimMovimentoVencimento1 = New SUControls.SULabel()
        Me.FimRecibo = New SUControls.SULabel()
        Me.FimRequisicao = New SUControls.SULabel()
        Me.FimProximoMovimento = New SUControls.SULabel()
        Me.FimCompactacao = New SUControls.SULabel()
        Me.FimImplantacao = New SUControls.SULabel()
        Me.InicioImplantacao = New SUControls.SULabel()
        Me.InicioCompactacao = New SUControls.SULabel()
        Me.InicioProximoMovimento = New SUControls.SULabel()
        Me.InicioRequisicao = New SUControls.SULabel()
        Me.InicioRecibo = New SUControls.SULabel()
        Me.InicioMovimentoVencimento1 = New SUControls.SULabel()
        Me.InicioMovimento = New SUControls.SULabel()
        Me.InicioSaldomensal = New SUControls.SULabel()
        Me.InicioNotaFiscal = New SUControls.SULabel()
        Me.InicioMovimentoVencimento = New SUControls.SULabel()
        Me.lbl3 = New SUControls.SULabel()
        Me.lblRegistro = New SUControls.SULabel()
        Me.picOK1 = New SUControls.SUPictureBox()
        Me.picOK2 = New SUControls.SUPictureBox()
        Me.picOK3 = New SUControls.SUPictureBox()
        Me.picOK4 = New SUControls.SUPictureBox()
        Me.picOK5 = New SUControls.SUPictureBox()
        Me.picOK6 = New SUControls.SUPictureBox()
        Me.picOK7 = New SUControls.SUPictureBox()
        Me.picOK8 = New SUControls.SUPictureBox()
        Me.picOK9 = New SUControls.SUPictureBox()
        Me.picOK10 = New SUControls.SUPictureBox()
        Me.picOK11 = New SUControls.SUPictureBox()
        Me.picOK12 = New SUControls.SUPictureBox()
        Me.picOK13 = New SUControls.SUPictureBox()
        Me.picOK14 = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskDataReferencia = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.optDe = New SUControls.SUOptionButton()
        Me.optAte = New SUControls.SUOptionButton()
        Me.TimCor = New SUControls.SUTimer(Me.components)
        Me.Panel = New SUControls.SUSSPanel()
        Me.mskcdMotivo = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lbldsMotivo = New SUControls.SULabel()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.fraAte.SuspendLayout()
        CType(Me.picOK0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRelogio0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Controls.Add(Me.Label2)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(4, 132)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(573, 73)
        Me.Panel3D1.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vbBSTransparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(549, 69)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'fraAte
        '
        Me.fraAte.BackColor = System.Drawing.SystemColors.Control
        Me.fraAte.Controls.Add(Me.picOK0)
        Me.fraAte.Controls.Add(Me.picRelogio0)
        Me.fraAte.Controls.Add(Me.FimMovimentoLocal)
        Me.fraAte.Controls.Add(Me.InicioMovimentoLocal)
        Me.fraAte.Controls.Add(Me.FimSaldomensalLocal)
        Me.fraAte.Controls.Add(Me.InicioSaldomensalLocal)
        Me.fraAte.Controls.Add(Me.FimMovimentoVencimento)
        Me.fraAte.Controls.Add(Me.FimNotaFiscal)
        Me.fraAte.Controls.Add(Me.FimSaldomensal)
        Me.fraAte.Controls.Add(Me.FimMovimento)
        Me.fraAte.Controls.Add(Me.FimMovimentoVencimento1)
        Me.fraAte.Controls.Add(Me.FimRecibo)
        Me.fraAte.Controls.Add(Me.FimRequisicao)
        Me.fraAte.Controls.Add(Me.FimProximoMovimento)
        Me.fraAte.Controls.Add(Me.FimCompactacao)
        Me.fraAte.Controls.Add(Me.FimImplantacao)
        Me.fraAte.Controls.Add(Me.InicioImplantacao)
        Me.fraAte.Controls.Add(Me.InicioCompactacao)
        Me.fraAte.Controls.Add(Me.InicioProximoMovimento)
        Me.fraAte.Controls.Add(Me.InicioRequisicao)
        Me.fraAte.Controls.Add(Me.InicioRecibo)
        Me.fraAte.Controls.Add(Me.InicioMovimentoVencimento1)
        Me.fraAte.Controls.Add(Me.InicioMovimento)
        Me.fraAte.Controls.Add(Me.InicioSaldomensal)
        Me.fraAte.Controls.Add(Me.InicioNotaFiscal)
        Me.fraAte.Controls.Add(Me.InicioMovimentoVencimento)
        Me.fraAte.Controls.Add(Me.lbl3)
        Me.fraAte.Controls.Add(Me.lblRegistro)
        Me.fraAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAte.Location = New System.Drawing.Point(4, 207)
        Me.fraAte.Name = "fraAte"
        Me.fraAte.Size = New System.Drawing.Size(573, 185)
        Me.fraAte.TabIndex = 6
        Me.fraAte.TabStop = False
        Me.fraAte.Text = "Processo"
        '
        'picOK0
        '
        Me.picOK0.AutoRedraw = True
        Me.picOK0.BackColor = System.Drawing.SystemColors.Control
        Me.picOK0.BackgroundImage = CType(resources.GetObject("picOK0.BackgroundImage"), System.Drawing.Image)
        Me.picOK0.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picOK0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picOK0.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK0.Location = New System.Drawing.Point(537, 40)
        Me.picOK0.Name = "picOK0"
        Me.picOK0.Size = New System.Drawing.Size(24, 13)
        Me.picOK0.TabIndex = 2
        Me.picOK0.Visible = False
        '
        'picRelogio0
        '
        Me.picRelogio0.AutoRedraw = True
        Me.picRelogio0.AutoSize = True
        Me.picRelogio0.BackColor = System.Drawing.SystemColors.Control
        Me.picRelogio0.BackgroundImage = CType(resources.GetObject("picRelogio0.BackgroundImage"), System.Drawing.Image)
        Me.picRelogio0.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picRelogio0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picRelogio0.ForeColor = System.Drawing.SystemColors.Control
        Me.picRelogio0.Location = New System.Drawing.Point(538, 16)
        Me.picRelogio0.Name = "picRelogio0"
        Me.picRelogio0.Size = New System.Drawing.Size(24, 22)
        Me.picRelogio0.TabIndex = 1
        Me.picRelogio0.Visible = False
        '
        'FimMovimentoLocal
        '
        Me.FimMovimentoLocal.BackColor = System.Drawing.SystemColors.Control
        Me.FimMovimentoLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimMovimentoLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimMovimentoLocal.Location = New System.Drawing.Point(272, 114)
        Me.FimMovimentoLocal.Name = "FimMovimentoLocal"
        Me.FimMovimentoLocal.Size = New System.Drawing.Size(265, 13)
        Me.FimMovimentoLocal.TabIndex = 25
        '
        'InicioMovimentoLocal
        '
        Me.InicioMovimentoLocal.BackColor = System.Drawing.SystemColors.Control
        Me.InicioMovimentoLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioMovimentoLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioMovimentoLocal.Location = New System.Drawing.Point(4, 114)
        Me.InicioMovimentoLocal.Name = "InicioMovimentoLocal"
        Me.InicioMovimentoLocal.Size = New System.Drawing.Size(265, 13)
        Me.InicioMovimentoLocal.TabIndex = 9
        '
        'FimSaldomensalLocal
        '
        Me.FimSaldomensalLocal.BackColor = System.Drawing.SystemColors.Control
        Me.FimSaldomensalLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimSaldomensalLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimSaldomensalLocal.Location = New System.Drawing.Point(272, 90)
        Me.FimSaldomensalLocal.Name = "FimSaldomensalLocal"
        Me.FimSaldomensalLocal.Size = New System.Drawing.Size(265, 13)
        Me.FimSaldomensalLocal.TabIndex = 23
        '
        'InicioSaldomensalLocal
        '
        Me.InicioSaldomensalLocal.BackColor = System.Drawing.SystemColors.Control
        Me.InicioSaldomensalLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioSaldomensalLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioSaldomensalLocal.Location = New System.Drawing.Point(4, 90)
        Me.InicioSaldomensalLocal.Name = "InicioSaldomensalLocal"
        Me.InicioSaldomensalLocal.Size = New System.Drawing.Size(265, 13)
        Me.InicioSaldomensalLocal.TabIndex = 10
        '
        'FimMovimentoVencimento
        '
        Me.FimMovimentoVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.FimMovimentoVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimMovimentoVencimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimMovimentoVencimento.Location = New System.Drawing.Point(272, 16)
        Me.FimMovimentoVencimento.Name = "FimMovimentoVencimento"
        Me.FimMovimentoVencimento.Size = New System.Drawing.Size(265, 13)
        Me.FimMovimentoVencimento.TabIndex = 17
        '
        'FimNotaFiscal
        '
        Me.FimNotaFiscal.BackColor = System.Drawing.SystemColors.Control
        Me.FimNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimNotaFiscal.Location = New System.Drawing.Point(272, 66)
        Me.FimNotaFiscal.Name = "FimNotaFiscal"
        Me.FimNotaFiscal.Size = New System.Drawing.Size(265, 13)
        Me.FimNotaFiscal.TabIndex = 21
        '
        'FimSaldomensal
        '
        Me.FimSaldomensal.BackColor = System.Drawing.SystemColors.Control
        Me.FimSaldomensal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimSaldomensal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimSaldomensal.Location = New System.Drawing.Point(272, 78)
        Me.FimSaldomensal.Name = "FimSaldomensal"
        Me.FimSaldomensal.Size = New System.Drawing.Size(265, 13)
        Me.FimSaldomensal.TabIndex = 22
        '
        'FimMovimento
        '
        Me.FimMovimento.BackColor = System.Drawing.SystemColors.Control
        Me.FimMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimMovimento.Location = New System.Drawing.Point(272, 103)
        Me.FimMovimento.Name = "FimMovimento"
        Me.FimMovimento.Size = New System.Drawing.Size(265, 13)
        Me.FimMovimento.TabIndex = 24
        '
        'FimMovimentoVencimento1
        '
        Me.FimMovimentoVencimento1.BackColor = System.Drawing.SystemColors.Control
        Me.FimMovimentoVencimento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimMovimentoVencimento1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimMovimentoVencimento1.Location = New System.Drawing.Point(272, 126)
        Me.FimMovimentoVencimento1.Name = "FimMovimentoVencimento1"
        Me.FimMovimentoVencimento1.Size = New System.Drawing.Size(265, 13)
        Me.FimMovimentoVencimento1.TabIndex = 26
        '
        'FimRecibo
        '
        Me.FimRecibo.BackColor = System.Drawing.SystemColors.Control
        Me.FimRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimRecibo.Location = New System.Drawing.Point(272, 54)
        Me.FimRecibo.Name = "FimRecibo"
        Me.FimRecibo.Size = New System.Drawing.Size(265, 13)
        Me.FimRecibo.TabIndex = 20
        '
        'FimRequisicao
        '
        Me.FimRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.FimRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimRequisicao.Location = New System.Drawing.Point(272, 42)
        Me.FimRequisicao.Name = "FimRequisicao"
        Me.FimRequisicao.Size = New System.Drawing.Size(265, 13)
        Me.FimRequisicao.TabIndex = 19
        '
        'FimProximoMovimento
        '
        Me.FimProximoMovimento.BackColor = System.Drawing.SystemColors.Control
        Me.FimProximoMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimProximoMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimProximoMovimento.Location = New System.Drawing.Point(272, 29)
        Me.FimProximoMovimento.Name = "FimProximoMovimento"
        Me.FimProximoMovimento.Size = New System.Drawing.Size(265, 13)
        Me.FimProximoMovimento.TabIndex = 18
        '
        'FimCompactacao
        '
        Me.FimCompactacao.BackColor = System.Drawing.SystemColors.Control
        Me.FimCompactacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimCompactacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimCompactacao.Location = New System.Drawing.Point(272, 138)
        Me.FimCompactacao.Name = "FimCompactacao"
        Me.FimCompactacao.Size = New System.Drawing.Size(265, 13)
        Me.FimCompactacao.TabIndex = 27
        '
        'FimImplantacao
        '
        Me.FimImplantacao.BackColor = System.Drawing.SystemColors.Control
        Me.FimImplantacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FimImplantacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FimImplantacao.Location = New System.Drawing.Point(272, 150)
        Me.FimImplantacao.Name = "FimImplantacao"
        Me.FimImplantacao.Size = New System.Drawing.Size(265, 13)
        Me.FimImplantacao.TabIndex = 0
        '
        'InicioImplantacao
        '
        Me.InicioImplantacao.BackColor = System.Drawing.SystemColors.Control
        Me.InicioImplantacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioImplantacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioImplantacao.Location = New System.Drawing.Point(4, 150)
        Me.InicioImplantacao.Name = "InicioImplantacao"
        Me.InicioImplantacao.Size = New System.Drawing.Size(265, 13)
        Me.InicioImplantacao.TabIndex = 14
        '
        'InicioCompactacao
        '
        Me.InicioCompactacao.BackColor = System.Drawing.SystemColors.Control
        Me.InicioCompactacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioCompactacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioCompactacao.Location = New System.Drawing.Point(4, 138)
        Me.InicioCompactacao.Name = "InicioCompactacao"
        Me.InicioCompactacao.Size = New System.Drawing.Size(265, 13)
        Me.InicioCompactacao.TabIndex = 13
        '
        'InicioProximoMovimento
        '
        Me.InicioProximoMovimento.BackColor = System.Drawing.SystemColors.Control
        Me.InicioProximoMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioProximoMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioProximoMovimento.Location = New System.Drawing.Point(4, 29)
        Me.InicioProximoMovimento.Name = "InicioProximoMovimento"
        Me.InicioProximoMovimento.Size = New System.Drawing.Size(265, 13)
        Me.InicioProximoMovimento.TabIndex = 1
        '
        'InicioRequisicao
        '
        Me.InicioRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.InicioRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioRequisicao.Location = New System.Drawing.Point(4, 42)
        Me.InicioRequisicao.Name = "InicioRequisicao"
        Me.InicioRequisicao.Size = New System.Drawing.Size(265, 13)
        Me.InicioRequisicao.TabIndex = 2
        '
        'InicioRecibo
        '
        Me.InicioRecibo.BackColor = System.Drawing.SystemColors.Control
        Me.InicioRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioRecibo.Location = New System.Drawing.Point(4, 54)
        Me.InicioRecibo.Name = "InicioRecibo"
        Me.InicioRecibo.Size = New System.Drawing.Size(265, 13)
        Me.InicioRecibo.TabIndex = 5
        '
        'InicioMovimentoVencimento1
        '
        Me.InicioMovimentoVencimento1.BackColor = System.Drawing.SystemColors.Control
        Me.InicioMovimentoVencimento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioMovimentoVencimento1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioMovimentoVencimento1.Location = New System.Drawing.Point(4, 126)
        Me.InicioMovimentoVencimento1.Name = "InicioMovimentoVencimento1"
        Me.InicioMovimentoVencimento1.Size = New System.Drawing.Size(265, 13)
        Me.InicioMovimentoVencimento1.TabIndex = 12
        '
        'InicioMovimento
        '
        Me.InicioMovimento.BackColor = System.Drawing.SystemColors.Control
        Me.InicioMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioMovimento.Location = New System.Drawing.Point(4, 103)
        Me.InicioMovimento.Name = "InicioMovimento"
        Me.InicioMovimento.Size = New System.Drawing.Size(265, 13)
        Me.InicioMovimento.TabIndex = 11
        '
        'InicioSaldomensal
        '
        Me.InicioSaldomensal.BackColor = System.Drawing.SystemColors.Control
        Me.InicioSaldomensal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioSaldomensal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioSaldomensal.Location = New System.Drawing.Point(4, 78)
        Me.InicioSaldomensal.Name = "InicioSaldomensal"
        Me.InicioSaldomensal.Size = New System.Drawing.Size(265, 13)
        Me.InicioSaldomensal.TabIndex = 6
        '
        'InicioNotaFiscal
        '
        Me.InicioNotaFiscal.BackColor = System.Drawing.SystemColors.Control
        Me.InicioNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioNotaFiscal.Location = New System.Drawing.Point(4, 66)
        Me.InicioNotaFiscal.Name = "InicioNotaFiscal"
        Me.InicioNotaFiscal.Size = New System.Drawing.Size(265, 13)
        Me.InicioNotaFiscal.TabIndex = 7
        '
        'InicioMovimentoVencimento
        '
        Me.InicioMovimentoVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.InicioMovimentoVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InicioMovimentoVencimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InicioMovimentoVencimento.Location = New System.Drawing.Point(4, 16)
        Me.InicioMovimentoVencimento.Name = "InicioMovimentoVencimento"
        Me.InicioMovimentoVencimento.Size = New System.Drawing.Size(265, 13)
        Me.InicioMovimentoVencimento.TabIndex = 0
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.SystemColors.Control
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl3.Location = New System.Drawing.Point(4, 166)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(118, 13)
        Me.lbl3.TabIndex = 15
        Me.lbl3.Text = "Registros Processados:"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRegistro
        '
        Me.lblRegistro.AutoSize = True
        Me.lblRegistro.BackColor = System.Drawing.Color.Blue
        Me.lblRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegistro.Location = New System.Drawing.Point(122, 166)
        Me.lblRegistro.Name = "lblRegistro"
        Me.lblRegistro.Size = New System.Drawing.Size(0, 13)
        Me.lblRegistro.TabIndex = 16
        '
        'picOK1
        '
        Me.picOK1.BackColor = System.Drawing.SystemColors.Control
        Me.picOK1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK1.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK1.Location = New System.Drawing.Point(0, 0)
        Me.picOK1.Name = "picOK1"
        Me.picOK1.Size = New System.Drawing.Size(150, 150)
        Me.picOK1.TabIndex = 0
        '
        'picOK2
        '
        Me.picOK2.BackColor = System.Drawing.SystemColors.Control
        Me.picOK2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK2.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK2.Location = New System.Drawing.Point(0, 0)
        Me.picOK2.Name = "picOK2"
        Me.picOK2.Size = New System.Drawing.Size(150, 150)
        Me.picOK2.TabIndex = 0
        '
        'picOK3
        '
        Me.picOK3.BackColor = System.Drawing.SystemColors.Control
        Me.picOK3.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK3.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK3.Location = New System.Drawing.Point(0, 0)
        Me.picOK3.Name = "picOK3"
        Me.picOK3.Size = New System.Drawing.Size(150, 150)
        Me.picOK3.TabIndex = 0
        '
        'picOK4
        '
        Me.picOK4.BackColor = System.Drawing.SystemColors.Control
        Me.picOK4.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK4.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK4.Location = New System.Drawing.Point(0, 0)
        Me.picOK4.Name = "picOK4"
        Me.picOK4.Size = New System.Drawing.Size(150, 150)
        Me.picOK4.TabIndex = 0
        '
        'picOK5
        '
        Me.picOK5.BackColor = System.Drawing.SystemColors.Control
        Me.picOK5.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK5.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK5.Location = New System.Drawing.Point(0, 0)
        Me.picOK5.Name = "picOK5"
        Me.picOK5.Size = New System.Drawing.Size(150, 150)
        Me.picOK5.TabIndex = 0
        '
        'picOK6
        '
        Me.picOK6.BackColor = System.Drawing.SystemColors.Control
        Me.picOK6.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK6.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK6.Location = New System.Drawing.Point(0, 0)
        Me.picOK6.Name = "picOK6"
        Me.picOK6.Size = New System.Drawing.Size(150, 150)
        Me.picOK6.TabIndex = 0
        '
        'picOK7
        '
        Me.picOK7.BackColor = System.Drawing.SystemColors.Control
        Me.picOK7.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK7.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK7.Location = New System.Drawing.Point(0, 0)
        Me.picOK7.Name = "picOK7"
        Me.picOK7.Size = New System.Drawing.Size(150, 150)
        Me.picOK7.TabIndex = 0
        '
        'picOK8
        '
        Me.picOK8.BackColor = System.Drawing.SystemColors.Control
        Me.picOK8.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK8.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK8.Location = New System.Drawing.Point(0, 0)
        Me.picOK8.Name = "picOK8"
        Me.picOK8.Size = New System.Drawing.Size(150, 150)
        Me.picOK8.TabIndex = 0
        '
        'picOK9
        '
        Me.picOK9.BackColor = System.Drawing.SystemColors.Control
        Me.picOK9.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK9.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK9.Location = New System.Drawing.Point(0, 0)
        Me.picOK9.Name = "picOK9"
        Me.picOK9.Size = New System.Drawing.Size(150, 150)
        Me.picOK9.TabIndex = 0
        '
        'picOK10
        '
        Me.picOK10.BackColor = System.Drawing.SystemColors.Control
        Me.picOK10.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK10.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK10.Location = New System.Drawing.Point(0, 0)
        Me.picOK10.Name = "picOK10"
        Me.picOK10.Size = New System.Drawing.Size(150, 150)
        Me.picOK10.TabIndex = 0
        '
        'picOK11
        '
        Me.picOK11.BackColor = System.Drawing.SystemColors.Control
        Me.picOK11.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK11.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK11.Location = New System.Drawing.Point(0, 0)
        Me.picOK11.Name = "picOK11"
        Me.picOK11.Size = New System.Drawing.Size(150, 150)
        Me.picOK11.TabIndex = 0
        '
        'picOK12
        '
        Me.picOK12.BackColor = System.Drawing.SystemColors.Control
        Me.picOK12.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK12.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK12.Location = New System.Drawing.Point(0, 0)
        Me.picOK12.Name = "picOK12"
        Me.picOK12.Size = New System.Drawing.Size(150, 150)
        Me.picOK12.TabIndex = 0
        '
        'picOK13
        '
        Me.picOK13.BackColor = System.Drawing.SystemColors.Control
        Me.picOK13.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK13.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK13.Location = New System.Drawing.Point(0, 0)
        Me.picOK13.Name = "picOK13"
        Me.picOK13.Size = New System.Drawing.Size(150, 150)
        Me.picOK13.TabIndex = 0
        '
        'picOK14
        '
        Me.picOK14.BackColor = System.Drawing.SystemColors.Control
        Me.picOK14.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOK14.ForeColor = System.Drawing.SystemColors.Control
        Me.picOK14.Location = New System.Drawing.Point(0, 0)
        Me.picOK14.Name = "picOK14"
        Me.picOK14.Size = New System.Drawing.Size(150, 150)
        Me.picOK14.TabIndex = 0
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskDataReferencia)
        Me.Frame3D2.Controls.Add(Me.mskdtMovimento)
        Me.Frame3D2.Controls.Add(Me.optDe)
        Me.Frame3D2.Controls.Add(Me.optAte)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(573, 45)
        Me.Frame3D2.TabIndex = 1
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Parâmetro da Data de Movimento"
        '
        'mskDataReferencia
        '
        Me.mskDataReferencia.Caption = "Mês de Parâmetro:"
        Me.mskDataReferencia.ConsiderNullAsZero = False
        Me.mskDataReferencia.DataType = SUControls.SUMaskDataType.SUMaskDataTypeNumérico
        Me.mskDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReferencia.HelpContextID = 1
        Me.mskDataReferencia.KeyPreview = True
        Me.mskDataReferencia.Location = New System.Drawing.Point(384, 20)
        Me.mskDataReferencia.Mask = "00/0000"
        Me.mskDataReferencia.Name = "mskDataReferencia"
        Me.mskDataReferencia.Scrollbars = SUControls.SUMaskScrollbars.SUBarraVertical
        Me.mskDataReferencia.Size = New System.Drawing.Size(162, 20)
        Me.mskDataReferencia.TabIndex = 2
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.SUMaskDataTypeData
        Me.mskdtMovimento.Enabled = False
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 3
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(552, 20)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.SUBarraVertical
        Me.mskdtMovimento.Size = New System.Drawing.Size(87, 20)
        Me.mskdtMovimento.TabIndex = 3
        Me.mskdtMovimento.Visible = False
        '
        'optDe
        '
        Me.optDe.BackColor = System.Drawing.SystemColors.Control
        Me.optDe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDe.HelpContextID = 1
        Me.optDe.Location = New System.Drawing.Point(164, 20)
        Me.optDe.Name = "optDe"
        Me.optDe.Size = New System.Drawing.Size(199, 18)
        Me.optDe.TabIndex = 1
        Me.optDe.Text = "A PARTIR do primeiro dia do mês"
        Me.optDe.UseVisualStyleBackColor = False
        '
        'optAte
        '
        Me.optAte.BackColor = System.Drawing.SystemColors.Control
        Me.optAte.Checked = True
        Me.optAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAte.HelpContextID = 1
        Me.optAte.Location = New System.Drawing.Point(12, 20)
        Me.optAte.Name = "optAte"
        Me.optAte.Size = New System.Drawing.Size(155, 18)
        Me.optAte.TabIndex = 0
        Me.optAte.TabStop = True
        Me.optAte.Text = "ATÉ o último dia do mês"
        Me.optAte.UseVisualStyleBackColor = False
        '
        'TimCor
        '
        Me.TimCor.Interval = 1000
        Me.TimCor.Name6 = "TimCor"
        Me.TimCor.ParentForm = Me
        '
        'Panel
        '
        Me.Panel.Alignment = VBLibrary.Threed.Constants_Alignment.vbAlignLeft
        Me.Panel.BackColor = System.Drawing.SystemColors.Control
        Me.Panel.BackStyle = VBLibrary.Threed.Constants_BackStyle.vb3DNormal
        Me.Panel.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.Panel.FloodType = VBLibrary.Threed.Constants_FloodType.vb3Flat
        Me.Panel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel.Location = New System.Drawing.Point(4, 115)
        Me.Panel.Name = "Panel"
        Me.Panel.PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.vb3Tiled
        Me.Panel.Size = New System.Drawing.Size(573, 17)
        Me.Panel.TabIndex = 4
        Me.Panel.Text = " AVISO:"
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.SUMaskDataTypeNumérico
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.HelpContextID = 4
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(11, 87)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.SUBarraVertical
        Me.mskcdMotivo.Size = New System.Drawing.Size(102, 20)
        Me.mskcdMotivo.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(584, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lbldsMotivo
        '
        Me.lbldsMotivo.BackColor = System.Drawing.Color.Blue
        Me.lbldsMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMotivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMotivo.Location = New System.Drawing.Point(116, 91)
        Me.lbldsMotivo.Name = "lbldsMotivo"
        Me.lbldsMotivo.Size = New System.Drawing.Size(321, 13)
        Me.lbldsMotivo.TabIndex = 3
        '
        'frmLimpeza
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(584, 395)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.fraAte)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.Panel)
        Me.Controls.Add(Me.mskcdMotivo)
        Me.Controls.Add(Me.lbldsMotivo)
        Me.HelpContextID = 512000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(113, 88)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmLimpeza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Limpeza de Movimentação"
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.fraAte.ResumeLayout(False)
        Me.fraAte.PerformLayout()
        CType(Me.picOK0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRelogio0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents fraAte As SUControls.SUFrame
    Public WithEvents picOK0 As SUControls.SUPictureBox
    Public WithEvents picOK1 As SUControls.SUPictureBox
    Public WithEvents picOK2 As SUControls.SUPictureBox
    Public WithEvents picOK3 As SUControls.SUPictureBox
    Public WithEvents picOK4 As SUControls.SUPictureBox
    Public WithEvents picOK5 As SUControls.SUPictureBox
    Public WithEvents picOK6 As SUControls.SUPictureBox
    Public WithEvents picOK7 As SUControls.SUPictureBox
    Public WithEvents picOK8 As SUControls.SUPictureBox
    Public WithEvents picOK9 As SUControls.SUPictureBox
    Public WithEvents picOK10 As SUControls.SUPictureBox
    Public WithEvents picOK11 As SUControls.SUPictureBox
    Public WithEvents picOK12 As SUControls.SUPictureBox
    Public WithEvents picOK13 As SUControls.SUPictureBox
    Public WithEvents picOK14 As SUControls.SUPictureBox
    Public WithEvents picRelogio0 As SUControls.SUPictureBox
    Public WithEvents FimMovimentoLocal As SUControls.SULabel
    Public WithEvents InicioMovimentoLocal As SUControls.SULabel
    Public WithEvents FimSaldomensalLocal As SUControls.SULabel
    Public WithEvents InicioSaldomensalLocal As SUControls.SULabel
    Public WithEvents FimMovimentoVencimento As SUControls.SULabel
    Public WithEvents FimNotaFiscal As SUControls.SULabel
    Public WithEvents FimSaldomensal As SUControls.SULabel
    Public WithEvents FimMovimento As SUControls.SULabel
    Public WithEvents FimMovimentoVencimento1 As SUControls.SULabel
    Public WithEvents FimRecibo As SUControls.SULabel
    Public WithEvents FimRequisicao As SUControls.SULabel
    Public WithEvents FimProximoMovimento As SUControls.SULabel
    Public WithEvents FimCompactacao As SUControls.SULabel
    Public WithEvents FimImplantacao As SUControls.SULabel
    Public WithEvents InicioImplantacao As SUControls.SULabel
    Public WithEvents InicioCompactacao As SUControls.SULabel
    Public WithEvents InicioProximoMovimento As SUControls.SULabel
    Public WithEvents InicioRequisicao As SUControls.SULabel
    Public WithEvents InicioRecibo As SUControls.SULabel
    Public WithEvents InicioMovimentoVencimento1 As SUControls.SULabel
    Public WithEvents InicioMovimento As SUControls.SULabel
    Public WithEvents InicioSaldomensal As SUControls.SULabel
    Public WithEvents InicioNotaFiscal As SUControls.SULabel
    Public WithEvents InicioMovimentoVencimento As SUControls.SULabel
    Public WithEvents lbl3 As SUControls.SULabel
    Public WithEvents lblRegistro As SUControls.SULabel
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskDataReferencia As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents optDe As SUControls.SUOptionButton
    Public WithEvents optAte As SUControls.SUOptionButton
    Public WithEvents TimCor As SUControls.SUTimer
    Public WithEvents Panel As SUControls.SUSSPanel
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lbldsMotivo As SUControls.SULabel
End Class
