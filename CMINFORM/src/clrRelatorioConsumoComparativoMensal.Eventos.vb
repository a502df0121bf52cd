' The field handlers of clrRelatorioConsumoComparativoMensal that frmRelatorioConsumoComparativoMensal
' calls and the first commit lacks, with subInicializaCampos, which its own code calls. Written
' after the same fields of clrRelatorioConsumoComparativoMensal2 (the other comparative report)
' and, for the requisitioning organ, of clrRelatorioConsumo; sbbButtonBar_Imprime reads what they
' leave: locCdClassificacao and loccdLocalizacao (a synthetic class or organ, matched by prefix).
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Partial Class clrRelatorioConsumoComparativoMensal

    ''' <summary>
    ''' Returns the form to its starting state. Every lookup field is emptied, and the two synthetic
    ''' codes are cleared, because otherwise they are reset only when their own fields are left. The
    ''' full-description box is unchecked.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Clear()
            mskcdLocalReduzido.Clear()
            mskcdClasseReduzido.Clear()
            mskcdMaterial.Clear()
            locCdClassificacao = ""
            loccdLocalizacao = ""
            chkDescricaoCompleta.Value = 0

            ' The Leave handlers lock each accepted field and never unlock it, so this block is
            ' what makes the fields editable again for a new report.
            mskUnidadeGestora.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskcdClasseReduzido.Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True
            sbbButtonBar.Buttons("Imprime").Enabled = True

            ' Both dates default to the current month (mmyyyy).
            mskdtInicial.Text = Format6(Month(Now), "00", 0, 0) & Year(Now)
            ' Format6 pads the month to two digits: month 3 gives "03", so the text becomes "03"
            ' followed by the four-digit year.
            mskdtFinal.Text = Format6(Month(Now), "00", 0, 0) & Year(Now)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()
        ' Unlike the other lookups here, glbItemSelect is not handled in this method;
        ' subConsultaUnidadeGestora receives the field itself.
        subConsultaUnidadeGestora(mskUnidadeGestora)
    End Sub

    Public Sub mskUnidadeGestora_Leave()
        Try
            ' If the field fails its own check, permission and description are skipped and the
            ' field stays enabled.
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub
            If mskUnidadeGestora.Text <> "" Then
                ' Permission comes before the description. On refusal, supVoltaCampo is called and
                ' the handler exits before the field is locked.
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                ' Once accepted, the unit stays locked until subInicializaCampos enables it again.
                mskUnidadeGestora.Enabled = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' The warehouses listed are those of the unit typed.
            glbCondicaoSQL = mskUnidadeGestora.Text
            ' glbCondicaoSQL is shared state that carries the unit into funConsultaTabela. Unlike
            ' clrRelatorioConsumo, the text is passed without Trim, and an empty unit passes "".
            funConsultaTabela(16, "", False)
            ' funConsultaTabela leaves the pick in glbItemSelect. Resetting it after the copy
            ' keeps a later lookup from reading it again, and the Tab keystroke makes
            ' mskcdAlmoxarifado_Leave validate the code.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            ' An empty or zero code leaves the field enabled and unchecked. Val also gives 0 for
            ' text that does not start with a digit.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then Exit Sub

            ' Units from 9990 up stand for all units, so the warehouse is not checked against them.
            If mskUnidadeGestora.Text <> "" AndAlso Val(mskUnidadeGestora.Text) < 9990 Then
                ' With unit 1234, the warehouse must belong to 1234. With 9995 or an empty unit,
                ' this check is skipped. The reason for a refusal comes back in glfMensagem.
                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then
                    supSMsgBox(glfMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' An empty description means the code is not registered, so the description lookup
            ' also serves as the existence check, done before the permission check.
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            mskcdAlmoxarifado.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            ' The organs listed are those of the year of the start date.
            glbParametro = Year(mskdtInicial.FormattedText)
            ' Year needs a valid start date; an invalid one raises, and the Catch below shows the
            ' error.
            funConsultaTabela(53, 2)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The organ of the start date's year; a synthetic one ("S" code description) keeps its code in
    ''' loccdLocalizacao, so the report takes every organ under it.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Dim locRetorno As String
        Try
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub
            ' Reset before the empty check, so that clearing the field also drops a synthetic code
            ' left by an earlier organ.
            loccdLocalizacao = ""
            If String.IsNullOrEmpty(mskcdLocalReduzido.Text) Then Exit Sub

            ' The returned text starts with a type letter, and its first space separates the code
            ' from the description.
            locRetorno = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(mskdtInicial.FormattedText), "TODOS")
            If locRetorno = "" Then
                supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If
            ' Example: for "S123 Name", InStr finds the space at 5, so Mid takes 3 characters from
            ' position 2, giving "123". Right then takes 9 - 5 = 4 characters, giving "Name". A
            ' return without "S" leaves loccdLocalizacao empty.
            If Left(locRetorno, 1) = "S" Then loccdLocalizacao = Mid(locRetorno, 2, InStr(locRetorno, " ") - 2)
            mskcdLocalReduzido.Description = Right(locRetorno, Len(locRetorno) - InStr(locRetorno, " "))

            ' The organ is refused only when both checks fail. Because And is used, not AndAlso,
            ' both functions are always called.
            If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(mskdtInicial.FormattedText)) And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If
            mskcdLocalReduzido.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            ' Uses list 6, the same list clrRelatorioConsumo opens when its first product type box
            ' is checked.
            funConsultaTabela(6, "", False)
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The classification of consumption material; a synthetic one keeps its code in
    ''' locCdClassificacao, so the report takes every class under it.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim locRetorno As String
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            ' Reset before the empty check, as for the organ, so an emptied class also drops the
            ' synthetic classification code.
            locCdClassificacao = ""
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            locRetorno = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)
            If locRetorno = "" Then
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If
            ' Parsed the same way as the organ. The class is not locked here; mskCdMaterial_Leave
            ' locks it together with the material.
            If Left(locRetorno, 1) = "S" Then locCdClassificacao = Mid(locRetorno, 2, InStr(locRetorno, " ") - 2)
            mskcdClasseReduzido.Description = Right(locRetorno, Len(locRetorno) - InStr(locRetorno, " "))
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskCdMaterial_ButtonClick()
        Try
            ' Materials of consumption; mskCdMaterial_Leave checks the class, when one is typed.
            funConsultaTabela(12, "", False)
            ' Same glbItemSelect handling as the other lookups; the Tab keystroke sends the code
            ' through mskCdMaterial_Leave.
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>With a class typed, the material must belong to it; both are locked once accepted.</summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub
            ' An empty class passes Val("") = 0. With a class typed, a material outside it gets an
            ' empty description and is rejected.
            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 0, Val(mskcdClasseReduzido.Text))
            If mskcdMaterial.Description = "" Then
                supSMsgBox("Material não cadastrado ou não pertence a esta classificação!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            mskcdMaterial.Enabled = False
            ' Locking the class with the material keeps a later class change from contradicting
            ' the accepted material.
            mskcdClasseReduzido.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtInicial_Leave()
        Try
            If Not supValidaCampo(mskdtInicial) Then Exit Sub
            If Not supCampoPreenchido(mskdtInicial) Then Exit Sub
            ' The result of supValidaData is not used here. The order of the two dates is checked
            ' only when leaving the final date.
            supValidaData(mskdtInicial, locdtInicial)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtFinal_Leave()
        Try
            If Not supValidaCampo(mskdtFinal) Then Exit Sub
            If Not supCampoPreenchido(mskdtFinal) Then Exit Sub
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub
            ' Checked again when printing, because the user may never leave this field.
            If DateDiff6("d", mskdtInicial.FormattedText, mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Período Inicial maior que o Período Final.", vbExclamation)
                supVoltaCampo(mskdtInicial)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
