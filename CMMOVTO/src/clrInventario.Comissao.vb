' Handles the inventory form's commission field: a lookup fills it, and leaving it shows the
' commission's name and checks the entry. funValidaComissao is the shared check, and it returns
' False after a warning whenever the commission is not registered or its validity period does not
' cover the inventory start date in mskdtInicio. Two entry handlers check the material field
' first, and the constructor hands the form to the base controller.
Imports SULibrary

Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Returns True when the field is blank or the commission exists and its validity covers the
    ''' inventory start; otherwise it warns, refocuses the commission field on tab 0 and returns
    ''' False.
    ''' </summary>
    Private Function funValidaComissao() As Boolean

        Dim objClass As New Global.CM.Comum.clsComissaoInvetario

        funValidaComissao = False

        If Not String.IsNullOrEmpty(mskComissao.Text) Then

            If objClass.Inicializa(objClass.RetornaID(mskComissao.Text)) Then

                ' Day count from the commission's end to the inventory start; for example, an end
                ' on the 10th and a start on the 12th gives 2, so the inventory would begin after
                ' the commission expired.
                If VBLibrary.VB6VariantMethods.DateDiff6("d", objClass.DataFinalVigencia, mskdtInicio.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then

                    Call supSMsgBox("Data Final da Vigência da Comissão é anterior a Data de Inicio do Inventário.", vbExclamation)

                    Call supVoltaCampoComSSTab(SSTab, mskComissao, 0)

                    Exit Function

                End If

                ' A negative count means the inventory starts before the commission's validity
                ' begins; a start on the same day gives 0 and passes.
                If VBLibrary.VB6VariantMethods.DateDiff6("d", objClass.DataInicioVigencia, mskdtInicio.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then

                    Call supSMsgBox("Data de Incio da Vigência da Comissão é posterior a Data de Inicio do Inventário.", vbExclamation)

                    Call supVoltaCampoComSSTab(SSTab, mskComissao, 0)

                    Exit Function

                End If

            Else

                Call supSMsgBox("Comissão não cadastrada.", vbExclamation)

                Call supVoltaCampoComSSTab(SSTab, mskComissao, 0)

                Exit Function

            End If

        End If

        objClass = Nothing

        funValidaComissao = True

    End Function

    Public Sub mskComissao_ButtonClick()

        Dim retorno As String = New Global.CM.Comum.clsComissaoInvetario().ConsultaF2()

        ' An empty result means nothing was chosen, so the field keeps its previous text.
        If retorno <> String.Empty Then
            mskComissao.Text = retorno
        End If

    End Sub

    Public Sub mskComissao_Leave()

        Dim objComissao As New Global.CM.Comum.clsComissaoInvetario

        If supValidaCampo(mskComissao) Then

            If Not String.IsNullOrEmpty(mskComissao.Text) Then

                ' The name is filled before validation, so a commission rejected for its dates
                ' still shows its description.
                If objComissao.Inicializa(objComissao.RetornaID(mskComissao.Text)) Then
                    mskComissao.Description = objComissao.NomeComissao
                End If

                If Not funValidaComissao() Then
                    Exit Sub
                End If

            End If

            objComissao = Nothing

        End If

    End Sub

    Dim glfLinha As String = ""
    Dim glfTexto As String = ""

    Dim locNrAutorizacao As String = ""

    Public Sub mskcdlocalfisicoatual_Enter()

        Try
            Call supCampoPreenchido(mskcdMaterial)

        Catch mensagemErro As Exception

            ' Errors are shown as a critical message built from Err instead of being passed to the
            ' caller.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    Public Sub txtqtdeMaterialAtual_Enter()

        Try

            Call supCampoPreenchido(mskcdMaterial)

        Catch mensagemErro As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public WithEvents chkListar0 As SUControls.ISUCheckBox
    Public WithEvents cmdImprimeCancela As SUControls.ISUCommandButton
    Public WithEvents chkListar2 As SUControls.ISUCheckBox
    Public WithEvents chkListar1 As SUControls.ISUCheckBox
    Public WithEvents chkListar4 As SUControls.ISUCheckBox
    Public WithEvents chkListar3 As SUControls.ISUCheckBox
    Public WithEvents chkListar5 As SUControls.ISUCheckBox
    Public WithEvents lbldsAlmoxNovo As SUControls.ISULabel
    Public WithEvents picAbertura As SUControls.ISUPictureBox
    Public WithEvents picEncerramento As SUControls.ISUPictureBox
    Public WithEvents fraLivroInventario As SUControls.ISUFrame
End Class
