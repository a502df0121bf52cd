' Prints a monthly comparative consumption report: for each location, classification and material,
' it prints one column per month of the chosen period with the quantity consumed, then a total and
' a monthly average. sbbButtonBar_Imprime validates the period and runs a grouped probe query to
' confirm that some movement matches the filters. It then opens the report and calls
' MontaRelatorioMaterial. That routine fills the shared month keys in mtzMesesExistentes and
' queries one row per location, classification, material and warehouse.
' MontaRelatorioConsumoMaterial walks those rows, loads each row's monthly net movement into
' mtzConsumo and lays out fixed-width lines, while MontaRelatorioConsumoMaterial_ImprimeCabecalho
' prints the matching column headings. The period must be validated first, because locdtInicial,
' locdtFinal and locqtMeses drive every later step.
#Region "Imports"
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBConversionMethods
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ErrorHandlingMethods
Imports [AS].Comum

#End Region

Partial Public Class clrRelatorioConsumoComparativoMensal
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Report heading built from the upper-cased client name and the period in mm/yyyy form, then
    ''' passed to supInicializaRelatorio.
    ''' </summary>
    Dim locCabecalho As String = ""
    ''' <summary>
    ''' Start date as filled in by supValidaData; it is used for the SQL date filter and as the
    ''' first month key.
    ''' </summary>
    Dim locdtInicial As String = ""
    ''' <summary>
    ''' End date. After validation it is replaced by the day before the same day of the following
    ''' month, so an end given on the first of a month covers that whole month.
    ''' </summary>
    Dim locdtFinal As String = ""
    ''' <summary>
    ''' Number of months in the period, counting both ends; sbbButtonBar_Imprime rejects values
    ''' above 180.
    ''' </summary>
    Dim locqtMeses As Short
    ''' <summary>
    ''' Number of month columns printed; it is copied from locqtMeses and is the divisor for the
    ''' average, so months with no movement still lower the average.
    ''' </summary>
    Dim locqtMesesExistentes As Short
    Dim mtzMesesExistentes() As String
    Dim locCdClassificacao As String = ""
    Dim loccdLocalizacao As String = ""
    ''' <summary>
    ''' Month lookup for the current material row: cdMaterial holds a "yyyy/mm" key and nmMaterial
    ''' holds that month's consumption as text. Slot 0 stays empty and real rows start at index 1.
    ''' </summary>
    Dim mtzConsumo() As Global.CM.Comum.typMaterial
    Dim locString As String = ""
    Dim locTipoRelatorio As String = ""
    ''' <summary>
    ''' Probe recordset, used only to test whether any row exists; it is closed on both branches.
    ''' </summary>
    Dim snpConsumo As DAORecordset
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True
    Dim glfMensagem As String = ""
#Region " Controles Utilizados "

    'Local
    Public Shadows WithEvents mskcdAlmoxarifado As ISUMask
    Public Shadows WithEvents mskcdLocalReduzido As ISUMask
    Public Shadows WithEvents mskcdClasseReduzido As ISUMask
    Public Shadows WithEvents mskcdMaterial As ISUMask
    Public Shadows WithEvents mskdtInicial As ISUMask
    Public Shadows WithEvents mskdtFinal As ISUMask
    ''' <summary>
    ''' A code below 9990 limits the warehouses to those linked to that unit; a code of 9990 or more
    ''' adds no unit filter.
    ''' </summary>
    Public Shadows WithEvents mskUnidadeGestora As ISUMask
    Public Shadows WithEvents sbbButtonBar As ISUButtonBar
    ''' <summary>
    ''' When checked (Value 1), the material column holds only the code, and the full description is
    ''' word-wrapped under the line. Otherwise the code and the first 30 characters of the short
    ''' description share that column.
    ''' </summary>
    Public Shadows WithEvents chkDescricaoCompleta As ISUCheckBox
#End Region
#Region " Métodos "
#Region "SubProcedure"
    Public Sub sbbButtonBar_Imprime()

        On Error GoTo Err_sbbButtonBar_Imprime

        ' Each check leaves its Then branch empty, so a failed check falls through to the exit
        ' label without printing. The order matters, because the date conversions below rely on
        ' both fields being filled and valid.
        If Not supCampoPreenchido(mskdtInicial) Then
        Else
            If Not supCampoPreenchido(mskdtFinal) Then
            Else
                If Not supValidaData(mskdtInicial, locdtInicial) Then
                Else
                    If Not supValidaData(mskdtFinal, locdtFinal) Then
                    Else
                        ' Adds one month and subtracts one day. An end date on the first of a
                        ' month therefore becomes the last day of that same month, and the later
                        ' query filter includes every movement in it.
                        locdtFinal = DateAdd6("d", -1, DateAdd6("m", 1, locdtFinal))
                        ' A negative day difference means the end falls before the start; focus
                        ' returns to the start field.
                        If DateDiff6("d", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                            supSMsgBox("Data Final menor que a inicial !", vbExclamation)
                            supVoltaCampo(mskdtInicial)
                        Else
                            ' Month difference plus one counts both end months. A start in January
                            ' and an end in March give 2 + 1 = 3 columns, and a single month gives
                            ' 1.
                            locqtMeses = DateDiff6("m", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                            If locqtMeses > 180 Then
                                supSMsgBox("Período muito extenso, defina um menor.", vbExclamation)
                                supVoltaCampo(mskdtInicial)
                            Else
                                Screen.MousePointer = vbHourglass
                                ' Material has precedence over classification, and with neither
                                ' filled every material is reported.
                                If mskcdMaterial.Text <> "" Then
                                    locTipoRelatorio = "MATERIAL"
                                ElseIf mskcdClasseReduzido.Text <> "" Then
                                    locTipoRelatorio = "CLASSIFICACAO"
                                Else
                                    locTipoRelatorio = "TODOS"
                                End If

                                ' The probe applies the same filters as the main query but groups
                                ' by location only. Only whether it returns any row is used, to
                                ' show a message instead of an empty report.
                                glbSQL = "SELECT Localizacao.cdLocalizacao"
                                glbSQL = glbSQL & " FROM ((((Localizacao INNER JOIN Movimento ON "
                                glbSQL = glbSQL & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
                                glbSQL = glbSQL & " INNER JOIN Produto ON Movimento.cdMaterial = "
                                glbSQL = glbSQL & " Produto.cdMaterial) "
                                glbSQL = glbSQL & " INNER JOIN Classificacao ON "
                                glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido) "
                                glbSQL = glbSQL & " INNER JOIN UnidadeGestoraXAlmoxarifado ON "
                                glbSQL = glbSQL & " UnidadeGestoraXAlmoxarifado.CdAlmoxarifado = Movimento.CdAlmoxarifado) "
                                ' This always-true base condition lets every optional filter below
                                ' start with AND.
                                glbSQL = glbSQL & " WHERE Produto.cdMaterial > 0"
                                If locTipoRelatorio = "MATERIAL" Then
                                    ' Convert.ToInt32 raises an error on non-numeric text, which
                                    ' sends control to the error label.
                                    glbSQL = glbSQL & " AND Produto.cdMaterial = " & CStr(Convert.ToInt32(mskcdMaterial.Text))
                                ElseIf locTipoRelatorio = "CLASSIFICACAO" Then
                                    If mskcdClasseReduzido.Text <> "" Then
                                        If locCdClassificacao <> "" Then
                                            ' Prefix match on the unmasked classification code,
                                            ' using the '*' wildcard and double-quoted literal of
                                            ' the Jet SQL dialect.
                                            glbSQL = glbSQL & " AND cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                                        Else
                                            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CStr(Convert.ToInt32(mskcdClasseReduzido.Text))
                                        End If
                                    End If
                                End If
                                If mskcdLocalReduzido.Text <> "" Then
                                    If loccdLocalizacao <> "" Then
                                        glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """
                                        glbSQL = glbSQL & supTiraMascara(loccdLocalizacao, glbErro) & "*"""
                                    Else
                                        glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CStr(Convert.ToInt32(mskcdLocalReduzido.Text))
                                    End If
                                End If
                                If mskdtInicial.Text <> "" Then
                                    ' Dates are written as #mm/dd/yyyy# literals, so the filter
                                    ' does not depend on the regional date format.
                                    glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
                                End If
                                If mskdtFinal.Text <> "" Then
                                    glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
                                End If
                                If mskUnidadeGestora.Text <> "" Then
                                    If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                                        glbSQL = glbSQL & " AND UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & mskUnidadeGestora.Text
                                    End If
                                End If
                                ' Val returns 0 for empty or non-numeric text, and 0 means no
                                ' warehouse filter.
                                If Val(mskcdAlmoxarifado.Text) <> 0 Then
                                    glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
                                End If
                                ' Always limits the rows to warehouses that the current user has
                                ' permission to use.
                                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                                glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
                                ' When user-by-department control is on and the user is not
                                ' allowed the full report, only that user's departments are kept.
                                If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(True) = False Then
                                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
                                End If
                                glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"

                                ' If the recordset cannot be created, the routine leaves through
                                ' the exit label with no message of its own.
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, snpConsumo) Then GoTo Exit_sbbButtonBar_Imprime

                                If snpConsumo.EOF Then
                                    supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
                                    snpConsumo.Close()
                                Else
                                    snpConsumo.Close()

                                    ' The heading is the upper-cased client name followed by the
                                    ' period shown as month/year of the start and end dates.
                                    locCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@>"
                                    locCabecalho &= " <@ Período: " & Format6(locdtInicial, "mm/yyyy", 0, 0) & " até " & Format6(locdtFinal, "mm/yyyy", 0, 0) & "@>"

                                    Screen.MousePointer = vbDefault
                                    ' The cursor is normal only while supInicializaRelatorio runs.
                                    ' A False result skips the report, and the exit label restores
                                    ' the cursor.
                                    If Not supInicializaRelatorio(42, locCabecalho, Nothing) Then GoTo Exit_sbbButtonBar_Imprime
                                    Screen.MousePointer = vbHourglass

                                    ' MontaRelatorioMaterial builds its own query with the same
                                    ' filters; the probe result is not reused.
                                    Call MontaRelatorioMaterial(locTipoRelatorio)
                                    supFinalizaRelatorio(Nothing)

                                End If
                                ' The fields are cleared after printing and also after the "no
                                ' consumption" message, so each new report needs fresh input.
                                Call sbbButtonBar_Limpa()

                            End If
                        End If
                    End If
                End If
            End If
        End If

' Every path, including the error path, ends here so that the hourglass cursor is reset.
Exit_sbbButtonBar_Imprime:

        Screen.MousePointer = vbDefault
        Exit Sub

Err_sbbButtonBar_Imprime:
        ' Shows the translated runtime error, then leaves through the exit label.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        GoTo Exit_sbbButtonBar_Imprime
        Resume

    End Sub

    ''' <summary>
    ''' Returns focus to the start date and resets the fields. Errors are reported, not raised.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try
            supVoltaCampo(mskdtInicial)
            subInicializaCampos()
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form's appearance, help, position and button permissions before the fields are
    ''' initialised.
    ''' </summary>
    Public Sub Form_Load()

        Try
            supTornaLabelTransparente(Me.Form)
            funMudaHelp(Me.Form)
            supCentralizaForm(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            subInicializaCampos()
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' locPrimeiraVez is set to False before the clear, so supLimpaForm runs on the first paint
    ''' only.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region
#Region "Functions"
    ''' <summary>
    ''' Linear search of mtzConsumo from index 1 for the given "yyyy/mm" key. It returns the stored
    ''' consumption text, or "0" when the month is absent or the array holds only slot 0. The caller
    ''' can therefore pass the result to CDec for every month column.
    ''' </summary>
    Private Function FunRetornaConsumo(ByVal pMes As String) As String
        Try
            FunRetornaConsumo = "0"
            If UBound6(mtzConsumo, 1) = 0 Then Exit Function
            For i As Short = 1 To UBound6(mtzConsumo, 1)
                If mtzConsumo(i).cdMaterial = pMes Then
                    FunRetornaConsumo = mtzConsumo(i).nmMaterial
                    Exit Function
                End If
            Next
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Turns a "yyyy/mm" key into a heading label: characters 6–7 give the month and characters 1–4
    ''' the year, so a key ending in "/03" becomes "Mar/" plus the four year digits. A month outside
    ''' 1–12 matches no case and leaves the result unassigned.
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
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function
#End Region
#Region "SubProcedures"
    ''' <summary>
    ''' Walks rows ordered by location, classification and description, and prints one material line
    ''' per row. The location and classification branches print headings without advancing the
    ''' recordset. The same row is therefore read again on the next pass: the first row of a
    ''' location passes through the location branch, then the classification branch, and only then
    ''' the material branch. The consumption query runs on each of those passes.
    ''' </summary>
    Public Sub MontaRelatorioConsumoMaterial(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)

        Try

            Dim locLinha As String = ""
            Dim locCaracteresTraco As Short
            Dim locTotalMes As Decimal
            Dim locInicio As Short
            Dim locContar As Short
            Dim locCaracteresPreenchimento As Short
            Dim locCaracteresTotal As Short
            Dim locCaracteresAImprimir As Short
            Dim locMaxMeses As Short
            Dim locQtQuebras As Short
            Dim locGruAlmoxSQL As String = ""
            Dim locClaCodSQL As String = ""
            Dim locConsumo As DAORecordset
            Dim sqlConsumo As New System.Text.StringBuilder()

            snpParametro.MoveFirst()

            locTotalMes = 0
            locQtQuebras = 0

            ' Number of characters that fit on a printed line, measured as the printer width
            ' divided by the width of "w".
            locCaracteresAImprimir = (Impressora.ScaleWidth / Impressora.TextWidth("w"))
            ' With 3 months, 85 + 3 × 17 = 136 characters. When this exceeds the printable width,
            ' the wrapped layout is used.
            locCaracteresTotal = 85 + (locqtMesesExistentes * 17) '85 é a quantidade de caracteres das colunas, mês, total e médias
            ' Fixed width of every built line and of the dashed separators.
            locCaracteresTraco = 136
            ' In the wrapped layout, a line break follows month indices 4, 8, 12 and so on. The
            ' first line holds five months and each later line holds four.
            locMaxMeses = 4
            ' 136 − 86 = 50 characters remain for months before the Total and Média columns. With
            ' 2 months, 50 − 34 = 16 spaces plus "|" pad the line so that Total starts at column
            ' 103 and Média ends at 136.
            locCaracteresPreenchimento = locCaracteresTraco - 86
            locQtQuebras = 1

            locGruAlmoxSQL = ""
            locClaCodSQL = ""

            ' Only the material branch calls MoveNext, so each row stays current until both the
            ' location and classification headings match it.
            Do While Not snpParametro.EOF()

                sqlConsumo.Clear()
                ' Monthly net movement (entries minus exits). A positive sum is negated and a null
                ' sum becomes 0, so the value is never positive. Entries 10 and exits 4 give −6,
                ' and entries 2 and exits 5 give −3; both print as positive after the later × −1.
                sqlConsumo.AppendLine("SELECT CASE WHEN SUM(CONVERT(MONEY,Movimento.qtdeEntrada) - CONVERT(MONEY,Movimento.qtdeSaida)) IS NULL THEN")
                sqlConsumo.AppendLine("         0")
                sqlConsumo.AppendLine("       ELSE")
                sqlConsumo.AppendLine("         CASE WHEN SUM(CONVERT(MONEY,Movimento.qtdeEntrada) - CONVERT(MONEY,Movimento.qtdeSaida)) > 0 THEN")
                sqlConsumo.AppendLine("           SUM(CONVERT(MONEY,Movimento.qtdeEntrada) - CONVERT(MONEY,Movimento.qtdeSaida)) * -1")
                sqlConsumo.AppendLine("         ELSE")
                sqlConsumo.AppendLine("           SUM(CONVERT(MONEY,Movimento.qtdeEntrada) - CONVERT(MONEY,Movimento.qtdeSaida))")
                sqlConsumo.AppendLine("         END")
                sqlConsumo.AppendLine("       END AS Consumo")
                ' Builds the "yyyy/mm" key. CHAR(2) pads month 3 to "3 ", and "0" + "3 " has LEN
                ' 2, so SUBSTRING from 1 gives "03". Month 11 gives "011" with LEN 3, so SUBSTRING
                ' from 2 gives "11".
                sqlConsumo.AppendLine("     , CAST(YEAR(dtMovimento) AS CHAR(4)) + '/' + CAST(SUBSTRING('0' + CONVERT(CHAR(2), MONTH(dtMovimento)), LEN('0' + CONVERT(CHAR(2), MONTH(dtMovimento))) - 1, 2) AS CHAR(2)) AS Data")
                sqlConsumo.AppendLine("  FROM Movimento")
                ' There is no date filter here, so every month of movement is returned;
                ' FunRetornaConsumo later picks only the months of the period.
                sqlConsumo.AppendLine(" WHERE cdAlmoxarifado = {0}", snpParametro("cdAlmoxarifado").Value)
                sqlConsumo.AppendLine("   AND cdMaterial = {0}", snpParametro("cdMaterial").Value)
                sqlConsumo.AppendLine("   AND cdOrgaoReduzido = {0}", snpParametro("cdLocalReduzido").Value)
                sqlConsumo.AppendLine(" GROUP BY CAST(YEAR(dtMovimento) AS CHAR(4)) + '/' + CAST(SUBSTRING('0' + CONVERT(CHAR(2), MONTH(dtMovimento)), LEN('0' + CONVERT(CHAR(2), MONTH(dtMovimento))) - 1, 2) AS CHAR(2))")
                ' If this query fails, the loop ends, and the lines already printed remain in the
                ' report.
                If Not supCreateRecordset(sqlConsumo.ToString(), 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, locConsumo) Then Exit Do

                locConsumo.MoveLast(0)
                locConsumo.MoveFirst()
                ' mtzConsumo is rebuilt for each row, so months from the previous material never
                ' leak into this one.
                ReDim mtzConsumo(0)
                Do While Not locConsumo.EOF()
                    ReDim Preserve mtzConsumo(UBound6(mtzConsumo, 1) + 1)
                    mtzConsumo(UBound6(mtzConsumo, 1)).cdMaterial = CType(locConsumo("Data").Value, String)
                    mtzConsumo(UBound6(mtzConsumo, 1)).nmMaterial = CType(locConsumo("Consumo").Value, String)
                    locConsumo.MoveNext()
                Loop
                locConsumo.Close()

                ' locClaCodSQL is reset on a department change, so the classification heading
                ' is printed again under each new department.
                If locGruAlmoxSQL <> snpParametro("cdLocalizacao").Value Then
                    ' Chr6(12) is a form feed, so each location starts on a new page with its name
                    ' and the column headings.
                    supImprimeLinha(Chr6(12), "")

                    supImprimeLinha("REQUISITANTE: " & supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & "-" & snpParametro("dsLocalizacao").Value, "<N>")
                    locGruAlmoxSQL = snpParametro("cdLocalizacao").Value
                    locClaCodSQL = ""
                    ' The heading routine also resets the line buffer, the padding and the break
                    ' counter through ByRef.
                    Call MontaRelatorioConsumoMaterial_ImprimeCabecalho(locLinha, locCaracteresTraco, locInicio, locCaracteresPreenchimento, locCaracteresTotal, locCaracteresAImprimir, locContar, locqtMesesExistentes, mtzMesesExistentes, locMaxMeses, locQtQuebras)

                ElseIf locClaCodSQL <> snpParametro("cdClassificacao").Value Then
                    ' Classification change within the same location: a blank line, the masked
                    ' code with its description, then a dashed rule.
                    supImprimeLinha("", "")
                    supImprimeLinha("Classificação: " & supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & "-" & snpParametro("dsClassificacao").Value, "<N>")
                    supImprimeLinha(String6(locCaracteresTraco, "-"), "")
                    locClaCodSQL = snpParametro("cdClassificacao").Value

                Else
                    ' A cancelled report stops here; the caller still closes the recordset.
                    If glbRelatorioCancelado Then
                        Exit Sub
                    End If
                    ' With fewer than 5 lines left on the page, a page break is forced so that a
                    ' material line and its wrap do not split across pages.
                    If glbLinhasRestantes < 5 Then
                        supImprimeLinha(Chr6(12), "")
                        glbSaltouPagina = True
                    End If
                    ' After a page break, the location line and column headings are printed again.
                    If glbSaltouPagina Then
                        supImprimeLinha(supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & "-" & snpParametro("dsLocalizacao").Value, "<N>")
                        Call MontaRelatorioConsumoMaterial_ImprimeCabecalho(locLinha, locCaracteresTraco, locInicio, locCaracteresPreenchimento, locCaracteresTotal, locCaracteresAImprimir, locContar, locqtMesesExistentes, mtzMesesExistentes, locMaxMeses, locQtQuebras)
                    End If

                    ' The line is built over blanks of fixed width, and supMontaLinha writes each
                    ' field at its starting column.
                    locLinha = Space(locCaracteresTraco)
                    locInicio = 1
                    If chkDescricaoCompleta.Value = 1 Then
                        Call supMontaLinha(locLinha, Format6(Mid(snpParametro("cdMaterial").Value, 1, 8), "00000000", 0, 0) & "-", 9, "E", locInicio)
                    Else
                        Call supMontaLinha(locLinha, Format6(Mid(snpParametro("cdMaterial").Value, 1, 8), "00000000", 0, 0) & "-" & Mid(snpParametro("daMaterial").Value, 1, 30), 39, "E", locInicio)
                    End If
                    ' The unit column starts at column 40 and shows up to 7 characters; the " |"
                    ' at column 50 closes it before the months start at 52.
                    Call supMontaLinha(locLinha, " | " & Mid(snpParametro("dsUnidadeMedida").Value, 1, 7), 13, "E", 40)
                    Call supMontaLinha(locLinha, " |", 2, "E", 50)

                    locInicio = 52
                    ' Single-line layout: all months, the padding, Total and Média fit on one
                    ' printed line.
                    If locCaracteresTotal <= locCaracteresAImprimir Then
                        For locContar = 0 To locqtMesesExistentes - 1
                            ' Each month takes 17 characters, right-aligned. The stored
                            ' non-positive value is multiplied by −1 so it prints as a positive
                            ' quantity.
                            Call supMontaLinha(locLinha, " " & Mid(Format6(CDec(FunRetornaConsumo(mtzMesesExistentes(locContar))) * -1, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 1, 16) & " |", 17, "D", locInicio)
                            locInicio = locInicio + 17
                            locCaracteresPreenchimento = locCaracteresPreenchimento - 17
                            ' The total accumulates the raw non-positive values and is negated
                            ' only when printed. Months of 6, 0 and 3 give −9, which prints as a
                            ' total of 9 and an average of 9 / 3 = 3.
                            locTotalMes = locTotalMes + CDec(FunRetornaConsumo(mtzMesesExistentes(locContar)))
                        Next

                        'Preenchimento das colunas vazias()
                        If locCaracteresPreenchimento > 0 Then
                            ' Padding is added only while month columns leave room; from 3 months
                            ' on, the value turns negative and no padding is written.
                            Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                            locInicio = locInicio + locCaracteresPreenchimento + 1
                        End If

                        'Total
                        Call supMontaLinha(locLinha, " " & Mid(Format6(locTotalMes * -1, "#,##0.00", 0, 0), 1, 14) & " |", 17, "D", locInicio)
                        locInicio = locInicio + 17

                        'Média
                        Call supMontaLinha(locLinha, " " & Mid(Format6(CDec(locTotalMes / (locqtMesesExistentes)) * -1, "#,##0.00", 0, 0), 1, 14) & " |", 17, "D", locInicio)

                        If chkDescricaoCompleta.Value = 1 Then
                            supImprimeLinha(locLinha, "<CR>")
                            ' The line is printed first, and the full product description is then
                            ' word-wrapped below it in 30-character pieces.
                            glbErro = supWordWrapString(funProcuraDsProduto(CInt(snpParametro("cdMaterial").Value), 0), 30, 10, True)
                        Else
                            supImprimeLinha(locLinha, "")
                        End If

                    ElseIf locCaracteresTotal > locCaracteresAImprimir Then
                        ' Ensures the full description is printed only after the first wrapped
                        ' segment, not after every break.
                        Dim locDescricaoEscrita As Boolean = False
                        For locContar = 0 To locqtMesesExistentes - 1
                            Call supMontaLinha(locLinha, " " & Right(Format6(CDec(FunRetornaConsumo(mtzMesesExistentes(locContar))) * -1, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16) & " |", 17, "D", locInicio)
                            locInicio = locInicio + 17
                            locCaracteresPreenchimento = locCaracteresPreenchimento - 17
                            locTotalMes = locTotalMes + CDec(FunRetornaConsumo(mtzMesesExistentes(locContar)))
                            ' With 10 months, the breaks follow indices 4 and 8, which gives lines
                            ' of 5, 4 and 1 month.
                            If locContar = (locMaxMeses * locQtQuebras) Then
                                If Not locDescricaoEscrita Then
                                    If chkDescricaoCompleta.Value = 1 Then
                                        supImprimeLinha(locLinha, "<CR>")
                                        glbErro = supWordWrapString(funProcuraDsProduto(CInt(snpParametro("cdMaterial").Value), 0), 30, 10, True)
                                        locDescricaoEscrita = True
                                    Else
                                        supImprimeLinha(locLinha, "")
                                    End If
                                Else
                                    supImprimeLinha(locLinha, "")
                                End If

                                ' Continuation lines keep the unit separators at columns 41–51 so
                                ' that month columns stay aligned under the headings.
                                locLinha = Space(locCaracteresTraco)
                                Call supMontaLinha(locLinha, "|         |", 11, "E", 41)
                                locInicio = 52
                                locCaracteresPreenchimento = locCaracteresTraco - 86
                                locQtQuebras = locQtQuebras + 1
                            End If
                        Next

                        'Preenchimento das colunas vazias()
                        If locCaracteresPreenchimento > 0 Then
                            Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                            locInicio = locInicio + locCaracteresPreenchimento + 1
                        End If

                        'Total
                        If (locCaracteresAImprimir - locInicio) >= 34 Then
                            ' Total and Média need 34 characters. If they do not fit after the
                            ' last month, they go on a new continuation line padded to the right
                            ' edge.
                            Call supMontaLinha(locLinha, " " & Mid(Format6(locTotalMes * -1, "#,##0.00", 0, 0), 1, 14) & " |", 17, "D", locInicio)
                            locInicio = locInicio + 17

                            'Média
                            Call supMontaLinha(locLinha, " " & Mid(Format6(CDec(locTotalMes / (locqtMesesExistentes)) * -1, "#,##0.00", 0, 0), 1, 13) & " |", 17, "D", locInicio)
                            supImprimeLinha(locLinha, "")
                        Else
                            locLinha = Space(locCaracteresTraco)
                            Call supMontaLinha(locLinha, "|         |", 11, "E", 41)
                            locInicio = 52
                            locCaracteresPreenchimento = locCaracteresTraco - 86
                            Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                            locInicio = locInicio + locCaracteresPreenchimento + 1

                            'Total
                            Call supMontaLinha(locLinha, " " & Mid(Format6(locTotalMes * -1, "#,##0.00", 0, 0), 1, 14) & " |", 17, "D", locInicio)
                            locInicio = locInicio + 17

                            'Média
                            Call supMontaLinha(locLinha, " " & Mid(Format6(CDec(locTotalMes / (locqtMesesExistentes)) * -1, "#,##0.00", 0, 0), 1, 14) & " |", 17, "D", locInicio)
                            supImprimeLinha(locLinha, "")
                        End If
                        ' Only the wrapped layout separates materials with a dashed rule.
                        supImprimeLinha(String6(locCaracteresTraco, "-"), "")
                    End If

                    ' This is the only advance of the recordset.
                    snpParametro.MoveNext()

                    ' Per-row state is reset so that the next material starts with an empty total,
                    ' full padding and no breaks.
                    locTotalMes = 0
                    locCaracteresPreenchimento = locCaracteresTraco - 86
                    locQtQuebras = 1
                End If

            Loop

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Prints the column headings with the same column positions and break points as the material
    ''' lines: month labels, padding, then "Total" and "Média". Its ByRef arguments let it reset the
    ''' caller's layout state.
    ''' </summary>
    Private Sub MontaRelatorioConsumoMaterial_ImprimeCabecalho(ByRef locLinha As String, _
    ByVal locCaracteresTraco As Short, _
    ByRef locInicio As Short, _
    ByRef locCaracteresPreenchimento As Short, _
    ByVal locCaracteresTotal As Short, _
    ByVal locCaracteresAImprimir As Short, _
    ByRef locContar As Short, _
    ByVal locqtMesesExistentes As Short, _
    ByVal mtzMesesExistentes() As String, _
    ByVal locMaxMeses As Short, _
    ByRef locQtQuebras As Short)

        locLinha = Space(locCaracteresTraco)
        locInicio = 1
        ' Padding starts at 50 characters, the same as for data lines, so the heading columns line
        ' up with the values.
        locCaracteresPreenchimento = locCaracteresTraco - 86

        supImprimeLinha(String6(locCaracteresTraco, "-"), "")
        Call supMontaLinha(locLinha, "Material", 39, "E", locInicio)
        Call supMontaLinha(locLinha, " | Unidade", 10, "E", 40)
        Call supMontaLinha(locLinha, " |", 2, "E", 50)
        locInicio = 52

        ' The choice between single-line and wrapped layout uses the same test as the material
        ' lines.
        If locCaracteresTotal <= locCaracteresAImprimir Then
            For locContar = 0 To locqtMesesExistentes - 1
                Call supMontaLinha(locLinha, funRetornaDescricaoMes(mtzMesesExistentes(locContar)) & " |", 17, "D", locInicio)
                locInicio = locInicio + 17
                locCaracteresPreenchimento = locCaracteresPreenchimento - 17
            Next
            If locCaracteresPreenchimento > 0 Then
                Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                locInicio = locInicio + locCaracteresPreenchimento + 1
            End If

            Call supMontaLinha(locLinha, "          Total |          Média |", 34, "D", locInicio)
            supImprimeLinha(locLinha, "")
        ElseIf locCaracteresTotal > locCaracteresAImprimir Then
            For locContar = 0 To locqtMesesExistentes - 1
                Call supMontaLinha(locLinha, funRetornaDescricaoMes(mtzMesesExistentes(locContar)) & " |", 17, "D", locInicio)
                locInicio = locInicio + 17
                locCaracteresPreenchimento = locCaracteresPreenchimento - 17
                ' Breaks follow the same indices as the material lines (4, 8, …), so each heading
                ' sits above its values.
                If locContar = locMaxMeses * locQtQuebras Then
                    supImprimeLinha(locLinha, "")
                    locLinha = Space(locCaracteresTraco)
                    Call supMontaLinha(locLinha, "|         |", 11, "E", 41)
                    locInicio = 52
                    locCaracteresPreenchimento = locCaracteresTraco - 86
                    locQtQuebras = locQtQuebras + 1
                End If
                'Coloquei esse IF aqui para que o total seja colocado logo abaixo do mês de sua coluna
                If locContar = locqtMesesExistentes Then
                    'Certificando de que cabe o total e média na quebra de linha
                    If (locCaracteresAImprimir - locInicio) < 34 Then
                        supImprimeLinha(locLinha, "")
                    Else
                        Exit For
                    End If
                End If
            Next
            If locCaracteresPreenchimento > 0 Then
                Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                locInicio = locInicio + locCaracteresPreenchimento + 1
            End If
            ' As in the material lines, Total and Média stay on the current line only when 34
            ' characters remain; otherwise they move to a padded continuation line.
            If (locCaracteresAImprimir - locInicio) >= 34 Then
                Call supMontaLinha(locLinha, "          Total |          Média |", 34, "D", locInicio)
                supImprimeLinha(locLinha, "")
            Else
                locLinha = Space(locCaracteresTraco)
                Call supMontaLinha(locLinha, "|         |", 11, "E", 41)
                locInicio = 52
                locCaracteresPreenchimento = locCaracteresTraco - 86
                Call supMontaLinha(locLinha, String6(locCaracteresPreenchimento, " ") & "|", locCaracteresPreenchimento + 1, "D", locInicio)
                locInicio = locInicio + locCaracteresPreenchimento + 1
                Call supMontaLinha(locLinha, "          Total |          Média |", 34, "D", locInicio)
                supImprimeLinha(locLinha, "")
            End If
        End If

        supImprimeLinha(String6(locCaracteresTraco, "-"), "")

        ' These values are restored so that the caller's next material line starts with full
        ' padding and no breaks.
        locCaracteresPreenchimento = locCaracteresTraco - 86
        locQtQuebras = 1

    End Sub

    ''' <summary>
    ''' Builds the month keys for the period, runs the main query with the form's filters, and hands
    ''' a non-empty result to MontaRelatorioConsumoMaterial. The recordset is closed here after
    ''' printing.
    ''' </summary>
    Private Sub MontaRelatorioMaterial(ByVal parTipoRelatorio As String)

        Dim snpMaterial As DAORecordset
        Dim locGrupo As String = ""
        Dim locContar As Short
        Dim locChave As String = ""
        ' The first month comes from locdtInicial as a two-digit month and four-digit year, and is
        ' advanced once per column.
        Dim locMesOriginal As String = Format6(DatePart6("m", locdtInicial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00", 0, 0)
        Dim locAno As String = DatePart6("yyyy", locdtInicial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

        ' One column is printed per month of the period, including months with no movement.
        locqtMesesExistentes = locqtMeses
        ReDim mtzMesesExistentes(locqtMeses - 1)
        For locContar = 0 To locqtMeses - 1

            ' Keys use the same "yyyy/mm" form as the consumption query. A start in November with
            ' 3 months gives November, December and January of the next year.
            mtzMesesExistentes(locContar) = locAno & "/" & locMesOriginal
            locChave = locChave & locAno & "/" & locMesOriginal
            If locContar < locqtMeses Then
                locChave = locChave & ", "
            End If

            locMesOriginal = Format6(CShort(locMesOriginal) + 1, "00", 0, 0)

            ' After December, the month rolls back to "01" and the year goes up by one.
            If Val(locMesOriginal) > 12 Then
                locMesOriginal = "01"
                locAno = Val(locAno) + 1
            End If
        Next

        ' The query returns one row per location, classification, material and warehouse. A
        ' material moved in two warehouses therefore prints on two lines, each with its own
        ' consumption.
        glbSQL = "SELECT Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"
        glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao,"
        glbSQL = glbSQL & " Produto.cdMaterial,"
        glbSQL = glbSQL & " Produto.daMaterial, UnidadeMedida.dsUnidadeMedida,"
        glbSQL = glbSQL & " Movimento.cdAlmoxarifado"
        glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto, UnidadeMedida, Classificacao"
        glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"

        ' When location records are kept per year, only the location record for the movement's
        ' year is joined.
        If glbInControlaOrgaoAno = True Then
            glbSQL = glbSQL & " AND Localizacao.dtAno = YEAR(Movimento.dtMovimento)" ' ao ano do orgao
        End If

        glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
        glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
        glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
        If parTipoRelatorio = "MATERIAL" Then
            glbSQL = glbSQL & " AND Produto.cdMaterial = " & CStr(Convert.ToInt32(mskcdMaterial.Text))
        ElseIf parTipoRelatorio = "CLASSIFICACAO" Then
            If locCdClassificacao <> "" Then
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
            Else
                glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CStr(Convert.ToInt32(mskcdClasseReduzido.Text))
            End If
        End If
        If mskcdLocalReduzido.Text <> "" Then
            If loccdLocalizacao <> "" Then
                glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """
                glbSQL = glbSQL & supTiraMascara(loccdLocalizacao, glbErro) & "*"""
            Else
                glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CStr(Convert.ToInt32(mskcdLocalReduzido.Text))
            End If
        End If
        If mskdtInicial.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
        End If
        If mskdtFinal.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
        End If
        If Val(mskcdAlmoxarifado.Text) > 0 Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
        End If
        If mskUnidadeGestora.Text <> "" Then
            ' The unit code is passed as the @p0 parameter of supCreateRecordsetParametros, not
            ' concatenated into the SQL.
            If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN "
                glbSQL = glbSQL & " ( SELECT CdAlmoxarifado FROM UnidadeGestoraXAlmoxarifado "
                glbSQL = glbSQL & " WHERE cdUnidadeGestora = @p0 ) "
            End If
        End If

        ' As in the probe query, only warehouses permitted to the current user are kept.
        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN "
        glbSQL = glbSQL & " ( SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "

        If glbInControlaUsuarioOrgao And funUsuarioXOrgaoInRelatorioTotal(True) = False Then
            glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
        glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
        glbSQL = glbSQL & " Produto.cdMaterial, "
        glbSQL = glbSQL & " Produto.daMaterial, UnidadeMedida.dsUnidadeMedida, Movimento.cdAlmoxarifado"
        ' This order is required by MontaRelatorioConsumoMaterial, whose headings fire on changes
        ' of location and classification.
        glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
        glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
        glbSQL = glbSQL & " Produto.daMaterial "

        If Not supCreateRecordsetParametros(glbSQL, snpMaterial, CInt(Val(mskUnidadeGestora.Text))) Then Exit Sub
        ' The same filters matched during the probe, but an empty result still shows a message.
        If Not snpMaterial.eof Then
            Call MontaRelatorioConsumoMaterial(snpMaterial, locGrupo)
        Else
            supSMsgBox("Não há consumo de material no período.", vbExclamation)
        End If
        snpMaterial.Close()
        Exit Sub

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub
    ''' <summary>
    ''' Passes the form to the SUControlador base constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
#End Region
#End Region
End Class
