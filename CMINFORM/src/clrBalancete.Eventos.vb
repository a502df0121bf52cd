' Validates the filters of a balance report (balancete) screen and starts printing. The report
' runs in one of three modes taken from txtTipo.Text: MENSAL, ANUAL or PERIODO. Form_Load shows
' only the date inputs for that mode, and Form_Paint clears the form on the first paint. The Leave
' handlers check each code field and fill its description label. sbbButtonBar_Imprime turns the
' dates into locdtInicio, locdtFim and mskdtMovimento, and blocks printing when the reference date
' is later than the movement date of any warehouse the query returns. It then empties snpMaterial
' and calls subImprimeRelatorioStored.
Imports SULibrary.modSULIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN
Imports SULibrary
Imports VBLibrary
Imports SUControls
Imports VBLibrary.VB6VariantMethods
Imports CM.Comum.modCMLIB
Imports CM.Comum
Imports SULibrary.modSUSQL
Imports VisualBasic6_Support

Partial Public Class clrBalancete
    Inherits SUControlador

    ''' <summary>
    ''' Runs when focus leaves the management unit code. A blank code means every unit. Otherwise
    ''' the user's permission is checked before the unit's description is shown.
    ''' </summary>
    Public Sub mskCdUnidadeGestora_Leave()
        Try
            ' --- SE O CAMPO FOR DE PREENCHIMENTO OBRIGATÓRIO
            ' --- E ESTIVER SEM DADOS RETORNA PARA A MASCARA
            If Not supValidaCampo(mskCdUnidadeGestora) Then Exit Sub


            ' An empty code is allowed and adds no unit filter; the print query then leaves out
            ' the cdUnidadeGestora condition.
            If String.IsNullOrEmpty(mskCdUnidadeGestora.Text) Then
                mskCdUnidadeGestora.Description = "Todos"
                Exit Sub
            End If

            ' --- TESTA PERMISSÃO DO USUÁRIO PARA A UNIDADE
            If Not fugValidaPermissaoUG(glbCdUsuario, CInt(mskCdUnidadeGestora.Text), True) Then
                ' When permission is denied the code is cleared before focus goes back, so a
                ' refused unit cannot reach the print filter.
                mskCdUnidadeGestora.Clear()
                supVoltaCampo(mskCdUnidadeGestora)
            Else
                mskCdUnidadeGestora.Description = Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(CInt(mskCdUnidadeGestora.Text))
            End If


        Catch ex As Exception
            ' Errors here, such as CInt on text that is not a number, are shown translated as a
            ' critical message and end the handler.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Print flow: check the reference date for the mode, work out the period, check each
    ''' warehouse's movement date, then clear snpMaterial, run the report and clear the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            ' Only MENSAL mode makes mskDataReferencia visible in Form_Load, so this block checks
            ' the month/year input.
            If mskDataReferencia.Visible = True Then
                If Not supCampoPreenchido(mskDataReferencia) Then Exit Sub
                ' The last four characters are read as the year; Val gives 0 for non-digits, so
                ' such text is also rejected as below 1900.
                If Val(Right(mskDataReferencia.Text, 4)) < 1900 Then
                    supSMsgBox("Data inválida.", vbExclamation)
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub
                End If
                ' Prefixing day 01 to the formatted month/year lets IsDate6 reject an impossible
                ' month such as 13.
                mskdtMovimento.Text = "01/" & mskDataReferencia.FormattedText
                If IsDate6(mskdtMovimento.FormattedText) = False Then
                    supSMsgBox("Data inválida.", vbExclamation)
                    mskDataReferencia.Enabled = True
                    ' DoEvents6 lets pending interface events run after re-enabling the field and
                    ' before focus moves back to it.
                    DoEvents6()
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub
                End If
            End If

            ' In PERIODO mode the typed start date (De:) becomes the reference date checked
            ' against each warehouse, and locdtFim keeps what the user typed.
            If txtTipo.Text = "PERIODO" Then
                mskdtMovimento.Text = locdtInicio.Text
            Else
                If mskDataReferencia.Text <> "" Then
                    mskdtMovimento.Text = "01/" & mskDataReferencia.FormattedText
                    locdtInicio.Text = "01/" & mskDataReferencia.FormattedText
                    ' The last day of the month is found by adding one month to day 01 and
                    ' subtracting one day. Month 04 gives 30, and month 02 gives 29 in a leap year
                    ' and 28 otherwise.
                    locdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))).ToString()
                Else
                    ' With no month/year entered (ANUAL mode), the period is the whole calendar
                    ' year typed in mskAnoReferencia.
                    mskdtMovimento.Text = "01/01/" & mskAnoReferencia.Text
                    locdtInicio.Text = "01/01/" & mskAnoReferencia.Text
                    locdtFim.Text = "31/12/" & mskAnoReferencia.Text
                End If
                If mskDataReferencia.Text <> "" Then
                    If funValidaMesAno(mskDataReferencia.FormattedText) = False Then
                        supSMsgBox("Data inválida.", vbExclamation)
                        supVoltaCampo(mskDataReferencia)
                        Exit Sub
                    End If
                Else
                    ' For the annual path the year is required, and both derived boundary dates
                    ' must pass supValidaData. locData is reused as scratch here and is
                    ' overwritten in the warehouse loop.
                    If Not supCampoPreenchido(mskAnoReferencia) Then Exit Sub
                    If Not supValidaData(locdtInicio, locData) Then supVoltaCampo(mskAnoReferencia) : Exit Sub
                    If Not supValidaData(locdtFim, locData) Then supVoltaCampo(mskAnoReferencia) : Exit Sub
                End If

                'abre à tabela de almoxarifado de acordo com os filtros (UG, Unidade Gestora e Todos os Almoxarifados )
                glbSQL = "SELECT cdAlmoxarifado, dsAlmoxarifado FROM Almoxarifado"
                glbSQL = glbSQL & " WHERE Almoxarifado.cdAlmoxarifado In "
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & CStr(glbCdUsuario) & " ) "
                If mskCdUnidadeGestora.Text <> "" Then
                    glbSQL = glbSQL & " And Almoxarifado.cdUnidadeGestora = " & CStr(Val(mskCdUnidadeGestora.Text))
                End If
                If mskcdAlmoxarifado.Text <> "" Then
                    glbSQL = glbSQL & " And Almoxarifado.cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
                End If
                glbSQL = glbSQL & " ORDER BY Almoxarifado.cdAlmoxarifado"
                ' Success is read as a return of -1 (True); any other result leaves without a
                ' message.
                If SULibrary.modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SUdbOpenSnapshot, glbPlataforma, snpAlmoxarifado) <> -1 Then Exit Sub
                Do While Not snpAlmoxarifado.EOF
                    ' funProcuraDtMovimento supplies this warehouse's movement date, and the
                    ' reference date is compared against it.
                    locData = [AS].Comum.modPROCURA.funProcuraDtMovimento(CShort(snpAlmoxarifado("cdAlmoxarifado").Value))
                    ' A positive DateDiff6 means mskdtMovimento is later than the warehouse's
                    ' movement date; even a difference of 1 day blocks printing.
                    If DateDiff6("d", locData, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                        If txtTipo.Text = "ANUAL" Then
                            supSMsgBox("Ano de impressão do relatório não pode ser maior que o ano de movimento. " & vbCr & "Almoxarifado: " & CStr(snpAlmoxarifado("cdAlmoxarifado").Value) & " - " & CStr(snpAlmoxarifado("dsAlmoxarifado").Value) & ".", vbExclamation)
                        Else
                            supSMsgBox("Mês de impressão do relatório não pode ser maior que o mês de movimento. " & vbCr & "Almoxarifado: " & CStr(snpAlmoxarifado("cdAlmoxarifado").Value) & " - " & CStr(snpAlmoxarifado("dsAlmoxarifado").Value) & ".", vbExclamation)
                        End If
                        ' The recordset is closed here because the loop is left early.
                        snpAlmoxarifado.Close()
                        ' Only ANUAL resets the year field; every other mode resets and refocuses
                        ' the month/year field.
                        If txtTipo.Text = "ANUAL" Then
                            supVoltaCampo(mskAnoReferencia)
                            mskAnoReferencia.Enabled = True
                            mskAnoReferencia.Clear()
                        Else
                            mskDataReferencia.Enabled = True
                            mskDataReferencia.Clear()
                            supVoltaCampo(mskDataReferencia)
                        End If
                        Exit Sub
                    End If
                    snpAlmoxarifado.MoveNext()
                Loop
                snpAlmoxarifado.Close()
            End If

            ' snpMaterial is emptied before subImprimeRelatorioStored runs, and supLimpaForm
            ' resets the screen after printing.
            snpMaterial.DeleteAll()
            Call subImprimeRelatorioStored()
            supLimpaForm(Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Sets default values: values listed, grouping by warehouse, numeric ordering, synthetic
    ''' layout, material listing and the first description option.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            mskDataReferencia.Clear()
            ' A nonzero glbcdAlmoxarifadoPadrao stays filled in as the default warehouse; 0 means
            ' none.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao.ToString()
            Else
                mskcdAlmoxarifado.Clear()
            End If
            mskAnoReferencia.Clear()
            chkListarMatSemSaldo.Value = 0
            chkexibir_total_08_casas_decimais.Value = 0
            lbldsAlmoxarifado.Caption = ""
            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = ""
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            locdtInicio.Clear()
            locdtFim.Clear()
            chkListarValores.Value = 1
            chkAlmoxarifado.Value = 1
            chkClassificacao.Value = 0
            mskdtMovimento.Clear()
            chkListarTodosNiveis.Value = 0
            mskCdUnidadeGestora.Clear()
            If glbcdAlmoxarifadoPadrao = 0 Then mskcdAlmoxarifado.Clear()

            optAlmoxarifadoNumerico.Value = True
            optAlmoxarifadoAlfabetico.Value = False
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False
            optSintetico.Value = True
            optAnalitico.Value = False
            optListaMaterial.Value = True
            optListaTotal.Value = False
            optDescricaoMaterial1.Value = True
            optDescricaoMaterial0.Value = False

            ' ReDim to index 0 throws away the arrays built in an earlier run.
            ReDim locSaldo(0)
            ReDim locTotalporClasse(0)
            ReDim locClassesImpressas(0)

            ' Focus goes to whichever date input Form_Load enabled for the current mode.
            If mskDataReferencia.Enabled = True Then
                supVoltaCampo(mskDataReferencia)
            ElseIf mskAnoReferencia.Enabled = True Then
                supVoltaCampo(mskAnoReferencia)
            ElseIf locdtInicio.Enabled = True Then
                supVoltaCampo(locdtInicio)
            End If

            ' Puts the mouse pointer back in case an earlier step left it changed.
            Screen6.MousePointer = MousePointerConstants.vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the screen from txtTipo.Text, which must hold the mode before load. Any value other
    ''' than the three cases leaves the controls as designed.
    ''' </summary>
    Public Sub Form_Load()
        Try
            ' Form_Paint reads this flag so its one-time setup runs only on the first paint.
            locPrimeiraVez = True

            supTornaLabelTransparente(Form)

            supCentralizaForm(Form)

            supAtribuiPermissaoBotoes(Form)

            subVerificaAtualizacaoMovimento8Decimais()

            ' Each mode enables one kind of date input. sbbButtonBar_Imprime chooses its path from
            ' whether mskDataReferencia is visible and whether it is empty.
            Select Case txtTipo.Text
                Case "MENSAL"
                    mskDataReferencia.Clear()
                    mskAnoReferencia.Clear()
                    Form.Text = "Balancete Mensal"
                    chkListarMatSemSaldo.Visible = True
                    chkListarValores.Visible = False
                    mskDataReferencia.Enabled = True
                    mskDataReferencia.Visible = True
                    mskAnoReferencia.Enabled = False
                    mskAnoReferencia.Visible = False
                    locdtInicio.Enabled = False
                    locdtInicio.Visible = False
                    locdtFim.Enabled = False
                    locdtFim.Visible = False
                Case "ANUAL"
                    mskDataReferencia.Clear()
                    mskAnoReferencia.Clear()
                    Form.Text = "Balancete Anual"
                    chkListarMatSemSaldo.Visible = False
                    chkListarValores.Visible = False
                    mskAnoReferencia.Enabled = True
                    mskAnoReferencia.Visible = True
                    mskDataReferencia.Enabled = False
                    mskDataReferencia.Visible = False
                    locdtInicio.Enabled = False
                    locdtInicio.Visible = False
                    locdtFim.Enabled = False
                    locdtFim.Visible = False
                Case "PERIODO"
                    mskDataReferencia.Clear()
                    mskAnoReferencia.Clear()
                    Form.Text = "Balancete por Período"
                    chkListarMatSemSaldo.Visible = False
                    chkListarValores.Visible = True
                    locdtInicio.Caption = "De:"
                    locdtInicio.Enabled = True
                    locdtInicio.Visible = True
                    locdtFim.Caption = "Até:"
                    locdtFim.Enabled = True
                    locdtFim.Visible = True
                    mskDataReferencia.Enabled = False
                    mskDataReferencia.Visible = False
                    mskAnoReferencia.Enabled = False
                    mskAnoReferencia.Visible = False
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Paint fires many times, so locPrimeiraVez limits the setup below to the first paint after
    ''' Form_Load.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False

                ' glbPlataforma 2 sets panOrdemTop to 0, and any other platform value sets it to
                ' 2180.
                If glbPlataforma = 2 Then
                    panOrdemTop = 0
                Else
                    panOrdemTop = 2180
                End If

                ' --- Limpa o FORM
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Closes any recordsets still open. Errors here go to supTrataErro instead of a message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If snpAlmoxarifado IsNot Nothing Then
                snpAlmoxarifado.Close()
            End If
            If snpClassificacao IsNot Nothing Then
                snpClassificacao.Close()
            End If

        Catch ex As Exception
            modRotinas.supTrataErro(Err, Nothing) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Checks the end date and requires that it not come before locdtInicio. A negative DateDiff6
    ''' means the end is earlier, for example -1 for one day before.
    ''' </summary>
    Public Sub locdtFim_Leave()
        Try
            If Not supValidaCampo(locdtFim) Then Exit Sub
            If Not supValidaData(locdtFim, locData) Then Exit Sub
            If Not supValidaData(locdtFim, locData) Then Exit Sub
            If DateDiff6("d", locdtInicio.FormattedText, locdtFim.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a data de movimento !", vbExclamation)
                supVoltaCampo(locdtFim)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The start date is only checked as a valid date; its order against the end date is checked
    ''' when leaving locdtFim.
    ''' </summary>
    Public Sub locdtInicio_Leave()
        Try
            If Not supValidaCampo(locdtInicio) Then Exit Sub
            If Not supValidaData(locdtInicio, locData) Then Exit Sub
            If Not supValidaData(locdtInicio, locData) Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    Public Sub mskAnoReferencia_Leave()
        Try
            ' DoEvents6 lets pending events finish before the Enabled check, so nothing happens
            ' when the field is disabled, as it is outside ANUAL mode.
            DoEvents6()
            If Not mskAnoReferencia.Enabled Then Exit Sub

            ' --- SE O CAMPO FOR DE PREENCHIMENTO OBRIGATÓRIO
            ' --- E ESTIVER SEM DADOS RETORNA PARA A MASCARA
            If Not supValidaCampo(mskAnoReferencia) Then Exit Sub
            If Not supCampoPreenchido(mskAnoReferencia) Then Exit Sub

            ' Accepts years 1900 through 2039 inclusive, so 1899 and 2040 are rejected. CDbl on
            ' text that is not a number throws and ends in Catch.
            If CDbl(mskAnoReferencia.Text) < 1900 Or CDbl(mskAnoReferencia.Text) > 2039 Then
                supSMsgBox("Data inválida.", vbExclamation)
                supVoltaCampo(mskAnoReferencia)
                Exit Sub
            End If

            ' mskdtMovimento is used only for the moment to check day 01 of January of that year;
            ' it is cleared below and set again when printing.
            mskdtMovimento.Text = "01/01/" & mskAnoReferencia.Text
            If Not supValidaData(mskdtMovimento, locData) Then
                supVoltaCampo(mskAnoReferencia)
                Exit Sub
            End If

            ' locMesAno takes the month before: January minus one month is December of the
            ' previous year. Mid from 4 for 2 gives "12", and Mid from 7 for 4 appends that
            ' previous year, assuming a dd/mm/yyyy result.
            locMesAno = Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 4, 2)
            locMesAno += Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 7, 4)

            mskdtMovimento.Clear()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Checks the warehouse code. A blank code means every warehouse; otherwise the unit link, the
    ''' warehouse's existence and the user's permission are checked in that order.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim Descricao As String = ""

        Try
            ' --- SE O CAMPO FOR DE PREENCHIMENTO OBRIGATÓRIO
            ' --- E ESTIVER SEM DADOS RETORNA PARA A MASCARA
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub


            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                lbldsAlmoxarifado.Caption = "Todos"
                Exit Sub
            End If

            '-- VOLTA AO CAMPO CASO ALMOXARIFADO NÃO PERTENCA À UG INFORMADA
            If mskCdUnidadeGestora.Text <> "" Then
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskCdUnidadeGestora.Text), Descricao) Then
                    supSMsgBox(Descricao, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If


            lbldsAlmoxarifado.Caption = [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            ' An empty description is taken to mean the warehouse does not exist.
            If lbldsAlmoxarifado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado .", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            'trata a permissão de acesso ao almoxarifado
            If Not Global.CM.Comum.modCMLIB.funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Looks up a classification by its reduced code, shows its description and keeps
    ''' cdClassificacao in locCdClassificacao. locLike is set when inNatureza is "S".
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                lbldsClassificacao.Caption = "Todos"
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub

            ' locLike is reset first, so a failed lookup does not keep the flag from an earlier
            ' classification.
            locLike = False

            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & CStr(Val(mskcdClasseReduzido.Text))
            ' Unlike the print query, this result is tested with Not, so a failed query sends
            ' focus back to the field.
            If Not SULibrary.modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SUdbOpenSnapshot, glbPlataforma, snpClassificacao) Then
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            ' No row means no such classification. The recordset is closed before focus goes back.
            If snpClassificacao.RecordCount = 0 Then
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                snpClassificacao.Close()
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            lbldsClassificacao.Caption = CStr(snpClassificacao("dsClassificacao").Value)
            locCdClassificacao = CStr(snpClassificacao("cdClassificacao").Value)
            If snpClassificacao("inNatureza").Value = "S" Then locLike = True

            snpClassificacao.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Checks the material code. A blank code means every material; otherwise the product must
    ''' exist and funProcuraTpMaterial must return 1, or it is rejected as not a consumable.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            '------- VALIDA CAMPO MATERIAL -------
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                lbldaMaterial.Caption = "Todos"
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            lbldaMaterial.Caption = [AS].Comum.modXLIB.funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
            ' An empty description from funProcuraDaProduto is taken to mean the product does not
            ' exist.
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            If [AS].Comum.modPROCURA.funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical) : Exit Sub
        End Try
    End Sub
End Class
