' Lets the user set up a label print layout on a paper-like canvas. The canvas (picEtiqueta) sits
' inside a clipping frame (picBordaEtiqueta), with rulers on two sides, scrollbars, and one
' lbldsCampo label per field. Field positions live in the controller's glfPosicaoCampo array,
' which the form reads and writes through a property, so a label's control index must equal its
' array index. Most events are passed to the clrParametroEtiqueta controller, which is created on
' first use and given references to the form's controls. The form itself handles geometry:
' snapping fields to 225-unit rows, keeping them inside the canvas, drawing rulers, stacking
' repetition copies, and adding fields dragged from the companion field-list form that tab 1
' shows.
Imports CM.Comum
Imports SULibrary
Imports VBLibrary

Partial Friend Class frmParametroEtiqueta
    Implements ISUFormControlado(Of clrParametroEtiqueta)


    ''' <summary>
    ''' Backing field for glfFormCampos; code reads it only through that property.
    ''' </summary>
    Private glfFormCampos_Lazy As frmParametroRelCadastroCampo
    ''' <summary>
    ''' Filled only by the Controlador getter. Every handler goes through that getter, so the
    ''' controller exists before any forwarded call runs.
    ''' </summary>
    Private glfControlador As clrParametroEtiqueta
    ''' <summary>
    ''' Index of the field label last pressed. glfDragX holds the press point's horizontal offset
    ''' inside that label; it is subtracted on drop so the label stays where it was grabbed instead
    ''' of its left edge jumping to the cursor.
    ''' </summary>
    Private glfDragIndex As Short
    Private glfDragX As Short
    ''' <summary>
    ''' Form_Load sets these to 69 columns and 10 rows. Opening tab 1 caps the frame at these counts
    ''' while the canvas may be larger and is reached by scrolling.
    ''' </summary>
    Private glfMaxColVisivel As Short
    Private glfMaxLinVisivel As Short
    ''' <summary>
    ''' Set on MouseDown; MouseUp moves the label only while it is True.
    ''' </summary>
    Private glfOk As Boolean

    Public ReadOnly Property Controlador() As clrParametroEtiqueta Implements ISUFormControlado(Of clrParametroEtiqueta).Controlador
        Get
            ' Lazy creation: the first access builds and stores the controller, and later accesses
            ' reuse the same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrParametroEtiqueta Implements ISUFormControlado(Of clrParametroEtiqueta).CriaAssociaControlador
        ' Passes the form itself plus references to its controls, so the controller reads and
        ' writes them directly. A call from outside the Controlador getter would build a second
        ' controller that is not stored.
        Return New clrParametroEtiqueta(Me) With {
            .cboTipoImpressao = cboTipoImpressao,
            .picPrincipal = picPrincipal,
            .cboTipoImpressora = cboTipoImpressora,
            .panPagina1 = panPagina1,
            .panPagina2 = panPagina2,
            .picEscalaH = picEscalaH,
            .picEscalaV = picEscalaV,
            .picBordaGeral = picBordaGeral,
            .picBordaEscalaH = picBordaEscalaH,
            .picBordaEscalaV = picBordaEscalaV,
            .picBordaEtiqueta = picBordaEtiqueta,
            .picEtiqueta = picEtiqueta,
            .lblnmCampo = lblnmCampo,
            .mskcdRelatorio = mskcdRelatorio,
            .sbbButtonBar = sbbButtonBar,
            .txtnmRelatorio = txtnmRelatorio,
            .msknrLinhaEtiqueta = msknrLinhaEtiqueta,
            .msknrColunaEtiqueta = msknrColunaEtiqueta,
            .msknrOcorrEtiqueta = msknrOcorrEtiqueta,
            .msknrEtiquetaVertical = msknrEtiquetaVertical,
            .msknrLinhaEntreEtiqueta = msknrLinhaEntreEtiqueta,
            .msknrColunaEntreEtiqueta = msknrColunaEntreEtiqueta,
            .mskNumeroVias = mskNumeroVias,
            .chkNotaFiscal = chkNotaFiscal}
    End Function

    Friend Property glfFormCampos() As frmParametroRelCadastroCampo
        Get
            ' Reads go through AutoNewForm6 with the backing field; the setter below replaces the
            ' field directly.
            Return VB6SpecialMethods.AutoNewForm6(Of frmParametroRelCadastroCampo)(glfFormCampos_Lazy)
        End Get
        Set(ByVal valor As frmParametroRelCadastroCampo)
            glfFormCampos_Lazy = valor
        End Set
    End Property

    Private Property glfPosicaoCampo() As glbPosicaoCampo()
        Get
            ' No local copy is kept, so any entry changed here is the same one the controller's
            ' include, save and parameter routines see. Loops in this form use entries from index
            ' 1.
            Return Controlador.glfPosicaoCampo
        End Get
        Set(ByVal valor As glbPosicaoCampo())
            Controlador.glfPosicaoCampo = valor
        End Set
    End Property

    Private Sub cboTipoImpressao_Leave() Handles cboTipoImpressao.Leave
        Controlador.cboTipoImpressao_Leave()
    End Sub

    Private Sub cboTipoImpressora_Leave() Handles cboTipoImpressora.Leave
        Controlador.cboTipoImpressora_Leave()
    End Sub

    ''' <summary>
    ''' Hides the floating name label as soon as the mouse passes over it, so it never stays under
    ''' the cursor.
    ''' </summary>
    Public Sub lblnmCampo_MouseMove(ByRef Button As Short,
                                    ByRef Shift As Short,
                                    ByRef x As Single,
                                    ByRef Y As Single) Handles lblnmCampo.MouseMove
        lblnmCampo.Visible = False
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles MyBase.KeyDown
        ' Key presses, focus changes and mouse moves on the form, page panel and frames are passed
        ' to the controller unchanged.
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub


    Private Sub Form_Load() Handles MyBase.Load

        ' The controller's load runs before the fixed layout below and outside the Try block, so
        ' its errors are not handled here.
        Controlador.Form_Load()

        Try
            picPrincipal.Top = 1820
            picPrincipal.Left = 70
            picPrincipal.Width = 9075
            picPrincipal.Height = 3495

            panPagina1.Width = 8895
            panPagina1.Height = 3000

            panPagina2.Width = 8895
            panPagina2.Height = 3000

            ' Rulers use Arial 7 with no border. The frames use Courier 9.75, and only
            ' picBordaGeral is left enabled.
            Call zzzAjustaPictureBox(picEscalaH, VB6BorderStyleConstants.VB6NoBorder, False, "Arial", 7)
            Call zzzAjustaPictureBox(picEscalaV, VB6BorderStyleConstants.VB6NoBorder, False, "Arial", 7)
            Call zzzAjustaPictureBox(picBordaGeral, VB6BorderStyleConstants.VB6FixedSingle, True, "Courier", 9.75)
            Call zzzAjustaPictureBox(picBordaEscalaH, VB6BorderStyleConstants.VB6NoBorder, False, "Courier", 9.75)
            Call zzzAjustaPictureBox(picBordaEscalaV, VB6BorderStyleConstants.VB6NoBorder, False, "Courier", 9.75)
            ' Ruler backgrounds copy their frames so that the filled erase boxes drawn by
            ' zzzEscalaHorizontal and zzzEscalaVertical blend in.
            picEscalaH.BackColor = picBordaEscalaH.BackColor
            picEscalaV.BackColor = picBordaEscalaV.BackColor

            glfMaxColVisivel = 69
            glfMaxLinVisivel = 10

            picBordaGeral.Height = 2475

            ' Insets the frame by one text height of picBordaGeral's font on both axes. The frame
            ' starts at 69 × 120 = 8280 wide and 225 × 10 = 2250 high: 120 units per column and
            ' 225 per row.
            picBordaEtiqueta.Top = picBordaGeral.TextHeight("A")
            picBordaEtiqueta.Left = picBordaGeral.TextHeight("A")
            picBordaEtiqueta.Width = glfMaxColVisivel * 120
            picBordaEtiqueta.Height = 225 * glfMaxLinVisivel

            picEtiqueta.Top = 0
            picEtiqueta.Left = 0
            ' Starting canvas width only; opening tab 1 recomputes it from the column count.
            picEtiqueta.Width = 15900
            picEtiqueta.BorderStyle = VB6BorderStyleConstants.VB6NoBorder

            ' Scrollbars sit 10 units outside picBordaGeral and match its width or height.
            hsbScroll.Left = picBordaGeral.Left
            hsbScroll.Width = picBordaGeral.Width
            hsbScroll.Top = picBordaGeral.Height + picBordaGeral.Top + 10
            vsbScroll.Top = picBordaGeral.Top
            vsbScroll.Left = picBordaGeral.Left + picBordaGeral.Width + 10
            vsbScroll.Height = picBordaGeral.Height
            vsbScroll.Width = 240

            ' Vertical steps are one row (225) and two rows (450), so scrolling stays on the row
            ' grid. Max stays 0 until tab 1 sizes the canvas.
            vsbScroll.LargeChange = 450
            vsbScroll.SmallChange = 225
            vsbScroll.Min = 0
            vsbScroll.Max = 0

            ' Horizontal steps are one and five character widths of the ruler font.
            hsbScroll.LargeChange = picEscalaH.TextWidth("A") * 5
            hsbScroll.SmallChange = picEscalaH.TextWidth("A")
            hsbScroll.Min = 0
            hsbScroll.Max = 0

        Catch e As Exception
            Call supTrataErro(Err, Nothing)
        End Try

    End Sub

    Private Sub Form_MouseMove(ByRef Button As Short,
                               ByRef Shift As Short,
                               ByRef x As Single,
                               ByRef Y As Single) Handles MyBase.MouseMove

        Controlador.Form_MouseMove(Button, Shift, x, Y)

    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload

        ' Closes the companion field-list form along with this one.
        Call supFechaForm(glfFormCampos)

    End Sub

    Private Sub hsbScroll_Change() Handles hsbScroll.Change
        ' Canvas and horizontal ruler shift by the same amount so ruler ticks stay over their
        ' columns. Value runs from 0 to the Max set when tab 1 opens.
        picEtiqueta.Left = -hsbScroll.Value
        picEscalaH.Left = -hsbScroll.Value
    End Sub

    Private Sub lbldsCampo_DblClick(ByRef Index As Short) '---> n~ao funciona no migrador devido a utiliza‡~ao de ControlArray
        ' Double-click opens the field parameter dialog for that label.
        Call zzzParametroCampo(Index)
    End Sub

    Private Sub lbldsCampo_MouseDown(ByRef Index As Short, ByRef Button As Short,
                                     ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) '---> n~ao funciona no migrador devido a utiliza‡~ao de ControlArray
        glfOk = True
        lblnmCampo.Visible = False
        ' x is relative to the pressed label, which is why it serves as the grab offset.
        glfDragX = CShort(x)
        glfDragIndex = Index
    End Sub

    Private Sub lbldsCampo_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) '---> n~ao funciona no migrador devido a utiliza‡~ao de ControlArray
        ' Updates only when the caption differs or the name label is hidden, so repeated MouseMove
        ' events over the same field do not reposition it each time.
        If lblnmCampo.Caption <> glfPosicaoCampo(Index).dsLabelRelatorio Or Not lblnmCampo.Visible Then
            lblnmCampo.Caption = glfPosicaoCampo(Index).dsLabelRelatorio
            lblnmCampo.Visible = True
            Call zzzAtualizaLabelDescricao(Index)
        End If
    End Sub

    Private Sub lbldsCampo_MouseUp(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) '---> n~ao funciona no migrador devido a utiliza‡~ao de ControlArray
        Try
            If glfOk Then
                ' x and Y arrive relative to the label. zzzCalcularPosicaoLabel turns them into
                ' clamped, row-snapped canvas coordinates before the move.
                Call zzzCalcularPosicaoLabel(Index, x, Y)
                lbldsCampo(Index).Move(x, Y)
            End If
            Call zzzAtualizaLabelDescricao(Index)
            ' Stores the final position, Top as nrlinha and Left as nrColuna, even when no move
            ' happened. Failures go to a message box rather than supTrataErro.
            glfPosicaoCampo(Index).nrlinha = lbldsCampo(Index).Top
            glfPosicaoCampo(Index).nrColuna = lbldsCampo(Index).Left

        Catch e As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Private Sub mskcdRelatorio_ButtonClick() Handles mskcdRelatorio.ButtonClick
        Controlador.mskcdRelatorio_ButtonClick()
    End Sub

    Private Sub mskcdRelatorio_Enter() Handles mskcdRelatorio.Enter
        Controlador.mskcdRelatorio_Enter()
    End Sub

    Private Sub mskcdRelatorio_Leave() Handles mskcdRelatorio.Leave
        ' Only when the controller's Leave returns True are field labels built from the array.
        If Controlador.mskcdRelatorio_Leave() Then
            Call zzzMontaLayout()
        End If
    End Sub

    Private Sub msknrColunaEntreEtiqueta_Enter() Handles msknrColunaEntreEtiqueta.Enter
        Controlador.msknrColunaEntreEtiqueta_Enter()
    End Sub

    Private Sub msknrColunaEtiqueta_Enter() Handles msknrColunaEtiqueta.Enter
        Controlador.msknrColunaEtiqueta_Enter()
    End Sub

    Private Sub msknrColunaEtiqueta_Leave() Handles msknrColunaEtiqueta.Leave
        Controlador.msknrColunaEtiqueta_Leave()
    End Sub

    Private Sub msknrEtiquetaVertical_Enter() Handles msknrEtiquetaVertical.Enter
        Controlador.msknrEtiquetaVertical_Enter()
    End Sub

    Private Sub msknrEtiquetaVertical_Leave() Handles msknrEtiquetaVertical.Leave
        Controlador.msknrEtiquetaVertical_Leave()
    End Sub

    Private Sub msknrLinhaEntreEtiqueta_Enter() Handles msknrLinhaEntreEtiqueta.Enter
        Controlador.msknrLinhaEntreEtiqueta_Enter()
    End Sub

    Private Sub msknrLinhaEtiqueta_Enter() Handles msknrLinhaEtiqueta.Enter
        Controlador.msknrLinhaEtiqueta_Enter()
    End Sub

    Private Sub msknrLinhaEtiqueta_Leave() Handles msknrLinhaEtiqueta.Leave
        Controlador.msknrLinhaEtiqueta_Leave()
    End Sub

    Private Sub msknrOcorrEtiqueta_Enter() Handles msknrOcorrEtiqueta.Enter
        Controlador.msknrOcorrEtiqueta_Enter()
    End Sub

    Private Sub msknrOcorrEtiqueta_Leave() Handles msknrOcorrEtiqueta.Leave
        Controlador.msknrOcorrEtiqueta_Leave()
    End Sub

    Private Sub mskNumeroVias_Enter() Handles mskNumeroVias.Enter
        Controlador.mskNumeroVias_Enter()
    End Sub

    Private Sub mskNumeroVias_Leave() Handles mskNumeroVias.Leave
        Controlador.mskNumeroVias_Leave()
    End Sub

    Private Sub panPagina2_MouseMove(ByRef Button As Short,
                                     ByRef Shift As Short,
                                     ByRef x As Single,
                                     ByRef Y As Single) Handles panPagina2.MouseMove
        Controlador.panPagina2_MouseMove(Button, Shift, x, Y)
    End Sub

    ' ********************************************************************************************
    ' Procedure: picBordaEscalaH_Click
    ' Descricao: apenas para facilitar selecao do picEscalaH
    ' ********************************************************************************************
    Private Sub picBordaEscalaH_Click() Handles picBordaEscalaH.Click
        Controlador.picBordaEscalaH_Click()
    End Sub

    Private Sub picBordaEscalaV_MouseMove(ByRef Button As Short,
                                          ByRef Shift As Short,
                                          ByRef x As Single,
                                          ByRef Y As Single) Handles picBordaEscalaV.MouseMove
        Controlador.picBordaEscalaV_MouseMove(Button, Shift, x, Y)
    End Sub

    Private Sub picBordaEtiqueta_MouseMove(ByRef Button As Short,
                                           ByRef Shift As Short,
                                           ByRef x As Single,
                                           ByRef Y As Single) Handles picBordaEtiqueta.MouseMove
        Controlador.picBordaEtiqueta_MouseMove(Button, Shift, x, Y)
    End Sub

    Private Sub picBordaGeral_MouseMove(ByRef Button As Short,
                                        ByRef Shift As Short,
                                        ByRef x As Single,
                                        ByRef Y As Single) Handles picBordaGeral.MouseMove
        Controlador.picBordaGeral_MouseMove(Button, Shift, x, Y)
    End Sub

    Private Sub picEtiqueta_DragDrop(ByRef Source As Control,
                                     ByRef x As Single,
                                     ByRef Y As Single) Handles picEtiqueta.DragDrop
        ' With Resume Next, any failing step is skipped and the rest still runs. A Source with
        ' blank Text is handled as a new field taken from the companion form's grid; otherwise
        ' Source is an existing label whose Tag holds its index.
        On Error Resume Next
        Dim varCampoLabel As String, lngIndex As Integer
        If Trim(Source.Text) = "" Then
            ' Grid row 0 means nothing is selected, so nothing is added.
            If glfFormCampos.trgCampoBoletim.RowIndex = 0 Then
                Exit Sub
            End If
            ' The new field takes the next index after the array's upper bound. The control array
            ' is loaded at that same index, keeping label and entry paired.
            lngIndex = VB6ArrayMethods.UBound6(glfPosicaoCampo, 1) + 1
            varCampoLabel = ""
            lbldsCampo.Load(lngIndex)
            ' varCampoLabel starts empty and goes to subIncluiCampo before becoming the caption.
            Call Controlador.subIncluiCampo(CShort(lngIndex), varCampoLabel, glfFormCampos.trgCampoBoletim.RowIndex)
            lbldsCampo(lngIndex).Caption = varCampoLabel
            lbldsCampo(lngIndex).Visible = True
            lbldsCampo(lngIndex).Tag = lngIndex

            ' Pulls the label back if its right edge would pass the canvas, then floors at 0.
            ' Example: canvas 8440, label 1200, x 7500 gives 7500 + 1200 > 8440, so x = 8440 −
            ' 1200 − 2 = 7238.
            x = If(x + lbldsCampo(lngIndex).Width > picEtiqueta.Width, picEtiqueta.Width - lbldsCampo(lngIndex).Width - 2, x)
            If x < 0 Then x = 0

            ' Snaps down to the row start. Example: Y 500 gives 500 \ 225 = 2, so Y = 450.
            Y = (Y \ 225) * 225
            lbldsCampo(lngIndex).Move(x, Y)
            glfPosicaoCampo(lngIndex).nrlinha = Y
            glfPosicaoCampo(lngIndex).nrColuna = x
        Else
            ' Removes the grab offset first. Example: drop at x 1000 with glfDragX 300 puts the
            ' label's left edge at 700.
            x = If(x - glfDragX < 0, 0, x - glfDragX)
            x = If(x + lbldsCampo(Source.Tag).Width > picEtiqueta.Width, picEtiqueta.Width - lbldsCampo(Source.Tag).Width - 2, x)
            If x < 0 Then x = 0

            Y = (Y \ 225) * 225
            lbldsCampo(Source.Tag).Move(x, Y)
            glfPosicaoCampo(Source.Tag).nrlinha = Y
            glfPosicaoCampo(Source.Tag).nrColuna = x
        End If
    End Sub

    Private Sub picEtiqueta_MouseMove(ByRef Button As Short,
                                      ByRef Shift As Short,
                                      ByRef x As Single,
                                      ByRef Y As Single) Handles picEtiqueta.MouseMove
        Controlador.picEtiqueta_MouseMove(Button, Shift, x, Y)
    End Sub

    Private Sub picPrincipal_Click(ByRef PreviousTab As Short) Handles picPrincipal.Click
        ' The controller handles the tab change first. Tab 0 only hides the field list.
        Controlador.picPrincipal_Click()

        Try
            Select Case picPrincipal.Tab
                Case 0
                    glfFormCampos.Hide()
                Case 1
                    ' The frame uses 120 per column, capped at glfMaxColVisivel, plus 40. The
                    ' canvas uses the full count. Example with 80 columns: frame 120 × 69 + 40 =
                    ' 8320, canvas 80 × 120 + 40 = 9640, so hsbScroll.Max = 1320 and it is
                    ' enabled. Empty or non-numeric text makes CShort throw, and the Catch ends
                    ' this branch.
                    picBordaEtiqueta.Width = 120 * If(Val(msknrColunaEtiqueta.Text) > glfMaxColVisivel, glfMaxColVisivel, CShort(msknrColunaEtiqueta.Text)) + 40
                    picBordaEtiqueta.Height = 225 * If(Val(msknrLinhaEtiqueta.Text) > glfMaxLinVisivel, glfMaxLinVisivel, CShort(msknrLinhaEtiqueta.Text))
                    picEtiqueta.Width = (CShort(msknrColunaEtiqueta.Text) * 120) + 40
                    picEtiqueta.Height = (CShort(msknrLinhaEtiqueta.Text) * 225)
                    ' Both scroll positions go back to the origin before Max changes, so canvas
                    ' and rulers start aligned.
                    vsbScroll.Value = 0
                    hsbScroll.Value = 0
                    ' Rulers are drawn for the full row and column counts, so their length matches
                    ' the scrollable canvas rather than the frame.
                    Call zzzEscalaVertical(0, picBordaEtiqueta.Top, picBordaEtiqueta.Height, picBordaEscalaV, picEscalaV, CShort(msknrLinhaEtiqueta.Text))
                    Call zzzEscalaHorizontal(CShort(picBordaEtiqueta.Left) + 12.5, 0, picBordaEtiqueta.Width, picBordaEscalaH, picEscalaH, CShort(msknrColunaEtiqueta.Text))
                    ' With 12 rows the frame is 2250 and the canvas 2700, giving Max 450 and an
                    ' enabled bar. With 5 rows both are 1125, so Max is 0 and the bar is disabled.
                    vsbScroll.Max = picEtiqueta.Height - picBordaEtiqueta.Height
                    vsbScroll.Enabled = picBordaEtiqueta.Height < picEtiqueta.Height
                    hsbScroll.Max = picEtiqueta.Width - picBordaEtiqueta.Width
                    hsbScroll.Enabled = picBordaEtiqueta.Width < picEtiqueta.Width
                    ' Report type and glbSoNota are set before every show. Parenting and placement
                    ' happen only while HwndPai is still 0, which means on the first show.
                    If Not glfFormCampos.Visible Then
                        glfFormCampos.Controlador.Relatorio = "Q"
                        glbSoNota = chkNotaFiscal.Value = VBRUN.CheckBoxConstants.vbChecked
                        If glfFormCampos.HwndPai = 0 Then
                            glfFormCampos.HwndPai = Me.hWnd
                            glfFormCampos.Top = Me.Top
                            glfFormCampos.Left = Me.Left + (Me.Width - glfFormCampos.Width / 2)
                        End If
                        glfFormCampos.Show()
                    End If
            End Select

        Catch e As Exception
            Call supTrataErro(Err, Nothing)
        End Try

    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    ''' <summary>
    ''' The controller's clear runs after the Try block, so it still runs when unloading the form's
    ''' own labels fails.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Try
            Dim ix As Integer, ir As Integer
            ' Only entries with nrCampoBoletim above 0 have their labels unloaded here.
            For ix = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
                If glfPosicaoCampo(ix).nrCampoBoletim > 0 Then
                    lbldsCampo.Unload(ix)
                End If
                ' nrRepeticoes counts as True when nonzero. Copies 1 to n − 1 are removed because
                ' the main label is the first copy. Keys join the field and copy numbers: field 3,
                ' copy 2 gives "32".
                If glfPosicaoCampo(ix).nrRepeticoes Then
                    For ir = 1 To glfPosicaoCampo(ix).nrRepeticoes - 1
                        lblRepeticoes.Unload(CStr(ix) & CStr(ir))
                    Next ir
                End If
            Next ix
            Call glfFormCampos.Hide()
            vsbScroll.Value = 0
            vsbScroll.Enabled = False
            hsbScroll.Value = 0
            hsbScroll.Enabled = False

        Catch e As Exception
            Call supTrataErro(Err, Nothing)
        End Try

        Controlador.sbbButtonBar_Limpa()

    End Sub

    Private Sub txtnmRelatorio_Leave() Handles txtnmRelatorio.Leave
        Controlador.txtnmRelatorio_Leave()
    End Sub

    Private Sub vsbScroll_Change() Handles vsbScroll.Change
        ' Same pairing as hsbScroll_Change, for the canvas and the vertical ruler.
        picEtiqueta.Top = -vsbScroll.Value
        picEscalaV.Top = -vsbScroll.Value
    End Sub

    Private Sub zzzAjustaPictureBox(ByVal pPicture As VBLibrary.VB6PictureBox,
                                     ByVal pBorderStyle As VBLibrary.VB6BorderStyleConstants,
                                     ByVal pEnabled As Boolean,
                                     ByVal pFontName As String,
                                     ByVal pFontSize As Single)

        ' AutoRedraw keeps drawn ruler marks on the control's persistent image, which is why the
        ' rulers erase themselves with a filled box before redrawing.
        pPicture.AutoRedraw = True
        pPicture.AutoSize = False
        pPicture.FontBold = False
        pPicture.TabStop = False
        pPicture.BorderStyle = pBorderStyle
        pPicture.Enabled = pEnabled
        pPicture.FontName = pFontName
        pPicture.FontSize = pFontSize
        pPicture.ForeColor = System.Drawing.Color.Black

    End Sub

    ' ********************************************************************************************
    ' Procedure: zzzAtualizaLabelDescricao
    ' Descricao: atualiza label de descricao/dimensoes do campo em posicionamento
    ' ********************************************************************************************
    ' Parametros: in Index (indice do campo de boletim em glfPosicaoCampo())
    ' ********************************************************************************************

    Private Sub zzzAtualizaLabelDescricao(ByVal parIndex As Short)

        ' Puts the name label at the field's left edge. If that would pass the canvas's right
        ' edge, it ends at the field's left edge instead.
        lblnmCampo.Left = If(lbldsCampo(parIndex).Left + lblnmCampo.Width > picEtiqueta.Width, _
                              lbldsCampo(parIndex).Left - lblnmCampo.Width, lbldsCampo(parIndex).Left)
        Dim sngNewTop As Single
        ' Fields on the last row go above, others below. With 10 rows the last row starts at 225 ×
        ' 9 = 2025, so a field with Top 2025 gets its name above.
        If lbldsCampo(parIndex).Top >= 225 * (CShort(msknrLinhaEtiqueta.Text) - 1) Then
            sngNewTop = lbldsCampo(parIndex).Top - lbldsCampo(parIndex).Height
        Else
            sngNewTop = lbldsCampo(parIndex).Top + lbldsCampo(parIndex).Height
        End If
        ' If the chosen spot still overflows the canvas bottom, the name moves above by its own
        ' height.
        If sngNewTop + lbldsCampo(parIndex).Height > picEtiqueta.Height Then
            'quando o label for muito pequeno
            sngNewTop = lbldsCampo(parIndex).Top - (lblnmCampo.Height)
        End If
        lblnmCampo.Top = sngNewTop

    End Sub

    ' ********************************************************************************************
    ' Procedure: zzzCalcularPosicaoLabel
    ' Descricao: Calcular posicao and„ da tag(campo) para nao ultrapassar as extremidades laterais 
    '               da borda.
    ' ********************************************************************************************
    ' Parammetros: in parIndex (indice do campo de boletim em glfPosicaoCampo())
    '              in-out parx (valor da nova posicao horizontal da tag(campo) )
    '              in-out parY (valor da nova posicao vertical da tag(campo) )
    ' ********************************************************************************************
    Private Sub zzzCalcularPosicaoLabel(ByVal parIndex As Short,
                                        ByRef parX As Single,
                                        ByRef parY As Single)

        ' Adding the label's Left and Top turns label-relative mouse coordinates into canvas
        ' coordinates.
        parX += lbldsCampo(parIndex).Left
        parY += lbldsCampo(parIndex).Top

        ' Same horizontal rule as the drop handler: remove the grab offset, keep the right edge
        ' inside the canvas with a margin of 2, floor at 0.
        parX = If(parX - glfDragX < 0, 0, parX - glfDragX)
        parX = If(parX + lbldsCampo(parIndex).Width > picEtiqueta.Width, _
                picEtiqueta.Width - lbldsCampo(parIndex).Width - 2, parX)
        If parX < 0 Then parX = 0

        'Posiciona o campo de forma sincronizada com a impress„o
        parY = (parY \ 225) * 225
        ' Example: Y 700 snaps to 675 first. If 675 plus the label height passes the canvas
        ' height, Y becomes the height minus the label height minus 2, which may fall between
        ' rows.
        parY = If(parY + lbldsCampo(parIndex).Height > picEtiqueta.Height, _
                    picEtiqueta.Height - lbldsCampo(parIndex).Height - 2, parY)
        If parY < 0 Then parY = 0
        If parX < 0 Then parX = 0

    End Sub

    ' ********************************************************************************************
    ' Procedure: zzzEscalaHorizontal
    ' Descricao: define escala utilizada para leitura das coordenadas do campo.
    ' ********************************************************************************************
    ' Parametros: in pLeftBorda (Valor para identificar a posi‡Æo inicial da Borda)
    '             in pTopBorda (Valor para identificar a posi‡Æo inicial da Borda)
    '             in pWidthBorda (Valor com o called do tamanho da Borda e do seu conte£do)
    '             in pBorda (Objeto para identificaá~ao da borda)
    '             in pEscala (Objeto para identificaá~ao da escala)
    '             in pnrColuna (Valor de nr. de colunas passada por parametro)
    ' ********************************************************************************************

    Private Sub zzzEscalaHorizontal(ByVal pLeftBorda As Short,
                                    ByVal pTopBorda As Short,
                                    ByVal pWidthBorda As Short,
                                    ByVal pBorda As VBLibrary.VB6PictureBox,
                                    ByVal pEscala As VBLibrary.VB6PictureBox,
                                    ByVal pnrColuna As Short)

        ' Each column is one character width W of the frame's font, and tick n falls at X = W + 10
        ' + (n − 1) × W.
        Dim H As Single, W As Single, hMarcas As Single, X As Single
        H = pBorda.TextHeight("A")
        W = pBorda.TextWidth("A")
        hMarcas = H / 7
        X = W + CSng(10)

        ' The frame is one text line high. The ruler is as wide as every column, so it can be
        ' wider than the frame and is revealed by scrolling.
        pBorda.Move(pLeftBorda, pTopBorda, pWidthBorda, H)
        pEscala.Move(0, 0, W * pnrColuna + 1.5, H)
        ' Wipes earlier marks with the background color before drawing new ones.
        pEscala.Line(VBRUN.GraphicsOptions.BoxFilled, 0, 0, pEscala.Width, pEscala.Height, pEscala.BackColor)

        pEscala.Line(CType(0, VBRUN.GraphicsOptions), 0, 15, 0, pEscala.Height, 0)

        Dim intColuna As Integer
        For intColuna = 1 To pnrColuna
            ' Multiples of 5 get a line from 15 down. For 5, 15, 25 and so on, the top half is
            ' then blanked so they look shorter than multiples of 10. All other columns get a
            ' 30-unit tick at the bottom.
            If intColuna Mod 5 = 0 Then
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), X, 15, X, pEscala.Height, Color.Black)
                If intColuna Mod 10 <> 0 Then pEscala.Line(VBRUN.GraphicsOptions.BoxFilled, X, 0, X + W, pEscala.Height / 2, pEscala.BackColor)
            ElseIf intColuna Mod 10 = 0 Then
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), X, hMarcas, X, pEscala.Height, Color.Black)
            Else
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), X, pEscala.Height, X, pEscala.Height - 30, Color.Black)
            End If
            If intColuna Mod 5 = 0 Then
                ' Numbers are printed every 5 columns, moved left of the tick by half a character
                ' per digit plus half, less 40.
                pEscala.CurrentX = X - (W / 2) * (VB6Methods.Len6(CStr(intColuna)) + 0.5) - 40
                pEscala.CurrentY = hMarcas - 35
                pEscala.PrintLine(intColuna)
            End If
            X = X + W
        Next
        ' Closing mark 20 units inside the frame's right edge.
        X = pBorda.Width - 20
        pBorda.Line(VBRUN.GraphicsOptions.BoxFilled, X, 15, X, pBorda.Height, 0)

    End Sub
    ' ********************************************************************************************
    ' Procedure: zzzEscalaVertical
    ' Descricao: define escala utilizada para leitura das coordenadas do campo.
    ' ********************************************************************************************
    ' Parametros: in pLeftBorda (Valor para identificar a posi‡Æo inicial da Borda)
    '             in pTopBorda (Valor para identificar a posi‡Æo inicial da Borda)
    '             in pHeightBorda (Valor com o called do tamanho da Borda e do seu conte£do)
    '             in pBorda (Objeto para identificaá~ao da borda)
    '             in pEscala (Objeto para identificaá~ao da escala)
    '             in pnrLinha (Valor de nr. de linhas passada por parametro)
    ' ********************************************************************************************

    Private Sub zzzEscalaVertical(ByVal pLeftBorda As Short,
                                  ByVal pTopBorda As Short,
                                  ByVal pHeightBorda As Short,
                                  ByVal pBorda As VBLibrary.VB6PictureBox,
                                  ByVal pEscala As VBLibrary.VB6PictureBox,
                                  ByVal pnrLinha As Short)

        ' Row pitch is the text height H of the frame's font. Y starts at H, so row 1's mark sits
        ' one text height down.
        Dim H As Single, W As Single
        H = pBorda.TextHeight("A")
        W = pBorda.TextWidth("A")
        Dim Y As Single
        Y = H
        ' The frame is one text height wide. The ruler spans every row and scrolls with
        ' vsbScroll_Change.
        pBorda.Move(pLeftBorda, pTopBorda, H, pHeightBorda)
        pEscala.Move(0, 0, H, H * pnrLinha + 1.5)
        pEscala.Line(VBRUN.GraphicsOptions.BoxFilled, 0, 0, pEscala.Width, pEscala.Height, pEscala.BackColor)

        pEscala.Line(CType(0, VBRUN.GraphicsOptions), 15, 0, pEscala.Width, 0, 0)

        Dim intLinha As Integer
        For intLinha = 1 To pnrLinha
            ' Same pattern as the horizontal ruler: full lines every 5 rows, the half box blanked
            ' beside 5, 15, 25 and so on, and 30-unit ticks at the right for the others.
            If intLinha Mod 5 = 0 Then
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), 15, Y, pEscala.Width, Y, Color.Black)
                If intLinha Mod 10 <> 0 Then pEscala.Line(VBRUN.GraphicsOptions.BoxFilled, 0, Y + (H / 2), W / 2, Y - (H / 2), pEscala.BackColor)
            ElseIf intLinha Mod 10 = 0 Then
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), 15, Y, pEscala.Width, Y, Color.Black)
            Else
                pEscala.Line(CType(0, VBRUN.GraphicsOptions), pEscala.Width - 30, Y, pEscala.Width, Y, Color.Black)
            End If

            If intLinha Mod 5 = 0 Then
                pEscala.CurrentX = 5
                pEscala.CurrentY = Y - (H / 1.55)
                ' The "@@" format pads the number to two characters, so 5 and 10 line up.
                pEscala.PrintLine(VB6Methods.Format6(intLinha, "@@", 0, 0))
            End If
            Y += H
        Next

    End Sub

    Private Sub zzzMontaLayout()

        ' Nothing is built until the controller has an array.
        If glfPosicaoCampo Is Nothing Then Exit Sub
        Dim ix, ir As Integer

        For ix = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
            With glfPosicaoCampo(ix)
                ' Uses only the first TabBoletim entry, after skipping index 0, whose
                ' nrCampoBoletim matches. Entries with no match get no label.
                For Each boletim As glbBoletim In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = .nrCampoBoletim)
                    lbldsCampo.Load(ix)
                    lbldsCampo(ix).Caption = Controlador.funObtemCaptionCanvas(glfPosicaoCampo(ix), boletim)
                    lbldsCampo(ix).Visible = True
                    lbldsCampo(ix).Tag = ix
                    ' The label is placed at the stored column (Left) and row (Top).
                    lbldsCampo(ix).Move(glfPosicaoCampo(ix).nrColuna, glfPosicaoCampo(ix).nrlinha)

                    If glfPosicaoCampo(ix).nrRepeticoes = 0 Then
                        Exit For
                    End If

                    For ir = 1 To glfPosicaoCampo(ix).nrRepeticoes - 1
                        lblRepeticoes.Load(CStr(ix) & CStr(ir))
                        ' Copies stack one row apiece below the field. The expression gives ir in
                        ' every case. Example: field 5 at Top 450 with 3 repetitions makes "51" at
                        ' 675 and "52" at 900.
                        lblRepeticoes(CStr(ix) & CStr(ir)).Top = lbldsCampo(ix).Top + (225 * If(ir <> 1, ir, 1))
                        lblRepeticoes(CStr(ix) & CStr(ir)).Left = lbldsCampo(ix).Left
                        lblRepeticoes(CStr(ix) & CStr(ir)).Height = lbldsCampo(ix).Height
                        lblRepeticoes(CStr(ix) & CStr(ir)).Width = lbldsCampo(ix).Width
                        lblRepeticoes(CStr(ix) & CStr(ir)).Caption = lbldsCampo(ix).Caption
                        lblRepeticoes(CStr(ix) & CStr(ir)).Visible = True
                    Next ir

                    Exit For
                Next
            End With
        Next ix

    End Sub

    Private Sub zzzParametroCampo(ByVal Index As Short)

        ' The controller gets the index and the current caption before the dialog opens.
        Call Controlador.subParametroCampoPreparaVariaveis(Index, lbldsCampo(Index).Caption)

        Dim popForeColor As Integer, popBackColor As Integer, ix As Integer
        popForeColor = VB6Support.ToOleColor6(lbldsCampo(Index).ForeColor)
        popBackColor = VB6Support.ToOleColor6(lbldsCampo(Index).BackColor)
        ' The label shows white on blue (QBColor 15 on 1) while the dialog is up. Its own colors
        ' are saved in OLE form and restored after.
        lbldsCampo(Index).ForeColor = VB6Support.FromOleColor6(QBColor(15))
        lbldsCampo(Index).BackColor = VB6Support.FromOleColor6(QBColor(1))
        ' Repetition copies are removed first so they can be rebuilt with the values the dialog
        ' returns.
        If glfPosicaoCampo(Index).nrRepeticoes Then
            For ix = 1 To glfPosicaoCampo(Index).nrRepeticoes - 1
                lblRepeticoes.Unload(CStr(Index) & CStr(ix))
            Next ix
        End If
        ' Passes the repetition label height, the frame height and the field's stored row.
        Call Controlador.subParametroCampoAbreForm(lblRepeticoes_000.Height, picBordaEtiqueta.Height, glfPosicaoCampo(Index).nrlinha)
        lbldsCampo(Index).ForeColor = VB6Support.FromOleColor6(popForeColor)
        lbldsCampo(Index).BackColor = VB6Support.FromOleColor6(popBackColor)

        ' Reads back the values the dialog changed into the array entry before the caption is
        ' rebuilt from them.
        Call Controlador.subParametroCampoAtualizaVariaveis(Index)

        If glbParametroCampo.inOperacao = "EXCLUI" Then
            ' Delete unloads only the main label here; its copies were already removed above.
            lbldsCampo.Unload(Index)
        Else
            ' The caption is a placeholder of the printed width. Example: a non-"N", non-"D" field
            ' of size 8 shows "XXXXXXXX". "N" uses funFormataCampo's mask unless
            ' inImprimeDescricao is set. "D" picks a mask by size 6 or other.
            Select Case glfPosicaoCampo(Index).tpCampo
                Case "N"
                    If Not glfPosicaoCampo(Index).inImprimeDescricao Then
                        lbldsCampo(Index).Caption = funFormataCampo(glfPosicaoCampo(Index).vlTamanhoCampo,
                                glfPosicaoCampo(Index).vlDecimaisCampo,
                                glfPosicaoCampo(Index).inMascaraCampo)
                    Else
                        lbldsCampo(Index).Caption = VB6Methods.String6(glfPosicaoCampo(Index).vlTamanhoCampo, "X")
                    End If
                Case "D"
                    If glfPosicaoCampo(Index).vlTamanhoCampo = 6 Then
                        'Data de 6 digitos mm/aaaa
                        lbldsCampo(Index).Caption = "MM/AAAA"
                    Else
                        lbldsCampo(Index).Caption = "DD/MM/AAAA"
                    End If
                Case Else
                    ' With code 9999, the caption shows dsConteudoInformado rather than X's.
                    If glfPosicaoCampo(Index).nrCampoBoletim = 9999 Then
                        lbldsCampo(Index).Caption = glfPosicaoCampo(Index).dsConteudoInformado
                    Else
                        lbldsCampo(Index).Caption = VB6Methods.String6(glfPosicaoCampo(Index).vlTamanhoCampo, "X")
                    End If
            End Select
            Dim inIx As Integer
            If glfPosicaoCampo(Index).nrRepeticoes Then

                ' Rebuilds the copies exactly as zzzMontaLayout does, using the new caption and
                ' size.
                For inIx = 1 To glfPosicaoCampo(Index).nrRepeticoes - 1
                    lblRepeticoes.Load(CStr(Index) & CStr(inIx))
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Top = lbldsCampo(Index).Top + (225 * If(inIx <> 1, inIx, 1))
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Left = lbldsCampo(Index).Left
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Height = lbldsCampo(Index).Height
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Width = lbldsCampo(Index).Width
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Caption = lbldsCampo(Index).Caption
                    lblRepeticoes(CStr(Index) & CStr(inIx)).Visible = True
                Next
            End If
        End If

    End Sub

End Class
