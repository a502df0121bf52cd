' Code-behind for a dialog that edits how one field is printed: its new header, its size, whether
' the content or the description is printed, a display mask and a repeat count. Edits are written
' into the shared glbParametroCampo object, and inOperacao is set to EXCLUI or ATUALIZA before the
' form closes, so the caller can tell a delete from an update. Mask handling runs through three
' steps. ValidaMascara test-formats a sample number, subProcuraMascara selects or appends the mask
' in the combo, and subColocaMascaraCampo writes the formatted preview into txtExemplo. Fields of
' type "M" skip all mask handling.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Class clrParametroCampo
    Inherits SUControlador

    Private locSalvaCursor As Short
    Private locMascaraValida As Short
    Private locinImprimeDescricao As Short
    ''' <summary>
    ''' When this equals 9999, saving takes the field size from the length of the typed content
    ''' instead of from the size box.
    ''' </summary>
    Private locnrCampoBoletim As Short
    Private locvlDecimaisCampo As Short
    Private locKeyCode As Short
    ''' <summary>
    ''' One-character type code for the field; "N" turns on the 16-position limit and the mask
    ''' frame.
    ''' </summary>
    Private loctpCampo As New VB6FixedString(1)
    Private locinMascaraCampo As String = ""
    Private locIdRepeticao As String = ""
    Private glfPrimeiraVez As Boolean = False
    ''' <summary>
    ''' These three heights feed the repeat-count check in mskNumeroRepeticoes_Leave.
    ''' </summary>
    Friend glfWAreaHeight As Short
    Friend glfWLabelHeight As Short
    Friend glfWNrLinha As Short
    Const CN_EXCLUI As String = "EXCLUI"
    Const CN_ATUALIZA As String = "ATUALIZA"
    Private Declare Function SetWindowPos Lib "User" (ByVal hWnd As Integer, ByVal hwndinsertafter As Short, ByVal x As Short, ByVal Y As Short, ByVal cx As Short, ByVal cy As Short, ByVal wFlags As Short) As Short

    Const WM_USER As Short = &H400S
    ''' <summary>
    ''' Works out to &amp;H400 + 332 = 1356.
    ''' </summary>
    Const CB_FINDSTRING As Short = 332S + WM_USER


    ''' <summary>
    ''' Returns the type code straight from the shared parameter object, not from the local
    ''' loctpCampo copy.
    ''' </summary>
    Public ReadOnly Property TipoCampo() As String
        Get
            Return glbParametroCampo.tpCampo
        End Get
    End Property
    ''' <summary>
    ''' Clears any stored arrow key so the preview uses the item actually clicked, then copies that
    ''' mask into the free-text mask box.
    ''' </summary>
    Public Sub cboMascaraCampo_Click()
        Try

            If glbParametroCampo.tpCampo <> "M" Then

                locKeyCode = 0
                Call subColocaMascaraCampo()

                txtMascaraCampo.Text = cboMascaraCampo.Text

            End If

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the preview on focus using whatever arrow key is still stored in locKeyCode.
    ''' </summary>
    Public Sub cboMascaraCampo_Enter()
        Try

            Call subColocaMascaraCampo()

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    Public Sub cboMascaraCampo_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

            ' Only the up and down arrow keys are recorded. Every other key keeps
            ' the value stored before.
            If KeyCode <> Keys.Up And KeyCode <> Keys.Down Then Exit Sub

            ' subColocaMascaraCampo reads this to preview the item the arrow is about to move to,
            ' since ListIndex has not changed yet during KeyDown.
            locKeyCode = KeyCode

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' An invalid mask keeps focus on the combo; a valid one refreshes the preview from the current
    ''' selection.
    ''' </summary>
    Public Sub cboMascaraCampo_Leave()
        Try
            If ValidaMascara(cboMascaraCampo.Text) Then
                locKeyCode = 0
                Call subColocaMascaraCampo()
            Else
                Call supSMsgBox("Máscara inválida!", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(cboMascaraCampo)
                Exit Sub
            End If


        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Marks the field for deletion in the shared object and closes the form; the Grava button is
    ''' disabled so a second save cannot follow.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        Try

            glbParametroCampo.inOperacao = CN_EXCLUI
            sbbButtonBar.Buttons("Grava").Enabled = False
            Call supFechaForm(Me.Form)

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try

    End Sub
    ''' <summary>
    ''' Saves the edits into glbParametroCampo only after the header and size are filled; any
    ''' failure leaves inOperacao unchanged and the form open.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        On Error GoTo TrataErro

        If Not supCampoPreenchido(txtdsNovoCabecalho) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskvlTamanhoCampo) Then
            Exit Sub
        End If

        ' A numeric field that prints its content may be at most 16 positions, for example a size
        ' of 17 is rejected and focus goes back to the size box.
        If optConteudo.Value And mskvlTamanhoCampo.Text > 16 And loctpCampo.Value = "N" Then
            Call supSMsgBox("Tamanho máximo para um campo numérico é 16 posições!", MsgBoxStyle.Exclamation)
            Call supVoltaCampo(mskvlTamanhoCampo)
            Exit Sub
        End If

        ' Becomes -1 when the description option is chosen (content not selected) and 0 when
        ' content is printed.
        locinImprimeDescricao = Not optConteudo.Value

        glbParametroCampo.inOperacao = CN_ATUALIZA

        glbParametroCampo.dsCabecalho = Trim(txtdsNovoCabecalho.Text)

        ' The trimmed content length is used here, for example "  ABC " gives a size of 3.
        If locnrCampoBoletim = 9999 Then
            glbParametroCampo.vlTamanhoCampo = Len6(Trim(txtdsConteudoInformado.Text))
        Else
            glbParametroCampo.vlTamanhoCampo = mskvlTamanhoCampo.Text
        End If

        glbParametroCampo.inImprimeDescricao = locinImprimeDescricao

        'Monta Conteudo Digitado (dsCampo)
        glbParametroCampo.dsCampo = Trim(Left(txtdsConteudoInformado.Text, CInt(mskvlTamanhoCampo.Text)))

        'Se vier vazio atribui a MascaraCampo como é
        '(default, ou o que foi repassado em pa_id.Mascara; no prmeiro caso, não alera a state do Guia).
        'Só muda se o usuário digitar alguma coisa
        glbParametroCampo.inMascaraCampo = If((Trim(cboMascaraCampo.Text) = ""), glbParametroCampo.inMascaraCampo, cboMascaraCampo.Text)

        ' An empty repeat box is stored as 0.
        glbParametroCampo.nrRepeticoes = If(mskNumeroRepeticoes.Text <> "", mskNumeroRepeticoes.Text, 0)

        ' Disabled before closing so the save cannot run twice.
        sbbButtonBar.Buttons("Grava").Enabled = False

        Call supFechaForm(Me.Form)

        Exit Sub

TrataErro:

        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        Exit Sub

        Resume

    End Sub

    Public Sub Form_Paint()
        ' Runs its body only on the paint where glfPrimeiraVez is true and then clears it, so
        ' focus is placed only once: on the content box if it is enabled, otherwise on the size
        ' box.
        If glfPrimeiraVez Then
            glfPrimeiraVez = False

            If txtdsConteudoInformado.Enabled Then
                Call supVoltaCampo(txtdsConteudoInformado)
            Else
                Call supVoltaCampo(mskvlTamanhoCampo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores the mouse pointer to the value kept in locSalvaCursor.
    ''' </summary>
    Public Sub Form_Unload()

        VisualBasic6_Support.Screen6.MousePointer = CType(locSalvaCursor, VBLibrary.VBRUN.MousePointerConstants)

    End Sub

    ''' <summary>
    ''' Checks that the repeated lines fit the available area, except in a desktop environment. For
    ''' example, 5 repeats × label height 300 + line position 600 = 2100, which exceeds an area of
    ''' 2000 and is rejected.
    ''' </summary>
    Public Sub mskNumeroRepeticoes_Leave()

        Try
            If Not supCampoPreenchido(mskNumeroRepeticoes) Then
                Exit Sub
            End If

            If Not supNumericoPreenchido(mskNumeroRepeticoes, False) Then
                Exit Sub
            End If
            If Not supAmbienteDesktop() Then

                If mskNumeroRepeticoes.Text * glfWLabelHeight + glfWNrLinha > glfWAreaHeight Then
                    Call supSMsgBox("Número de repetições ultrapassa a capacidade do Guia! ", MsgBoxStyle.Exclamation)
                    Call supVoltaCampo(mskNumeroRepeticoes)
                End If
            End If
        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' For non-"M" fields, the size limits the content box. A size of 5 cuts "ABCDEFG" to "ABCDE"
    ''' and blocks longer typing.
    ''' </summary>
    Public Sub mskvlTamanhoCampo_Leave()
        Try
            If Not supCampoPreenchido(mskvlTamanhoCampo) Then
                Exit Sub
            End If

            If Not supNumericoPreenchido(mskvlTamanhoCampo, False) Then
                Exit Sub
            End If

            If glbParametroCampo.tpCampo <> "M" Then
                txtdsConteudoInformado.MaxLength = mskvlTamanhoCampo.Text
                txtdsConteudoInformado.Text = Left(txtdsConteudoInformado.Text, mskvlTamanhoCampo.Text)
            End If


        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Enables the mask frame only when content is printed and the type is "N". In that case it
    ''' reselects the stored mask and redraws the preview. The same logic is repeated in the Enter
    ''' and MouseDown handlers.
    ''' </summary>
    Public Sub optConteudo_Click()
        Try

            If optConteudo.Value And loctpCampo.Value = "N" Then
                fraFormatoCampo.Enabled = True
            Else
                fraFormatoCampo.Enabled = False
                Exit Sub
            End If
            Call subProcuraMascara(locinMascaraCampo)

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    Public Sub optConteudo_Enter()
        Try

            If optConteudo.Value And loctpCampo.Value = "N" Then

                fraFormatoCampo.Enabled = True

            Else
                fraFormatoCampo.Enabled = False
                Exit Sub
            End If
            Call subProcuraMascara(locinMascaraCampo)

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    Public Sub optConteudo_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        Try
            If optConteudo.Value And loctpCampo.Value = "N" Then
                fraFormatoCampo.Enabled = True
            Else
                fraFormatoCampo.Enabled = False
                Exit Sub
            End If
            Call subProcuraMascara(locinMascaraCampo)

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Printing the description needs no mask, so the mask frame is switched off.
    ''' </summary>
    Public Sub optDescricao_Enter()
        Try

            fraFormatoCampo.Enabled = False

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try

    End Sub
    ''' <summary>
    ''' Builds a sample value that fills the field size, formats it with the selected or
    ''' arrow-targeted mask into txtExemplo, and records that mask in locinMascaraCampo.
    ''' </summary>
    Private Sub subColocaMascaraCampo()
        Try

            Dim locSearchIdx As Short

            Dim locStrExemplo As String = ""

            locMascaraValida = 0

            ' Same 16-position limit as the save, checked here so that an oversized numeric sample
            ' is never built.
            If mskvlTamanhoCampo.Text > 16 And loctpCampo.Value = "N" Then
                Call supSMsgBox("Tamanho máximo para um campo numérico é 16 posições!", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(mskvlTamanhoCampo)
                Exit Sub
            End If

            ' Reserves room for the comma and decimals. A size of 10 with 2 decimals gives 3, so
            ' the sample is "9999999,99", which is 10 characters.
            Dim locPontoVirgula As Short = If(locvlDecimaisCampo > 0, locvlDecimaisCampo + 1, 0)

            locStrExemplo = String6((mskvlTamanhoCampo.Text - locPontoVirgula), "9")

            If locvlDecimaisCampo > 0 Then
                locStrExemplo = locStrExemplo & "," & String6(locvlDecimaisCampo, "9")
            End If

            ' Arrow keys move the index by one but stay within the list. For example, index 2 with
            ' Up previews item 1, and index 0 with Up stays at 0.
            locSearchIdx = cboMascaraCampo.ListIndex

            If locKeyCode = Keys.Up Then
                If locSearchIdx <> 0 Then locSearchIdx = locSearchIdx - 1
            ElseIf locKeyCode = Keys.Down Then
                If locSearchIdx <> cboMascaraCampo.ListCount - 1 Then locSearchIdx = locSearchIdx + 1
            End If

            ' Sizes of 16 are formatted as a number reduced by 10 rather than as the sample
            ' string.
            If mskvlTamanhoCampo.Text > 15 Then
                txtExemplo.Text = Format6(Val(locStrExemplo) - 10, cboMascaraCampo.List(locSearchIdx), 0, 0)
            Else
                ' The date mask gets a fixed date sample instead of the nines.
                If cboMascaraCampo.List(locSearchIdx) = "DD/MM/YYYY" Then
                    txtExemplo.Text = "31/12/2008"
                Else
                    txtExemplo.Text = Format6(locStrExemplo, cboMascaraCampo.List(locSearchIdx), 0, 0)
                End If
            End If

            locinMascaraCampo = cboMascaraCampo.List(locSearchIdx)

            locMascaraValida = -1            'VALIDA QUE A MASCARA DIGITADA DEU PARA "ENXERGAR"

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Skipped for "M" fields. Looks for an exact match of the mask in the combo list and selects
    ''' it. If there is no match, the mask is appended, selected, and the preview is redrawn with
    ''' the arrow key cleared.
    ''' </summary>
    Private Sub subProcuraMascara(ByVal parMascaraCampo As String)
        Try

            Dim locIdx As Integer
            Dim locSearchIdx As Integer

            If glbParametroCampo.tpCampo = "M" Then
                Exit Sub
            End If

            locSearchIdx = -1
            'PROCURA NO COMBO AS MASCARAS DEFAULT
            For locIdx = 0 To cboMascaraCampo.ListCount - 1
                If cboMascaraCampo.List(locIdx) = parMascaraCampo Then
                    locSearchIdx = locIdx
                    Exit For
                End If
            Next locIdx

            If locSearchIdx >= 0 Then
                cboMascaraCampo.ListIndex = locSearchIdx
            Else
                cboMascaraCampo.AddItem(parMascaraCampo, -1)
                cboMascaraCampo.ListIndex = cboMascaraCampo.ListCount - 1
            End If

            locKeyCode = 0
            Call subColocaMascaraCampo()

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the size box with the trimmed length of the typed content, so any size typed
    ''' earlier is replaced.
    ''' </summary>
    Public Sub txtdsConteudoInformado_Leave()
        Try
            If Not supCampoPreenchido(txtdsConteudoInformado) Then
                Exit Sub
            End If

            mskvlTamanhoCampo.Text = CStr(Len6(Trim(txtdsConteudoInformado.Text)))

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Mirrors each edit of the header into the caption of glbControl when that control is a label.
    ''' </summary>
    Public Sub txtdsNovoCabecalho_Change()
        Try

            If TypeOf glbControl Is SUControls.SULabel Then
                CType(glbControl, SUControls.SULabel).Caption = txtdsNovoCabecalho.Text
            End If

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' The result is ignored here; supCampoPreenchido is called only for its own check.
    ''' </summary>
    Public Sub txtdsNovoCabecalho_Leave()
        Try

            Call supCampoPreenchido(txtdsNovoCabecalho)

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' An invalid typed mask keeps focus in the box. A valid one is found or added in the combo
    ''' through subProcuraMascara.
    ''' </summary>
    Public Sub txtMascaraCampo_Leave()
        Try

            'validar a mascara digitada. Caso OK, pesquisar a entrada no combo. Se
            'já existe apenas posiciona neste, se não existir coloca a mascara
            'digitada na lista do combo e posiciona nesta.

            If Trim(txtMascaraCampo.Text) = "" Then
                Exit Sub
            End If

            If ValidaMascara(txtMascaraCampo.Text) Then
                Call subProcuraMascara(txtMascaraCampo.Text)
            Else

                Call supSMsgBox("Máscara inválida!", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(txtMascaraCampo)

                Exit Sub

            End If

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try

    End Sub
    ''' <summary>
    ''' Tries to format a full-size sample with the given mask and returns -1 if no error was
    ''' raised, otherwise 0. As a side effect, the attempt is written to txtExemplo.
    ''' </summary>
    Private Function ValidaMascara(ByVal parMascara As String) As Short
        On Error GoTo TrataErro

        Dim locStrExemplo As String = ""

        Dim locPontoVirgula As Short = If(locvlDecimaisCampo > 0, locvlDecimaisCampo + 1, 0)

        locStrExemplo = String6((mskvlTamanhoCampo.Text - locPontoVirgula), "9")

        If locvlDecimaisCampo > 0 Then
            locStrExemplo = locStrExemplo & "," & String6(locvlDecimaisCampo, "9")
        End If

        'traps the error in case of an invalid picture
        On Error Resume Next
        ' Cleared so that only an error raised by the Format6 call below can make the mask count
        ' as invalid.
        Err.Number = 0

        If mskvlTamanhoCampo.Text > 15 Then
            txtExemplo.Text = Format6(Val(locStrExemplo) - 10, parMascara, 0, 0)
        Else
            txtExemplo.Text = Format6(locStrExemplo, parMascara, 0, 0)
        End If

        ValidaMascara = (Err.Number = 0)
        Exit Function

' Errors raised while building the sample land here and return the default 0, so callers also
' report the mask as invalid.
TrataErro:

        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        Exit Function


    End Function

    Public Sub mskNumeroRepeticoes_ButtonClick()

    End Sub


    ''' <summary>
    ''' The controls are bound by the SUControlador base through the form interfaces, and their
    ''' events reach the handlers above.
    ''' </summary>
    Public WithEvents cboMascaraCampo As ISUComboBox
    Public WithEvents txtMascaraCampo As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents txtdsNovoCabecalho As ISUMask
    Public WithEvents mskvlTamanhoCampo As ISUMask
    Public WithEvents optConteudo As ISUOptionButton
    Public WithEvents txtdsConteudoInformado As ISUMask
    Public WithEvents mskNumeroRepeticoes As ISUMask
    Public WithEvents txtExemplo As ISUMask
    Public WithEvents optDescricao As ISUOptionButton

    Public WithEvents fraImprime As ISUFrame
    Public WithEvents fraFormatoCampo As ISUFrame


    ''' <summary>
    ''' Hands the form interface to SUControlador; no other setup happens here.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)


    End Sub


End Class
