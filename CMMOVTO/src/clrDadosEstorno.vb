' Controller for a dialog that collects a reversal date and a justification. The date must be on
' or after DtEstorno and no later than today, and the "Estorna" button is enabled only after the
' date passes these checks. Confirming copies both fields into glbDtEstorno and
' glbJustificativaEstorno and closes the form, which leaves the values in those globals. On
' desktop, if both globals are still empty, unloading asks the user before abandoning.
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modXLIB
Imports SULibrary.modSULIB
Imports System.Math

Public Class clrDadosEstorno
    Inherits SULibrary.SUControlador

    ' lista de Properties
    Public Property mskdtEstorno As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    ''' <summary>
    ''' Lower bound for the reversal date and the default text restored by sbbButtonBar_Limpa. While
    ''' unset it holds the Date default, which fails the &gt; #12/30/1899# test, so the field is
    ''' left alone.
    ''' </summary>
    Private glfDtEstorno As Date
    Public Property mskJustificativa As SUControls.ISUMask
    Private glfData As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint after load.
    ''' </summary>
    Private glfPrimeiraVez As Boolean

    Public Property DtEstorno As Date
        Get
            Return glfDtEstorno
        End Get
        Set(value As Date)
            glfDtEstorno = value
        End Set
    End Property

    'Inicialização
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub Form_Load()
        Try
            'Configuração inicial do formulário
            glfPrimeiraVez = True
            supAtribuiPermissaoBotoes(Form)
            subInicializaForm(Form)
            supCentralizaForm(Form)
        Catch objException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If glfPrimeiraVez Then
                ' Reset before clearing so later repaints don't wipe what the user typed.
                glfPrimeiraVez = False
                supLimpaForm(Form)
            End If
        Catch objException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try
            ' Both globals are empty unless cmdEstorno_Click has stored them, so the prompt only
            ' appears when leaving without confirming.
            If supAmbienteDesktop AndAlso glbDtEstorno = "" AndAlso glbJustificativaEstorno = "" Then
                If supFMsgBox("Informações podem não ter sido gravadas. Deseja realmente abandonar o formulário? ", vbYesNo + vbQuestion, 0) = vbYes Then
                    glbDtEstorno = ""
                    glbJustificativaEstorno = ""
                Else
                    ' Setting Cancel keeps the form open.
                    Cancel = True
                    Exit Sub
                End If
            End If
        Catch Exception As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

#Region " Data de Estorno "

    ' Valida a Data de Estorno
    Private Function funValidaDataEstorno(Optional ByVal parExibirMensagem As Boolean = True) As Boolean

        funValidaDataEstorno = False

        ' Example: with a movement date of 10/05 and a typed date of 09/05, the user sees the
        ' message, focus returns to the date field and the result is False.
        If VBLibrary.VB6Methods.CDate6(mskdtEstorno.FormattedText) < glfDtEstorno Then
            If parExibirMensagem Then supSMsgBox("Data de Estorno menor que a data de Movimento (" & glfDtEstorno & ").", vbExclamation)
            supVoltaCampo(mskdtEstorno)
            Exit Function
        End If

        If VBLibrary.VB6Methods.CDate6(mskdtEstorno.FormattedText) > Today Then
            If parExibirMensagem Then supSMsgBox("Data de Estorno superior a data atual.", vbExclamation)
            supVoltaCampo(mskdtEstorno)
            Exit Function
        End If
        funValidaDataEstorno = True

    End Function
    Public Sub mskdtEstorno_Leave()

        Try
            ' Each check must pass before the button is enabled. A failure here does not disable a
            ' button that is already on.
            If supValidaCampo(mskdtEstorno) Then
                If supCampoPreenchido(mskdtEstorno) Then
                    If supValidaData(mskdtEstorno, glfData) Then
                        If funValidaDataEstorno() Then
                            sbbButtonBar.Buttons.Item("Estorna").Enabled = True
                        End If
                    End If
                End If
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#Region " Justisficativa "

    Public Sub mskJustificativa_Enter()
        ' Re-evaluated silently on entry, so the button tracks the current date. Even with
        ' messages off, a failing date still moves focus back to the date field.
        sbbButtonBar.Buttons.Item("Estorna").Enabled = IsDate(mskdtEstorno.FormattedText) AndAlso funValidaDataEstorno(False)
    End Sub

    Public Sub mskJustificativa_Leave()
        Try
            If supValidaCampo(mskJustificativa) Then
                ' The justification check is skipped while the date is empty.
                If Not supCampoPreenchido(mskdtEstorno) Then Exit Sub
                Call supCampoPreenchido(mskJustificativa)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " ButtonBar "

    Public Sub sbbButtonBar_Limpa()
        Try
            If glfDtEstorno > #12/30/1899# Then mskdtEstorno.Text = glfDtEstorno
            mskJustificativa.Clear()
            glbDtEstorno = ""
            glbJustificativaEstorno = ""
            sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            supVoltaCampo(mskdtEstorno)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        'Trata os outros eventos disparados pela ButtonBar

        Select Case parEvento
            ' Only "Estorna" is handled. Other event names are ignored.
            Case "Estorna" : Call cmdEstorno_Click()
        End Select

    End Sub

    Public Sub cmdEstorno_Click()

        Try
            If Not supCampoPreenchido(mskdtEstorno) Then Exit Sub
            If Not supCampoPreenchido(mskJustificativa) Then Exit Sub
            ' The date rules are re-checked here only outside the desktop environment.
            If Not supAmbienteDesktop AndAlso Not funValidaDataEstorno(False) Then Exit Sub

            glbDtEstorno = mskdtEstorno.Text
            glbJustificativaEstorno = mskJustificativa.Text

            ' Closing after the globals are set means Form_Unload finds them filled and does not
            ' prompt.
            supFechaForm(Form)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

End Class
