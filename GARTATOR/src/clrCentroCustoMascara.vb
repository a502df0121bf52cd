' Drives a form that edits the cost-center mask for one fiscal year. Leaving the year field
' validates it, loads glfCentroCustoMascara for that year and shows its mask, and enables Grava
' and Exclui only when a record exists. The mask field filters keystrokes, normalizes its text and
' validates on leave before copying the mask into the object. Save and delete run inside a
' transaction that is committed on success and rolled back on failure or error, and then the form
' is cleared. locPrimeiraVez ties Form_Load, sbbButtonBar_Limpa and Form_Paint together, so the
' first clear moves no focus and the first paint clears the form once.
Imports SULibrary

Public Class clrCentroCustoMascara
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' True from Form_Load until the first Form_Paint; while true, Limpa leaves focus alone and the
    ''' next paint runs supLimpaForm once.
    ''' </summary>
    Private locPrimeiraVez As Boolean

    ''' <summary>
    ''' Replaced with a fresh instance by Limpa and loaded by Inicializa when the year field is
    ''' left; every save, delete and lookup goes through it.
    ''' </summary>
    Public glfCentroCustoMascara As Global.CM.Comum.clsCentroCustoMascara

    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property mskMascara As SUControls.ISUMask
    Public Property mskdtAnoExercicio As SUControls.ISUMask

    ''' <summary>
    ''' Checks run in this order: mask not in use, generic delete permission, user confirmation
    ''' (declining returns focus to the mask), then authorization, and only after all of them the
    ''' transaction.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        On Error GoTo TrataErro

        If Not glfCentroCustoMascara.PermiteAlterarExcluirMascara Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox("Exclusão não permitida. A máscara está sendo utilizada.", vbExclamation)
            Exit Sub
        End If

        If Not supPermiteExclusao(Form, False, True) Then Exit Sub


        If Not supConfirmaExclusao() Then
            Call supVoltaCampo(mskMascara)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
            Exit Sub
        End If

        ' The transaction opens just before the delete so a failed Exclui can be undone;
        ' glbInTransacao guards each rollback so it only runs while a transaction is open.
        Call supBeginTrans()

        If Not glfCentroCustoMascara.Exclui(sbbButtonBar.Menu) Then
            If glbInTransacao Then
                Call supRollback()
            End If
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox("Exclusão não realizada.", vbInformation)
            Exit Sub
        End If

        Call supCommitTrans()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call supSMsgBox("Exclusão realizada com sucesso.", vbInformation)

        Call supLimpaForm(Form)

        Exit Sub

    ' Any runtime error rolls back an open transaction before showing the translated message, so a
    ' partial delete is not kept.
    TrataErro:
        If glbInTransacao Then
            Call supRollback()
        End If

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Checks run as: generic save permission, mask filled, authorization, then mask not already in
    ''' use; the save itself follows the same transaction pattern as the delete.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo TrataErro

        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskMascara) Then Exit Sub

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        If Not glfCentroCustoMascara.PermiteAlterarExcluirMascara Then
            Call supSMsgBox("Alteração não permitida." & vbCrLf & _
                            "A máscara já esta sendo utilizada.", vbExclamation)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        Call supBeginTrans()

        If Not glfCentroCustoMascara.Grava(sbbButtonBar.Menu) Then
            If glbInTransacao Then
                Call supRollback()
            End If
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox("Gravação da Máscara não realizada.", vbExclamation)
            Exit Sub
        End If

        Call supCommitTrans()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call supSMsgBox("Máscara gravada com sucesso.", vbInformation)

        Call supLimpaForm(Form)

        Exit Sub

    TrataErro:
        If glbInTransacao Then
            Call supRollback()
        End If

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Public Sub sbbButtonBar_Limpa()
        On Error GoTo TrataErro

        ' A new instance drops whatever year was loaded, so Grava and Exclui stay disabled until
        ' the year field is left again and a record is found.
        glfCentroCustoMascara = New Global.CM.Comum.clsCentroCustoMascara

        mskdtAnoExercicio.Clear()
        mskMascara.Clear()

        sbbButtonBar.Buttons.Item("Grava").Enabled = False
        sbbButtonBar.Buttons.Item("Exclui").Enabled = False

        mskdtAnoExercicio.Enabled = True
        ' On the call from Form_Load the flag is true, so focus is not moved.
        If Not locPrimeiraVez Then Call supVoltaCampo(mskdtAnoExercicio)

        locPrimeiraVez = False
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

    TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Public Sub Form_Load()
        On Error GoTo TrataErro

        Call supAtribuiPermissaoBotoes(Form)
        Call supTornaLabelTransparente(Form)
        Call supCentralizaForm(Form)

        ' The flag is set before and after the call because Limpa resets it to false; leaving it
        ' true lets the first Form_Paint clear the form.
        locPrimeiraVez = True
        Call sbbButtonBar_Limpa()
        locPrimeiraVez = True

        Exit Sub

    TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbExclamation)
        Exit Sub
        Resume

    End Sub


    Public Sub mskdtAnoExercicio_Leave()
        Try

            If Not supValidaCampo(mskdtAnoExercicio) Then Exit Sub
            ' An empty year is filled with the current year and focus stays on the field, so the
            ' user confirms it before anything loads.
            If Not supCampoPreenchido(mskdtAnoExercicio) Then
                mskdtAnoExercicio.Text = Year(Today)
                Call supSelecionaCampo(mskdtAnoExercicio)
                Call supVoltaCampo(Me.mskdtAnoExercicio)

                Exit Sub
            End If

            ' Val of "1899" gives 1899, which is below 1900 and is rejected.
            If Val(mskdtAnoExercicio.Text) < 1900 Then
                Call supSMsgBox("Ano inválido.", vbExclamation)
                Call supVoltaCampo(mskdtAnoExercicio)
                Exit Sub
            End If

            Call glfCentroCustoMascara.Inicializa(Me.mskdtAnoExercicio.Text)

            mskMascara.Text = glfCentroCustoMascara.Mascara()

            ' Both buttons follow EOF, so they are enabled only when Inicializa found a stored
            ' mask for the year.
            sbbButtonBar.Buttons.Item("Exclui").Enabled = Not glfCentroCustoMascara.EOF
            sbbButtonBar.Buttons.Item("Grava").Enabled = Not glfCentroCustoMascara.EOF

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtAnoExercicio_Enter()
        Try

            ' Val returns 0 for empty or non-numeric text, so the field is prefilled with the
            ' current year and selected.
            If Val(mskdtAnoExercicio.Text) = 0 Then
                mskdtAnoExercicio.Text = Year(Today)
                Call supSelecionaCampo(mskdtAnoExercicio)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskMascara_KeyPress(ByRef keyAscii As Short)
        Dim nInd As Short
        Dim nQuant As Short

        Try
            ' The key is uppercased first, then only backspace, 46 ("."), vbKey9 ("9") and 159
            ' pass; setting keyAscii to 0 discards the key.
            keyAscii = Asc(UCase(VBLibrary.VB6VariantMethods.Chr6(keyAscii)))

            If (keyAscii <> vbKeyBack) And (keyAscii <> 46) And (keyAscii <> vbKey9) And (keyAscii <> 159) Then
                keyAscii = 0
                Exit Sub
            End If

            ' When "9" is typed, non-dot characters are counted; "99.99.99999999" already has 12,
            ' so another 9 is rejected.
            If keyAscii = vbKey9 Then
                nQuant = 0

                For nInd = 1 To VBLibrary.VB6Methods.Len6(mskMascara.Text)
                    If Mid(mskMascara.Text, nInd, 1) <> "." Then
                        nQuant = nQuant + 1
                    End If
                Next

                If nQuant >= 12 Then keyAscii = 0

            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskMascara_KeyDown(ByRef keyCode As Short, ByRef shift As Short)
        Try
            ' Shift+Insert is swallowed so pasted text cannot bypass the KeyPress filter.
            If keyCode = vbKeyInsert And shift = vbShiftMask Then
                keyCode = 0
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskMascara_Change()
        Dim nQuant As Short
        Dim strCaracter As String
        Dim strMascara As String

        Try
            strMascara = ""

            ' The text is rebuilt from its first 23 characters, turning "#" into "9"; "##.###"
            ' becomes "99.999". Trimming the accumulator after each character drops every space,
            ' wherever it sits, and anything past position 23 is lost.
            For nQuant = 1 To 23
                strCaracter = Mid(mskMascara.Text, nQuant, 1)

                If strCaracter = "#" Then
                    strMascara = Trim(strMascara & "9")
                Else
                    strMascara = Trim(strMascara & Mid(mskMascara.Text, nQuant, 1))
                End If

            Next nQuant

            mskMascara.Text = strMascara


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskMascara_Leave()
        Try

            If Not supValidaCampo(mskMascara) Then Exit Sub

            ' An invalid mask keeps focus on the field, and the object's mask is left unchanged.
            If Not glfCentroCustoMascara.ConsisteMascara(Me.mskMascara.Text, Me.mskMascara) Then
                Call supVoltaCampo(mskMascara)
                Exit Sub
            End If

            ' A valid non-empty mask enables Grava even for a year without a stored record; the
            ' value is copied into the object so Grava saves it.
            If mskMascara.Text <> "" Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = True
            End If

            glfCentroCustoMascara.Mascara = mskMascara.Text

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtAnoExercicio_ButtonClick()
        On Error GoTo TrataErro

        ' A non-empty glbItemSelect means a row was picked in the lookup; sending TAB moves focus
        ' off the year field so its Leave handler loads that year.
        Call glfCentroCustoMascara.ConsultaTabela()

        If glbItemSelect <> "" Then
            mskdtAnoExercicio.Text = supRetiraRetorno()
            Call modRotinas.SendKeys("{TAB}", False)
        End If

        Exit Sub

    TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Public Sub Form_Paint()
        Try

            ' Only the first paint after load clears the form; the flag is cleared first so later
            ' paints skip this.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                Call supLimpaForm(Form)

            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The form is handed to the base controller, which supplies the Form used by the handlers
    ''' above.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)

    End Sub


End Class
