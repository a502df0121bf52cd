#Region " Imports "
Imports SULibrary.modSULIB
Imports [AS].Comum
Imports CM.Comum
#End Region

Friend Class frmParametroFormulario
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrParametroFormulario)

    Private glfControlador As clrParametroFormulario

    ''' <summary>
    ''' The controller is created on first access and reused after that.
    ''' </summary>
    Public ReadOnly Property Controlador As clrParametroFormulario Implements SULibrary.ISUFormControlado(Of clrParametroFormulario).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrParametroFormulario Implements SULibrary.ISUFormControlado(Of clrParametroFormulario).CriaAssociaControlador

        Return New clrParametroFormulario(Me) With { _
            .lblnmCampo = Me.lblnmCampo, _
            .mskcdRelatorio = Me.mskcdRelatorio, _
            .txtnmRelatorio = Me.txtnmRelatorio, _
            .fraTamanhoEtiqueta = Me.fraTamanhoEtiqueta, _
            .msknrOcorrencia = Me.msknrOcorrencia, _
            .fraEspacoEntreEtiqueta = Me.fraEspacoEntreEtiqueta, _
            .msknrLinhaEntre = Me.msknrLinhaEntre, _
            .lblDetalhe = Me.lblDetalhe, _
            .picPrincipal = Me.picPrincipal, _
            .panPagina1 = Me.panPagina1, _
            .panPagina2 = Me.panPagina2, _
            .picEscalaH = Me.picEscalaH, _
            .picEscalaV = Me.picEscalaV, _
            .picBordaGeral = Me.picBordaGeral, _
            .picBordaEscalaH = Me.picBordaEscalaH, _
            .picBordaEscalaV = Me.picBordaEscalaV, _
            .picBordaGuia = Me.picBordaGuia, _
            .picGuia = Me.picGuia, _
            .lblPosicaoCampo = Me.lblPosicaoCampo, _
            .sbbButtonBar = Me.sbbButtonBar, _
            .msknrLinha = Me.msknrLinha, _
            .msknrColuna = Me.msknrColuna _
        }
    End Function

    ' The control arrays are built after InitializeComponent, so the form is built through
    ' InitializeComponents (the compiler-made constructor would call InitializeComponent only).
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        lbldsCampo = New VBLibrary.VB6ControlArray(Of SUControls.SULabel)(New SUControls.SULabel() {lbldsCampo_000})
        MyBase.ObjectIsInitializing = False
    End Sub

#Region " Variaveis Locais "

    Private glfFormCampos_Lazy As frmParametroRelCadastroCampo

    Friend Property glfFormCampos As frmParametroRelCadastroCampo
        Get
            Return VBLibrary.VB6SpecialMethods.AutoNewForm6(Of frmParametroRelCadastroCampo)(glfFormCampos_Lazy)
        End Get
        Set(ByVal value As frmParametroRelCadastroCampo)
            glfFormCampos_Lazy = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the controller's array, so the form and the controller work
    ''' on the same data.
    ''' </summary>
    Private Property glfPosicao() As Global.CM.Comum.glbPosicao()
        Get
            Return Controlador.glfPosicao
        End Get
        Set(ByVal value As Global.CM.Comum.glbPosicao())
            Controlador.glfPosicao = value
        End Set
    End Property

    Private Property glfPosicaoCampo() As Global.CM.Comum.glbPosicaoCampo()
        Get
            Return Controlador.glfPosicaoCampo
        End Get
        Set(ByVal value As Global.CM.Comum.glbPosicaoCampo())
            Controlador.glfPosicaoCampo = value
        End Set
    End Property

    Private glfDragIndex As Short
    Private glfDragX As Short
    Private glfDragY As Short

    Private glfOk As Boolean

    Private glfMaxColunaVisivel As Short
    Private glfMaxLinhaVisivel As Short

#End Region

#Region " Rotinas Implementadas "

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = Keys.Delete AndAlso Shift = 0 AndAlso lblnmCampo.Visible Then
                Dim li_Target As Integer = CInt(Val(lblnmCampo.Tag))

                ' A value of -1 in lblnmCampo.Tag means no field is under the pointer.
                If li_Target <> -1 Then
                    If supFMsgBox(String.Format("Confirma exclusão do campo '{0}' ?", Trim(lblnmCampo.Caption)), vbYesNo + vbQuestion, 0) = vbYes Then
                        Me.glfPosicaoCampo(li_Target).nrCampoBoletim = 0
                        Me.glfPosicaoCampo(li_Target).nrlinha = 0
                        Me.glfPosicaoCampo(li_Target).nrColuna = 0
                        Me.glfPosicaoCampo(li_Target).idRepeticao = "N"
                        Me.glfPosicaoCampo(li_Target).nrRepeticoes = 0
                        ' nrCampoBoletim was zeroed just above. If the field's own label still has
                        ' its own index as Tag, it also matches here, so it is unloaded with its
                        ' rows and its slot ends at -1.
                        Call zzzRetiraImagensMultiLinha(CShort(li_Target))
                        lblnmCampo.Tag = -1
                    End If
                    ' KeyCode goes back to the caller as 0 through ByRef, whether or not the user
                    ' confirmed.
                    KeyCode = 0
                End If
            End If

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    Private Sub Form_Load()
        Controlador.glfTpRelatorio = modXLIB.glbParametro

        Call Controlador.Form_Load()
        Try

            picPrincipal.Top = 1600
            picPrincipal.Left = 70
            picPrincipal.Width = 9275
            picPrincipal.Height = 4515
            panPagina1.Width = 8895
            panPagina1.Height = 3000
            panPagina2.Width = 9100
            panPagina2.Height = 3910

            ' 'ajustando as configurações do picture box do canvas
            Call zzzAjustaPictureBox(picEscalaH, VBLibrary.VB6BorderStyleConstants.vbBSNone, False, "Arial", 7)
            Call zzzAjustaPictureBox(picEscalaV, VBLibrary.VB6BorderStyleConstants.vbBSNone, False, "Arial", 7)
            Call zzzAjustaPictureBox(picBordaGeral, VBLibrary.VB6BorderStyleConstants.vbFixedSingle, True, "Courier", 9.75)
            Call zzzAjustaPictureBox(picBordaEscalaH, VBLibrary.VB6BorderStyleConstants.vbBSNone, False, "Courier", 9.75)
            Call zzzAjustaPictureBox(picBordaEscalaV, VBLibrary.VB6BorderStyleConstants.vbBSNone, False, "Courier", 9.75)

            picEscalaH.BackColor = picBordaEscalaH.BackColor
            picEscalaV.BackColor = picBordaEscalaV.BackColor
            picBordaGeral.Height = 3420

            glfMaxColunaVisivel = 69
            glfMaxLinhaVisivel = 14

            'Origem
            picBordaGuia.Top = picBordaGeral.TextHeight("A")
            ' The border starts one text height in from the top and left, which leaves room for
            ' the rulers.
            picBordaGuia.Left = picBordaGeral.TextHeight("A")

            ' 69 columns of 120 give a width of 8280, and 14 lines of 225 give a height of 3150.
            picBordaGuia.Width = glfMaxColunaVisivel * 120  ' Tamanho máximo das colunas possíveis de serem visualizadas
            picBordaGuia.Height = 225 * glfMaxLinhaVisivel   ' Tamanho máximo das linhas possíveis de serem visualizadas


            'Altura total e largura, tem que bater com o que estiver no arquivo, caso contrário vai ter campos Escondido
            picGuia.Top = 0
            picGuia.Left = 0
            picGuia.Width = 15900
            picGuia.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone

            hsbScroll.Left = picBordaGeral.Left
            hsbScroll.Width = picBordaGeral.Width
            hsbScroll.Top = picBordaGeral.Height + picBordaGeral.Top + 100
            hsbScroll.SmallChange = 57
            hsbScroll.LargeChange = 284
            hsbScroll.Min = 0
            ' With the 15900-wide canvas and the 8280-wide border, Max = 7620 + 284 = 7904.
            hsbScroll.Max = (picGuia.Width - picBordaGuia.Width) + hsbScroll.LargeChange

            vsbScroll.Width = 240
            vsbScroll.LargeChange = 450
            vsbScroll.SmallChange = 225
            vsbScroll.Min = 0
            ' Vertical scrolling stays off until the Definição tab sets Max from the line count.
            vsbScroll.Max = 0
            vsbScroll.Height = picBordaGeral.Height

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try


    End Sub

    Private Sub Form_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        If lblnmCampo.Visible = True Then
            lblnmCampo.Visible = False
            lblPosicaoCampo.Visible = False

            If lblnmCampo.Tag <> -1 Then
                lbldsCampo(Val(lblnmCampo.Tag)).BackColor = VBLibrary.VB6Support.FromOleColor6(QBColor(15))
            End If
        End If
    End Sub


    Private Sub Form_Paint()
        Call Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Closes the fields form together with this one.
        supFechaForm(glfFormCampos)
    End Sub

    Private Sub hsbScroll_Change() Handles hsbScroll.Change
        Try

            ' The guide and the ruler move by the same amount, so the ruler stays lined up with
            ' the fields. The scroll value is used directly as the offset.
            picGuia.Left = -hsbScroll.Value
            picEscalaH.Left = -hsbScroll.Value

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    Private Sub lbldsCampo_DblClick(ByRef Index As Short)
        lbldsCampo(Index).Tag = -1
        zzzParametroCampo(Index)
    End Sub

    Private Sub lbldsCampo_MouseDown(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        ' glfOk lets MouseUp place the label.
        glfOk = True
        lbldsCampo(Index).Tag = Index

        If lblnmCampo.Visible Then
            lblnmCampo.Visible = False
            lblPosicaoCampo.Visible = False
        End If

        ' Stores the grab point inside the label, which is subtracted when the label is dropped.
        glfDragX = x
        glfDragY = Y
        glfDragIndex = Index
        lbldsCampo(Index).ZOrder(0)
    End Sub

    Private Sub lbldsCampo_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        Try

            If lblnmCampo.Caption <> glfPosicaoCampo(Index).dsLabelRelatorio OrElse Not lblnmCampo.Visible Then
                lblnmCampo.Caption = glfPosicaoCampo(Index).dsLabelRelatorio
                lblnmCampo.Visible = True
                lblPosicaoCampo.Visible = True
                zzzMostraPosicaoCampo(Index)
                ' If the hint would run past the canvas width, it is right-aligned with the field
                ' instead.
                lblnmCampo.Left = If(lbldsCampo(Index).Left + lblnmCampo.Width > picGuia.Width, lbldsCampo(Index).Left + lbldsCampo(Index).Width - lblnmCampo.Width, lbldsCampo(Index).Left)
                ' If the hint would go below the visible border, it is placed above the field
                ' instead.
                lblnmCampo.Top = If(lbldsCampo(Index).Top + lbldsCampo(Index).Height + picGuia.Top >= picBordaGuia.Height, lbldsCampo(Index).Top - lblnmCampo.Height, lbldsCampo(Index).Top + lbldsCampo(Index).Height)
                If Val(lblnmCampo.Tag) <> -1 Then
                    ' The label named by the old Tag is repainted before Tag moves to Index.
                    lbldsCampo(Val(lblnmCampo.Tag)).BackColor = Color.FromArgb(255, 255, 225)
                End If
                lblnmCampo.Tag = Index
            End If

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    Private Sub lbldsCampo_MouseUp(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        If glfOk Then
            Call zzzCalcularPosicaoLabel(Index, x, Y)

            lbldsCampo(Index).Move(x, Y, Single.MinValue, Single.MinValue)

            glfPosicaoCampo(Index).nrlinha = Y
            glfPosicaoCampo(Index).nrColuna = x

            zzzMostraPosicaoCampo(Index)

        End If
    End Sub


    Private Sub lblnmCampo_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles lblnmCampo.MouseMove
        If lblnmCampo.Visible = True Then
            lblnmCampo.Visible = False
            lblPosicaoCampo.Visible = False
            If Val(lblnmCampo.Tag) <> -1 Then
                lbldsCampo(Val(lblnmCampo.Tag)).BackColor = VBLibrary.VB6Support.FromOleColor6(QBColor(15))
            End If
        End If
    End Sub

    Private Sub mskcdRelatorio_ButtonClick() Handles mskcdRelatorio.ButtonClick
        Call Controlador.mskcdRelatorio_ButtonClick()
    End Sub

    Private Sub mskcdRelatorio_Enter() Handles mskcdRelatorio.Enter
        Call Controlador.mskcdRelatorio_Enter()
    End Sub
    Private Sub mskcdRelatorio_Leave() Handles mskcdRelatorio.Leave
        ' The layout is built only when the controller's Leave returns True.
        If Controlador.mskcdRelatorio_Leave() Then zzzMontaLayOut()
    End Sub
    Private Sub msknrColuna_Leave() Handles msknrColuna.Leave

        ' pegando o maior ultimo campo para definir o tamanho do protótipo
        Controlador.glfMaximoNrColuna = 0

        ' calc is each field's end column: its start column (nrColuna over the character width)
        ' plus its size. The maximum is stored before the controller's Leave runs.
        For li_Index As Integer = LBound(Me.glfPosicaoCampo) To UBound(Me.glfPosicaoCampo)

            Dim calc = Me.glfPosicaoCampo(li_Index).nrColuna \ picEscalaH.TextWidth("A") + Me.glfPosicaoCampo(li_Index).vlTamanhoCampo

            If calc > Controlador.glfMaximoNrColuna Then

                Controlador.glfMaximoNrColuna = calc

            End If

        Next

        Call Controlador.msknrColuna_Leave()
        ' voltando ao inicio do formulário
        hsbScroll.Value = 0

    End Sub
    Private Sub msknrLinha_Leave() Handles msknrLinha.Leave
        Call Controlador.msknrLinha_Leave()
    End Sub
    Private Sub msknrLinhaEntre_Leave() Handles msknrLinhaEntre.Leave
        Call Controlador.msknrLinhaEntre_Leave()
    End Sub
    Private Sub msknrOcorrencia_Leave() Handles msknrOcorrencia.Leave
        Call Controlador.msknrOcorrencia_Leave()
    End Sub

    ''' <summary>
    ''' There are two cases. An empty Source.Text is a drop from the fields form and adds a new
    ''' field; anything else is an existing canvas label being moved. Because of On Error Resume
    ''' Next, every step still runs after an earlier one fails.
    ''' </summary>
    Private Sub picGuia_DragDrop(ByRef Source As Control, ByRef x As Single, ByRef Y As Single) Handles picGuia.DragDrop

        On Error Resume Next
        If Trim(Source.Text) = "" Then

            ' carrega o Nome do Campo a Ser Incluido
            If Me.glfFormCampos.trgCampoBoletim.RowIndex = 0 Then

                Exit Sub

            End If

            ' The new field takes the next index past the end of glfPosicaoCampo. Its label is
            ' loaded before the controller fills that slot.
            Dim li_Novo As Integer = UBound(Me.glfPosicaoCampo) + 1

            lbldsCampo.Load(li_Novo)

            Dim lbcDsCampo As String = ""

            ' coloca o nome do campo a ser incluido - novo campo - no label
            Call Controlador.subIncluiCampo(CShort(li_Novo), lbcDsCampo, Me.glfFormCampos.trgCampoBoletim.RowIndex)

            If Not Controlador.funImprimeDescricao(Me.glfFormCampos.trgCampoBoletim.RowIndex) AndAlso TabBoletim(Me.glfFormCampos.trgCampoBoletim.RowIndex).tpCampo = "M" Then
                Call zzzMontaCampoMultLinha(CShort(li_Novo), x, Y)
            End If

            lbldsCampo(li_Novo).Caption = lbcDsCampo
            lbldsCampo(li_Novo).Visible = True
            lbldsCampo(li_Novo).Tag = li_Novo

            ' somando a posicao do campo mais a sua largura para veficar se ultrapassa a borda do formulario
            ' se ultrapassar sera colocado a frente do ultimo caracter do campo anterior
            x = If(x + lbldsCampo(li_Novo).Width > picGuia.Width, picGuia.Width - lbldsCampo(li_Novo).Width - 2, x)

            ' The right-edge overflow is pulled back above. A label wider than the canvas would
            ' then go negative, hence the floor at 0.
            If x < 0 Then x = 0

            ' Snaps Y to the start of a line. For example, Y = 500 gives (500 \ 225) * 225 = 450.
            Y = (Y \ 225) * 225

            lbldsCampo(li_Novo).Move(x, Y, Single.MinValue, Single.MinValue)
            lbldsCampo(li_Novo).ZOrder(0)

            glfPosicaoCampo(li_Novo).nrlinha = Y
            glfPosicaoCampo(li_Novo).nrColuna = x

        Else

            ' A label whose Tag was set to -1, as a double-click does, is not moved.
            If Val(Source.Tag) = -1 Then Exit Sub

            ' glfDragX is the point where the label was grabbed. Subtracting it puts the label's
            ' left edge, not the pointer, at x.
            x = If(x - glfDragX < 0, 0, x - glfDragX)

            ' somando a posicao do campo mais a sua largura para veficar se ultrapassa a borda do formulario
            ' se ultrapassar sera colocado a frente do ultimo caracter do campo anterior
            x = If(x + lbldsCampo(Source.Tag).Width > picGuia.Width, picGuia.Width - lbldsCampo(Source.Tag).Width - 2, x)

            If x < 0 Then
                x = 0
            End If

            Y = (Y \ 225) * 225

            If glfPosicaoCampo(Source.Tag).tpCampo = "M" Then
                Call zzzMontaCampoMultLinha(CShort(Source.Tag), x, Y)
            End If

            lbldsCampo(Source.Tag).Move(x, Y, Single.MinValue, Single.MinValue)
            glfPosicaoCampo(Source.Tag).nrlinha = Y
            glfPosicaoCampo(Source.Tag).nrColuna = x

        End If

    End Sub

    Private Sub picGuia_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles picGuia.KeyDown

        Try

            If KeyCode = Keys.Delete AndAlso Shift = 0 AndAlso Val(lblnmCampo.Tag) <> -1 AndAlso lblnmCampo.Visible Then
                ' A slot whose nrCampoBoletim is 0 is never offered for deletion.
                If glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).nrCampoBoletim <> 0 AndAlso _
                    supFMsgBox("Confirma exclusão do campo '" & Trim(lblnmCampo.Caption) & "' ?", vbYesNo + vbQuestion, 0) = vbYes Then

                    glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).nrCampoBoletim = 0
                    glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).nrlinha = 0
                    glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).nrColuna = 0
                    glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).idRepeticao = "N"
                    glfPosicaoCampo(CInt(Val(lblnmCampo.Tag))).nrRepeticoes = 0

                    ' Same as the form-level Delete: the field's label is unloaded together with
                    ' its rows when its Tag matches.
                    Call zzzRetiraImagensMultiLinha(CShort(Val(lblnmCampo.Tag)))

                    lblnmCampo.Tag = -1
                    lblnmCampo.Visible = False
                    lblPosicaoCampo.Visible = False

                End If

            End If

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    Private Sub picGuia_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles picGuia.MouseMove
        If lblnmCampo.Visible Then
            lblnmCampo.Visible = False
            lblPosicaoCampo.Visible = False
            If Val(lblnmCampo.Tag) <> -1 Then
                lbldsCampo(Val(lblnmCampo.Tag)).BackColor = VBLibrary.VB6Support.FromOleColor6(QBColor(15))
            End If
        End If
    End Sub

    Private Sub picPrincipal_Click(ByRef PreviousTab As Short) Handles picPrincipal.Click
        Call Controlador.picPrincipal_Click()

        Try

            Select Case Me.picPrincipal.Tab

                Case 0

                    If mskcdRelatorio.Text <> "" Then
                        glfFormCampos.Hide()
                    End If

                Case 1

                    ' The visible area is capped at 69 columns and 14 lines. For 80 columns, the
                    ' width is 120 * 69 + 40 = 8320. The canvas below takes the full size, and
                    ' scrolling covers the rest.
                    picBordaGuia.Width = 120 * If(Val(msknrColuna.Text) > glfMaxColunaVisivel, glfMaxColunaVisivel, Val(msknrColuna.Text)) + 40
                    picBordaGuia.Height = 225 * If(Val(msknrLinha.Text) > glfMaxLinhaVisivel, glfMaxLinhaVisivel, Val(msknrLinha.Text))

                    picGuia.Width = msknrColuna.Text * 120 + 40
                    picGuia.Height = msknrLinha.Text * 225

                    picBordaEscalaH.ScaleMode = 1
                    picEscalaH.ScaleMode = 1
                    picBordaGeral.ScaleMode = 1

                    picBordaEscalaH.Enabled = True
                    ' Scrolling is reset before the rulers are redrawn, so the guide, rulers and
                    ' scroll bars all restart from the origin.
                    hsbScroll.Value = 0
                    vsbScroll.Value = 0

                    zzzEscalaVertical(0, picBordaGuia.Top, picBordaGuia.Height, picBordaEscalaV, picEscalaV, msknrLinha.Text)
                    zzzEscalaHorizontal(CShort(picBordaGuia.Left) + 12.5, 0, picBordaGuia.Width, picBordaEscalaH, picEscalaH, msknrColuna.Text)

                    ' Max is the part of the canvas below the visible border. It is zero or less
                    ' when every line fits.
                    vsbScroll.Max = picGuia.Height - picBordaGuia.Height
                    vsbScroll.BringToFront()
                    hsbScroll.Max = picGuia.Width - picBordaGuia.Width

                    ' The fields form opens only after a form code is entered, and only if it is
                    ' not already visible.
                    If mskcdRelatorio.Text <> "" AndAlso Not glfFormCampos.Visible Then

                        glfFormCampos.Controlador.Relatorio = Controlador.glfTpRelatorio

                        modXLIB.glbParametro = Controlador.glfTpRelatorio

                        ' passando os detalhes do formulario a ser parametrizado para o frmParaRelCadastroCampo
                        glfFormCampos.HwndPai = Me.hWnd
                        glfFormCampos.Top = Me.Top
                        glfFormCampos.Left = Me.Left + (Me.Width - glfFormCampos.Width / 2)

                        glfFormCampos.Show(0, Nothing)

                    End If

            End Select

        Catch ob_Erro As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        Call Controlador.sbbButtonBar_Exclui()

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Try

            Dim li_Valor As Integer

            ' inicializando a procura de altura máxima do formulario - para grava na MRERQEXT
            Controlador.glfMaximoAlturaRepetidos = 0
            Controlador.glfMaximoAlturaRepetidosLabel = String.Empty

            ' The loop starts at 1 because slot 0 belongs to the design-time label. The > 0 test
            ' skips continuation rows (0) and removed fields (-1).
            For iCtr As Integer = 1 To UBound(Me.glfPosicaoCampo)

                If Me.glfPosicaoCampo(iCtr).nrCampoBoletim > 0 Then

                    ' achando o maximo de altura que o campo ocuparar em todos seus repetidos
                    li_Valor = Me.glfPosicaoCampo(iCtr).nrlinha / Me.lblnmCampo.Height + Me.glfPosicaoCampo(iCtr).nrRepeticoes

                    ' li_Valor is the field's row plus its repetitions. The largest value and that
                    ' field's header label are stored in the controller before it saves.
                    If li_Valor > Controlador.glfMaximoAlturaRepetidos Then

                        Controlador.glfMaximoAlturaRepetidos = li_Valor
                        Controlador.glfMaximoAlturaRepetidosLabel = Me.glfPosicaoCampo(iCtr).dsLabelCabecalho

                    End If

                End If

            Next

            Call Controlador.sbbButtonBar_Grava()

        Catch Excecao As Exception

            ' If anything above fails, control goes here and the controller's save is not reached.
            ExibeException(Nothing)

        End Try

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Try

            For I As Integer = 1 To UBound(glfPosicaoCampo)

                If glfPosicaoCampo(I).nrCampoBoletim >= 0 Then

                    Try

                        ' The Try ignores slots whose label is already unloaded.
                        lbldsCampo.Unload(I)

                    Catch
                    End Try

                End If

            Next

            hsbScroll.Value = 0
            vsbScroll.Value = 0

            glfFormCampos.Hide()

        Catch ob_Erro As Exception

            supTrataErro(Err, Nothing)

        End Try

        ' This runs after the Try block, so the controller clears even when the loop fails.
        Call Controlador.sbbButtonBar_Limpa()

    End Sub

    Private Sub txtnmRelatorio_Leave() Handles txtnmRelatorio.Leave
        Call Controlador.txtnmRelatorio_Leave()
    End Sub

    Private Sub vsbScroll_Change() Handles vsbScroll.Change

        ' Shifts the guide and the vertical ruler together, as the horizontal scroll does.
        picGuia.Top = -vsbScroll.Value
        picEscalaV.Top = -vsbScroll.Value

    End Sub
    Private Sub zzzAjustaPictureBox(ByVal pPicture As VBLibrary.VB6PictureBox, ByVal pBorderStyle As VBLibrary.VB6BorderStyleConstants, ByVal pEnabled As Boolean, ByVal pFontName As String, ByVal pFontSize As Single)
        pPicture.AutoRedraw = True
        pPicture.AutoSize = False
        pPicture.FontBold = False
        pPicture.TabStop = False
        pPicture.BorderStyle = pBorderStyle
        pPicture.Enabled = pEnabled
        pPicture.FontName = pFontName
        pPicture.FontSize = pFontSize
        pPicture.ForeColor = Drawing.Color.Black
    End Sub
    ''' <summary>
    ''' Converts mouse-up coordinates, which are relative to the label, into a snapped position on
    ''' the canvas.
    ''' </summary>
    Private Sub zzzCalcularPosicaoLabel(ByVal parIndex As Short, ByRef parX As Single, ByRef parY As Single)

        parX += lbldsCampo(parIndex).Left

        parX = If(parX - glfDragX < 0, 0, parX - glfDragX)

        ' Snaps X to whole characters after a 15 offset. With a character width of 120, 1000
        ' becomes (985 \ 120) * 120 = 960.
        parX = (CLng(parX - 15) \ CLng(picEscalaH.TextWidth("A"))) * picEscalaH.TextWidth("A")
        parY = (CLng(parY) \ 225) * 225

        parY += lbldsCampo(parIndex).Top

        ' zzzMontaCampoMultLinha may replace parX and parY, so clamping to the canvas has to come
        ' after it.
        If glfPosicaoCampo(parIndex).tpCampo = "M" Then Call zzzMontaCampoMultLinha(parIndex, parX, parY)

        parX = If(parX + lbldsCampo(parIndex).Width > picGuia.Width, picGuia.Width - lbldsCampo(parIndex).Width - 2, parX)
        parY = If(parY + lbldsCampo(parIndex).Height > picGuia.Height, picGuia.Height - lbldsCampo(parIndex).Height - 2, parY)

        If parY < 0 Then parY = 0
        If parX < 0 Then parX = 0

    End Sub
    ''' <summary>
    ''' Draws the horizontal ruler into pEscala at one character width per column. Every column gets
    ''' a short tick, and every 5th column gets a tall tick and a number.
    ''' </summary>
    Private Sub zzzEscalaHorizontal(ByVal pLeftBorda As Short, ByVal pTopBorda As Short, ByVal pWidthBorda As Short, ByVal pBorda As VBLibrary.VB6PictureBox, ByVal pEscala As VBLibrary.VB6PictureBox, ByVal pnrColuna As Short)
        ' Definindo o tamanho das principais variáveis usadas para controlar a escala. 
        ' pAlturaLetrasEmTwips = tamanho exato em Twips para uma coluna. 
        ' pLarguraLetrasEmTwips = tamanho de uma letra da régua no tamanho normal, 
        'diminuindo 1/3 dela três letras fica com 2/3 da 
        ' pLarguraLetrasEmTwipsMetade = com o página em 2/3 um metro de campo (100 caracteres) 
        'cabem 150 letras, ou coluna. 
        Dim pAlturaLetrasEmTwips As Single
        Dim pLarguraLetrasEmTwips As Single
        Dim pAlturaTracoCurto As Single
        Dim pLarguraLetrasEmTwipsMetade As Single
        ' contador de colunas. 
        Dim IX As Integer

        ' calculando as variáveis 
        pAlturaLetrasEmTwips = pBorda.TextHeight("A")
        pLarguraLetrasEmTwips = pBorda.TextWidth("A")
        pAlturaTracoCurto = pAlturaLetrasEmTwips / 7
        'deixando a escala um pouco maior 
        pLarguraLetrasEmTwipsMetade = pLarguraLetrasEmTwips + 10

        ' inicializando posição da escala. 
        ' colocando um pixel a mais para assegurar que vai caber todas as colunas. 
        pBorda.Move(pLeftBorda, pTopBorda, pWidthBorda, pAlturaLetrasEmTwips)
        pEscala.Move(0, 0, pLarguraLetrasEmTwips * pnrColuna + 1.5, pAlturaLetrasEmTwips)

        ' inicializando o picEscalaH  
        pEscala.Line(VBLibrary.VBRUN.GraphicsOptions.BoxFilled, 0, 0, pEscala.Width, pEscala.Height, pEscala.BackColor)

        'colocando os separadores da muda lateral 
        pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), 0, 15, 0, pEscala.Height, 0)

        ' colocando as colunas na régua (1 metro ou 100 caracteres) 
        For IX = 1 To pnrColuna

            ' imprime o pLarguraLetrasEmTwipsMetade a cada 5 colunas e um traço sobre a régua. 
            If (IX Mod 5) = 0 Then
                'colocando o cabeçalho sobre a escala. 
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), pLarguraLetrasEmTwipsMetade, 15, pLarguraLetrasEmTwipsMetade, pEscala.Height, Color.Black)
                ' quebrando o traço do cabeçalho nas casas de 10 colunas, para ficar facil de 
                'visualizar, melhorando a escala.
                If (IX Mod 10) <> 0 Then
                    ' On multiples of 5 that are not multiples of 10, the top half of the tick is
                    ' painted over with the back colour, so multiples of 10 stand out as
                    ' full-height marks.
                    pEscala.Line(VBLibrary.VBRUN.GraphicsOptions.BoxFilled, _
                                 pLarguraLetrasEmTwipsMetade, 0, _
                                 pLarguraLetrasEmTwipsMetade + pLarguraLetrasEmTwips, pEscala.Height / 2, _
                                 pEscala.BackColor)
                End If
                ' imprime a cada 10 colunas um traço sobre a régua mais alto que os outros e define 
                'o número da mesma. 
            ElseIf (IX Mod 10) = 0 Then
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), pLarguraLetrasEmTwipsMetade, pAlturaTracoCurto, _
                    pLarguraLetrasEmTwipsMetade, pEscala.Height, Color.Black)
            Else
                ' imprime um traço sobre a escala entre os números.
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), pLarguraLetrasEmTwipsMetade, pEscala.Height, _
                    pLarguraLetrasEmTwipsMetade, pEscala.Height - 30, Color.Black)
            End If

            ' numerando a régua de 5 em cinco, fica mais fácil de visualizar e portanto menos 
            'cansativo aos olhos. 
            If (IX Mod 5) = 0 Then
                ' Centres the number on its tick. For 15, the two digits shift it left by 1.25
                ' character widths, plus 40.
                pEscala.CurrentX = pLarguraLetrasEmTwipsMetade - pLarguraLetrasEmTwips / 2 * _
                                               (VBLibrary.VB6Methods.Len6(CStr(IX)) + 0.5) - 40
                pEscala.CurrentY = pAlturaTracoCurto - 35
                pEscala.PrintLine(IX)
            End If

            ' Moves on by one character width for the next column.
            pLarguraLetrasEmTwipsMetade += pLarguraLetrasEmTwips

        Next IX

        ' The variable is reused here as the x of the ruler's right border.
        pLarguraLetrasEmTwipsMetade = pBorda.Width - 20

        'colocando a borda direira da escala da régua
        pBorda.Line(VBLibrary.VBRUN.GraphicsOptions.BoxFilled, pLarguraLetrasEmTwipsMetade, 15, _
                    pLarguraLetrasEmTwipsMetade, pBorda.Height, 0)

    End Sub
    ''' <summary>
    ''' Draws the vertical ruler, one row of 255 per line, with ticks and numbers every 5 as on the
    ''' horizontal ruler.
    ''' </summary>
    Private Sub zzzEscalaVertical(ByVal pLeftBorda As Short, ByVal pTopBorda As Short, ByVal pHeightBorda As Short, ByVal pBorda As VBLibrary.VB6PictureBox, ByVal pEscala As VBLibrary.VB6PictureBox, ByVal pnrLinha As Short)

        Dim pAlturaLetrasEmTwips As Single
        Dim pLarguraLetrasEmTwips As Single
        Dim IX As Integer

        pAlturaLetrasEmTwips = pBorda.TextHeight("A")
        pLarguraLetrasEmTwips = pBorda.TextWidth("A")

        pEscala.CurrentY = 0
        pEscala.CurrentX = 0

        pEscala.Top = 0
        pEscala.Left = 0
        pEscala.Height = 255 * pnrLinha + 1.5
        pEscala.Width = pAlturaLetrasEmTwips

        pBorda.Height = pHeightBorda
        pBorda.Width = pEscala.Width
        pBorda.Top = pTopBorda
        pBorda.Left = pLeftBorda

        ' valor do priemero linha, 255 é o valor de uma linha
        Dim pLinha As Single = 255
        Dim pColuna As Single = pEscala.CurrentX + (pLarguraLetrasEmTwips / 2)

        pEscala.Line(VBLibrary.VBRUN.GraphicsOptions.BoxFilled, 0, 0, pEscala.Width, pEscala.Height, pEscala.BackColor)
        'colocando os separadores de coluna da régua
        pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), 15, 0, pEscala.Width, 0, 0)

        For IX = 1 To pnrLinha
            pEscala.CurrentY = pLinha
            pEscala.CurrentX = pColuna

            If IX Mod 5 = 0 Then
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), 15, pLinha, pEscala.Width, pLinha, Color.Black)
                If (IX Mod 10 <> 0) Then
                    ' apagando o traço para distinguir linha de 10 origem em 0 com a linha de 10 de origem em 5
                    pEscala.Line(VBLibrary.VBRUN.GraphicsOptions.BoxFilled, _
                                 0, pLinha + pAlturaLetrasEmTwips / 2, _
                                 pLarguraLetrasEmTwips / 2, pLinha - pAlturaLetrasEmTwips / 2, _
                                 pEscala.BackColor)
                End If
            ElseIf (IX Mod 10) = 0 Then
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), 15, pLinha, pEscala.Width, pLinha, Color.Black)
            Else
                'colocando uma pequena seta para direita  
                pEscala.Line(CType(0, VBLibrary.VBRUN.GraphicsOptions), pEscala.Width - 30, pLinha, _
                    pEscala.Width, pLinha, Color.Black)
            End If

            pLinha += 255

            pEscala.CurrentY = pLinha

            If IX Mod 5 = 0 Then
                pEscala.CurrentX = 5
                ' acertando a ordem das linhas de 5 em 5, fica mais facil de contar as linhas
                pEscala.CurrentY = pLinha - 255 - 164.51612903225805
                ' "@@" right-aligns the number in two characters, so 5 and 10 line up.
                pEscala.PrintLine(VBLibrary.VB6Methods.Format6(IX, "@@", 0, 0))
                pEscala.CurrentY = pLinha
            End If

            ' Every branch leaves CurrentY at pLinha, so the next row starts 255 lower.
            pLinha = pEscala.CurrentY
        Next IX

    End Sub
    ''' <summary>
    ''' Lays a field out over several canvas rows when its size is larger than the form's column
    ''' count. The field's own label takes the first row and disabled continuation labels fill the
    ''' rows below. X and Y are ByRef and may be replaced by a stored or reset position before
    ''' drawing.
    ''' </summary>
    Private Sub zzzMontaCampoMultLinha(ByVal Index As Short, ByRef X As Single, ByRef Y As Single)

        Dim nrQuantidadeLinhaCampo As Double
        Dim txCaracteres As String = ""

        Try

            If glfPosicaoCampo(Index).vlTamanhoCampo > Val(msknrColuna.Text) Then

                ' achando o total de colunas do campo deduzindo um certo valor em cada item de
                ' correção de posição horizontal
                Dim nrTotalColunasCampo As Short = If(Val(msknrColuna.Text) - ((X * 2) \ 120) <= 3, 3, Val(msknrColuna.Text) - ((X * 2) \ 120))
                nrQuantidadeLinhaCampo = glfPosicaoCampo(Index).vlTamanhoCampo / nrTotalColunasCampo

                ' Rounds the line count up. A size of 150 over 60 columns gives 2.5, which becomes
                ' 3 lines; an exact 2.0 stays 2.
                If nrQuantidadeLinhaCampo <> Int(nrQuantidadeLinhaCampo) Then

                    nrQuantidadeLinhaCampo = CDbl(Strings.Left(CStr(nrQuantidadeLinhaCampo), InStr(1, SULibrary.modSUSQL.supConverteNumeroFormatoAmericano(nrQuantidadeLinhaCampo), ".", vbTextCompare))) + 1

                End If

                ' testar se o campo MULTI bate contra o final do formulário
                If (Y \ 225) + nrQuantidadeLinhaCampo > Val(msknrLinha.Text) Then

                    Dim bo_AchouCampoPosicao As Boolean = False

                    For li_Posicao As Integer = 1 To UBound(glfPosicao)

                        If glfPosicao(li_Posicao).Index = Index Then

                            bo_AchouCampoPosicao = True

                            Y = glfPosicao(li_Posicao).nrlinha

                            ' The retry with the stored column and row happens only when X
                            ' changed. When X is equal, the stored row is kept and layout goes on.
                            If X <> glfPosicao(li_Posicao).nrColuna Then

                                X = glfPosicao(li_Posicao).nrColuna

                                zzzMontaCampoMultLinha(Index, X, Y)
                                Exit Sub

                            End If

                        End If

                    Next

                    If bo_AchouCampoPosicao = False AndAlso (X <> 0 OrElse Y <> 0) Then

                        supSMsgBox("O campo multilinha ultrapassa a borda inferior do formulário." & vbNewLine & _
                                   "Será posicionado no topo do formulário.", vbExclamation)

                        vsbScroll.Value = 0
                        Y = 0
                        X = 0

                        ' Each retry runs the whole layout again with the new position, so the
                        ' caller's X and Y end up holding it.
                        zzzMontaCampoMultLinha(Index, X, Y)
                        Exit Sub

                    End If

                End If

                ' montando string para colocar o tamanho do campo na picture que contem o formulario

                ' colocando informações para o usuario na ultima coluna do formulario
                txCaracteres = New String("X"c, nrTotalColunasCampo)
                Dim stqtLinhas As String = " ** " & nrQuantidadeLinhaCampo & " Linhas ** "
                ' Centres the banner in the row of X's. With 60 columns and " ** 3 Linhas ** " (16
                ' characters), it starts at 30 - 8 = 22. A start below 1 is clamped to 1.
                Mid(txCaracteres, If(nrTotalColunasCampo \ 2 - Len(stqtLinhas) \ 2 < 1, 1, nrTotalColunasCampo \ 2 - Len(stqtLinhas) \ 2), Len(stqtLinhas)) = stqtLinhas

            Else

                ' The field fits in one row, so nrQuantidadeLinhaCampo stays 0 and the loop below
                ' creates no continuation rows.
                txCaracteres = New String("X"c, CInt(glfPosicaoCampo(Index).vlTamanhoCampo))

            End If

            ' Removes this field's earlier continuation rows first, so a move or resize leaves
            ' none of the old rows behind.
            Call zzzRetiraImagensMultiLinha(Index)

            ' fazendo a parte de cima do campo (-1) pois a debaixo está fixa fora do loop
            For txIndex As Double = 1 To nrQuantidadeLinhaCampo - 1

                Dim txUBound As Integer = UBound(glfPosicaoCampo) + 1

                ' carrega o próximo campo linha
                lbldsCampo.Load(txUBound)
                ' Keeps glfPosicaoCampo as long as the label array, so every loaded label index
                ' has a slot.
                VBLibrary.VB6ArrayMethods.RedimPreserve6(glfPosicaoCampo, 0, txUBound)

                ' Tag holds the owning field's index, and the slot's nrCampoBoletim is set to 0
                ' below. zzzRetiraImagensMultiLinha uses both marks to find these rows later.
                lbldsCampo(txUBound).Tag = Index
                lbldsCampo(txUBound).Visible = True

                lbldsCampo(txUBound).Enabled = False
                lbldsCampo(txUBound).Caption = txCaracteres

                lbldsCampo(txUBound).Move(X, Y + (225 * txIndex), Single.MinValue, Single.MinValue)
                ' colocando o campo debaixo da tarja - não sobrepondo o campo
                lbldsCampo(txUBound).ZOrder(1)

                ' colocando o "código" do boletim para 0, astim o grava vai saber que ele é igual atual
                glfPosicaoCampo(txUBound).nrCampoBoletim = 0

            Next

            ' saber se o campo sendo atualizado (Movido) já foi posicionado
            Dim bo_AchouCampoPosicao1 As Boolean = False

            ' glfPosicao keeps the last column and row of each multi-line field, with one entry
            ' per Index. The loops start at 1, so slot 0 is never read.
            For li_Posicao As Integer = 1 To UBound(glfPosicao)

                If glfPosicao(li_Posicao).Index = Index Then

                    bo_AchouCampoPosicao1 = True
                    ' O campo já existe na Array
                    glfPosicao(li_Posicao).nrColuna = X
                    glfPosicao(li_Posicao).nrlinha = Y

                End If

            Next

            If Not bo_AchouCampoPosicao1 Then

                ' Appends an entry the first time this field is placed.
                Dim li_Posicao As Integer = UBound(glfPosicao) + 1
                ReDim Preserve glfPosicao(li_Posicao)

                glfPosicao(li_Posicao).Index = Index
                glfPosicao(li_Posicao).nrColuna = X
                glfPosicao(li_Posicao).nrlinha = Y

            End If

            lbldsCampo(Index).Caption = txCaracteres

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds one canvas label per slot, starting at 1. Each slot uses the first TabBoletim entry
    ''' after the first one that has the same nrCampoBoletim. Slots with no match get no label.
    ''' </summary>
    Private Sub zzzMontaLayOut()


        Try

            Dim liIndex As Short

            For iCtr As Integer = 1 To UBound(glfPosicaoCampo)

                liIndex = glfPosicaoCampo(iCtr).nrCampoBoletim

                ' pula a primeira ocorrencia pois faz referencia ao Tipo/Subtipo de registro
                For Each tgBoletim In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = liIndex)

                    ' funcao utiliza campo Index para mostrar o caption apropriado
                    lbldsCampo.Load(iCtr)
                    lbldsCampo(iCtr).Caption = Controlador.funObtemCaptionCanvas(glfPosicaoCampo(iCtr), tgBoletim)


                    If tgBoletim.tpCampo = "M" Then
                        zzzMontaCampoMultLinha(CShort(iCtr), glfPosicaoCampo(iCtr).nrColuna, glfPosicaoCampo(iCtr).nrlinha)
                    End If

                    lbldsCampo(iCtr).Visible = True
                    lbldsCampo(iCtr).Tag = iCtr
                    'nZCampo_glfPosicaoCampo é repetido, vale a ultima repetição, 
                    'para que seja 000 - incluido para forçar a simplificação de repetidos
                    '000 causa entrar no Mouse Move
                    lbldsCampo(iCtr).Enabled = True

                    lbldsCampo(iCtr).Move(glfPosicaoCampo(iCtr).nrColuna, glfPosicaoCampo(iCtr).nrlinha, Single.MinValue, Single.MinValue)

                    ' saindo do loop
                    Exit For

                Next

            Next

        Catch Excecao As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub
    Private Sub zzzMostraPosicaoCampo(ByVal Index As Short)
        ' Shows the position as character column and line. For example, nrlinha 450 shows Y = 2.
        Dim icColuna As Long = glfPosicaoCampo(Index).nrColuna \ picEscalaH.TextWidth("A")
        Dim inLinha As Integer = (glfPosicaoCampo(Index).nrlinha \ 225) '(15 * 15)

        lblPosicaoCampo.Caption = String.Format("Posição Campo: X = {0}; Y = {1}", icColuna, inLinha)

    End Sub
    ''' <summary>
    ''' Opens the field settings for one label and applies the result. "EXCLUI" removes the field;
    ''' any other non-empty operation rebuilds the caption according to the field type.
    ''' </summary>
    Private Sub zzzParametroCampo(ByVal Index As Short)

        ' carrega todos os dados do campo selecionado no frmRelCadastroCampo
        Controlador.subParametroCampoPreparaVariaveis(Index, lbldsCampo(Index).Caption)

        ' gravando a cor atual do campo do relatorio
        Dim corOriginalTexto As Drawing.Color = lbldsCampo(Index).ForeColor
        ' Both colours are saved so they can be restored once the settings call returns.
        Dim corOriginalFundo As Drawing.Color = lbldsCampo(Index).BackColor

        ' deixando o cor do lblCampo azul
        lbldsCampo(Index).BackColor = VBLibrary.VB6Support.FromOleColor6(QBColor(1))

        ' abrindo a janela de parâmetro do campo
        Controlador.subParametroCampoAbreForm(0, 0, glfPosicaoCampo(Index).nrlinha)

        ' retornando a cor original do lblCampo
        lbldsCampo(Index).ForeColor = corOriginalTexto
        lbldsCampo(Index).BackColor = corOriginalFundo

        ' atualiza as variaveis de sa[ida e iniciliza as proximas variaveis com zeros se tiver que
        ' excluir o campo x.x desse relatório
        Controlador.subParametroCampoAtualizaVariaveis(Index)

        If glbParametroCampo.inOperacao = "EXCLUI" Then

            ' excluiu o campo desse relatório

            ' liberando o picture box que contem o nome do campo e o campo multilinha se tiver aberto
            Call zzzRetiraImagensMultiLinha(CShort(Val(lblnmCampo.Tag)))

            lblnmCampo.Tag = -1

            lbldsCampo.Unload(Index)


        ElseIf glbParametroCampo.inOperacao <> "" Then


            ' atualizou só uma ocorrencia desse campo, portanto verificar se tem repetidos de códigos

            Select Case glfPosicaoCampo(Index).tpCampo

                Case "N"

                    ' calculando o tamanho do numeric
                    If Not glfPosicaoCampo(Index).inImprimeDescricao Then

                        lbldsCampo(Index).Caption = Controlador.funFormataCampo(glfPosicaoCampo(Index).vlTamanhoCampo,
                                        glfPosicaoCampo(Index).vlDecimaisCampo,
                                          glfPosicaoCampo(Index).inMascaraCampo)

                    Else

                        lbldsCampo(Index).Caption = New String("X"c, CInt(glfPosicaoCampo(Index).vlTamanhoCampo))

                    End If

                Case "D"

                    'calculando o tamanho da Data
                    lbldsCampo(Index).Caption = "DD/MM/AAAA"

                Case "M"

                    'CALCULANDO O TAMANHO DO CAMPO MULTILINHA - CRIANDO O FORMATO DA GRADE
                    zzzMontaCampoMultLinha(Index,
                                           glfPosicaoCampo(Index).nrColuna,
                                           glfPosicaoCampo(Index).nrlinha)

                Case Else

                    ' Fields numbered 9999 show dsConteudoInformado instead of X's.
                    If glfPosicaoCampo(Index).nrCampoBoletim = 9999 Then
                        lbldsCampo(Index).Caption = glfPosicaoCampo(Index).dsConteudoInformado
                    Else
                        lbldsCampo(Index).Caption = New String("X"c, CInt(glfPosicaoCampo(Index).vlTamanhoCampo))
                    End If

            End Select

            ' Errors from slots with no loaded label are skipped. Every non-9999 field whose label
            ' has the same Top gets this nrRepeticoes.
            On Error Resume Next

            ' testando se é campo fixo do formulário como: código/nome do posto
            If Not glfPosicaoCampo(Index).nrCampoBoletim = 9999 Then

                ' pegando o codigo da repetição e colocando na variavel a partir do label lbldsCampo(Index)
                For li_Index As Integer = LBound(glfPosicaoCampo) To UBound(glfPosicaoCampo)

                    If (Not glfPosicaoCampo(li_Index).nrCampoBoletim = 9999) And
                            (lbldsCampo(li_Index).Top = lbldsCampo(Index).Top) Then

                        glfPosicaoCampo(li_Index).nrRepeticoes = glbParametroCampo.nrRepeticoes

                    End If

                Next

            End If

            On Error GoTo 0

        End If

    End Sub

    ''' <summary>
    ''' Unloads every continuation row whose slot has nrCampoBoletim 0 and whose label Tag equals
    ''' Index. The Try around each slot lets the loop go on past slots that have no loaded label.
    ''' </summary>
    Private Sub zzzRetiraImagensMultiLinha(ByVal Index As Short)

        ' retirando a imagem dos campos multilinha se tem algum      
        For ix As Integer = 0 To UBound(glfPosicaoCampo)

            Try

                If glfPosicaoCampo(ix).nrCampoBoletim = 0 And VBLibrary.VB6VariantMethods.IsObject6(lbldsCampo(ix)) Then

                    If lbldsCampo(ix).Tag = CStr(Index) Then

                        lbldsCampo.Unload(ix)
                        ' Setting -1 stops this slot from matching again. It also keeps the slot
                        ' out of the tests in Grava and Limpa.
                        glfPosicaoCampo(ix).nrCampoBoletim = -1

                    End If

                End If

            Catch

            End Try

        Next

    End Sub

#End Region

End Class
