' Drives a form that prints a month-by-month comparative report of material movement for each
' warehouse. Each report line shows the initial balance, the entries and exits for every month,
' the final balance and the average exits. Leave handlers check each filter field against lookups
' and lock it once it is accepted, and the date handlers store the month-year texts in
' glfdtInicial and glfDtFinal. Printing runs from sbbButtonBar_Imprime through
' MontaRelatorioMaterial, which builds the month list and the material recordset, into
' MontaRelatorioConsumoMaterial, which writes the lines and calls the header routine. All SQL is
' built in the shared glbSQL string, and funRetornaFiltroSaidas appends its operation filter to
' whatever query is being built at that moment.
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VisualBasic6_Support
''' <summary>
''' Inherits SUControlador, which receives the form in the constructor. The public methods named
''' after control events (…_ButtonClick, …_Leave, sbbButtonBar_…, Form_…) act on the WithEvents
''' controls declared below.
''' </summary>
Public Class clrRelatorioConsumoComparativoMensal2
Inherits SUControlador

    ''' <summary>
    ''' Reused by the initial-balance and final-balance queries in MontaRelatorioConsumoMaterial.
    ''' Each query opens it and closes it before the next query reuses it.
    ''' </summary>
    Private snpxRef As DAORecordset
    ''' <summary>
    ''' Report title passed to supInicializaRelatorio. Imprime builds it from the client name and
    ''' the period formatted as mm/yyyy.
    ''' </summary>
    Private glfCabecalho As String = ""
    ''' <summary>
    ''' Start month text stored by mskdtInicial_Leave and also passed to supValidaData in Imprime.
    ''' The date filters, the month key list and the initial-balance month are all derived from it.
    ''' </summary>
    Private glfdtInicial As String = ""
    ''' <summary>
    ''' End month text. The final-balance query looks for the last movement dated before one month
    ''' after this value.
    ''' </summary>
    Private glfDtFinal As String = ""
    ''' <summary>
    ''' Number of months in the period, computed as DateDiff in months plus one. A period that
    ''' starts and ends in the same month counts as 1.
    ''' </summary>
    Private glfQtMeses As Short
    ''' <summary>
    ''' Copy of glfQtMeses used for the column layout (85 + months * 26), as the loop bound for
    ''' month columns and as the divisor of the average.
    ''' </summary>
    Private glfQtMesesExistentes As Double
    ''' <summary>
    ''' Zero-based list of "yyyy/mm" keys, one for each month of the period, in order. It uses the
    ''' same format as the Data column of the monthly movement query, so FunRetornaConsumo can match
    ''' the two.
    ''' </summary>
    Private mtzMesesExistentes() As String
    Private glfCdClassificacao As String = ""
    ''' <summary>
    ''' Monthly totals for the material currently being printed. Index 0 is a placeholder and real
    ''' entries start at 1; cdMaterial holds the "yyyy/mm" key and nmMaterial holds the text
    ''' "entries;exits".
    ''' </summary>
    Private mtzConsumo() As typMaterial
    ''' <summary>
    ''' Passed to fugValidaAlmoxarifadoPorUGInformada and shown to the user when that check returns
    ''' False.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True
    ''' <summary>
    ''' Operation checkboxes in a fixed order. Each box's Tag is concatenated into the CDOPERACAO IN
    ''' list, and the same order is used when the selected operations are listed on the report.
    ''' </summary>
    Private glfCheckboxes As List(Of ISUCheckBox)
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
    'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 4
    '**********************************************************************
    Public WithEvents chkBaixaInserviveis As ISUCheckBox
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents mskdtInicial As ISUMask
    Public WithEvents mskdtFinal As ISUMask
    ''' <summary>
    ''' These checkboxes, together with chkBaixaInserviveis, select which exit operations are
    ''' counted. subInicializaCampos checks all of them.
    ''' </summary>
    Public WithEvents chkAcertoSaida As ISUCheckBox
    Public WithEvents chkAplicacaoImediata As ISUCheckBox
    Public WithEvents chkDevNota As ISUCheckBox
    Public WithEvents chkRequisicao As ISUCheckBox
    Public WithEvents chkTransferenciaSaida As ISUCheckBox
    '**********************************************************************
    Public Sub mskcdAlmoxarifado_ButtonClick()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try

            ' The unit text is placed in glbCondicaoSQL before lookup 16 runs, so the lookup
            ' receives it as its extra condition.
            glbCondicaoSQL = mskUnidadeGestora.Text
            Call funConsultaTabela(16, "", False)

            ' glbItemSelect carries the chosen code back from the lookup. An empty value means
            ' nothing was picked and the field is left as it was.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Sending TAB moves focus off the field, which lets mskcdAlmoxarifado_Leave
                ' validate the picked code.
                Call SendKeys("{TAB}", False)
            End If

        Catch Excecao As Exception
            ' Event handlers in this class report any exception as a translated critical message
            ' box instead of letting it propagate.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskcdClasseReduzido_ButtonClick()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try

            ' Lookup 6 runs without setting glbCondicaoSQL here, so it uses whatever condition the
            ' global currently holds.
            Call funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                ' Resets the shared selection so a later lookup does not pick up this code.
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskCdMaterial_ButtonClick()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Dim locMaterial As clsMaterial

        ' The material lookup is run through a fresh clsMaterial instance, which is released after
        ' use.
        locMaterial = New clsMaterial

        Try
            ' Here glbItemSelect is also an input to the lookup. It starts at 0 and is set to the
            ' classification code when one is typed, before ConsultaF2 runs.
            glbItemSelect = 0

            ' Val of an empty or non-numeric text is 0, which counts as False. Only a nonzero
            ' classification is passed on to the lookup.
            If Val(mskcdClasseReduzido.Text) Then
                glbItemSelect = mskcdClasseReduzido.Text
            End If

            locMaterial.ConsultaF2()


            If glbItemSelect <> "" Then
                ' The chosen material code is read through supRetiraRetorno rather than copied
                ' straight from glbItemSelect.
                mskcdMaterial.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

            locMaterial = Nothing
        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskUnidadeGestora_ButtonClick()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try

            ' The extra OR clause widens lookup 78 so that units with codes above 9990 are offered
            ' as well. mskcdAlmoxarifado_Leave skips the unit check for codes of 9990 and above.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            Call funConsultaTabela(78, "", False)

            ' Unlike the other lookups, this one tests for Null rather than an empty string. The
            ' reset to Null6 below restores that state after a choice is made.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskUnidadeGestora_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try
            ' supValidaCampo runs first. A False result leaves the handler without looking up or
            ' locking anything.
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            If mskUnidadeGestora.Text <> vbNullString Then
                ' The user must have permission on the typed unit. Otherwise focus returns to the
                ' field and it stays editable.
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                ' An accepted unit is locked. Only subInicializaCampos, run by Form_Load and
                ' Limpa, enables it again.
                mskUnidadeGestora.Enabled = False
            End If
        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub sbbButtonBar_Imprime()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Dim snpRef As DAORecordset
        Dim locTipoRelatorio As String = ""

        Try
            ' The four nested checks require both dates to be filled in and valid before anything
            ' else runs. If any check fails nothing is printed, but the Finally block still resets
            ' the form.
            If supCampoPreenchido(mskdtInicial) Then
                If supCampoPreenchido(mskdtFinal) Then
                    If supValidaData(mskdtInicial, glfdtInicial) Then
                        If supValidaData(mskdtFinal, glfDtFinal) Then

                            ' A negative day difference means the start is after the end. The user
                            ' is sent back to the start field and nothing prints.
                            If VB6VariantMethods.DateDiff6("d", mskdtInicial.FormattedText, mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                supSMsgBox("Período Inicial maior que o Período Final.", vbExclamation)
                                supVoltaCampo(mskdtInicial)
                                Exit Sub
                            End If

                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                            ' The report type follows the most specific filter filled in. A
                            ' material code takes priority over a classification, and with neither
                            ' one every material is included.
                            If mskcdMaterial.Text <> "" Then
                                locTipoRelatorio = "MATERIAL"
                            ElseIf mskcdClasseReduzido.Text <> "" Then
                                locTipoRelatorio = "CLASSIFICACAO"
                            Else
                                locTipoRelatorio = "TODOS"
                            End If
                            ' This first query only tests whether any movement matches the
                            ' filters. Its rows, grouped by location, are never read; only EOF
                            ' matters.
                            glbSQL = "SELECT Localizacao.cdLocalizacao FROM Movimento left JOIN  Localizacao ON "
                            glbSQL = glbSQL & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido "
                            glbSQL = glbSQL & " INNER JOIN Produto ON Movimento.cdMaterial = "
                            glbSQL = glbSQL & " Produto.cdMaterial "
                            glbSQL = glbSQL & " INNER JOIN Classificacao ON "
                            glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                            glbSQL = glbSQL & " INNER JOIN ALMOXARIFADO ON"
                            glbSQL = glbSQL & " ALMOXARIFADO.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                            glbSQL = glbSQL & " WHERE Produto.cdMaterial > 0"
                            If locTipoRelatorio = "MATERIAL" Then
                                glbSQL = glbSQL & "AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
                            ElseIf locTipoRelatorio = "CLASSIFICACAO" Then
                                If glfCdClassificacao <> vbNullString Then
                                    ' When the classification lookup supplied a full code, any
                                    ' classification starting with it matches, through a LIKE
                                    ' pattern ending in the "*" wildcard. Otherwise only the exact
                                    ' reduced class is matched.
                                    glbSQL = glbSQL & "AND Classificacao.cdClassificacao LIKE " & Chr(34) & supTiraMascara(glfCdClassificacao, glbErro) & "*" & Chr(34)
                                Else
                                    glbSQL = glbSQL & "AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                                End If
                            End If
                            If mskUnidadeGestora.Text <> vbNullString Then
                                glbSQL = glbSQL & " AND ALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
                            End If
                            If mskdtInicial.Text <> vbNullString Then
                                ' Filters by month, ignoring the day. A row passes if it is in the
                                ' start year at or after the start month, or in any later year.
                                ' For a start of month 03 in year Y, months 03 to 12 of Y and
                                ' everything after Y qualify.
                                glbSQL = glbSQL & " and ((year(Movimento.dtMovimento) = " & VB6Methods.Format6(glfdtInicial, "yyyy", 0, 0) & " and month(Movimento.dtMovimento) >= " & VB6Methods.Format6(glfdtInicial, "mm", 0, 0) & ") or (year(Movimento.dtMovimento) > " & VB6Methods.Format6(glfdtInicial, "yyyy", 0, 0) & "))"
                            End If
                            If mskdtFinal.Text <> vbNullString Then
                                ' Mirror of the start filter: a row passes if it is in the end
                                ' year at or before the end month, or in any earlier year.
                                glbSQL = glbSQL & " and ((year(Movimento.dtMovimento) = " & VB6Methods.Format6(glfDtFinal, "yyyy", 0, 0) & " and month(Movimento.dtMovimento) <= " & VB6Methods.Format6(glfDtFinal, "mm", 0, 0) & ") or (year(Movimento.dtMovimento) < " & VB6Methods.Format6(glfDtFinal, "yyyy", 0, 0) & "))"
                            End If
                            ' Val returns 0 for an empty code, so no warehouse restriction is
                            ' added in that case.
                            If Val(mskcdAlmoxarifado.Text) Then
                                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                            End If
                            ' Appends the selected-operations clause to glbSQL at exactly this
                            ' point in the query. The function's return value is not used.
                            Call funRetornaFiltroSaidas("MOVIMENTO")
                            ' Limits the rows to warehouses listed for the current user in
                            ' PermissaoAlmoxarifado.
                            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"
                            glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"

                            ' If the recordset cannot be opened the method leaves, still passing
                            ' through Finally.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpRef) Then Exit Sub
                            If snpRef.EOF Then
                                supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
                                snpRef.Close()
                                Exit Sub
                            Else
                                snpRef.Close()
                            End If

                            ' DateDiff counts the month boundaries crossed, so one is added. A
                            ' period from month 11 of one year to month 02 of the next gives
                            ' DateDiff 3, so glfQtMeses is 4.
                            glfQtMeses = VB6VariantMethods.DateDiff6("m", glfdtInicial, glfDtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1

                            'Cabeçalho do relatorio
                            glfCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@>"
                            glfCabecalho = glfCabecalho & " <@Período: " & VB6Methods.Format6(glfdtInicial, "mm/yyyy", 0, 0) & " até " & VB6Methods.Format6(glfDtFinal, "mm/yyyy", 0, 0) & "@>"

                            ' The pointer is normal while supInicializaRelatorio runs and switches
                            ' back to the hourglass for the printing loop. A False return from
                            ' that call aborts the report.
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            If Not supInicializaRelatorio(43, glfCabecalho, Nothing) Then Exit Sub
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass


                            ' Builds and prints the report lines between supInicializaRelatorio
                            ' and supFinalizaRelatorio.
                            Call MontaRelatorioMaterial(locTipoRelatorio)

                            Call supFinalizaRelatorio(Nothing)
                        End If
                    End If
                End If
            End If
        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Finally runs on every exit, including the Exit Sub paths inside the Try. The fields
            ' are therefore reset and re-enabled after every print attempt, whether it succeeded,
            ' found nothing or failed validation.
            sbbButtonBar_Limpa()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub
    '**********************************************************************
    Public Sub sbbButtonBar_Limpa()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try
            ' subInicializaCampos clears and unlocks every filter and restores the default dates
            ' and checkboxes. Focus then goes to the unit field.
            Call subInicializaCampos()
            Call supVoltaCampo(mskUnidadeGestora)
            ' The warehouse field is cleared again after focus has moved to the unit field.
            mskcdAlmoxarifado.Clear()

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub Form_Load()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 4
        '**********************************************************************
        Try
            ' This list must be built before any printing, because funRetornaFiltroSaidas and the
            ' filter listing iterate over it. Its order sets the order of the operation codes in
            ' the SQL.
            glfCheckboxes = New List(Of ISUCheckBox) From {chkAcertoSaida, chkRequisicao, chkAplicacaoImediata, chkDevNota, chkTransferenciaSaida, chkBaixaInserviveis}

            ' The form is prepared (transparent labels, help, centring, button permissions) before
            ' the fields get their defaults.
            Call supTornaLabelTransparente(Form)
            Call funMudaHelp(Form)
            Call supCentralizaForm(Form)
            Call supAtribuiPermissaoBotoes(Form)
            Call subInicializaCampos()

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub Form_Paint()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 2
        '**********************************************************************
        Try

            ' Runs supLimpaForm once, on the first paint, and never on later repaints.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the "entries;exits" text for a "yyyy/mm" key by scanning mtzConsumo from index 1. It
    ''' returns "0;0" when the month has no movement or the array holds only the placeholder, so
    ''' every month column still gets a number. A key with no matching entry yields "0;0", which the
    ''' caller splits into 0 entries and 0 exits.
    ''' </summary>
    Private Function FunRetornaConsumo(ByVal pMes As String) As String
        Dim icont As Short

        Try

            FunRetornaConsumo = "0;0"
            ' An upper bound of 0 means only the placeholder exists, so the default "0;0" is
            ' returned.
            If VB6ArrayMethods.UBound6(mtzConsumo, 1) = 0 Then Exit Function

            For icont = 1 To VB6ArrayMethods.UBound6(mtzConsumo, 1)
                If mtzConsumo(icont).cdMaterial = pMes Then
                    FunRetornaConsumo = mtzConsumo(icont).nmMaterial
                    Exit For
                End If
            Next

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Turns a "yyyy/mm" key into a Portuguese month abbreviation followed by the year. Characters
    ''' 6–7 give the month and 1–4 the year, so a key with month 03 becomes "Mar/" plus its
    ''' four-digit year. A month outside 1 to 12 matches no case and the function returns Nothing. A
    ''' non-numeric month makes CShort throw, which is passed to supTrataErro.
    ''' </summary>
    Private Function funRetornaDescricaoMes(ByVal parMes As String) As String
        Try
            Select Case CShort(Mid(parMes, 6, 2))
                Case 1
                    funRetornaDescricaoMes = "Jan/" & Mid(parMes, 1, 4)
                Case 2
                    funRetornaDescricaoMes = "Fev/" & Mid(parMes, 1, 4)
                Case 3
                    funRetornaDescricaoMes = "Mar/" & Mid(parMes, 1, 4)
                Case 4
                    funRetornaDescricaoMes = "Abr/" & Mid(parMes, 1, 4)
                Case 5
                    funRetornaDescricaoMes = "Mai/" & Mid(parMes, 1, 4)
                Case 6
                    funRetornaDescricaoMes = "Jun/" & Mid(parMes, 1, 4)
                Case 7
                    funRetornaDescricaoMes = "Jul/" & Mid(parMes, 1, 4)
                Case 8
                    funRetornaDescricaoMes = "Ago/" & Mid(parMes, 1, 4)
                Case 9
                    funRetornaDescricaoMes = "Set/" & Mid(parMes, 1, 4)
                Case 10
                    funRetornaDescricaoMes = "Out/" & Mid(parMes, 1, 4)
                Case 11
                    funRetornaDescricaoMes = "Nov/" & Mid(parMes, 1, 4)
                Case 12
                    funRetornaDescricaoMes = "Dez/" & Mid(parMes, 1, 4)
            End Select
        Catch Excecao As Exception
            ' Helper routines report errors through supTrataErro instead of a message box.
            supTrataErro(Err, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Walks the material recordset, which is sorted by warehouse, classification and description,
    ''' and prints one line per material, or several when the months wrap. A warehouse change and a
    ''' classification change each print headings without advancing the recordset. A row therefore
    ''' passes through the loop up to three times and is printed and advanced only in the final
    ''' branch.
    ''' </summary>
    Public Sub MontaRelatorioConsumoMaterial(ByVal snpParametro As DAORecordset, _
                                             ByVal parAgrupa As String)

        Dim snpRef As DAORecordset
        Dim locTotalConsumo As Decimal
        Dim locCdClassificacao As String = ""
        Dim locConsumo As String = ""
        Dim locInicio As Short
        Dim locCaracteresPreenchimento As Short
        Dim locCaracteresTotal As Double
        Dim locContar As Short = 0
        Dim locCdAlmoxarifado As Short = 0
        Dim locLinha As String = ""
        Dim locNrPosicao As Short
        Dim locConsumoMaterial As Decimal
        Dim locConsumoAcumulado As Decimal
        Dim locConsumos As String = ""
        Dim locNm As String = ""
        Dim locLinha2 As String = ""
        Dim locContarTraco As Short
        Dim locQtQuebras As Short
        Dim locMaxMeses As Short
        Dim locChkBox As ISUCheckBox

        Try
            snpParametro.MoveFirst()
            locTotalConsumo = 0
            locContarTraco = 0
            ' Dividing the printer width by the width of "w" estimates how many characters fit on
            ' a line. Above 142, the wide layout is used: 160-character lines and 3 months per
            ' wrapped row. Otherwise lines are 134 characters with 2 months per row.
            locMaxMeses = Impressora.ScaleWidth / Impressora.TextWidth("w")
            ' Width a single-row line would need: 85 fixed characters plus 26 per month (13 for
            ' entries and 13 for exits). On the 160 layout this fits up to 2 months (85 + 52 =
            ' 137); on the 134 layout only 1 month (111). Longer periods use the wrapped layout.
            locCaracteresTotal = 85 + (glfQtMesesExistentes * 26)
            If locMaxMeses > 142 Then
                locContarTraco = 160
                locMaxMeses = 3
            Else
                locContarTraco = 134
                locMaxMeses = 2
            End If
            ' The filler starts as the line width minus the 86 fixed columns: 74 on the wide
            ' layout and 48 on the narrow one. It drops by 26 for each month printed, and any
            ' positive remainder becomes blank padding before the final balance.
            locCaracteresPreenchimento = locContarTraco - 86
            locQtQuebras = 1

            While Not snpParametro.EOF

                ' Monthly totals for this warehouse and material are built only when glbPlataforma
                ' is 2. The Consumo column joins the summed entries and the summed exits as two
                ' 10-character texts separated by ";".
                If glbPlataforma = 2 Then
                    glbSQL = "SELECT"
                    glbSQL = glbSQL & " CONVERT(CHAR(10),CASE WHEN SUM(CONVERT(MONEY,Movimento.qtdeEntrada)) Is Null"
                    glbSQL = glbSQL & " THEN 0"
                    glbSQL = glbSQL & " ELSE Sum(convert(money,Movimento.qtdeEntrada))"
                    glbSQL = glbSQL & " END)"
                    glbSQL = glbSQL & " + ';' +"
                    glbSQL = glbSQL & " CONVERT(CHAR(10),"
                    ' The CASE condition starts with "WHEN 1 = 1" so that funRetornaFiltroSaidas
                    ' can append " AND MOVIMENTO.CDOPERACAO IN (...)" as the rest of it. Only
                    ' exits of the checked operations are summed, while entries are summed without
                    ' a filter. With no box checked nothing is appended and every exit counts.
                    glbSQL = glbSQL & " ISNULL(Sum(CASE WHEN 1 = 1"
                    Call funRetornaFiltroSaidas("MOVIMENTO")
                    glbSQL = glbSQL & " THEN convert(money,Movimento.qtdeSaida) END), 0)) AS Consumo,"
                    ' Builds a "yyyy/mm" key. CHAR(2) of month 3 is "3 ", and "0" plus that is "03
                    ' ", whose LEN is 2, so SUBSTRING from 1 for 2 gives "03". For month 12, "012"
                    ' has LEN 3 and SUBSTRING from 2 gives "12". The result matches the keys in
                    ' mtzMesesExistentes.
                    glbSQL = glbSQL & " CAST(YEAR(dtMovimento) AS CHAR(4)) + '/' + CAST(SUBSTRING('0' + CONVERT(CHAR(2), MONTH(dtMovimento)), LEN('0' + CONVERT(CHAR(2), MONTH(dtMovimento))) - 1, 2) AS CHAR(2)) AS Data"
                    glbSQL = glbSQL & " FROM Movimento"
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & snpParametro("cdAlmoxarifado").Value
                    glbSQL = glbSQL & " AND cdMaterial = " & snpParametro("cdMaterial").Value
                    ' Grouping by the same key gives one row per month that has movement, across
                    ' all dates for this warehouse and material. Only months present in
                    ' mtzMesesExistentes are looked up later.
                    glbSQL = glbSQL & " GROUP BY CAST(YEAR(dtMovimento) AS CHAR(4)) + '/' + CAST(SUBSTRING('0' + CONVERT(CHAR(2), MONTH(dtMovimento)), LEN('0' + CONVERT(CHAR(2), MONTH(dtMovimento))) - 1, 2) AS CHAR(2))"
                End If

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpRef) Then Exit Sub

                If Not snpRef.EOF Then
                    snpRef.MoveLast(0)
                    snpRef.MoveFirst()
                End If

                ' mtzConsumo is rebuilt on every pass of the loop, so it always holds the totals
                ' of the current row's material.
                ReDim mtzConsumo(0)
                While Not snpRef.EOF
                    ReDim Preserve mtzConsumo(VB6ArrayMethods.UBound6(mtzConsumo, 1) + 1)
                    mtzConsumo(VB6ArrayMethods.UBound6(mtzConsumo, 1)).cdMaterial = snpRef("Data").Value
                    locConsumos = snpRef("Consumo").Value
                    ' Dots in the query text are replaced with commas before the stored value is
                    ' converted to Decimal further down.
                    mtzConsumo(VB6ArrayMethods.UBound6(mtzConsumo, 1)).nmMaterial = Replace(locConsumos, ".", ",")
                    snpRef.MoveNext()
                End While
                snpRef.Close()

                ' locCdAlmoxarifado starts at 0, so the first row triggers this branch unless its
                ' code is 0. A form feed starts each warehouse on a new page, followed by the
                ' form's filters, the checked operations, the unit, the warehouse and the column
                ' header. Clearing locCdClassificacao forces the classification heading on the
                ' next pass.
                If locCdAlmoxarifado <> snpParametro("cdAlmoxarifado").Value Then
                    Call supImprimeLinha(VB6VariantMethods.Chr6(CShort(12)), "")
                    locNm = "FILTROS: UNIDADE GESTORA: " & mskUnidadeGestora.Text & " - " & mskUnidadeGestora.Description
                    locNm = locNm & "    ALMOXARIFADO: " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description
                    Call supImprimeLinha(locNm, "")
                    locNm = "         CLASSIFICAÇÃO: " & mskcdClasseReduzido.Text & " - " & mskcdClasseReduzido.Description
                    locNm = locNm & "   MATERIAL: " & mskcdMaterial.Text & " - " & mskcdMaterial.Description
                    Call supImprimeLinha(locNm, "")

                    'Mostrando cada uma das operações que fora selecionadas
                    Call supImprimeLinha("SAÍDAS:", "")
                    For Each locChkBox In glfCheckboxes
                        If locChkBox.Value = 1 Then
                            Call supImprimeLinha("      " & UCase(locChkBox.Text), "")
                        End If
                    Next
                    ' The unit code is zero-padded to 4 digits and its description is looked up by
                    ' code.
                    Call supImprimeLinha("UNIDADE GESTORA: " & VB6Methods.Format6(snpParametro("cdUnidadeGestora").Value, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(snpParametro("cdUnidadeGestora").Value), "<N>")
                    Call supImprimeLinha("ALMOXARIFADO: " & snpParametro("cdAlmoxarifado").Value & " - " & snpParametro("dsAlmoxarifado").Value, "<N>")
                    locCdAlmoxarifado = snpParametro("cdAlmoxarifado").Value
                    locCdClassificacao = ""
                    MontaRelatorioConsumoMaterial_ImprimeCabecalho(locLinha, locContarTraco, locLinha2, locInicio, locCaracteresPreenchimento, locCaracteresTotal, locContar, glfQtMesesExistentes, mtzMesesExistentes, locMaxMeses, locQtQuebras)
                ElseIf locCdClassificacao <> snpParametro("cdClassificacao").Value Then
                    Call supImprimeLinha("", "")
                    Call supImprimeLinha("Classificação: " & supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & "-" & snpParametro("dsClassificacao").Value, "<N>")
                    Call supImprimeLinha(VB6Methods.String6(locContarTraco, "-"), "")
                    locCdClassificacao = snpParametro("cdClassificacao").Value
                Else
                    ' The cancel flag is checked once for each material line. When it is set, the
                    ' method exits without printing anything more.
                    If glbRelatorioCancelado Then
                        Exit Sub
                    End If

                    ' With fewer than 5 lines left on the page, a form feed is printed and
                    ' glbSaltouPagina is set. The warehouse name and column header are then
                    ' repeated at the top of the new page.
                    If glbLinhasRestantes < 5 Then
                        Call supImprimeLinha(VB6VariantMethods.Chr6(CShort(12)), "")
                        glbSaltouPagina = True
                    End If

                    If glbSaltouPagina Then
                        Call supImprimeLinha(snpParametro("cdAlmoxarifado").Value & "-" & snpParametro("dsAlmoxarifado").Value, "<N>")
                        MontaRelatorioConsumoMaterial_ImprimeCabecalho(locLinha, locContarTraco, locLinha2, locInicio, locCaracteresPreenchimento, locCaracteresTotal, locContar, glfQtMesesExistentes, mtzMesesExistentes, locMaxMeses, locQtQuebras)
                    End If
                    'Imprime o Material/Serviço
                    locLinha = Space(locContarTraco)
                    locInicio = 1
                    Call supMontaLinha(locLinha, VB6Methods.Format6(Mid(snpParametro("cdMaterial").Value, 1, 6), "000000", 0, 0) & "-" & Mid(snpParametro("daMaterial").Value, 1, 30), 39, "E", locInicio)
                    Call supMontaLinha(locLinha, "|" & Mid(snpParametro("sgUnidadeMedida").Value, 1, 3), 4, "E", 38)
                    Call supMontaLinha(locLinha, "|", 1, "E", 42)
                    locInicio = 43

                    'SALDO INICIAL
                    glbSQL = "SELECT * FROM SaldoMensal WHERE cdAlmoxarifado = " & snpParametro("cdAlmoxarifado").Value
                    glbSQL = glbSQL & " AND cdMaterial = " & snpParametro("cdMaterial").Value
                    glbSQL = glbSQL & " AND MesAnoSaldo = " & VB6Methods.Format6(VB6VariantMethods.DatePart6("m", VB6VariantMethods.DateAdd6("m", -1, glfdtInicial), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00", 0, 0) & VB6VariantMethods.DatePart6("yyyy", VB6VariantMethods.DateAdd6("m", -1, glfdtInicial), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpxRef) Then Exit Sub
                    If Not snpxRef.EOF Then
                        Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(snpxRef("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                    Else
                        ' Without a SaldoMensal row, a zero is printed as the initial balance.
                        Call supMontaLinha(locLinha, "      " & VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0) & "|", 13, "E", locInicio)
                    End If
                    snpxRef.Close()
                    ' Month columns begin at column 57, after the initial-balance cell.
                    locInicio = 57
                    ' Uses the same test as the header routine, so the body and the header share
                    ' one layout.
                    If locCaracteresTotal <= locContarTraco Then
                        For locContar = 1 To glfQtMesesExistentes
                            'Obtendo o Consumo por Material
                            locConsumo = FunRetornaConsumo(mtzMesesExistentes(locContar - 1))
                            locNrPosicao = InStr(locConsumo, ";")
                            ' The text before ";" is the month's entries and the text after it is
                            ' the exits. For "5;3", entries are 5 and exits 3. Only the exits are
                            ' added to locTotalConsumo.
                            locConsumoMaterial = Mid(locConsumo, 1, locNrPosicao - 1)
                            locConsumoAcumulado = Mid(locConsumo, locNrPosicao + 1, VB6Methods.Len6(locConsumo) - locNrPosicao)
                            Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locConsumoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                            locInicio = locInicio + 13
                            Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locConsumoAcumulado, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                            locInicio = locInicio + 13
                            'Totalizando o consumo
                            locTotalConsumo = locTotalConsumo + locConsumoAcumulado
                            locCaracteresPreenchimento = locCaracteresPreenchimento - 26
                        Next
                        ' Pads the unused width with spaces up to a closing "|". On the 160 layout
                        ' with 2 months the filler is 74 - 52 = 22.
                        If locCaracteresPreenchimento > 0 Then
                            Call supMontaLinha(locLinha, VB6Methods.String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                            locInicio = locInicio + (locCaracteresPreenchimento + 1)
                        End If

                        'SALDO FINAL
                        glbSQL = "SELECT TOP 1 sldValor,sldQuantidade FROM Movimento"
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado=" & snpParametro("cdAlmoxarifado").Value
                        glbSQL = glbSQL & " AND cdMaterial = " & snpParametro("cdMaterial").Value
                        glbSQL = glbSQL & " AND dtMovimento < #" & VB6Methods.Format6(VB6VariantMethods.DateAdd6("m", 1, glfDtFinal), "mm/dd/yyyy", 0, 0) & "# "
                        glbSQL = glbSQL & " ORDER BY Movimento.dtMovimento DESC, Movimento.nrLancamento DESC"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpxRef) Then Exit Sub
                        ' Three columns are skipped before the final-balance cell, matching the +3
                        ' offset of "SALDO" in the header.
                        locInicio = locInicio + 3
                        If Not snpxRef.EOF Then
                            Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(snpxRef("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                        Else
                            Call supMontaLinha(locLinha, VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0) & "|", 13, "D", locInicio)
                        End If
                        snpxRef.Close()
                        locInicio = locInicio + 13
                        ' The average is the total exits for the period divided by
                        ' glfQtMesesExistentes. Exits of 3, 0 and 6 over 3 months average 3.
                        Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locTotalConsumo / glfQtMesesExistentes, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 13) & "|", 13, "D", locInicio)
                        Call supImprimeLinha(locLinha, "")

                    Else
                        ' Wrapped layout: months are printed locMaxMeses per row, and locQtQuebras
                        ' counts the rows used so far. A row ends when locContar reaches
                        ' locMaxMeses * locQtQuebras.
                        For locContar = 1 To glfQtMesesExistentes
                            'Obtendo o Consumo por Material
                            locConsumo = FunRetornaConsumo(mtzMesesExistentes(locContar - 1))
                            locNrPosicao = InStr(locConsumo, ";")
                            locConsumoMaterial = Mid(locConsumo, 1, locNrPosicao - 1)
                            locConsumoAcumulado = Mid(locConsumo, locNrPosicao + 1, VB6Methods.Len6(locConsumo) - locNrPosicao)
                            Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locConsumoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                            locInicio = locInicio + 13
                            Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locConsumoAcumulado, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                            locInicio = locInicio + 13
                            'Totalizando o consumo
                            locTotalConsumo = locTotalConsumo + locConsumoAcumulado
                            locCaracteresPreenchimento = locCaracteresPreenchimento - 26

                            ' At a row boundary, if this is also the last month, the final balance
                            ' and average follow directly. Otherwise the row is closed with "|" in
                            ' the last column and printed, and a new row starts with blank
                            ' material, unit and initial-balance cells, with months again from
                            ' column 57. With 5 months on the wide layout, months 1–3 fill the
                            ' first row and months 4–5 the second.
                            If locContar = locMaxMeses * locQtQuebras Then
                                If locContar = glfQtMesesExistentes Then
                                    'SALDO FINAL
                                    glbSQL = "SELECT TOP 1 sldValor,sldQuantidade FROM Movimento"
                                    glbSQL = glbSQL & " WHERE cdAlmoxarifado=" & snpParametro("cdAlmoxarifado").Value
                                    glbSQL = glbSQL & " AND cdMaterial = " & snpParametro("cdMaterial").Value
                                    glbSQL = glbSQL & " AND dtMovimento < #" & VB6Methods.Format6(VB6VariantMethods.DateAdd6("m", 1, glfDtFinal), "mm/dd/yyyy", 0, 0) & "# "
                                    glbSQL = glbSQL & " ORDER BY Movimento.dtMovimento DESC, Movimento.nrLancamento DESC"
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpxRef) Then Exit Sub
                                    If Not snpxRef.EOF Then
                                        Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(snpxRef("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                                    Else
                                        Call supMontaLinha(locLinha, VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0) & "|", 13, "D", locInicio)
                                    End If
                                    snpxRef.Close()
                                    locInicio = locInicio + 13
                                    Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locTotalConsumo / glfQtMesesExistentes, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 13) & "|", 13, "D", locInicio)
                                    Call supImprimeLinha(locLinha, "")
                                Else
                                    ' The closing "|" goes in the last column of the line width,
                                    ' so rows line up whatever the number of months they hold.
                                    Call supMontaLinha(locLinha, "|", 1, "D", locContarTraco)
                                    Call supImprimeLinha(locLinha, "")
                                    locLinha = Space(locContarTraco)
                                    Call supMontaLinha(locLinha, "|   |            |", 19, "E", 38)
                                    locInicio = 57
                                    locCaracteresPreenchimento = locContarTraco - 86
                                    locQtQuebras = locQtQuebras + 1
                                End If
                            ElseIf locContar = glfQtMesesExistentes Then
                                Call supMontaLinha(locLinha, VB6Methods.String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 4, "D", locInicio)
                                locInicio = locInicio + (locCaracteresPreenchimento + 4)
                                'SALDO FINAL
                                glbSQL = "SELECT TOP 1 sldValor,sldQuantidade FROM Movimento"
                                glbSQL = glbSQL & " WHERE cdAlmoxarifado=" & snpParametro("cdAlmoxarifado").Value
                                glbSQL = glbSQL & " AND cdMaterial = " & snpParametro("cdMaterial").Value
                                glbSQL = glbSQL & " AND dtMovimento < #" & VB6Methods.Format6(VB6VariantMethods.DateAdd6("m", 1, glfDtFinal), "mm/dd/yyyy", 0, 0) & "# "
                                glbSQL = glbSQL & " ORDER BY Movimento.dtMovimento DESC, Movimento.nrLancamento DESC"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpxRef) Then Exit Sub
                                If Not snpxRef.EOF Then
                                    Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(snpxRef("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 12) & "|", 13, "D", locInicio)
                                Else
                                    Call supMontaLinha(locLinha, VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0) & "|", 13, "D", locInicio)
                                End If
                                snpxRef.Close()
                                locInicio = locInicio + 13
                                Call supMontaLinha(locLinha, Mid(VB6Methods.Format6(locTotalConsumo / glfQtMesesExistentes, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 1, 13) & "|", 13, "D", locInicio)
                                Call supImprimeLinha(locLinha, "")
                            End If
                        Next
                        'Colocando o traço
                        Call supImprimeLinha(VB6Methods.String6(locContarTraco, "-"), "")
                    End If
                    ' Only this branch advances the recordset. The per-material totals, filler and
                    ' row counter are then reset for the next material.
                    snpParametro.MoveNext()
                    locTotalConsumo = 0
                    locConsumoAcumulado = 0
                    locCaracteresPreenchimento = locContarTraco - 86
                    locQtQuebras = 1
                End If

            End While

        Catch Excecao As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the two-line column header for the current layout and resets the caller's line state
    ''' through the ByRef parameters. The first line holds "Material", "Un." and a label for each
    ''' month; the second holds "INICIAL", an "ENTRADAS"/"SAÍDAS" pair per month and
    ''' "SALDO"/"MÉDIA". The array parameter shadows the field of the same name. The routine ends
    ''' with a dash rule, the filler reset and parQtQuebras set back to 1, so the detail rows start
    ''' a fresh row count.
    ''' </summary>
    Private Sub MontaRelatorioConsumoMaterial_ImprimeCabecalho(ByRef parLinha As String, _
                                                               ByVal parCaracteresTraco As Short, _
                                                               ByRef parLinha2 As String, _
                                                               ByRef parInicio As Short, _
                                                               ByRef parCaracteresPreenchimento As Short, _
                                                               ByVal parCaracteresTotal As Double, _
                                                               ByRef parContar As Short, _
                                                               ByVal parQtMesesExistentes As Double, _
                                                               ByVal mtzMesesExistentes() As String, _
                                                               ByVal parMaxMeses As Short, _
                                                               ByRef parQtQuebras As Short)

        Try
            parLinha = Space(parCaracteresTraco)
            parLinha2 = Space(parCaracteresTraco)
            parInicio = 1
            parCaracteresPreenchimento = parCaracteresTraco - 86
            'Imprimindo o Cabeçalho
            Call supImprimeLinha(VB6Methods.String6(parCaracteresTraco, "-"), "")
            Call supMontaLinha(parLinha, "Material", 38, "E", parInicio)
            Call supMontaLinha(parLinha, "|Un.|", 5, "E", 38)
            Call supMontaLinha(parLinha2, "|   |", 5, "E", 38)
            parInicio = 44
            Call supMontaLinha(parLinha, "           |", 12, "D", parInicio)
            Call supMontaLinha(parLinha2, "    INICIAL|", 12, "D", parInicio)
            parInicio = 57

            ' Same width test as in the detail lines, so the header matches the rows printed under
            ' it.
            If parCaracteresTotal <= parCaracteresTraco Then
                For parContar = 0 To parQtMesesExistentes - 1
                    'Buscando a descricao do mes
                    Call supMontaLinha(parLinha, "       " & funRetornaDescricaoMes(mtzMesesExistentes(parContar)) & "          |", 26, "E", parInicio)
                    parInicio = parInicio + 26
                    parCaracteresPreenchimento = parCaracteresPreenchimento - 26
                Next
                If parCaracteresPreenchimento > 0 Then
                    Call supMontaLinha(parLinha, VB6Methods.String6(parCaracteresPreenchimento, " ") & "|", parCaracteresPreenchimento + 1, "D", parInicio)
                    parInicio = parInicio + (parCaracteresPreenchimento + 1)
                End If
                Call supImprimeLinha(parLinha, "")
                parLinha = Space(parCaracteresTraco)
                Call supMontaLinha(parLinha2, "|   |", 5, "E", 38)
                parInicio = 44
                Call supMontaLinha(parLinha2, "    INICIAL|", 12, "D", parInicio)
                parInicio = 57
                parCaracteresPreenchimento = parCaracteresTraco - 86
                ' When fewer months than parMaxMeses remain, one pair is printed per month
                ' followed by padding. Otherwise exactly parMaxMeses pairs are printed.
                If parQtMesesExistentes - 1 < parMaxMeses Then
                    For parContar = 0 To parQtMesesExistentes - 1
                        Call supMontaLinha(parLinha2, "    ENTRADAS|      SAÍDAS|", 26, "D", parInicio)
                        parInicio = parInicio + 26
                        parCaracteresPreenchimento = parCaracteresPreenchimento - 26
                    Next
                    Call supMontaLinha(parLinha2, VB6Methods.String6(parCaracteresPreenchimento, " ") & "|", parCaracteresPreenchimento + 1, "D", parInicio)
                    parInicio = parInicio + (parCaracteresPreenchimento + 1)
                Else
                    For parContar = 1 To parMaxMeses
                        Call supMontaLinha(parLinha2, "    ENTRADAS|      SAÍDAS|", 26, "D", parInicio)
                        parInicio = parInicio + 26
                        parCaracteresPreenchimento = parCaracteresPreenchimento - 26
                    Next
                End If

                ' "SALDO"/"MÉDIA" starts 3 columns further on, matching the 3-column skip before
                ' the final balance in the detail line.
                Call supMontaLinha(parLinha2, "       SALDO|       MÉDIA|", 26, "D", parInicio + 3)
                Call supImprimeLinha(parLinha2, "")
            Else
                ' Wrapped header: month labels break into rows the same way the detail lines do,
                ' counted with parQtQuebras. Continuation rows begin with blank cells at column
                ' 38.
                For parContar = 0 To parQtMesesExistentes - 1
                    'Montando o Titulo do Mês.
                    Call supMontaLinha(parLinha, "        " & funRetornaDescricaoMes(mtzMesesExistentes(parContar)) & "         |", 26, "C", parInicio)
                    parInicio = parInicio + 26
                    parCaracteresPreenchimento = parCaracteresPreenchimento - 26

                    If parContar + 1 = parMaxMeses * parQtQuebras Then
                        If parContar = parQtMesesExistentes - 1 Then
                            Call supMontaLinha(parLinha, "|", 1, "E", parCaracteresTraco)
                            Call supImprimeLinha(parLinha, "")
                        Else
                            Call supMontaLinha(parLinha, "|", 1, "E", parCaracteresTraco)
                            Call supImprimeLinha(parLinha, "")
                            parLinha = Space(parCaracteresTraco)
                            Call supMontaLinha(parLinha, "|   |            |", 19, "E", 38)
                            parInicio = 57
                            parCaracteresPreenchimento = parCaracteresTraco - 86
                            parQtQuebras = parQtQuebras + 1
                        End If
                    Else
                        If parContar = parQtMesesExistentes - 1 Then
                            Call supMontaLinha(parLinha, "|", 1, "E", parCaracteresTraco)
                            Call supImprimeLinha(parLinha, "")
                        End If
                    End If


                Next
                'Pular Linha
                parLinha = Space(parCaracteresTraco)
                Call supMontaLinha(parLinha2, "|   |", 5, "E", 38)
                parInicio = 44
                Call supMontaLinha(parLinha2, "    INICIAL|", 12, "D", parInicio)
                parInicio = 57
                parCaracteresPreenchimento = parCaracteresTraco - 86

                ' The second header line always shows parMaxMeses ENTRADAS/SAÍDAS pairs, because
                ' every wrapped row uses the same columns.
                For parContar = 1 To parMaxMeses
                    Call supMontaLinha(parLinha2, "    ENTRADAS|      SAÍDAS|", 26, "D", parInicio)
                    parInicio = parInicio + 26
                    parCaracteresPreenchimento = parCaracteresPreenchimento - 26
                Next

                Call supMontaLinha(parLinha2, "       SALDO|       MÉDIA|", 26, "D", parInicio)
                Call supImprimeLinha(parLinha2, "")
            End If
            'Colocando o traço
            Call supImprimeLinha(VB6Methods.String6(parCaracteresTraco, "-"), "")
            parCaracteresPreenchimento = parCaracteresTraco - 86
            parQtQuebras = 1

        Catch Excecao As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the ordered month keys for the period and a recordset of every warehouse,
    ''' classification and material with movement matching the filters. It then hands the recordset
    ''' to MontaRelatorioConsumoMaterial and closes it afterwards.
    ''' </summary>
    Private Sub MontaRelatorioMaterial(ByVal parTipoRelatorio As String)
        Dim snpAlmoxarifado As DAORecordset
        Dim locTipoRelatorio As String = ""
        Dim locMes As Short
        Dim locMesAno As String = ""
        Dim locMesInicial As String = VB6Methods.Format6(VB6VariantMethods.DatePart6("m", glfdtInicial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00", 0, 0)
        Dim locAnoInicial As String = VB6VariantMethods.DatePart6("yyyy", glfdtInicial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

        Try
            ' Every month of the period gets a column, including months with no movement.
            glfQtMesesExistentes = glfQtMeses
            ReDim mtzMesesExistentes(glfQtMeses - 1)

            For locMes = 0 To glfQtMeses - 1
                ' Keys run forward from the start month. After month 12 the month becomes "01" and
                ' the year increases, so 3 months starting at month 11 of year Y give "Y/11",
                ' "Y/12" and "Y+1/01".
                mtzMesesExistentes(locMes) = locAnoInicial & "/" & locMesInicial
                locMesAno = locMesAno & locAnoInicial & "/" & locMesInicial

                If locMes < glfQtMeses Then
                    locMesAno = locMesAno & ", "
                End If

                locMesInicial = VB6Methods.Format6((CShort(locMesInicial) + 1), "00", 0, 0)

                If Val(locMesInicial) > 12 Then
                    locMesInicial = "01"
                    locAnoInicial = (Val(locAnoInicial) + 1)
                End If
            Next

            ' The filters repeat those of the existence query in Imprime, so the rows printed here
            ' are the ones that check found.
            glbSQL = "SELECT Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, Almoxarifado.cdUnidadeGestora, "
            glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
            glbSQL = glbSQL & " Produto.cdMaterial, "
            glbSQL = glbSQL & " Produto.daMaterial, UnidadeMedida.sgUnidadeMedida "
            glbSQL = glbSQL & " FROM ((((Almoxarifado INNER JOIN Movimento ON "
            glbSQL = glbSQL & " Almoxarifado.cdAlmoxarifado = Movimento.cdAlmoxarifado) "
            glbSQL = glbSQL & " INNER JOIN Produto ON Movimento.cdMaterial = Produto.cdMaterial) "
            glbSQL = glbSQL & " INNER JOIN UnidadeMedida ON Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida) "
            glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido)"
            glbSQL = glbSQL & " WHERE Produto.cdMaterial > 0"
            If parTipoRelatorio = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            ElseIf parTipoRelatorio = "CLASSIFICACAO" Then
                If glfCdClassificacao <> vbNullString Then
                    glbSQL = glbSQL & "AND Classificacao.cdClassificacao LIKE " & Chr(34) & supTiraMascara(glfCdClassificacao, glbErro) & "*" & Chr(34)
                Else
                    glbSQL = glbSQL & "AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                End If
            End If
            If mskdtInicial.Text <> vbNullString Then
                glbSQL = glbSQL & " and ((year(Movimento.dtMovimento) = " & VB6Methods.Format6(glfdtInicial, "yyyy", 0, 0) & " and month(Movimento.dtMovimento) >= " & VB6Methods.Format6(glfdtInicial, "mm", 0, 0) & ") or (year(Movimento.dtMovimento) > " & VB6Methods.Format6(glfdtInicial, "yyyy", 0, 0) & "))"
            End If
            If mskdtFinal.Text <> vbNullString Then
                glbSQL = glbSQL & " and ((year(Movimento.dtMovimento) = " & VB6Methods.Format6(glfDtFinal, "yyyy", 0, 0) & " and month(Movimento.dtMovimento) <= " & VB6Methods.Format6(glfDtFinal, "mm", 0, 0) & ") or (year(Movimento.dtMovimento) < " & VB6Methods.Format6(glfDtFinal, "yyyy", 0, 0) & "))"
            End If
            If mskUnidadeGestora.Text <> vbNullString Then
                glbSQL = glbSQL & " AND ALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
            End If

            If Val(mskcdAlmoxarifado.Text) > 0 Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If
            Call funRetornaFiltroSaidas("MOVIMENTO")
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " ( SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & " ) "
            glbSQL = glbSQL & " GROUP BY  Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, Almoxarifado.cdUnidadeGestora,"
            glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
            glbSQL = glbSQL & " Produto.cdMaterial, "
            glbSQL = glbSQL & " Produto.daMaterial, UnidadeMedida.sgUnidadeMedida "
            ' Ordering by warehouse, then classification, then description is what
            ' MontaRelatorioConsumoMaterial relies on to detect warehouse and classification
            ' changes.
            glbSQL = glbSQL & " ORDER BY Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado,  "
            glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
            glbSQL = glbSQL & " Produto.daMaterial "
            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracao, glbPlataforma, snpAlmoxarifado) Then Exit Sub

            'Chama a rotina de Impressão dos Materiais/Serviço
            locTipoRelatorio = "MATERIAL"

            Call MontaRelatorioConsumoMaterial(snpAlmoxarifado, locTipoRelatorio)
            snpAlmoxarifado.Close()

        Catch Excecao As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskcdAlmoxarifado_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            ' An empty or zero warehouse code is accepted without a lookup, and the field stays
            ' editable.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or (Val(mskcdAlmoxarifado.Text) = 0) Then
                Exit Sub
            End If

            ' The warehouse is checked against the typed unit only when the unit code is below
            ' 9990. The text is converted to a number for this comparison.
            If mskUnidadeGestora.Text <> vbNullString AndAlso mskUnidadeGestora.Text < 9990 Then
                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' An empty description means no warehouse exists with that code.
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            If mskcdAlmoxarifado.Description = vbNullString Then
                Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If


            ' Even a registered warehouse is rejected when the current user has no permission on
            ' it.
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' The warehouse field locks only after every check has passed.
            mskcdAlmoxarifado.Enabled = False

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskcdClasseReduzido_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Dim locCdClasseRed As String = ""

        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub


            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If

            If mskcdClasseReduzido.Text <> vbNullString Then

                ' The lookup returns a single string, and an empty result means the classification
                ' is not found.
                locCdClasseRed = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)

                If locCdClasseRed = vbNullString Then
                    Call supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    Call supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    ' A result starting with "S" carries the full classification code between the
                    ' first character and the first space. That code is stored in
                    ' glfCdClassificacao for the LIKE prefix filter, and the text after the first
                    ' space becomes the description; "SABC DEF" gives "ABC" and "DEF". Other
                    ' results clear glfCdClassificacao, so the reduced-code filter is used
                    ' instead.
                    If Left(locCdClasseRed, 1) = "S" Then
                        glfCdClassificacao = Mid(locCdClasseRed, 2, InStr(locCdClasseRed, " ") - 2)
                        mskcdClasseReduzido.Description = Right(locCdClasseRed, VB6Methods.Len6(locCdClasseRed) - InStr(locCdClasseRed, " "))
                    Else
                        glfCdClassificacao = ""
                        mskcdClasseReduzido.Description = Right(locCdClasseRed, VB6Methods.Len6(locCdClasseRed) - InStr(locCdClasseRed, " "))
                    End If

                End If

            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskCdMaterial_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Exit Sub
            End If

            ' The lookup also receives the reduced classification, which is 0 when empty. A
            ' material outside the typed classification yields an empty description.
            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 0, Val(mskcdClasseReduzido.Text))

            If mskcdMaterial.Description = vbNullString Then
                supSMsgBox("Material não cadastrado ou não pertence a esta classificação!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                ' Both fields lock together, so the classification cannot change under an accepted
                ' material.
                mskcdMaterial.Enabled = False
                mskcdClasseReduzido.Enabled = False
            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '********************************************************************** 
    Public Sub mskdtFinal_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Dim locErro As String = ""

        Try
            If Not supValidaCampo(mskdtFinal) Then Exit Sub
            If Not supCampoPreenchido(mskdtFinal) Then Exit Sub

            'Verificando se a data é válida.
            If VB6VariantMethods.DateDiff6("m", "31/12/2512", mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                locErro = "A data não pode ser maior que 12/2512 (" & mskdtFinal.FormattedText & ")."
            ElseIf VB6VariantMethods.DateDiff6("m", "01/01/1753", mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                locErro = "A data não pode ser menor que 01/1753 (" & mskdtFinal.FormattedText & ")."
            End If
            If locErro <> "" Then
                supSMsgBox(locErro, vbExclamation)
                supVoltaCampo(mskdtFinal)
                Exit Sub
            End If

            ' Only a date that passes the range check is stored for the queries.
            glfDtFinal = mskdtFinal.Text

            ' This order check sends focus back to the start field. mskdtInicial_Leave has no
            ' order check, and Imprime repeats it before printing.
            If VB6VariantMethods.DateDiff6("d", mskdtInicial.FormattedText, mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Período Inicial maior que o Período Final.", vbExclamation)
                supVoltaCampo(mskdtInicial)
            End If

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Public Sub mskdtInicial_Leave()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************
        Dim locErro As String = ""

        Try
            If Not supValidaCampo(mskdtInicial) Then Exit Sub
            If Not supCampoPreenchido(mskdtInicial) Then Exit Sub

            'Verificando se a data é válida.
            If VB6VariantMethods.DateDiff6("m", "01/01/1753", mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                locErro = "A data não pode ser menor que 01/1753 (" & mskdtInicial.FormattedText & ")."
            ElseIf VB6VariantMethods.DateDiff6("m", "31/12/2512", mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                locErro = "A data não pode ser maior que 12/2512 (" & mskdtInicial.FormattedText & ")."
            End If
            If locErro <> "" Then
                supSMsgBox(locErro, vbExclamation)
                supVoltaCampo(mskdtInicial)
                Exit Sub
            End If

            ' The raw field text is stored, and later formatting and date arithmetic work from
            ' this value.
            glfdtInicial = mskdtInicial.Text

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '**********************************************************************
    Private Sub subInicializaCampos()
        'Classe gerada automaticamente pelo SULibrary.clsGeraClasseControladora 3
        '**********************************************************************

        Try
            ' Resets the filters. glfCdClassificacao is cleared together with the classification
            ' field, so an old full code cannot go on filtering.
            mskcdAlmoxarifado.Clear()
            mskcdClasseReduzido.Clear()
            glfCdClassificacao = ""
            mskcdMaterial.Clear()
            mskUnidadeGestora.Clear()
            ' All operation checkboxes start checked, so by default every listed exit operation is
            ' counted.
            chkAcertoSaida.Value = 1
            chkAplicacaoImediata.Value = 1
            chkBaixaInserviveis.Value = 1
            chkDevNota.Value = 1
            chkRequisicao.Value = 1
            chkTransferenciaSaida.Value = 1

            ' Re-enables the print button through the button bar.
            sbbButtonBar.Buttons("Imprime").Enabled = True

            mskcdAlmoxarifado.Enabled = True
            mskcdClasseReduzido.Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True
            mskUnidadeGestora.Enabled = True

            ' Both dates default to the current month, written as a two-digit month followed by
            ' the four-digit year.
            mskdtInicial.Text = VB6Methods.Format6(Month(Now), "00", 0, 0) & Year(Now)
            mskdtFinal.Text = VB6Methods.Format6(Month(Now), "00", 0, 0) & Year(Now)

        Catch Excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Appends " AND &lt;parTabela&gt;.CDOPERACAO IN (...)" to the shared glbSQL, using the Tag of
    ''' each checked box in glfCheckboxes. Callers use the side effect and not the return value.
    ''' Nothing is appended when no box is checked.
    ''' </summary>
    Private Function funRetornaFiltroSaidas(ByVal parTabela As String) As String
        '****************************************************************************
        Dim loccdOperacao As ISUCheckBox
        Try
            ' The condition tests the same six boxes that glfCheckboxes holds, so the IN list is
            ' never left empty.
            If chkAcertoSaida.Value = 1 Or chkAplicacaoImediata.Value = 1 Or chkBaixaInserviveis.Value = 1 Or chkDevNota.Value = 1 Or chkRequisicao.Value = 1 _
                Or chkTransferenciaSaida.Value = 1 Then
                glbSQL = glbSQL + " AND " + parTabela + ".CDOPERACAO IN ("
                For Each loccdOperacao In glfCheckboxes
                    If loccdOperacao.Value = 1 Then
                        ' Each Tag is added followed by a comma. The Mid below drops the last
                        ' comma and closes the list, so tags A and B give " AND
                        ' MOVIMENTO.CDOPERACAO IN (A,B)".
                        glbSQL = glbSQL + loccdOperacao.Tag + ","
                    End If
                Next
                glbSQL = Mid(glbSQL, 1, VB6Methods.Len6(glbSQL) - 1) + ")"
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Function
End Class
