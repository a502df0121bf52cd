' Drives a form that lists, for each warehouse and consumption material, the stock balance,
' purchases and two average-consumption figures over a range of whole months. The user picks a
' management unit, and optionally a warehouse, class and product, plus start and end dates. Each
' Leave handler validates its field and usually locks it, and the lookup buttons fill a field from
' glbItemSelect. The Consulta button turns the dates into whole months, checks that some balance
' row matches, then calls ConsultaMaterial, which fills the class-level glfConsumoMedio array. The
' grid reads that array row by row through its Fetch and FetchToolTip events, and Limpa resets
' both the array and the fields.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modKRE
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMTE
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG
Imports Database
Imports VBLibrary

Public Class clrConsultaConsumoMedio
	Inherits SULibrary.SUControlador

    ''' <summary>
    ''' One entry per grid row. Index 0 is left empty because InicializaCampos sizes the array to
    ''' (0) and ConsultaMaterial appends from index 1. This lets Fetch use the grid row number
    ''' directly as the index, and it makes UBound equal to the row count.
    ''' </summary>
    Private glfConsumoMedio() As typConsumoMedio
    ''' <summary>
    ''' Holds the validated start date as text. Consulta rewrites it to the first day of its month,
    ''' and ConsultaMaterial uses it as the lower bound on movement dates.
    ''' </summary>
    Private glfDtInicio As String = ""
    Private glfDtFim As String = ""
    ''' <summary>
    ''' Classification code taken from the class lookup line when that line is flagged "S". When it
    ''' is set, both queries filter by a prefix match on it; when it is empty, they filter by the
    ''' reduced class code typed in mskcdClasseReduzido.
    ''' </summary>
    Private glfCdClassificacao As String = ""

    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents mskdtFim As SUControls.ISUMask
    Public WithEvents mskcdProduto As SUControls.ISUMask
    Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
    Public WithEvents trgSaldoProduto As SUControls.ISUGrid

    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            ' The code afterwards reads glbItemSelect as the chosen value. A Null result means
            ' nothing was chosen, and the field is left as it was.
            funConsultaTabela(78, "", False)
            'comando abaixo pode ser revisto para inclusão no DAO (xlib)
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = CStr(glbItemSelect)
                ' Resetting the shared selection stops a later lookup from picking up this value
                ' again.
                glbItemSelect = VB6VariantMethods.Null6
                ' Tabbing out moves focus on, so the Leave handler validates the chosen code as if
                ' it had been typed.
                SendKeys("{TAB}", False)
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskUnidadeGestora_Leave()
        Try
            If supValidaCampo(mskUnidadeGestora) = False Then
                Exit Sub
            End If

            ' When focus has gone to the button bar (for example to press Limpa), validation is
            ' skipped so an empty or bad unit does not block the button.
            If Form.ActiveControl6 Is sbbButtonBar Then
                Exit Sub
            End If

            If Trim(mskUnidadeGestora.Text) = "" Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' Rejects units the current user may not access; the call is given True as its last
            ' argument, and on False the focus goes back to the field.
            If fugValidaPermissaoUG(glbCdUsuario, CInt(Trim(mskUnidadeGestora.Text)), True) = False Then
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
            ' Once the unit is locked, the warehouse checks and the warehouse lookup can rely on a
            ' fixed unit code.
            mskUnidadeGestora.Enabled = False

            Call supVoltaCampo(mskcdAlmoxarifado)

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub sbbButtonBar_Consulta() 'Botão de Consulta
        Dim rstSQL As DAORecordset
        Dim strFuncao As String = ""
        Dim strListaAlmox As String = ""
        Dim strSQL As String = ""

        Try
            ' supValidaData fills glfDtInicio and glfDtFim, which the CDate calls below depend on;
            ' if either date is invalid, the query stops before any work is done.
            If supValidaData(mskdtInicio, glfDtInicio) = False Then Exit Sub
            If supValidaData(mskdtFim, glfDtFim) = False Then Exit Sub

            '---------------------------------------------------
            'Transformando o periodo para a data 01/MM/AAAA.
            '---------------------------------------------------
            glfDtInicio = CStr(1) & "/" & _
                         CStr(Month(CDate(glfDtInicio))) & "/" & _
                         CStr(Year(CDate(glfDtInicio)))
            ' End date becomes the last day of its month: a February end date is formatted to
            ' 01/02, one month is added to get 01/03, and one day is subtracted to get the last
            ' day of February, so leap years are handled by the date arithmetic.
            glfDtFim = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, "01/" & VB6Methods.Format6(glfDtFim, "mm/yyyy", 0, 0))))

            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Product takes priority over class: if both are filled, only the product filter is
            ' applied. ConsultaMaterial repeats this same choice.
            If mskcdProduto.Text <> "" Then
                strFuncao = "MATERIAL"
            ElseIf mskcdClasseReduzido.Text <> "" Then
                strFuncao = "CLASSIFICACAO"
            Else
                strFuncao = "TODOS"
            End If

            'Carrega todos os produtos que tem saldo
            strSQL = "SELECT Produto.cdMaterial FROM Produto, Saldo, Classificacao"
            strSQL = strSQL & " WHERE Produto.cdMaterial = Saldo.cdMaterial"
            strSQL = strSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
            If strFuncao = "MATERIAL" Then
                strSQL = strSQL & " AND Produto.cdMaterial = " & CLng(mskcdProduto.Text)
            ElseIf strFuncao = "CLASSIFICACAO" Then
                If glfCdClassificacao <> "" Then
                    ' The class code has its mask removed and gets a trailing * wildcard, so every
                    ' classification beginning with that code matches.
                    strSQL = strSQL & " AND Classificacao.cdClassificacao LIKE '" & supTiraMascara(glfCdClassificacao, glbErro) & "*'"
                Else
                    strSQL = strSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                End If
            End If

            'Se não informou um almoxarifado selecionar todos aqueles da unidade gestora informada
            If mskcdAlmoxarifado.Text <> "" Then
                strSQL = strSQL & " AND Saldo.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            Else
                ' With no warehouse chosen, the filter becomes an IN list of the warehouses that
                ' the unit allows. A non-empty strListaAlmox coming back is treated as an error
                ' message, and the query is abandoned.
                strSQL = strSQL & " AND Saldo.cdAlmoxarifado IN (" & fugRetornaAlmoxarifadosPermitidosUG(CShort(mskUnidadeGestora.Text), strListaAlmox) & ")"

                If strListaAlmox <> "" Then
                    Call supSMsgBox(strListaAlmox, vbExclamation + vbOKOnly)
                    GoTo Saida
                End If
            End If

            ' Only material type 1 is listed; the product lookup uses the same filter, and
            ' mskcdProduto_Leave rejects types 2 and 3.
            strSQL = strSQL & " AND Produto.tpMaterial =" & 1
            If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, rtForwardOnly, glbPlataforma, rstSQL) Then
                GoTo Saida
            End If

            If rstSQL.EOF Then
                Call supSMsgBox("Não existem dados a consultar!", vbExclamation + vbOKOnly)
                rstSQL.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                GoTo Saida
            End If

            rstSQL.Close()

            'Ativa o trgSaldoProduto e preenche-o com a nova consulta.
            trgSaldoProduto.Enabled = True

            ' glfConsumoMedio is not cleared here, so running a second query would append to the
            ' earlier rows. The Consulta button is disabled below until Limpa re-enables it and
            ' resets the array.
            Call ConsultaMaterial()

            Call supVoltaCampo(sbbButtonBar)
            ' Locks the inputs so the filters the grid was built from stay on screen. The
            ' warehouse, unit and class fields were already locked by their own Leave handlers
            ' once they were validated.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            mskcdProduto.Enabled = False
            Call supVoltaCampo(trgSaldoProduto)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
' Both the early exits and the normal path end here so that the hourglass cursor is always
' restored.
Saida:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' The management unit code is placed in glbCondicaoSQL before the lookup opens, and
            ' the user is sent back to the unit field if it is empty.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskcdProduto_ButtonClick()
        Try
            ' The product lookup gets its query through glbSQL, limited to material type 1 and,
            ' when a class is filled, to that reduced class. The @ marker after daMaterial is left
            ' in the text for funConsultaTabela to handle.
            glbSQL = "SELECT 'Material de Consumo'as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE tpMaterial = " & 1
            If mskcdClasseReduzido.Text <> "" Then
                glbSQL = glbSQL & " AND cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            End If
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            funConsultaTabela(44, "", False)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub sbbButtonBar_Limpa()
        Try

            ' The date masks are not cleared, so Limpa keeps the dates the user entered and only
            ' fills in defaults where they are empty.
            Call InicializaCampos()
            Call supVoltaCampo(mskdtInicio)

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one grid row per warehouse and material that has a balance. For each such pair it
    ''' runs two movement queries over the period: one counts the distinct month/year groups that
    ''' have movements, and the other takes the period total of (exits minus entries) for operations
    ''' 1, 2 and 3. It then divides that total two ways and fetches purchases. Rows whose four
    ''' figures are all zero are left out.
    ''' </summary>
    Private Sub ConsultaMaterial()
        Dim rstSQL As DAORecordset
        Dim rstTotalEntrada As DAORecordset
        Dim rstTOTAL_DIV As DAORecordset
        Dim lngDivisorAgrupamento As Int16
        Dim lngDivisorSimples As Decimal
        Dim lngMediaPonderada As Decimal
        Dim lngMesInicio As Int16
        Dim lngCompras As Decimal
        Dim strFuncao As String = ""

        Try

            ' Counts calendar months from start to end, both included: a March start and a May end
            ' give DateDiff 2, plus 1, which is 3. This is the divisor for the average over the
            ' whole range.
            lngMesInicio = VB6VariantMethods.DateDiff6("m", glfDtInicio, glfDtFim, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1


            If mskcdProduto.Text <> "" Then
                strFuncao = "MATERIAL"
            ElseIf mskcdClasseReduzido.Text <> "" Then
                strFuncao = "CLASSIFICACAO"
            Else
                strFuncao = "TODOS"
            End If

            'Preenchendo o grid com os dados retornados do banco.
            glbSQL = "SELECT Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
            glbSQL = glbSQL & " Produto.cdUnidadeMedida, Saldo.cdAlmoxarifado, "
            glbSQL = glbSQL & " sgUnidadeMedida, dsAlmoxarifado, Almoxarifado.cdUnidadeGestora, dsUnidadeGestora, "
            glbSQL = glbSQL & " Saldo.sldQuantidade FROM Produto, Saldo, Classificacao, Almoxarifado, UnidadeMedida,UnidadeGestora "
            glbSQL = glbSQL & " WHERE Produto.cdMaterial = Saldo.cdMaterial "
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
            glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado "
            glbSQL = glbSQL & " AND Almoxarifado.cdUnidadeGestora = UnidadeGestora.cdUnidadeGestora "
            glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida "
            If strFuncao = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdProduto.Text)
            ElseIf strFuncao = "CLASSIFICACAO" Then
                If glfCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & supTiraMascara(glfCdClassificacao, glbErro) & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                End If
            End If
            'Se não foi preenchido um almoxarifado, usa todos os almoxarifados da unidade gestora
            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            Else
                Dim strListaAlmox As String = ""
                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN (" & fugRetornaAlmoxarifadosPermitidosUG(CShort(mskUnidadeGestora.Text), strListaAlmox) & ")"
                If strListaAlmox <> "" Then
                    Call supSMsgBox(strListaAlmox, vbExclamation + vbOKOnly)
                    Exit Sub
                End If
            End If
            glbSQL = glbSQL & " AND Produto.tpMaterial = " & 1
            ' Keeps only the most recent dtVigencia row of each management unit, so a unit with
            ' several dated rows does not repeat every balance line.
            glbSQL = glbSQL & " AND UnidadeGestora.dtVigencia = (SELECT MAX(u.dtvigencia)"
            glbSQL = glbSQL & "     FROM UNIDADEGESTORA u"
            glbSQL = glbSQL & "     WHERE u.cdUnidadeGestora = UnidadeGestora.cdUnidadeGestora)"
            ' Orders by warehouse and then material, which is the order the grid shows its rows
            ' in.
            glbSQL = glbSQL & " ORDER BY Saldo.cdAlmoxarifado, Produto.cdMaterial"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rtForwardOnly, glbPlataforma, rstSQL) Then
                Exit Sub
            End If

            If rstSQL.EOF Then
                Call supSMsgBox("Não existe o Produto selecionado!", vbExclamation + vbOKOnly)
                rstSQL.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            rstSQL.MoveFirst()
            Dim j As Short
            j = 0
            While Not rstSQL.EOF
                '----------------------------------------------------------------------------
                'Effectuando a soma das quantidades agrupando por material, almoxarifado e
                '    mês/ano
                '-----------------------------------------------------------------------------
                glbSQL = "SELECT "
                ' Platform 2 builds the "MM/YYYY" group key with Replicate/Ltrim, padding the
                ' month to two digits. Other platforms use Format; both give one group per
                ' calendar month.
                If glbPlataforma = 2 Then
                    glbSQL = glbSQL & " Replicate('0', 2 - Len(Month(dtMovimento))) + Ltrim(Month(dtMovimento)) + '/' + Ltrim(Year(dtMovimento)) As DtMovimento, "
                Else
                    glbSQL = glbSQL & " Format(dtMovimento, 'mm/yyyy'), "
                End If
                glbSQL = glbSQL & " cdMaterial, cdAlmoxarifado, "
                ' Multiplying by -1 turns entries minus exits into exits minus entries, so net
                ' outflow comes out positive.
                glbSQL = glbSQL & " SUM(Movimento.qtdeEntrada - Movimento.qtdeSaida) * -1 as Quantidade "
                glbSQL = glbSQL & " FROM Movimento WHERE cdOperacao IN (1, 2, 3) "
                glbSQL = glbSQL & " AND cdMaterial = " & rstSQL("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & rstSQL("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND dtMovimento >= #" & VB6Methods.Format6(glfDtInicio, "mm/dd/yyyy", 0, 0) & "# "
                glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(glfDtFim, "mm/dd/yyyy", 0, 0) & "# "
                If glbPlataforma = 2 Then
                    glbSQL = glbSQL & " GROUP BY Replicate('0', 2 - Len(Month(dtMovimento))) + Ltrim(Month(dtMovimento)) + '/' + Ltrim(Year(dtMovimento)) ,"
                Else
                    glbSQL = glbSQL & " GROUP BY Format(dtMovimento, 'mm/yyyy'), "
                End If
                glbSQL = glbSQL & " cdMaterial, cdAlmoxarifado"
                glbSQL = glbSQL & " ORDER BY cdAlmoxarifado, cdMaterial"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rtForwardOnly, glbPlataforma, rstTOTAL_DIV) Then
                    rstSQL.Close()
                    Exit Sub
                End If
                ' Each row returned is one month that has movement, so the count is the number of
                ' active months in the range. It stays 0 when there are none.
                If rstTOTAL_DIV.EOF Then
                	lngDivisorAgrupamento = 0
                Else
                	lngDivisorAgrupamento = 0
                	While Not rstTOTAL_DIV.EOF
                	    lngDivisorAgrupamento = lngDivisorAgrupamento + 1
                	    rstTOTAL_DIV.MoveNext()
                	End While
                End If
                rstTOTAL_DIV.Close()

                '-----------------------------------------------------------------------------
                'Selecionando o total efetuado no periodo para efetuar o calculo 
                '   por média ponderada 
                '-----------------------------------------------------------------------------
                glbSQL = "SELECT cdMaterial, cdAlmoxarifado, "
                ' Same filter as the grouped query, without the month grouping, so it returns one
                ' total for the pair, or no row at all.
                glbSQL = glbSQL & " SUM(Movimento.qtdeEntrada - Movimento.qtdeSaida) * -1 as Quantidade "
                glbSQL = glbSQL & " FROM Movimento WHERE cdOperacao IN (1, 2, 3) "
                glbSQL = glbSQL & " AND cdMaterial = " & rstSQL("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & rstSQL("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND dtMovimento >= #" & VB6Methods.Format6(glfDtInicio, "mm/dd/yyyy", 0, 0) & "# "
                glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(glfDtFim, "mm/dd/yyyy", 0, 0) & "# "
                glbSQL = glbSQL & " GROUP BY cdMaterial, cdAlmoxarifado"
                glbSQL = glbSQL & " ORDER BY cdAlmoxarifado, cdMaterial"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rtForwardOnly, glbPlataforma, rstTotalEntrada) Then
                    rstSQL.Close()
                    Exit Sub
                End If

                If rstTotalEntrada.EOF Then
                    lngDivisorSimples = 0
                    lngMediaPonderada = 0
                Else
                    ' The total query has a row only when the grouped query had at least one
                    ' month, so the divisor here is at least 1. For example, a total of 90 with
                    ' movement in 2 of 3 months gives 45 here and 30 on the next line.
                    lngDivisorSimples = rstTotalEntrada("Quantidade").Value / lngDivisorAgrupamento
                    lngMediaPonderada = rstTotalEntrada("Quantidade").Value / lngMesInicio
                End If
                rstTotalEntrada.Close()

                '-----------------------------------------------------------------------------
                'Selecionando o total de compras no periodo de agrupador 
                '-----------------------------------------------------------------------------
                lngCompras = funProcuraComprasLC(rstSQL("cdMaterial").Value)

                ' A row is kept if any of purchases, balance or the two averages is non-zero;
                ' pairs with nothing to show are skipped, and j counts only the rows that were
                ' kept.
                If lngCompras <> 0 Or rstSQL("sldQuantidade").Value <> 0 _
                Or lngDivisorSimples <> 0 Or lngMediaPonderada <> 0 Then
                    j = j + 1

                    ' Grows the array by one each time so that j and UBound stay equal. This works
                    ' because InicializaCampos made the array (0) before the query.
                    ReDim Preserve glfConsumoMedio(VB6ArrayMethods.UBound6(glfConsumoMedio, 1) + 1)
                    glfConsumoMedio(j).cdUG = VB6Methods.Format6(rstSQL("cdUnidadeGestora").Value, "0000", 0, 0)
                    glfConsumoMedio(j).dsUnidadeGestora = rstSQL("dsUnidadeGestora").Value
                    glfConsumoMedio(j).cdAlmoxarifado = VB6Methods.Str6(rstSQL("cdAlmoxarifado").Value)
                    glfConsumoMedio(j).dsAlmoxarifado = rstSQL("dsAlmoxarifado").Value
                    glfConsumoMedio(j).tpMaterial = VB6Methods.Str6(rstSQL("tpMaterial").Value)
                    glfConsumoMedio(j).cdMaterial = VB6Methods.Str6(rstSQL("cdMaterial").Value)
                    glfConsumoMedio(j).daMaterial = rstSQL("daMaterial").Value
                    glfConsumoMedio(j).dsUnidadeMedida = rstSQL("sgUnidadeMedida").Value
                    ' Column 9 gets the total divided by the months in the range, and column 10
                    ' gets the total divided by the months that had movement; both are formatted
                    ' with two decimals.
                    glfConsumoMedio(j).mediaAritmetica = VB6Methods.Format6(lngMediaPonderada, "#,##0.00", 0, 0)
                    glfConsumoMedio(j).mediaPonderada = VB6Methods.Format6(lngDivisorSimples, "#,##0.00", 0, 0)
                    glfConsumoMedio(j).sldQuantidade = VB6Methods.Format6(rstSQL("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    glfConsumoMedio(j).sldCompras = VB6Methods.Format6(lngCompras, glbMascaraQtdeMaterial.Mascara, 0, 0)

                End If
                rstSQL.MoveNext()
            End While
            rstSQL.Close()
            ' The grid's row count is the array's upper bound, so rows 1 to j map straight onto
            ' the entries filled above.
            trgSaldoProduto.Rows = VB6ArrayMethods.UBound6(glfConsumoMedio, 1)
            trgSaldoProduto.Refresh(0)
            ' Selects the first row only when there is data, because row 1 does not exist in an
            ' empty grid.
            If trgSaldoProduto.Rows > 0 Then
                trgSaldoProduto.RowIndex = 1
            End If

            Exit Sub

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    Public Sub Form_Load()
        Try

            Call funMudaHelp(Form)
            supCentralizaForm(Form)
            mskdtInicio.DataType = SUControls.SUMaskDataType.musMaskDate
            ' Both date masks use day/month/year entry, which matches the "01/" & mm/yyyy strings
            ' that InicializaCampos and Consulta build.
            mskdtInicio.Mask = "DD/MM/YYYY"
            mskdtFim.DataType = SUControls.SUMaskDataType.musMaskDate
            mskdtFim.Mask = "DD/MM/YYYY"
            Call InicializaCampos()
            Call supTornaLabelTransparente(Form)
            Call supAtribuiPermissaoBotoes(Form)

            ' Columns 11 and 12 show balance and purchases. These are formatted with the same
            ' quantity mask in ConsultaMaterial.
            trgSaldoProduto.Column(11).Mask = glbMascaraQtdeMaterial.Mascara
            trgSaldoProduto.Column(12).Mask = glbMascaraQtdeMaterial.Mascara
        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Private Sub InicializaCampos()
        Try

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Description = ""
            mskcdAlmoxarifado.Clear()
            mskcdAlmoxarifado.Description = ""
            mskcdProduto.Clear()
            mskcdProduto.Description = ""
            mskcdClasseReduzido.Clear()
            glfCdClassificacao = ""
            mskcdClasseReduzido.Description = ""

            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            mskcdClasseReduzido.Enabled = True
            mskcdProduto.Enabled = True
            mskUnidadeGestora.Enabled = True
            mskcdAlmoxarifado.Enabled = True

            If String.IsNullOrEmpty(mskdtInicio.Text) Then
                ' The default start is the first day of the current month.
                mskdtInicio.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

            If String.IsNullOrEmpty(mskdtFim.Text) Then
                ' The default end is one month after the start, minus one day; with the default
                ' start, that is the last day of the current month.
                mskdtFim.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText))
            End If

            ' Empties the result array down to the unused index 0, and empties the grid to match,
            ' so the next query starts numbering rows from 1.
            ReDim glfConsumoMedio(0)
            trgSaldoProduto.Rows = 0
            trgSaldoProduto.Refresh(0)
            ' The grid stays disabled until Consulta has something to show.
            trgSaldoProduto.Enabled = False

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskcdAlmoxarifado_Leave()
        Dim strErro As String = ""

        Try
            If supValidaCampo(mskcdAlmoxarifado) = False Then
                Exit Sub
            End If

            ' An empty or zero warehouse is accepted and means all the warehouses the unit allows;
            ' the query then uses the IN list instead.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then
                Exit Sub
            End If

            If Trim(mskUnidadeGestora.Text) = "" Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' The checks run in order: the warehouse exists (its description is not empty), it
            ' belongs to the chosen unit, and the user may access it. Only when all three pass are
            ' the unit and the warehouse fields locked.
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

            If mskcdAlmoxarifado.Description = "" Then

                Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            strErro = ""
            If fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), strErro) = False Then
                Call supSMsgBox(strErro, vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            If funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) = False Then
                Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            mskUnidadeGestora.Enabled = False
            mskcdAlmoxarifado.Enabled = False

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskcdClasseReduzido_Leave()
        Dim strLinha As String = ""

        Try
            If supValidaCampo(mskcdClasseReduzido) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If

            mskcdClasseReduzido.Description = ""

            'Procura a descricao da classe reduzido
            If mskcdClasseReduzido.Text <> "" Then
                'Procura a descricao da classe reduzido
                strLinha = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
                If strLinha = "" Then
                    Call supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                ElseIf Microsoft.VisualBasic.Left(strLinha, 1) = "S" Then
                    glfCdClassificacao = Mid(strLinha, 2, InStr(strLinha, " ") - 2)
                    mskcdClasseReduzido.Description = Microsoft.VisualBasic.Right(strLinha, VB6Methods.Len6(strLinha) - InStr(strLinha, " "))
                Else
                    glfCdClassificacao = ""
                    mskcdClasseReduzido.Description = Microsoft.VisualBasic.Right(strLinha, VB6Methods.Len6(strLinha) - InStr(strLinha, " "))
                End If
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskcdProduto_Leave()
        Dim shtTpMaterial As Int16

        Try
            If supValidaCampo(mskcdProduto) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdProduto.Text) Or Val(mskcdProduto.Text) = 0 Then
                Exit Sub
            End If


            ' Val gives 0 when no class is filled in; a class is passed so a product from another
            ' class comes back with an empty description, which the next check treats as not
            ' found.
            mskcdProduto.Description = funProcuraDaProduto(CInt(mskcdProduto.Text), shtTpMaterial, CInt(Val(mskcdClasseReduzido.Text)))

            If mskcdProduto.Description = "" Then
                Call supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            Else
                shtTpMaterial = funProcuraTpMaterial(mskcdProduto.Text)

                ' Only type 1 goes through here, matching the tpMaterial = 1 filter in both
                ' queries.
                If shtTpMaterial = 2 Or _
                shtTpMaterial = 3 Then
                    Call supSMsgBox("Produto não é do tipo 'Material de Consumo'.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdProduto)
                    Exit Sub
                End If
            End If

            'Desabilitando campos
            mskcdClasseReduzido.Enabled = False
            mskcdProduto.Enabled = False

            ' With a product chosen, focus jumps straight to the button bar, because no other
            ' filter applies once the product is set.
            Call supVoltaCampo(sbbButtonBar)

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskdtFim_Enter()
        Dim dtFim As Date

        Try
            ' Fills the end date only when it is empty. The default is one month after the start
            ' minus one day, or after the first of the current month when the start is empty. A
            ' start that is not the 1st, such as the 10th, gives the 9th of the next month rather
            ' than a month end.
            If String.IsNullOrEmpty(mskdtFim.Text) Then
                dtFim = CDate(If(String.IsNullOrEmpty(mskdtInicio.Text),
                            "01/" & Month(Now) & "/" & Year(Now),
                            mskdtInicio.FormattedText))
                mskdtFim.Text() = dtFim.AddMonths(1).AddDays(-1)
            End If

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub mskdtFim_Leave()

        Try
            If supValidaCampo(mskdtFim) = False Then
                Exit Sub
            End If

            ' Refreshes glfDtFim from the mask on leave; Consulta validates it again before using
            ' it.
            Call supValidaData(mskdtFim, glfDtFim)

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub MskDtInicio_Leave()
        Try
            If supValidaCampo(mskdtInicio) = False Then
                Exit Sub
            End If

            Call supValidaData(mskdtInicio, glfDtInicio)

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    Public Sub trgSaldoProduto_DblClick()
        Try

            ' An entry with an empty material code, such as the unused index 0, does not open the
            ' detail window.
            If glfConsumoMedio(trgSaldoProduto.RowIndex).cdMaterial = "" Then
                Exit Sub
            End If

            ' Val and CInt turn the stored Str6 text back into plain integer text before it is
            ' passed to the material window.
            Call subMaterialModal(CStr(CInt(Val(glfConsumoMedio(trgSaldoProduto.RowIndex).cdMaterial))), _
                                  CStr(CInt(Val(glfConsumoMedio(trgSaldoProduto.RowIndex).cdAlmoxarifado))))

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The grid pulls each cell on demand. Row is used directly as the index into glfConsumoMedio,
    ''' and columns not listed here are left untouched. Column 2 shows the unit code padded to four
    ''' digits.
    ''' </summary>
    Public Sub trgSaldoProduto_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoProduto.Fetch
        Try

            Select Case col
                Case 2
                    Value = glfConsumoMedio(Row).cdUG
                Case 4
                    Value = glfConsumoMedio(Row).dsAlmoxarifado
                Case 7
                    Value = glfConsumoMedio(Row).daMaterial
                Case 8
                    Value = glfConsumoMedio(Row).dsUnidadeMedida
                Case 9
                    Value = glfConsumoMedio(Row).mediaAritmetica
                Case 10
                    Value = glfConsumoMedio(Row).mediaPonderada
                Case 11
                    Value = glfConsumoMedio(Row).sldQuantidade
                Case 12
                    Value = glfConsumoMedio(Row).sldCompras
            End Select

        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Only the unit code column has a tooltip, and it shows the unit's description for that row.
    ''' </summary>
    Public Sub trgSaldoProduto_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            Select Case col
                Case 2
                    Value = glfConsumoMedio(Row).dsUnidadeGestora
            End Select
        Catch objException As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The controlled form is passed to SUControlador, which the Form references in this class use.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)

        MyBase.New(parForm)

    End Sub

End Class
