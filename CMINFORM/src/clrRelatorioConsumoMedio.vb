Imports System.Math
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMPROCURA
Imports [AS].Comum

''' <summary>
''' Controller behind a report form that lists, for each warehouse and consumption product, the
''' stock parameters, the arithmetic and weighted monthly consumption averages, the opening balance,
''' entries, exits and current balance for a chosen period. Field handlers validate the unit,
''' warehouse, classification, product and date masks as focus leaves them. sbbButtonBar_Imprime
''' widens the dates to whole months, checks that movement exists and then calls ConsultaMaterial,
''' which prints through the sup* report routines. The period fields locdtInicio and locdtFim are
''' shared state that sbbButtonBar_Imprime must normalize before ConsultaMaterial and
''' funSaldoAnteriorMaterial read them.
''' </summary>
Public Class clrRelatorioConsumoMedio
    Inherits SUControlador

    Private locConsumoMedio() As typConsumoMedio
    ''' <summary>
    ''' Mask, option and button-bar controls of the bound form, exposed as properties so the
    ''' handlers below can read and set their Text, Description and Enabled state; every handler
    ''' assumes they were assigned before it runs.
    ''' </summary>
    Public Property mskdtInicio As ISUMask
    Public Property mskdtFim As ISUMask
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskcdProduto As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property mskClassificacao As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property optOrdenacao0 As ISUOptionButton
    Public Property optOrdenacao1 As ISUOptionButton

    ''' <summary>
    ''' Period start as validated text. supValidaData fills it when the start field is left and
    ''' again on print, after which sbbButtonBar_Imprime moves it to the first day of its month; the
    ''' report queries format it as mm/dd/yyyy for their date literals.
    ''' </summary>
    Private locdtInicio As String = ""
    ''' <summary>
    ''' Receives the explanation from fugValidaAlmoxarifadoPorUGInformada when a warehouse does not
    ''' belong to the chosen unit; it is emptied before each check so an old message is not shown.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Period end as validated text; sbbButtonBar_Imprime moves it to the last day of its month
    ''' before the report queries use it.
    ''' </summary>
    Private locdtFim As String = ""
    ''' <summary>
    ''' Lets Form_Paint run supLimpaForm only on the first paint. ConsultaMaterial declares a local
    ''' with the same name, which hides this field inside that method.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Opens lookup 16 filtered by the typed unit code, which is handed over in glbCondicaoSQL; the
    ''' chosen code comes back in glbItemSelect.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            'Verifica se existem almoxarifados na unidade gestora escolhida
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' glbItemSelect is reset after use so the next lookup's check does not see this
                ' value, and TAB moves focus on so the field's Leave validation runs.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            ' Inside Catch the legacy Err object holds the caught error; supRetornaErroTraduzido
            ' turns it into the message shown, and the handler returns with the field unchanged.
            ' The other handlers follow the same pattern.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the product lookup query in glbSQL before calling lookup 44: only tpMaterial 1 rows,
    ''' labelled as consumption material, and, when a classification is typed, only that class.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()
        Try
            glbSQL = "SELECT 'Material de Consumo' as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE tpMaterial = " & 1
            If mskClassificacao.Text <> "" Then
                ' Val reads the leading number of the text, so "12a" filters on class 12 rather
                ' than raising an error.
                glbSQL = glbSQL & " AND cdClasseReduzido = " & Val(mskClassificacao.Text)
            End If
            ' The text ends with the "@" marker after daMaterial and the sort clause;
            ' funConsultaTabela receives the whole query through glbSQL.
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            Call funConsultaTabela(44, "", False)
            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Classification lookup 6 needs no extra condition; the chosen code goes into the mask and TAB
    ''' triggers mskClassificacao_Leave.
    ''' </summary>
    Public Sub mskClassificacao_ButtonClick()
        Try
            Call funConsultaTabela(6, "", False)
            If glbItemSelect <> "" Then
                mskClassificacao.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' An empty classification is accepted and means no class filter; otherwise the looked-up
    ''' description is shown without its first word, and an unknown code shows a message and puts
    ''' focus back.
    ''' </summary>
    Public Sub mskClassificacao_Leave()
        Dim locDsClasse As String = ""

        Try
            'Verifica se o campo está preenchido
            If Not supValidaCampo(mskClassificacao) Then Exit Sub

            'Verifica se foi efetuada alguma alteração
            If String.IsNullOrEmpty(mskClassificacao.Text) Then Exit Sub

            'Verifica se existe Classificação
            If Not String.IsNullOrEmpty(mskClassificacao.Text) Then
                ' CInt raises for non-numeric text, which the Catch reports as an error message.
                locDsClasse = funProcuraClassificacao_CM(CInt(mskClassificacao.Text))
                If locDsClasse = "" Then
                    Call supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskClassificacao)
                    Exit Sub
                ElseIf Left(locDsClasse, 1) = "S" Then
                    mskClassificacao.Description = Right(locDsClasse, VB6Methods.Len6(locDsClasse) - InStr(locDsClasse, " "))
                Else
                    mskClassificacao.Description = Right(locDsClasse, VB6Methods.Len6(locDsClasse) - InStr(locDsClasse, " "))
                End If
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' When a warehouse is filled but the unit is empty, the warehouse is cleared and enabled again
    ''' before the unit lookup opens, so it can be chosen anew once a unit is picked.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()

        Try
            If Not String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                Call mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True
            End If
            ' The lookup gets an extra OR condition so unit codes above 9990 are listed too;
            ' elsewhere in this class, codes of 9990 or more skip the unit-to-warehouse filter.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            Call funConsultaTabela(78, "", False)
            ' Unlike the other lookups, this one tests glbItemSelect with IsNull instead of
            ' comparing it with "".
            If IsNull(glbItemSelect) = False Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_Leave()

        Try
            If Not supValidaCampo(mskUnidadeGestora) Then
                Exit Sub
            ElseIf mskUnidadeGestora.Text <> "" Then
                ' On refusal focus goes back to the field and it stays enabled, so the user can
                ' type another unit.
                If Not fugValidaPermissaoUG(glbCdUsuario, CInt(Trim(mskUnidadeGestora.Text)), True) Then
                    Call supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            Else
                mskUnidadeGestora.Description = "Todos"
            End If
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Print action: validates both dates, widens the period to whole months, counts the movements
    ''' in it for the user's permitted warehouses and chosen filters, and only then runs the report.
    ''' An invalid date returns before the mouse pointer is changed.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim locsdGeral As DAORecordset
        Dim locSQL As String = ""

        Try

            ' supValidaData writes the checked date into locdtInicio and locdtFim, which the next
            ' two statements then rewrite to month boundaries.
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub 'Data inicial inválida
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub

            'Inicializa
            locdtInicio = VB6Methods.Format6("1" & "/" & Month(CDate(locdtInicio)) & "/" & Year(CDate(locdtInicio)), "DD/MM/YYYY", 0, 0)
            ' The start has just been moved to the 1st of its month; the end becomes the last day
            ' of its month by going to the 1st of the next month and stepping back one day, so an
            ' end on the 10th of a 31-day month becomes the 31st, and February ends are handled by
            ' DateAdd6.
            locdtFim = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, "01/" & VB6Methods.Format6(locdtFim, "mm/yyyy", 0, 0)))

            '******************************************************************************
            'Coloca o ponteiro do mouse em forma de aguarde
            '******************************************************************************
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            '******************************************************************************
            'Verifica se existe movimento no periodo
            '******************************************************************************
            locSQL = "SELECT COUNT(nrLancamento) QUANTIDADE FROM Movimento"
            ' Dates go into #mm/dd/yyyy# literals whatever the display format, so the same
            ' normalized locdtInicio and locdtFim bound this count and every later report query.
            locSQL = locSQL & " WHERE dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "# "
            locSQL = locSQL & " AND dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "# "
            ' Only movements in warehouses the user holds in PermissaoAlmoxarifado are counted.
            locSQL = locSQL & " AND Movimento.cdAlmoxarifado IN"
            locSQL = locSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
            locSQL = locSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
            ' A unit code below 9990 narrows the warehouses to those linked to that unit; an empty
            ' unit or a code of 9990 or more adds no such filter. And evaluates both sides, and
            ' Val of an empty text gives 0 without error.
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                locSQL = locSQL & " AND Movimento.cdAlmoxarifado IN"
                locSQL = locSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                locSQL = locSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
            End If

            'Produto
            If mskcdProduto.Text <> "" Then
                locSQL = locSQL & " AND cdMaterial = " & Val(mskcdProduto.Text)
            End If

            'Almoxarifado
            If mskcdAlmoxarifado.Text <> "" Then
                ' Unqualified cdAlmoxarifado and cdMaterial refer to Movimento, the only table in
                ' this outer FROM.
                locSQL = locSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            '******************************************************************************
            'Cria Dynaset
            '******************************************************************************
            If Not supCreateRecordset(locSQL, _
                               0, _
                               glbDatabase, _
                               glbDataBaseODBC, _
                               TipoRecordset.dbOpenDynaset, _
                               glbPlataforma, _
                               locsdGeral) Then Exit Sub

            ' An aggregate COUNT without GROUP BY returns exactly one row, so the field is read
            ' without an EOF test. A count of zero means nothing to print, and the pointer is
            ' reset here because the reset at the end is skipped.
            If locsdGeral!QUANTIDADE.Value = 0 Then
                Call supSMsgBox("Não existe movimento no período selecionado!", vbExclamation + vbOKOnly)
                locsdGeral.Close()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
            locsdGeral.Close()

            '******************************************************************************
            'Dispara relatório
            '******************************************************************************
            Call ConsultaMaterial()
            ' ConsultaMaterial clears the form itself at its end, but it returns early without
            ' doing so when no balance is found, a query cannot be created or an error is
            ' reported; this call covers those paths, at the cost of a second reset after a normal
            ' run.
            Call sbbButtonBar_Limpa()

            'Video
            'Posiciona o campo Inicial
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Clears and re-enables every field through InicializaCampos and puts focus back on the start
    ''' date, ready for a new period.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            Call InicializaCampos()
            Call supVoltaCampo(mskdtInicio)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and prints the report body. The main query returns one row per product balance
    ''' (Saldo) in the permitted, filtered warehouses; for each row two Movimento queries over the
    ''' normalized period give the number of months with movement and the summed entries and exits,
    ''' funSaldoAnteriorMaterial gives the opening balance, and rows with nothing to show are
    ''' skipped. Errors jump to TrataErro.
    ''' </summary>
    Private Sub ConsultaMaterial()
        On Error GoTo TrataErro

        Dim locsdMovimento As DAORecordset
        Dim locsdSaldoMovimento As DAORecordset
        Dim locsdMesMovimento As DAORecordset
        ' Arithmetic average: net outflow divided by every month of the period, active or not.
        Dim locQuantidadeMedio As Decimal
        Dim locQuantidadeMovimentoMedio As Short
        ' Weighted average: the same net outflow divided only by the months that had movement.
        Dim locQuantidade As Decimal
        Dim locAlmoxarifado As Integer
        Dim locSQL As String = ""
        ' Local Short that hides the class field of the same name; it starts at 0.
        Dim locPrimeiraVez As Short
        Dim locdsInicial As String = ""
        ' Months spanned by the period, counting both ends: DateDiff6 in months plus 1, so a
        ' period from March through May gives 2 + 1 = 3.
        Dim locQuantidadeMesEscolhido As Short
        Dim locSaldoAnterior As Decimal
        Dim locEntradas As Decimal
        Dim locSaidas As Decimal
        ' Holds the funProcuraComprasLC result for the product; it takes part in the print test
        ' and fills the column under PREVISTO.
        Dim locTipoMaterial As Decimal
        Dim locdsCabecalho As String = ""
        Dim locdsCabecalho1 As String = ""

        '******************************************************************************
        'Encontra a quantidade de meses escolhidos no intervalo de datas
        '******************************************************************************
        locQuantidadeMesEscolhido = VB6VariantMethods.DateDiff6("m", locdtInicio, locdtFim, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1

        '******************************************************************************
        'Monta sql principal
        '******************************************************************************
        locSQL = "SELECT Produto.tpMaterial,"
        locSQL = locSQL & " Produto.cdMaterial,"
        locSQL = locSQL & " Produto.dsMaterial,"
        locSQL = locSQL & " ParametroEstoque.qtdeEstoqueMinimo,"
        locSQL = locSQL & " ParametroEstoque.qtdeEstoqueMaximo,"
        locSQL = locSQL & " ParametroEstoque.qtdeEstoqueMedio,"
        locSQL = locSQL & " Saldo.cdAlmoxarifado,"
        locSQL = locSQL & " Saldo.sldQuantidade,"
        locSQL = locSQL & " UnidadeMedida.sgUnidadeMedida,"
        ' Pads the unit code to four digits for display, so 7 becomes "0007"; a five-digit code
        ' keeps only its last four digits.
        locSQL = locSQL & " Right ('0000' + Cast (Almoxarifado.cdunidadegestora AS VARCHAR), 4) as cdUnidadeGestora, "

        ' For each row, takes the unit description from the UNIDADEGESTORA row with the latest
        ' dtVigencia for that code: the inner GROUP BY finds that date and the join fetches the
        ' matching row.
        locSQL = locSQL & "(SELECT UG.DsUnidadeGestora FROM "
        locSQL = locSQL & "    ( SELECT UG0.cdUnidadeGestora , "
        locSQL = locSQL & " MAX ( UG0.dtVigencia ) dtVigencia FROM UNIDADEGESTORA UG0"
        locSQL = locSQL & " GROUP BY UG0.cdUnidadeGestora ) UG1"
        locSQL = locSQL & " INNER JOIN UNIDADEGESTORA UG"
        locSQL = locSQL & " ON UG1.cdUnidadeGestora = UG.cdUnidadeGestora"
        locSQL = locSQL & " AND UG1.dtVigencia = UG.dtVigencia"
        locSQL = locSQL & " WHERE UG.CdUnidadeGestora = Almoxarifado.cdunidadegestora) as dsUnidadeGestora"

        ' LEFT JOIN keeps products that have no ParametroEstoque row; their minimum, medium and
        ' maximum stock then come back null.
        locSQL = locSQL & " FROM Produto LEFT JOIN ParametroEstoque ON Produto.cdmaterial = ParametroEstoque.cdmaterial"
        locSQL = locSQL & " LEFT JOIN Saldo on Produto.cdMaterial = Saldo.cdMaterial"
        If mskcdAlmoxarifado.Text <> "" Then
            locSQL = locSQL & " LEFT JOIN ParametroEstoque P on Saldo.cdALmoxarifado = P.cdAlmoxarifado AND Saldo.cdMaterial = P.cdMaterial"
        End If
        locSQL = locSQL & " LEFT JOIN UnidadeMedida on Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
        'Nova tabela Almoxarifado
        locSQL = locSQL & " LEFT JOIN ALMOXARIFADO on Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
        ' Requiring Produto.cdmaterial = Saldo.cdmaterial in WHERE drops products without a Saldo
        ' row, so the LEFT JOIN to Saldo acts as an inner join and each row carries a warehouse
        ' and a balance.
        locSQL = locSQL & " WHERE Produto.cdmaterial = Saldo.cdmaterial"
        ' Same permission and unit filters as the count in sbbButtonBar_Imprime, applied here to
        ' Saldo.cdAlmoxarifado, so both queries look at the same warehouses.
        locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN"
        locSQL = locSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
        locSQL = locSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
        If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
            locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN"
            locSQL = locSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            locSQL = locSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
        End If
        'Almoxarifado
        If mskcdAlmoxarifado.Text <> "" Then
            locSQL = locSQL & " AND Saldo.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If

        'Classificação
        If mskClassificacao.Text <> "" Then
            locSQL = locSQL & " AND Produto.cdClasseReduzido = " & Val(mskClassificacao.Text)
        End If
        'Produto
        If mskcdProduto.Text <> "" Then
            locSQL = locSQL & " AND Produto.cdMaterial = " & Val(mskcdProduto.Text)
        End If

        ' Only tpMaterial 1 products are reported, the same type the product lookup offers.
        locSQL = locSQL & " AND Produto.tpMaterial = " & 1

        '******************************************************************************
        'Define campos para montagem do filtro de ordenação
        '******************************************************************************
        If optOrdenacao0.Value Then
            ' The first option sorts by unit code, warehouse and product code; the other by unit
            ' description, warehouse and product description. Both keep each warehouse's rows
            ' together, which the loop relies on when it compares each row's warehouse with the
            ' previous one.
            locSQL = locSQL & " ORDER BY Almoxarifado.cdUnidadeGestora, Saldo.cdALmoxarifado, PRODUTO.CDMATERIAL"
        Else
            locSQL = locSQL & " ORDER BY dsUnidadeGestora, Saldo.cdALmoxarifado, PRODUTO.DAMATERIAL"
        End If

        '******************************************************************************
        'Cria dynaset
        '******************************************************************************
        If Not supCreateRecordset(locSQL, _
                           0, _
                           glbDatabase, _
                           glbDataBaseODBC, _
                           TipoRecordset.dbOpenDynaset, _
                           glbPlataforma, _
                           locsdMovimento) Then Exit Sub

        ' No rows ends here with a message; sbbButtonBar_Imprime then clears the form.
        If locsdMovimento.EOF Then
            Call supSMsgBox("Não existe saldo para o Produto selecionado!", vbExclamation + vbOKOnly)
            locsdMovimento.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        '******************************************************************************
        'Video
        'Nome do relatório saida
        '******************************************************************************
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'Inicializa a tabela DB_TEMP
        If supInicializaRelatorio(41, Parametros_Cab(), Nothing) Then

            'Ligando ao relatório
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            '******************************************************************************
            'Inicializa controles
            '******************************************************************************
            locsdMovimento.MoveFirst()
            ' Seeding with the first row's warehouse means the first row does not count as a
            ' warehouse change.
            locAlmoxarifado = locsdMovimento!cdAlmoxarifado.Value

            '******************************************************************************
            'Efetua loop no Dynaset principal
            '******************************************************************************
            Do While Not locsdMovimento.EOF
                '******************************************************************************
                'Montagem do movimento do mês e quantidade de meses com movimento para o código
                'do movimento sendo varrido
                '******************************************************************************
                locSQL = "SELECT"
                ' The month key "mm/yyyy" is built with Replicate, Len and Ltrim when
                ' glbPlataforma is 2 and with Format otherwise; Replicate adds one zero for a
                ' one-digit month, so month 3 gives "03/" and the year. The GROUP BY repeats the
                ' same expression.
                If glbPlataforma = 2 Then
                    locSQL = locSQL & " Replicate('0', 2 - Len(Month(dtMovimento))) + Ltrim(Month(dtMovimento)) + '/' + Ltrim(Year(dtMovimento)) As DtMovimento,"
                Else
                    locSQL = locSQL & " Format(dtMovimento, 'mm/yyyy'), "
                End If
                locSQL = locSQL & " cdMaterial, cdAlmoxarifado, "
                ' SUM(entrada - saida) * -1 turns net outflow into a positive quantity: entries 10
                ' and exits 70 give (10 - 70) * -1 = 60. Only operations 1, 2 and 3 are counted.
                locSQL = locSQL & " SUM(Movimento.qtdeEntrada - Movimento.qtdeSaida) * -1 as Quantidade "
                locSQL = locSQL & " FROM Movimento WHERE cdOperacao IN (1, 2, 3) "
                locSQL = locSQL & " AND cdMaterial = " & locsdMovimento!cdMaterial.Value
                locSQL = locSQL & " AND cdAlmoxarifado = " & locsdMovimento!cdAlmoxarifado.Value
                locSQL = locSQL & " AND dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "# "
                locSQL = locSQL & " AND dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "# "
                If glbPlataforma = 2 Then
                    locSQL = locSQL & " GROUP BY Replicate('0', 2 - Len(Month(dtMovimento))) + Ltrim(Month(dtMovimento)) + '/' + Ltrim(Year(dtMovimento)) ,"
                Else
                    locSQL = locSQL & " GROUP BY Format(dtMovimento, 'mm/yyyy'), "
                End If
                locSQL = locSQL & " cdMaterial, cdAlmoxarifado"
                locSQL = locSQL & " ORDER BY cdAlmoxarifado, cdMaterial"


                ' One row per month with movement of this product in this warehouse, so the row
                ' count is the number of active months. If the query cannot be created the method
                ' leaves at once.
                If Not supCreateRecordset(locSQL, _
                                   0, _
                                   glbDatabase, _
                                   glbDataBaseODBC, _
                                   TipoRecordset.dbOpenDynaset, _
                                   glbPlataforma, _
                                   locsdMesMovimento) Then Exit Sub

                ' EOF means no active months. The totals query below uses the same WHERE clause,
                ' so it is empty too and this zero is never used as a divisor.
                If locsdMesMovimento.EOF Then
                    locQuantidadeMovimentoMedio = 0
                Else
                    locQuantidadeMovimentoMedio = locsdMesMovimento.RecordCount
                End If

                locsdMesMovimento.Close()

                '******************************************************************************
                'Montagem das quantidades médias.
                '******************************************************************************

                '******************************************************************************
                'Query para encontrar a média aritmética.
                '******************************************************************************

                locSQL = "SELECT cdMaterial, cdAlmoxarifado,"
                ' Totals for the whole period with the same filters as the month query but without
                ' the month grouping, so it yields one row or none.
                locSQL = locSQL & " SUM(Movimento.qtdeEntrada) as Entradas,"
                locSQL = locSQL & " SUM(Movimento.qtdeSaida) as Saidas,"
                locSQL = locSQL & " SUM(Movimento.qtdeEntrada - Movimento.qtdeSaida) * -1 as Quantidade "
                locSQL = locSQL & " FROM Movimento WHERE cdOperacao IN (1, 2, 3) "
                locSQL = locSQL & " AND cdMaterial = " & locsdMovimento!cdMaterial.Value
                locSQL = locSQL & " AND cdAlmoxarifado = " & locsdMovimento!cdAlmoxarifado.Value
                locSQL = locSQL & " AND dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "# "
                locSQL = locSQL & " AND dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "# "
                locSQL = locSQL & " GROUP BY cdMaterial, cdAlmoxarifado"
                locSQL = locSQL & " ORDER BY cdAlmoxarifado, cdMaterial"

                If Not supCreateRecordset(locSQL, _
                                   0, _
                                   glbDatabase, _
                                   glbDataBaseODBC, _
                                   TipoRecordset.dbOpenDynaset, _
                                   glbPlataforma, _
                                   locsdSaldoMovimento) Then Exit Sub

                ' With no movement in the period every computed figure is zero and the opening
                ' balance is not looked up. Otherwise, with net outflow 60 over a 3-month period
                ' in which 2 months had movement, the weighted figure is 60 / 2 = 30 and the
                ' arithmetic one 60 / 3 = 20; the month count is at least 1 here because the month
                ' query shares this WHERE clause.
                If locsdSaldoMovimento.EOF Then
                    locQuantidadeMedio = 0
                    locQuantidade = 0
                    locSaldoAnterior = 0
                    locEntradas = 0
                    locSaidas = 0
                Else

                    '******************************************************************************
                    'Query para encontrar a média ponderada.
                    '******************************************************************************
                    locQuantidade = locsdSaldoMovimento!Quantidade.Value / locQuantidadeMovimentoMedio

                    'Média aritmética pela quantidade de meses do período
                    locQuantidadeMedio = locsdSaldoMovimento!Quantidade.Value / locQuantidadeMesEscolhido

                    '******************************************************************************
                    'Query para pegar o saldo anterior.
                    '******************************************************************************
                    locSaldoAnterior = funSaldoAnteriorMaterial(locsdMovimento!cdAlmoxarifado.Value, locsdMovimento!cdMaterial.Value)

                    '******************************************************************************
                    'Query para encontrar as entradas
                    '******************************************************************************
                    locEntradas = locsdSaldoMovimento!Entradas.Value

                    '******************************************************************************
                    'Query para encontrar as saidas
                    '******************************************************************************
                    locSaidas = locsdSaldoMovimento!Saidas.Value
                End If

                ' Each iteration opens and closes its own two movement recordsets before printing.
                locsdSaldoMovimento.Close()

                '******************************************************************************
                'Verifica se item deve ser impresso. 
                'Itens com saldo zerado e que não tiveram movimentação no periodo não são impressos
                '******************************************************************************
                locTipoMaterial = funProcuraComprasLC(CInt(locsdMovimento!cdMaterial.Value))
                ' A row prints if the forecast, the current balance or either average is non-zero.
                ' A product whose entries equal its exits has net outflow 0, so with zero balance
                ' and forecast it is left out.
                If locTipoMaterial <> 0 Or locsdMovimento!sldQuantidade.Value <> 0 Or locQuantidade <> 0 Or locQuantidadeMedio <> 0 Then

                    ' glbRelatorioCancelado is tested only when a printable row is reached;
                    ' leaving the loop still lets supFinalizaRelatorio run.
                    If glbRelatorioCancelado Then Exit Do

                    '******************************************************************************
                    'Verifica quebra por almoxarifado
                    '******************************************************************************
                    If locsdMovimento!cdAlmoxarifado.Value <> locAlmoxarifado Then
                        ' The local locPrimeiraVez stays 0, so Not gives True and each change of
                        ' warehouse emits a form feed (Chr 12) and records the new warehouse. Only
                        ' printed rows update locAlmoxarifado, so skipped rows never cause a
                        ' break.
                        If Not locPrimeiraVez Then

                            'Salta de página
                            Call supImprimeLinha(VB6VariantMethods.Chr6(12), "")
                            locAlmoxarifado = locsdMovimento!cdAlmoxarifado.Value
                        Else
                            locPrimeiraVez = 0

                        End If
                    End If

                    '******************************************************************************
                    'Quando salta página, imprime cabeçalho
                    '******************************************************************************
                    If glbSaltouPagina = -1 Then

                        'Cabeçalho do relatório
                        locdsCabecalho = "PRODUTO                                                                                                   UNIDADE        PREVISTO"
                        ' Each title in this line is padded to the width of its column below: 15
                        ' characters for quantities, 14 for the two averages.
                        locdsCabecalho1 = "    EST. MÍNIMO     EST. MÉDIO    EST. MÁXIMO  MÉDIA ARITM.   MÉDIA POND.  SALDO INICIAL       ENTRADAS         SAÍDAS  ESTOQUE ATUAL"

                        ' Unit code and description come from the current row, so the header names
                        ' the unit of the row that starts the page.
                        locdsInicial = "Unidade Gestora: " & locsdMovimento!cdUnidadeGestora.Value & " - " & locsdMovimento!dsUnidadeGestora.Value
                        Call supImprimeLinha(locdsInicial, "")

                        ' Warehouse code padded to five digits, then its description and the
                        ' period as typed in the masks (FormattedText), not the month-widened
                        ' dates the queries used.
                        locdsInicial = "Almoxarifado: " & VB6Methods.Format6(locsdMovimento!cdAlmoxarifado.Value, "00000", 0, 0) & " - " & funProcuraDsAlmoxarifado(locsdMovimento!cdAlmoxarifado.Value)
                        locdsInicial = locdsInicial & "   Período de " & mskdtInicio.FormattedText & " até " & mskdtFim.FormattedText
                        Call supImprimeLinha(locdsInicial, "")
                        'Linha branca

                        Call supImprimeLinha("", "")
                        Call supImprimeLinha(locdsCabecalho, "<N>")
                        Call supImprimeLinha(locdsCabecalho1, "<N>")
                        Call supImprimeLinha("", "")

                    End If

                    'Linha de detalhe

                    locdsInicial = VB6Methods.Format6(locsdMovimento!cdMaterial.Value, "00000", 0, 0) & Space(102)

                    ' Unit symbol padded or cut to exactly 5 characters; the 102 blanks before it
                    ' follow the 5-digit product code and leave room before the unit column.
                    locdsInicial = locdsInicial & Left((locsdMovimento!sgUnidadeMedida.Value & Space(5)), 5)

                    ' Forecast right-aligned in 17 characters under PREVISTO: Right(Space(17) &
                    ' text, 17) pads on the left and keeps only the last 17 characters if the text
                    ' is longer.
                    locdsInicial = locdsInicial & Right(Space(17) & VB6Methods.Format6((locTipoMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0), 17)
                    Call supImprimeLinha(locdsInicial, "<CR>")


                    ' Product description split into pieces of at most 90 characters by
                    ' supWordWrapString with the other arguments as given; its result goes into
                    ' glbErro and is not checked here.
                    glbErro = supWordWrapString(locsdMovimento!dsMaterial.Value, 90, 8, True)


                    locdsInicial = ""
                    ' Second detail line: nine right-aligned columns of 15, 15, 15, 14, 14, 15,
                    ' 15, 15 and 15 characters (133 in all) matching the second title line.
                    ' Quantities use glbMascaraQtdeMaterial.Mascara, while the two averages use
                    ' "#,##0.00", so an average of 20 prints with two decimals.
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locsdMovimento!QtdeEstoqueMinimo.Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locsdMovimento!QtdeEstoqueMedio.Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locsdMovimento!QtdeEstoqueMaximo.Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    ' Arithmetic average first, then weighted, in the order of the MÉDIA ARITM.
                    ' and MÉDIA POND. titles.
                    locdsInicial = locdsInicial & Right(Space(14) & VB6Methods.Format6(locQuantidadeMedio, "#,##0.00", 0, 0), 14)
                    locdsInicial = locdsInicial & Right(Space(14) & VB6Methods.Format6(locQuantidade, "#,##0.00", 0, 0), 14)
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locSaldoAnterior, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locEntradas, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locSaidas, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)
                    ' Current balance comes from Saldo in the main query, not from the movements
                    ' of the period.
                    locdsInicial = locdsInicial & Right(Space(15) & VB6Methods.Format6(locsdMovimento!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 15)

                    Call supImprimeLinha(locdsInicial, "")

                    'linha branca
                    Call supImprimeLinha("", "")

                End If

                'Prepara próximo item
                locsdMovimento.MoveNext()

            Loop

            '******************************************************************************
            'Finaliza
            '******************************************************************************
            Call supFinalizaRelatorio(Nothing)

        End If

        'fecha recordsets
        On Error Resume Next
        ' On Error Resume Next lets these closes run even though the loop already closed the two
        ' movement recordsets, or never opened them when supInicializaRelatorio returned False.
        locsdMovimento.Close()
        locsdSaldoMovimento.Close()
        locsdMesMovimento.Close()

        'Mudando prara forma de seta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Resets the form after every run that reaches this point, including when the report could
        ' not be started.
        Call sbbButtonBar_Limpa()

        Exit Sub

TrataErro:
        ' Reports the error and leaves without resetting the form here; sbbButtonBar_Imprime
        ' clears it after this method returns.
        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Opening balance of one material in one warehouse: the sldQuantidade stored on the latest
    ''' Movimento row dated before locdtInicio, counting operation 0 as well as 1 to 3. Returns 0
    ''' when there is no earlier row or the query cannot be created.
    ''' </summary>
    Private Function funSaldoAnteriorMaterial(ByVal parcdAlmoxarifado As Integer, ByVal parcdMaterial As Integer) As Decimal

        Dim locsdDados As DAORecordset


        funSaldoAnteriorMaterial = 0

        On Error GoTo funSaldoAnteriorMaterialError

        '******************************************************************************
        'Cria Dynaset
        '******************************************************************************
        If Not supCreateRecordset("SELECT top 1 dtMovimento, sldQuantidade, qtdeSaida " & _
                               " FROM Movimento " & _
                               " WHERE cdOperacao IN (0, 1, 2, 3) " & _
                               "   AND cdMaterial = " & parcdMaterial & _
                               "   AND cdAlmoxarifado = " & parcdAlmoxarifado & _
                               "   AND dtMovimento < #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "# " & _
                               " ORDER BY dtMovimento DESC ", _
                               0, _
                               glbDatabase, _
                               glbDataBaseODBC, _
                               TipoRecordset.dbOpenDynaset, _
                               glbPlataforma, _
                               locsdDados) Then Exit Function

        ' With no earlier movement the preset 0 is kept.
        If locsdDados.EOF = False Then funSaldoAnteriorMaterial = locsdDados!sldQuantidade.Value

        locsdDados.Close()

        Exit Function

funSaldoAnteriorMaterialError:
        ' Re-raises with the same error number so the error reaches ConsultaMaterial's TrataErro,
        ' which shows the message.
        Err.Raise(Err.Number)
        Exit Function
        Resume

    End Function

    ''' <summary>
    ''' Centres the form, resets the fields, makes labels transparent and applies button
    ''' permissions, in that order; permissions are applied after InicializaCampos enables Imprime,
    ''' and a later InicializaCampos call from sbbButtonBar_Limpa enables Imprime again.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call supCentralizaForm(Form)
            Call InicializaCampos()
            Call supTornaLabelTransparente(Form)
            Call supAtribuiPermissaoBotoes(Form)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' supLimpaForm runs once, on the first paint, guarded by the class field locPrimeiraVez.
    ''' </summary>
    Public Sub Form_Paint()

        '******************************************************************************
        'Form Paint
        'Parametros:
        '******************************************************************************
        Try
            'Verifica se é a primeira vez que é chamado
            If locPrimeiraVez Then
                locPrimeiraVez = False
                Call supLimpaForm(Form)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Brings the form back to its start state: every mask empty, unit and warehouse enabled again
    ''' after their Leave handlers disabled them, ordering by code selected (Value and Checked set
    ''' on both options), and Imprime enabled.
    ''' </summary>
    Private Sub InicializaCampos()

        '******************************************************************************
        'Rotina para interiorizar variaveis
        '******************************************************************************

        Try
            '******************************************************************************
            'Campos alfanumericos
            '******************************************************************************

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            mskcdAlmoxarifado.Clear()
            mskdtInicio.Clear()
            mskdtFim.Clear()
            mskcdProduto.Clear()
            mskClassificacao.Clear()
            optOrdenacao0.Value = True
            optOrdenacao0.Checked = True
            optOrdenacao1.Value = False
            optOrdenacao1.Checked = False

            '******************************************************************************
            'Habilita o botão
            '******************************************************************************
            sbbButtonBar.Buttons("Imprime").Enabled = True

            '******************************************************************************
            'Habilita todos os campos relevantes
            '******************************************************************************
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            mskcdProduto.Enabled = True
            mskcdAlmoxarifado.Enabled = True


            ReDim locConsumoMedio(0)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Empty or zero is accepted without checks. Otherwise, with a unit code below 9990 the
    ''' warehouse must belong to that unit; it must then have a description and pass
    ''' funPermissaoAlmoxarifado. The field is disabled only when every check passes; on any failure
    ''' focus returns to it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        '******************************************************************************
        'Valida almoxarifado
        'Parametros:
        '******************************************************************************

        Try

            '******************************************************************************
            'Verifica se o campo está preenchido
            '******************************************************************************
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            '******************************************************************************
            'Verifica se foi efetudo alguma alteração
            '******************************************************************************
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then Exit Sub

            '******************************************************************************
            'Procura descrição do Almoxarifado
            '******************************************************************************
            locMensagem = ""
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                ' CInt on both texts raises for non-numeric input, which the Catch reports.
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), _
                                                           CInt(mskUnidadeGestora.Text), _
                                                           locMensagem) Then

                    Call supSMsgBox(locMensagem, vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                Else
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                End If
            Else
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            End If

            '******************************************************************************
            'Verifica se o Almoxarifado está cadastrado
            '******************************************************************************
            If mskcdAlmoxarifado.Description = "" Then
                ' An empty description from funProcuraDsAlmoxarifado is taken to mean the code
                ' does not exist.
                Call supSMsgBox("Almoxarifado não cadastrado.", vbOKOnly + vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            '******************************************************************************
            'Consiste permissao para o Almoxarifado
            '******************************************************************************
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbOKOnly + vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            '******************************************************************************
            'Desabilita campo Almoxarifado
            '******************************************************************************
            mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Empty or zero skips the checks; otherwise the product must be found within the typed
    ''' classification and must not be of type 2 or 3. Val on an empty classification gives 0.
    ''' </summary>
    Public Sub mskcdProduto_Leave()
        '******************************************************************************
        'Valida material
        'Parametros:
        '******************************************************************************

        Dim locTpMaterial As Short

        Try

            '******************************************************************************
            'Verifica se o campo está preenchido
            '******************************************************************************
            If Not supValidaCampo(mskcdProduto) Then Exit Sub

            '******************************************************************************
            'Verifica se foi efetudo alguma alteração
            '******************************************************************************
            If String.IsNullOrEmpty(mskcdProduto.Text) Or Val(mskcdProduto.Text) = 0 Then Exit Sub

            '******************************************************************************
            'Verifica se Produto existe
            '******************************************************************************
            mskcdProduto.Description = funProcuraDaProduto(mskcdProduto.Text, locTpMaterial, Val(mskClassificacao.Text))
            ' An empty description means the code was not found for that classification.
            If mskcdProduto.Description = "" Then
                Call supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            '******************************************************************************
            'Testa se o produto foi cadastrado como 'Material de Consumo'
            '******************************************************************************
            locTpMaterial = funProcuraTpMaterial(mskcdProduto.Text)

            ' Only types 2 and 3 are refused, so any other value from funProcuraTpMaterial is
            ' accepted. The value funProcuraDaProduto left in locTpMaterial was overwritten by
            ' that separate lookup before this test.
            If locTpMaterial = 2 Or locTpMaterial = 3 Then
                Call supSMsgBox("Produto não é do tipo 'Material de Consumo'.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            '******************************************************************************
            'Inclusão para correção de mensagem "O índice não faz referencia a um objeto..."
            'quando se seleciona algum produto no Mdatakey
            'Utilizado a movimentação para o SBB para forçar a saida do foco do controle
            '******************************************************************************
            Call supVoltaCampo(sbbButtonBar)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' An empty end field gets the day before the same day of the next month, counted from the
    ''' start date or, without one, from the 1st of the current month. A start on the 1st gives the
    ''' last day of that month; a start on the 15th gives the 14th of the next month, which
    ''' sbbButtonBar_Imprime later widens to that month's end anyway.
    ''' </summary>
    Public Sub mskdtFim_Enter()

        '******************************************************************************
        'Trata focus ao entrar no campo
        'Parametros:
        '******************************************************************************
        Dim locdtInicio2 As Date
        Try
            'Recupera Imagem original
            If String.IsNullOrEmpty(mskdtFim.Text) Then
                locdtInicio2 = CDate(If(String.IsNullOrEmpty(mskdtInicio.Text), "01/" & Month(Now()) & "/" & Year(Now()), mskdtInicio.FormattedText))
                mskdtFim.Text = locdtInicio2.AddMonths(1).AddDays(-1)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' End-date checks run only when the start is filled. A failed date check or an end earlier
    ''' than the start returns focus to the end field; the comparison uses the masks' FormattedText,
    ''' not locdtFim.
    ''' </summary>
    Public Sub mskdtFim_Leave()

        '******************************************************************************
        'Valida data final 
        'Parametros:
        '******************************************************************************

        Try

            '******************************************************************************
            'Verifica se o campo está preenchido
            '******************************************************************************
            If Not supValidaCampo(mskdtFim) Then Exit Sub

            '******************************************************************************
            'Verifica se data inicial está preenchida
            '******************************************************************************
            If Not supCampoPreenchido(mskdtInicio) Then Exit Sub

            '******************************************************************************
            'Verifica validade da data
            '******************************************************************************
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub

            '******************************************************************************
            'Verifica se data final é superior a data inicial
            '******************************************************************************
            If VB6Methods.CDate6(mskdtFim.FormattedText) < VB6Methods.CDate6(mskdtInicio.FormattedText) Then
                Call supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskdtFim)
                Exit Sub
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' DoEvents6 lets pending messages run first. An empty start gets "01", the two-digit current
    ''' month and the four-digit year as plain digits, so month 3 gives "0103" followed by the year.
    ''' </summary>
    Public Sub MskDtInicio_Enter()

        '******************************************************************************
        'Trata focus ao entrar no campo
        'Parametros:
        '******************************************************************************
        Try
            VB6Methods.DoEvents6()

            'Recupera Imagem original
            If mskdtInicio.Text <> "" Then Exit Sub

            mskdtInicio.Text = ("01" & VB6Methods.Format6(Month(Now()), "00", 0, 0) & Year(Now()))
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the checked start in locdtInicio; it is moved to the 1st of its month only on print.
    ''' </summary>
    Public Sub MskDtInicio_Leave()

        '******************************************************************************
        'Valida data inicial 
        'Parametros:
        '******************************************************************************

        Try

            '******************************************************************************
            'Verifica se o campo está preenchido
            '******************************************************************************
            If Not supValidaCampo(mskdtInicio) Then Exit Sub

            '******************************************************************************
            'Verifica validade da data
            '******************************************************************************
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Header parameters for supInicializaRelatorio: the client name from glbGenericas wrapped in
    ''' "&lt;@" and "@&gt;" with a trailing space. If reading it fails, the error is shown and the
    ''' function returns Nothing.
    ''' </summary>
    Private Function Parametros_Cab() As String
        '******************************************************************************
        'Modifica as "variaveis" do relatório
        'Parametros: Nenhum
        '******************************************************************************

        Try
            '******************************************************************************
            'Cabeçalho do relatório
            '******************************************************************************
            'Cliente
            Parametros_Cab = "<@" & glbGenericas.NomeCliente & "@> "
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' Hands the bound form to the SUControlador base constructor.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)

    End Sub

End Class
