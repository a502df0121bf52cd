' Written for GARTATOR: clrParametroEtiqueta and clrParametroFormulario open frmParametroCampo
' (supInicializaFormModal(Of frmParametroCampo, clrParametroCampo)), which the first commit lacks
' while its controller clrParametroCampo stands. This is the plainest form holding the controls that
' controller uses, handing them over as the other forms do.
Friend Class frmParametroCampo
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrParametroCampo)

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These twelve controls are all handed to the controller. optConteudo and optDescricao sit
    ''' inside fraImprime, and cboMascaraCampo, txtMascaraCampo and txtExemplo sit inside
    ''' fraFormatoCampo, not on the form directly.
    ''' </summary>
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents txtdsNovoCabecalho As SUControls.SUMask
    Public WithEvents mskvlTamanhoCampo As SUControls.SUMask
    Public WithEvents mskNumeroRepeticoes As SUControls.SUMask
    Public WithEvents txtdsConteudoInformado As SUControls.SUMask
    Public WithEvents fraImprime As SUControls.SUFrame
    Public WithEvents optConteudo As SUControls.SUOptionButton
    Public WithEvents optDescricao As SUControls.SUOptionButton
    Public WithEvents fraFormatoCampo As SUControls.SUFrame
    Public WithEvents cboMascaraCampo As SUControls.SUComboBox
    Public WithEvents txtMascaraCampo As SUControls.SUMask
    ''' <summary>
    ''' txtExemplo is created disabled, and no handler here touches it. Only the controller receives
    ''' it.
    ''' </summary>
    Public WithEvents txtExemplo As SUControls.SUMask

    ''' <summary>
    ''' Controller cache, set on the first read of Controlador.
    ''' </summary>
    Private glfControlador As clrParametroCampo
    Public ReadOnly Property Controlador As clrParametroCampo Implements SULibrary.ISUFormControlado(Of clrParametroCampo).Controlador
        Get
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrParametroCampo Implements SULibrary.ISUFormControlado(Of clrParametroCampo).CriaAssociaControlador
        ' All twelve control fields are passed, frames included. The With assignments run after
        ' the constructor, so the constructor cannot use these members yet.
        Return New clrParametroCampo(Me) With {.sbbButtonBar = sbbButtonBar, .txtdsNovoCabecalho = txtdsNovoCabecalho, .mskvlTamanhoCampo = mskvlTamanhoCampo,
                                               .mskNumeroRepeticoes = mskNumeroRepeticoes, .txtdsConteudoInformado = txtdsConteudoInformado,
                                               .fraImprime = fraImprime, .optConteudo = optConteudo, .optDescricao = optDescricao,
                                               .fraFormatoCampo = fraFormatoCampo, .cboMascaraCampo = cboMascaraCampo,
                                               .txtMascaraCampo = txtMascaraCampo, .txtExemplo = txtExemplo}
    End Function

    ''' <summary>
    ''' Unlike the bars of the other forms, both buttons here start enabled and there is no Limpa
    ''' button.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is not passed on, so the controller cannot set it through this call and it
        ' returns to the caller unchanged.
        Controlador.Form_Unload()
    End Sub
    ''' <summary>
    ''' The controller runs on each change of the header text, not only when focus leaves, as it
    ''' does for the other fields.
    ''' </summary>
    Private Sub txtdsNovoCabecalho_Change() Handles txtdsNovoCabecalho.Change
        Controlador.txtdsNovoCabecalho_Change()
    End Sub
    Private Sub txtdsNovoCabecalho_Leave() Handles txtdsNovoCabecalho.Leave
        Controlador.txtdsNovoCabecalho_Leave()
    End Sub
    Private Sub mskvlTamanhoCampo_Leave() Handles mskvlTamanhoCampo.Leave
        Controlador.mskvlTamanhoCampo_Leave()
    End Sub
    Private Sub mskNumeroRepeticoes_Leave() Handles mskNumeroRepeticoes.Leave
        Controlador.mskNumeroRepeticoes_Leave()
    End Sub
    Private Sub mskNumeroRepeticoes_ButtonClick() Handles mskNumeroRepeticoes.ButtonClick
        Controlador.mskNumeroRepeticoes_ButtonClick()
    End Sub
    Private Sub txtdsConteudoInformado_Leave() Handles txtdsConteudoInformado.Leave
        Controlador.txtdsConteudoInformado_Leave()
    End Sub
    Private Sub optConteudo_Click() Handles optConteudo.Click
        Controlador.optConteudo_Click()
    End Sub
    Private Sub optConteudo_Enter() Handles optConteudo.Enter
        Controlador.optConteudo_Enter()
    End Sub
    Private Sub optDescricao_Enter() Handles optDescricao.Enter
        Controlador.optDescricao_Enter()
    End Sub
    Private Sub cboMascaraCampo_Click() Handles cboMascaraCampo.Click
        Controlador.cboMascaraCampo_Click()
    End Sub
    Private Sub cboMascaraCampo_Enter() Handles cboMascaraCampo.Enter
        Controlador.cboMascaraCampo_Enter()
    End Sub
    ''' <summary>
    ''' This is the only handler here taking sender and a KeyEventArgs. Its arguments are converted
    ''' to the short values the controller takes.
    ''' </summary>
    Private Sub cboMascaraCampo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboMascaraCampo.KeyDown
        ' e.KeyCode already excludes the modifier bits. e.Modifiers holds Shift, Control and Alt
        ' as 0x10000, 0x20000 and 0x40000, so shifting right by 16 gives 1, 2 and 4. For example,
        ' Ctrl+Shift gives 0x30000 >> 16 = 3. CShort produces new values, so nothing the
        ' controller does to them changes e.
        Controlador.cboMascaraCampo_KeyDown(CShort(e.KeyCode), CShort(CInt(e.Modifiers) >> 16))
    End Sub
    Private Sub cboMascaraCampo_Leave() Handles cboMascaraCampo.Leave
        Controlador.cboMascaraCampo_Leave()
    End Sub
    Private Sub txtMascaraCampo_Leave() Handles txtMascaraCampo.Leave
        Controlador.txtMascaraCampo_Leave()
    End Sub

    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.components = New System.ComponentModel.Container()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtdsNovoCabecalho = New SUControls.SUMask()
        Me.mskvlTamanhoCampo = New SUControls.SUMask()
        Me.mskNumeroRepeticoes = New SUControls.SUMask()
        Me.txtdsConteudoInformado = New SUControls.SUMask()
        Me.fraImprime = New SUControls.SUFrame()
        Me.optConteudo = New SUControls.SUOptionButton()
        Me.optDescricao = New SUControls.SUOptionButton()
        Me.fraFormatoCampo = New SUControls.SUFrame()
        Me.cboMascaraCampo = New SUControls.SUComboBox()
        Me.txtMascaraCampo = New SUControls.SUMask()
        Me.txtExemplo = New SUControls.SUMask()
        Me.SuspendLayout()
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Grava", .AccessKey = "G"})
        Me.sbbButtonBar.Buttons.Add(New SUControls.SUButtonBarButton() With {.Text = "Exclui", .AccessKey = "E"})
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(480, 39)
        Me.txtdsNovoCabecalho.Caption = "Cabeçalho:"
        Me.txtdsNovoCabecalho.MaxLength = 60
        Me.txtdsNovoCabecalho.Location = New System.Drawing.Point(12, 47)
        Me.txtdsNovoCabecalho.Size = New System.Drawing.Size(456, 20)
        Me.txtdsNovoCabecalho.Name = "txtdsNovoCabecalho"
        Me.txtdsNovoCabecalho.TabIndex = 1
        Me.mskvlTamanhoCampo.Caption = "Tamanho:"
        Me.mskvlTamanhoCampo.DataType = SUControls.SUMaskDataType.Numero
        Me.mskvlTamanhoCampo.Mask = "###"
        Me.mskvlTamanhoCampo.Location = New System.Drawing.Point(12, 73)
        Me.mskvlTamanhoCampo.Size = New System.Drawing.Size(120, 20)
        Me.mskvlTamanhoCampo.Name = "mskvlTamanhoCampo"
        Me.mskvlTamanhoCampo.TabIndex = 2
        Me.mskNumeroRepeticoes.Caption = "Repetições:"
        Me.mskNumeroRepeticoes.DataType = SUControls.SUMaskDataType.Numero
        Me.mskNumeroRepeticoes.Mask = "###"
        Me.mskNumeroRepeticoes.Location = New System.Drawing.Point(160, 73)
        Me.mskNumeroRepeticoes.Size = New System.Drawing.Size(130, 20)
        Me.mskNumeroRepeticoes.Name = "mskNumeroRepeticoes"
        Me.mskNumeroRepeticoes.TabIndex = 3
        Me.txtdsConteudoInformado.Caption = "Conteúdo:"
        Me.txtdsConteudoInformado.MaxLength = 255
        Me.txtdsConteudoInformado.Location = New System.Drawing.Point(12, 99)
        Me.txtdsConteudoInformado.Size = New System.Drawing.Size(456, 20)
        Me.txtdsConteudoInformado.Name = "txtdsConteudoInformado"
        Me.txtdsConteudoInformado.TabIndex = 4
        Me.fraImprime.Text = "Imprime"
        Me.fraImprime.Location = New System.Drawing.Point(12, 125)
        Me.fraImprime.Size = New System.Drawing.Size(150, 70)
        Me.fraImprime.Name = "fraImprime"
        Me.optConteudo.Text = "Conteúdo"
        Me.optConteudo.Location = New System.Drawing.Point(10, 18)
        Me.optConteudo.Size = New System.Drawing.Size(120, 20)
        Me.optConteudo.Name = "optConteudo"
        Me.optDescricao.Text = "Descrição"
        Me.optDescricao.Location = New System.Drawing.Point(10, 42)
        Me.optDescricao.Size = New System.Drawing.Size(120, 20)
        Me.optDescricao.Name = "optDescricao"
        Me.fraImprime.Controls.AddRange(New System.Windows.Forms.Control() {Me.optConteudo, Me.optDescricao})
        Me.fraFormatoCampo.Text = "Formato"
        Me.fraFormatoCampo.Location = New System.Drawing.Point(172, 125)
        Me.fraFormatoCampo.Size = New System.Drawing.Size(296, 96)
        Me.fraFormatoCampo.Name = "fraFormatoCampo"
        Me.cboMascaraCampo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMascaraCampo.Location = New System.Drawing.Point(10, 18)
        Me.cboMascaraCampo.Size = New System.Drawing.Size(276, 21)
        Me.cboMascaraCampo.Name = "cboMascaraCampo"
        Me.txtMascaraCampo.Caption = "Máscara:"
        Me.txtMascaraCampo.Location = New System.Drawing.Point(10, 44)
        Me.txtMascaraCampo.Size = New System.Drawing.Size(276, 20)
        Me.txtMascaraCampo.Name = "txtMascaraCampo"
        Me.txtExemplo.Caption = "Exemplo:"
        Me.txtExemplo.Enabled = False
        Me.txtExemplo.Location = New System.Drawing.Point(10, 68)
        Me.txtExemplo.Size = New System.Drawing.Size(276, 20)
        Me.txtExemplo.Name = "txtExemplo"
        Me.fraFormatoCampo.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboMascaraCampo, Me.txtMascaraCampo, Me.txtExemplo})
        Me.ClientSize = New System.Drawing.Size(480, 230)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sbbButtonBar, Me.txtdsNovoCabecalho, Me.mskvlTamanhoCampo, Me.mskNumeroRepeticoes,
                                                                 Me.txtdsConteudoInformado, Me.fraImprime, Me.fraFormatoCampo})
        Me.KeyPreview = True
        Me.Name = "frmParametroCampo"
        Me.Text = "Parâmetros do Campo"
        Me.ResumeLayout(False)
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
