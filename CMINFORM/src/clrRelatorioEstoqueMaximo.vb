' Controller for an inventory report form that lists materials whose stock sits at or past control
' thresholds, printed in one of two ways chosen by optTipoPontoControle_000. The quantity path
' builds one SQL string against the stored minimum, average, maximum and reorder quantities,
' prints a fixed-width text report with per-warehouse subtotals, and clears the form afterwards.
' The monthly-consumption path queries stock balances, asks
' VerificadorDePontoDeControlePorConsumoMensal for the thresholds of each row, and sends the kept
' rows with a filter summary to a Stimulsoft template. Both paths read the same filter controls,
' whose Leave handlers validate entries and fill locClassificacao and locLike before printing.
' Form_Load, Form_Paint and sbbButtonBar_Limpa set up and reset those controls.
Imports System.Text
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Imports [AS].Comum
Imports CM.Comum

Public Class clrRelatorioEstoqueMaximo
    Inherits SUControlador

    ''' <summary>
    ''' Kept at class level rather than local so Form_Unload can close whichever recordset is still
    ''' open when the form goes away.
    ''' </summary>
    Private snpClassificacao As DAORecordset
    Private snpAlmoxarifado As DAORecordset
    ''' <summary>
    ''' Set to -1 in Form_Load and read by Form_Paint as a boolean, so the form is cleared on the
    ''' first paint only and then the flag drops to 0.
    ''' </summary>
    Private locPrimeiraVez As Short

    ''' <summary>
    ''' Full classification code of the class chosen in mskcdClasseReduzido_Leave; both report
    ''' queries use it only when locLike is nonzero.
    ''' </summary>
    Private locClassificacao As String = ""
    ''' <summary>
    ''' Holds -1 when the chosen class has inNatureza "S" and 0 otherwise; nonzero switches the
    ''' class filter from an exact cdClasseReduzido match to a prefix Like on cdClassificacao.
    ''' </summary>
    Private locLike As Short
    ''' <summary>
    ''' Passed to fugValidaAlmoxarifadoPorUGInformada and shown to the user when that validation
    ''' fails.
    ''' </summary>
    Private locMensagem As String = ""

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            ' The warehouse lookup is filtered by management unit, so the unit has to be filled in
            ' first; otherwise focus goes back to it and no lookup opens.
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' The lookup reads its extra condition from the global glbCondicaoSQL, so this value
            ' must be set before funConsultaTabela is called.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            funConsultaTabela(16, "", False)

            If glbItemSelect <> String.Empty Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Moving focus with TAB makes the field's Leave handler run, so a value picked in
                ' the lookup is validated and its description filled in the same way as a typed
                ' one.
                SendKeys("{TAB}", False)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub mskcdClasseReduzido_ButtonClick()
        Try

            funConsultaTabela(6, "", False)

            If glbItemSelect <> String.Empty Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub mskcdMaterial_ButtonClick()
        Try

            funConsultaTabela(12, "", False)

            If glbItemSelect <> String.Empty Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            ' Extends lookup 78 with an extra OR condition, so units with a code above 9990 are
            ' listed along with the ones the lookup's own filter returns.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            funConsultaTabela(78, "", False)

            If IsNull(glbItemSelect) = False Then
                mskUnidadeGestora.Text = glbItemSelect
                ' The selection is cleared after it is copied, so a later lookup that returns
                ' nothing cannot leave an old unit in the field.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub mskUnidadeGestora_Leave()

        Try
            ' supValidaCampo returning False stops all further checks, leaving the field's state
            ' and enabled flag as they are.
            If supValidaCampo(mskUnidadeGestora) = False Then Exit Sub

            If Not String.IsNullOrEmpty(mskUnidadeGestora.Text) Then

                If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                ' The unit's description is kept on the mask itself; MontarFiltrosDoRelatorio
                ' reads it back for the report header.
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            End If

            ' Disabled only once a unit is entered. Only sbbButtonBar_Limpa enables it again.
            If Not String.IsNullOrEmpty(mskUnidadeGestora.Text) Then mskUnidadeGestora.Enabled = False

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try

    End Sub

    Public Sub sbbButtonBar_Imprime()
        ' The quantity mode is the default set by sbbButtonBar_Limpa; the other option goes to the
        ' consumption-based report.
        If (optTipoPontoControle_000.Checked) Then
            ImprimirPontosControlePorQuantidade()
        Else
            ImprimirPontosControlePorConsumoMensal()
        End If
    End Sub

    Private Sub ImprimirPontosControlePorConsumoMensal()
        Dim materiais As clsContainer = New clsContainer()
        Dim filtros As clsContainer = New clsContainer()
        Dim relatorio As clsRelatorioStimulsoftCM
        Dim rsMateriais As DAORecordset

        Try
            ' Names the Stimulsoft template file; the containers are bound to it later by the
            ' names XML_MATERIAIS and XML_FILTROS.
            relatorio = New clsRelatorioStimulsoftCM("PontosControleEstoquePorConsumoMensal.mrt")

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The fields must be declared before the first Insert, because each row is written
            ' through FieldByName.
            InicializarContainerDeMateriais(materiais)

            materiais.Name = "MATERIAIS"

            clsSQL.Consulta(MontarSQLConsultaMaterais(), rsMateriais, 0)

            Do While Not rsMateriais.EOF
                ' Thresholds, average monthly consumption and current balance are all taken from
                ' this object for the row's material and warehouse rather than from the query.
                Dim verificador As VerificadorDePontoDeControlePorConsumoMensal = New VerificadorDePontoDeControlePorConsumoMensal(rsMateriais("cdMaterial").Value, rsMateriais("cdAlmoxarifado").Value, True)

                ' Materials with no control parameters at all are skipped without being reported.
                If (verificador.OrigemDosParametrosDeControleDeEstoque = OrigemParametrosControleEstoque.NaoPossuiParametrosDeControle) Then
                    rsMateriais.MoveNext()
                    Continue Do
                End If

                ' An empty situation means the balance does not meet the selected control point,
                ' so the row is dropped; for example, with a minimum of 50 and a balance of 60
                ' under the minimum option the row is left out.
                Dim situacaoMaterial As String = DefinirSituacaoMaterial(verificador)

                If (situacaoMaterial = "") Then
                    rsMateriais.MoveNext()
                    Continue Do
                End If

                materiais.Insert()

                materiais.FieldByName("Almoxarifado").AsString = rsMateriais("cdAlmoxarifado").Value & " - " & rsMateriais("dsAlmoxarifado").Value
                ' The description is cut to 45 characters to fit the report column.
                materiais.FieldByName("Material").AsString = rsMateriais("cdMaterial").Value & " - " & Left(rsMateriais("daMaterial").Value, 45)
                materiais.FieldByName("Unidade").AsString = rsMateriais("sgUnidadeMedida").Value
                materiais.FieldByName("NumMesesEstoqueMaximo").AsInteger = verificador.NumeroMesesEstoqueMaximo
                materiais.FieldByName("NumMesesEstoqueMinimo").AsInteger = verificador.NumeroMesesEstoqueMinimo
                materiais.FieldByName("ConsumoMensal").AsCurrency = verificador.ConsumoMedioMensal
                materiais.FieldByName("SaldoAtual").AsCurrency = verificador.SaldoAtual
                materiais.FieldByName("Situacao").AsString = situacaoMaterial
                rsMateriais.MoveNext()
            Loop

            rsMateriais.Close()
            ' The recordset is set to Nothing after closing so the Finally block does not try to
            ' close it a second time.
            rsMateriais = Nothing

            ' An empty container gives a message and no report; Exit Sub still runs Finally, which
            ' restores the mouse pointer.
            If (materiais.Count = 0) Then
                supSMsgBox("Não há dados para imprimir.", vbExclamation)
                Exit Sub
            End If

            MontarFiltrosDoRelatorio(filtros)

            filtros.Name = "FILTROS"

            Dim tipoPontoDeControle As String

            ' Only options 0 and 1 can be chosen in this mode, because AjustaOptPontoControle
            ' disables 2 to 4, so the title suffix needs only these two cases.
            tipoPontoDeControle = If(optPontoControle0.Checked, "Estoque Mínimo", "Estoque Máximo")

            relatorio.MontaCabecalho("Pontos de Controle do Estoque por Consumo Mensal - " & tipoPontoDeControle)
            relatorio.AdicionaContainer("XML_MATERIAIS", materiais)
            relatorio.AdicionaContainer("XML_FILTROS", filtros)
            relatorio.MostraRelatorio()
        Catch Exception As Exception
            ExibeErroTraduzido()
        Finally
            ' Covers the case where an exception is thrown while reading rows, before the normal
            ' close.
            If rsMateriais IsNot Nothing Then rsMateriais.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text for the Situacao column, or "" when the row does not meet the selected
    ''' control point. A threshold of zero or less is treated as not set. Example with the minimum
    ''' option: minimum 50 and balance 40 gives "Abaixo do estoque mínimo", balance 50 gives "No
    ''' estoque mínimo", and a minimum of 0 gives "" whatever the balance.
    ''' </summary>
    Private Function DefinirSituacaoMaterial(verificadorDePontoDeControle As VerificadorDePontoDeControlePorConsumoMensal) As String
        If (optPontoControle0.Checked AndAlso verificadorDePontoDeControle.SaldoEstoqueMinimo > 0 AndAlso verificadorDePontoDeControle.SaldoAtual < verificadorDePontoDeControle.SaldoEstoqueMinimo) Then
            Return "Abaixo do estoque mínimo"
        ElseIf (optPontoControle0.Checked AndAlso verificadorDePontoDeControle.SaldoEstoqueMinimo > 0 AndAlso verificadorDePontoDeControle.SaldoAtual = verificadorDePontoDeControle.SaldoEstoqueMinimo) Then
            Return "No estoque mínimo"
        ElseIf (optPontoControle1.Checked AndAlso verificadorDePontoDeControle.SaldoEstoqueMaximo > 0 AndAlso verificadorDePontoDeControle.SaldoAtual > verificadorDePontoDeControle.SaldoEstoqueMaximo) Then
            Return "Acima do estoque máximo"
        ElseIf (optPontoControle1.Checked AndAlso verificadorDePontoDeControle.SaldoEstoqueMaximo > 0 AndAlso verificadorDePontoDeControle.SaldoAtual = verificadorDePontoDeControle.SaldoEstoqueMaximo) Then
            Return "No estoque máximo"
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Declares the columns of the MATERIAIS container; the names here must match the FieldByName
    ''' calls in ImprimirPontosControlePorConsumoMensal and the fields used by the template.
    ''' </summary>
    Private Sub InicializarContainerDeMateriais(ByVal materiais As clsContainer)
        materiais.AddField("Almoxarifado", enuContainerDataType.String)
        materiais.AddField("Material", enuContainerDataType.String)
        materiais.AddField("Unidade", enuContainerDataType.String)
        materiais.AddField("NumMesesEstoqueMaximo", enuContainerDataType.Integer)
        materiais.AddField("NumMesesEstoqueMinimo", enuContainerDataType.Integer)
        materiais.AddField("ConsumoMensal", enuContainerDataType.Currency)
        materiais.AddField("SaldoAtual", enuContainerDataType.Currency)
        materiais.AddField("Situacao", enuContainerDataType.String)
    End Sub

    Private Sub MontarFiltrosDoRelatorio(ByVal filtros As clsContainer)
        filtros.AddField("UnidadeGestora", enuContainerDataType.String)
        filtros.AddField("Almoxarifado", enuContainerDataType.String)
        filtros.AddField("Classificacao", enuContainerDataType.String)
        filtros.AddField("Produto", enuContainerDataType.String)

        ' The one row is inserted before any value is written, since FieldByName writes to the
        ' current row.
        filtros.Insert()

        If (mskUnidadeGestora.Text <> "") Then
            filtros.FieldByName("UnidadeGestora").AsString = mskUnidadeGestora.Text & " - " & mskUnidadeGestora.Description
        Else
            filtros.FieldByName("UnidadeGestora").AsString = "TODAS"
        End If

        If (mskcdAlmoxarifado.Text <> "") Then
            filtros.FieldByName("Almoxarifado").AsString = mskcdAlmoxarifado.Text & " - " & lbldsAlmoxarifado.Caption
        Else
            filtros.FieldByName("Almoxarifado").AsString = "TODOS"
        End If

        If (mskcdClasseReduzido.Text <> "") Then
            filtros.FieldByName("Classificacao").AsString = mskcdClasseReduzido.Text & " - " & lbldsClassificacao.Caption
        Else
            filtros.FieldByName("Classificacao").AsString = "TODAS"
        End If

        If (mskcdMaterial.Text <> "") Then
            filtros.FieldByName("Produto").AsString = mskcdMaterial.Text & " - " & lbldaMaterial.Caption
        Else
            filtros.FieldByName("Produto").AsString = "TODOS"
        End If
    End Sub

    ''' <summary>
    ''' Builds the query for the consumption report: one row per stock balance of a warehouse the
    ''' current user may access, joined to product, unit of measure, classification and warehouse,
    ''' then narrowed by the filled-in filters and sorted by the chosen options.
    ''' </summary>
    Private Function MontarSQLConsultaMaterais() As String
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT S.cdAlmoxarifado, ")
        sql.AppendLine("       A.dsalmoxarifado, ")
        sql.AppendLine("       P.cdMaterial, ")
        sql.AppendLine("       P.daMaterial, ")
        sql.AppendLine("       U.sgUnidadeMedida ")
        sql.AppendLine("  FROM Saldo S ")
        sql.AppendLine(" INNER JOIN Produto P On P.cdMaterial = S.cdMaterial ")
        sql.AppendLine(" INNER JOIN UnidadeMedida U On U.cdUnidadeMedida = P.cdUnidadeMedida ")
        sql.AppendLine(" INNER JOIN Classificacao C On C.cdClasseReduzido = P.cdClassereduzido ")
        sql.AppendLine(" INNER JOIN Almoxarifado A On A.cdAlmoxarifado = S.cdAlmoxarifado ")
        sql.AppendLine(" WHERE S.cdAlmoxarifado IN ( ")
        sql.AppendLine("                            SELECT cdAlmoxarifado ")
        sql.AppendLine("                              FROM PermissaoAlmoxarifado PA ")
        ' Limits the results to warehouses granted to glbCdUsuario in PermissaoAlmoxarifado,
        ' whatever the other filters are.
        sql.AppendLine("                             WHERE PA.cdUsuario = " & glbCdUsuario)
        sql.AppendLine("                            ) ")

        If (mskUnidadeGestora.Text <> String.Empty) Then
            ' A unit code that contains "9999" adds no unit condition, so every warehouse the user
            ' may access is kept.
            If (InStr(mskUnidadeGestora.Text, "9999") = 0) Then
                ' The filter codes are converted with CLng, so each filled field must hold a
                ' number or the conversion throws and the Catch of the caller shows the error.
                sql.AppendLine(" And A.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text))
            End If
        End If

        If (mskcdAlmoxarifado.Text <> String.Empty) Then
            sql.AppendLine(" And A.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text))
        End If

        If (mskcdClasseReduzido.Text <> String.Empty) Then
            If (locLike = 0) Then
                sql.AppendLine(" And C.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text))
            Else
                ' For a class with locLike set, matching is by prefix on the full code; embedded
                ' apostrophes are doubled, so a code O'X becomes 'O''X*'.
                sql.AppendLine(" And C.cdClassificacao Like '" & Replace(locClassificacao, "'", "''") & "*'")
            End If
        End If

        If (mskcdMaterial.Text <> String.Empty) Then
            sql.AppendLine(" AND P.cdMaterial = " & CLng(mskcdMaterial.Text))
        End If

        ' With the box unchecked, blocked products and those with no blocking flag are told apart:
        ' only inBloqueio 0 or NULL are kept. mskcdMaterial_Leave checks and locks the box, so a
        ' single chosen material is listed even when blocked.
        If (chkBloqueado.Value = 0) Then
            sql.AppendLine(" AND (P.inBloqueio = 0 OR P.inBloqueio IS NULL)")
        End If

        sql.AppendLine("ORDER BY ")

        ' The warehouse sort key comes first, so rows stay grouped by warehouse whichever material
        ' ordering is chosen.
        If (optAlmoxarifadoNumerico.Value = True) Then
            sql.AppendLine(" S.cdAlmoxarifado,")
        Else
            sql.AppendLine(" A.dsAlmoxarifado,")
        End If

        If (optMaterialNumerico.Value = True) Then
            sql.AppendLine(" P.cdMaterial")
        Else
            sql.AppendLine(" P.daMaterial")
        End If

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Produces the text report through the sup* print routines and on any outcome clears the form
    ''' at L0. The SQL already keeps only rows that meet the selected control point, and the loop
    ''' prints one line per row with page headers at each warehouse change.
    ''' </summary>
    Private Sub ImprimirPontosControlePorQuantidade()
        ' Errors from here on jump to L1, which shows the message and resumes at L0 so the cleanup
        ' below always runs.
        On Error GoTo L1

        Dim strSQL As String = String.Empty
        Dim strOBS1 As String = String.Empty
        Dim dblSOMA As Double
        Dim dblSOMARELATORIO As Double
        Dim intALMOXARIFADO As Short
        Dim strTexto As String = String.Empty

        'Checa qual botão está ativado.
        If optPontoControle0.Value = False And optPontoControle1.Value = False And optPontoControle2.Value = False And optPontoControle3.Value = False And optPontoControle4.Value = False Then
            supSMsgBox("Selecione ao menos um Ponto de Controle para emissão do relatório.", vbExclamation)
            supVoltaCampo(optPontoControle0)
            'Campo deste form não é pintado de amarelo, evita rotina de desfazer cor
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The reorder level is computed in the SELECT as minimum plus perReposicao percent of the
        ' minimum; a minimum of 100 with perReposicao 20 gives 100*20/100 + 100 = 120.
        strSQL = "SELECT Saldo.cdAlmoxarifado, Almoxarifado.dsalmoxarifado,Almoxarifado.cdUnidadeGestora, ParametroEstoque.cdMaterial, Produto.daMaterial, "
        strSQL = strSQL & " Saldo.sldQuantidade As Soma, "
        strSQL = strSQL & " Produto.cdUnidadeMedida, ParametroEstoque.qtdeEstoqueMaximo , "
        strSQL = strSQL & " ParametroEstoque.qtdeEstoqueMinimo, ParametroEstoque.qtdeEstoqueMedio, "
        strSQL = strSQL & " (((ParametroEstoque.qtdeEstoqueMinimo * ParametroEstoque.perReposicao) / 100) + ParametroEstoque.qtdeEstoqueMinimo) as Reposicao "
        strSQL = strSQL & " FROM Produto, Saldo, Classificacao, ParametroEstoque, Almoxarifado "
        strSQL = strSQL & " WHERE ParametroEstoque.cdAlmoxarifado = "
        ' Uses the parameter row for the balance's own warehouse when it exists, otherwise the row
        ' stored with warehouse 0, so one row per balance is joined either way.
        strSQL = strSQL & " CASE WHEN EXISTS(SELECT CDALMOXARIFADO FROM PARAMETROESTOQUE"
        strSQL = strSQL & " Where cdMaterial = SALDO.cdMaterial"
        strSQL = strSQL & " And CDALMOXARIFADO = SALDO.CDALMOXARIFADO) THEN SALDO.CDALMOXARIFADO ELSE 0 END"

        strSQL = strSQL & " And Produto.cdMaterial = Saldo.cdMaterial "
        strSQL = strSQL & " And Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
        strSQL = strSQL & " And ParametroEstoque.cdMaterial = Produto.cdMaterial"
        strSQL = strSQL & " And Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
        strSQL = strSQL & " And Produto.cdMaterial > 0 "

        If mskUnidadeGestora.Text <> String.Empty Then
            If InStr(mskUnidadeGestora.Text, "9999") = 0 Then
                strSQL = strSQL & " And ALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text)
            End If
        End If

        ' Exactly one threshold condition follows, chosen by the first checked control point; the
        ' check at the start of the method ensures one is checked.
        strSQL = strSQL & " And "

        If optPontoControle0.Value = True Then
            ' Option 0 keeps balances at or below the minimum, option 1 at or above the maximum,
            ' option 2 strictly between minimum and average, option 3 from the average up to just
            ' under the maximum, and option 4 at or below the reorder level.
            strSQL = strSQL & " Saldo.sldQuantidade  <= ParametroEstoque.qtdeEstoqueMinimo "
        ElseIf optPontoControle1.Value = True Then
            strSQL = strSQL & " Saldo.sldQuantidade >= ParametroEstoque.qtdeEstoqueMaximo "
        ElseIf optPontoControle2.Value = True Then
            strSQL = strSQL & " Saldo.sldQuantidade < ParametroEstoque.qtdeEstoqueMedio "
            strSQL = strSQL & " AND Saldo.sldQuantidade > ParametroEstoque.qtdeEstoqueMinimo "
        ElseIf optPontoControle3.Value = True Then
            strSQL = strSQL & " Saldo.sldQuantidade >= ParametroEstoque.qtdeEstoqueMedio "
            strSQL = strSQL & " AND Saldo.sldQuantidade < ParametroEstoque.qtdeEstoqueMaximo"
        ElseIf optPontoControle4.Value = True Then
            strSQL = strSQL & " Saldo.sldQuantidade <= (((ParametroEstoque.qtdeEstoqueMinimo * ParametroEstoque.perReposicao) /100)" & " + ParametroEstoque.qtdeEstoqueMinimo)"
        End If

        If mskcdClasseReduzido.Text <> String.Empty Then
            If locLike = 0 Then
                strSQL = strSQL & " And Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            Else
                strSQL = strSQL & " And cdClassificacao Like '" & Replace(locClassificacao, "'", "''") & "*'"
            End If
        End If

        If mskcdMaterial.Text <> String.Empty Then
            strSQL = strSQL & " AND ParametroEstoque.cdMaterial = " & CLng(mskcdMaterial.Text)
        End If

        If mskcdAlmoxarifado.Text <> String.Empty Then
            strSQL = strSQL & " AND Saldo.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
        End If

        If chkBloqueado.Value = 0 Then
            strSQL = strSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        ' Parameter rows whose three thresholds are all zero are excluded, since every balance
        ' would otherwise match them.
        strSQL = strSQL & " AND (ParametroEstoque.qtdeEstoqueMaximo <> 0 OR ParametroEstoque.qtdeEstoqueMedio <> 0 OR ParametroEstoque.qtdeEstoqueMinimo <> 0)"

        strSQL = strSQL & " AND Saldo.cdAlmoxarifado IN "
        strSQL = strSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        strSQL = strSQL & " WHERE cdUsuario = " & glbCdUsuario & " ) "

        strSQL = strSQL & "ORDER BY "

        If optAlmoxarifadoNumerico.Value = True Then
            strSQL = strSQL & " Saldo.cdAlmoxarifado,"
        Else
            strSQL = strSQL & " Almoxarifado.dsalmoxarifado,"
        End If

        If optMaterialNumerico.Value = True Then
            strSQL = strSQL & " Saldo.cdMaterial"
        Else
            strSQL = strSQL & " Produto.daMaterial"
        End If

        ' If the query fails the method leaves before L0, so the form is not cleared in this case.
        If Not clsSQL.ConsultaSqlPadrao(strSQL, snpAlmoxarifado, 0) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        'Checa se foram selecionados dados para imprimir.
        If snpAlmoxarifado.EOF Then
            supSMsgBox("Não existem dados a imprimir !", vbExclamation)
        Else
            ' The pointer is reset before report setup and set back to an hourglass only once
            ' setup has succeeded; a failed setup jumps to L0.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            If Not supInicializaRelatorio(37, Parametros_Cab(), Nothing) Then GoTo L0

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Seeded with the first row's warehouse so that no subtotal is printed before the
            ' first line.
            intALMOXARIFADO = snpAlmoxarifado("cdAlmoxarifado").Value

            ' -1 is the value of True in this comparison, so the first row always prints a page
            ' header; it is set to 0 after the first line.
            Dim intPRIMEIROREG As Short = -1
            dblSOMA = 0
            dblSOMARELATORIO = 0

            Do While Not snpAlmoxarifado.EOF
                ' A cancelled report stops the loop, but the closing subtotal and total lines
                ' below are still printed.
                If glbRelatorioCancelado Then Exit Do

                ' Control break: when the warehouse changes, the count for the previous warehouse
                ' is printed and reset. For rows A, A, B, "Quantidade Listada no A: 2" is printed
                ' just before B's header.
                If intALMOXARIFADO <> snpAlmoxarifado("cdAlmoxarifado").Value Then
                    supImprimeLinha("", "")
                    supImprimeLinha("Quantidade Listada no " & funProcuraDsAlmoxarifado(intALMOXARIFADO) & ": " & dblSOMA, "<N>")
                    dblSOMA = 0
                End If

                If glbSaltouPagina = True Or intPRIMEIROREG = True Or intALMOXARIFADO <> snpAlmoxarifado("cdAlmoxarifado").Value Then
                    ' Two blank lines are printed before the page break only for a warehouse
                    ' change on a page that has not just been turned and has at least 5 lines
                    ' left.
                    If Not (glbSaltouPagina Or intPRIMEIROREG Or glbLinhasRestantes < 5) Then
                        supImprimeLinha("", "")
                        supImprimeLinha("", "")
                    End If

                    ' A form-feed character begins each warehouse block, so every warehouse starts
                    ' on a new page.
                    supImprimeLinha(Chr(12), "")
                    supImprimeLinha("UNIDADE GESTORA: " & VB6Methods.Format6(snpAlmoxarifado("cdUnidadeGestora").Value, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(snpAlmoxarifado("cdUnidadeGestora").Value), "<N>")

                    strTexto = "ALMOXARIFADO: " & VB6Methods.Format6(snpAlmoxarifado("cdAlmoxarifado").Value, "0000", 0, 0)
                    strTexto = strTexto & " - " & funProcuraDsAlmoxarifado(snpAlmoxarifado("cdAlmoxarifado").Value)
                    supImprimeLinha(strTexto, "<N>")

                    supImprimeLinha("", "")
                    supImprimeLinha("  MATERIAL                                UNID.        ATUAL         MÍNIMO          MÉDIO         MÁXIMO     REPOSIÇÃO  OBSERVAÇÃO", "<N>")

                    ' Updated only after the header so the check on the next row compares with the
                    ' warehouse just printed.
                    intALMOXARIFADO = snpAlmoxarifado("cdAlmoxarifado").Value

                End If

                ' Each line is built in fixed-width columns: 2 spaces, the 6-digit material code,
                ' " - ", the description padded to 30 characters, a space and the unit padded to
                ' at least 3.
                strTexto = VB6Methods.String6(2, " ")
                strTexto = strTexto & VB6Methods.Format6(snpAlmoxarifado("cdMaterial").Value, "000000", 0, 0)
                strTexto = strTexto & " - "
                ' The description is cut to 30 and padded back to 30; an 8-character description
                ' gets 22 spaces.
                strTexto = strTexto & Left(snpAlmoxarifado("daMaterial").Value, 30) & VB6Methods.String6(30 - VB6Methods.Len6(Left(snpAlmoxarifado("daMaterial").Value, 30)), " ")

                strTexto = strTexto & VB6Methods.String6(1, " ")
                ' Math.Max keeps the padding at zero when a unit abbreviation is longer than 3
                ' characters.
                strTexto = strTexto & funProcuraSgUnidadeMedida(snpAlmoxarifado("cdUnidadeMedida").Value) & VB6Methods.String6(Math.Max(0, 3 - VB6Methods.Len6(funProcuraSgUnidadeMedida(snpAlmoxarifado("cdUnidadeMedida").Value))), " ")

                ' Quantities are right-aligned in 15-character columns using the display mask of
                ' glbMascaraQtdeMaterial; a formatted value of 8 characters gets 7 leading spaces.
                strTexto = strTexto & VB6Methods.String6(15 - VB6Methods.Len6(VB6Methods.Format6(snpAlmoxarifado("Soma").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & VB6Methods.Format6(snpAlmoxarifado("Soma").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                strTexto = strTexto & VB6Methods.String6(15 - VB6Methods.Len6(VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMinimo").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMinimo").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                strTexto = strTexto & VB6Methods.String6(15 - VB6Methods.Len6(VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMedio").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMedio").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                strTexto = strTexto & VB6Methods.String6(15 - VB6Methods.Len6(VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMaximo").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & VB6Methods.Format6(snpAlmoxarifado("QtdeEstoqueMaximo").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

                strTexto = strTexto & VB6Methods.String6(1, " ")
                ' The reorder level uses its own fixed format "#,##0.00" in a 14-character column
                ' after one space.
                strTexto = strTexto & VB6Methods.String6(14 - VB6Methods.Len6(VB6Methods.Format6(snpAlmoxarifado("Reposicao").Value, "#,##0.00", 0, 0)), " ") & VB6Methods.Format6(snpAlmoxarifado("Reposicao").Value, "#,##0.00", 0, 0)

                strTexto = strTexto & VB6Methods.String6(2, " ")

                ' The note repeats the SQL threshold test for the selected option and also splits
                ' it into equal versus beyond, for example a balance equal to the minimum gives
                ' "No Estoque Mínimo" and a lower one "Abaixo Estoque Mínimo".
                If snpAlmoxarifado("Soma").Value <= snpAlmoxarifado("QtdeEstoqueMinimo").Value And optPontoControle0.Value Then
                    If snpAlmoxarifado("Soma").Value = snpAlmoxarifado("QtdeEstoqueMinimo").Value Then
                        strOBS1 = "No Estoque Mínimo"
                    Else
                        strOBS1 = "Abaixo Estoque Mínimo"
                    End If
                ElseIf snpAlmoxarifado("Soma").Value >= snpAlmoxarifado("QtdeEstoqueMaximo").Value And optPontoControle1.Value Then
                    If snpAlmoxarifado("Soma").Value = snpAlmoxarifado("QtdeEstoqueMaximo").Value Then
                        strOBS1 = "No Estoque Máximo"
                    Else
                        strOBS1 = "Acima Estoque Máximo"
                    End If
                ElseIf snpAlmoxarifado("Soma").Value >= snpAlmoxarifado("QtdeEstoqueMedio").Value And optPontoControle3.Value Then
                    If snpAlmoxarifado("Soma").Value = snpAlmoxarifado("QtdeEstoqueMedio").Value Then
                        strOBS1 = "No Estoque Médio"
                    Else
                        strOBS1 = "Acima Estoque Médio"
                    End If
                ElseIf snpAlmoxarifado("Soma").Value < snpAlmoxarifado("QtdeEstoqueMedio").Value And optPontoControle2.Value Then
                    strOBS1 = "Abaixo Estoque Médio"
                ElseIf CDec(snpAlmoxarifado("Soma").Value) <= CDec(snpAlmoxarifado("Reposicao").Value) And optPontoControle4.Value Then
                    strOBS1 = "Abaixo Reposição"
                End If

                strTexto = strTexto & strOBS1

                supImprimeLinha(strTexto, "")

                intPRIMEIROREG = 0
                ' Counts listed lines, per warehouse in dblSOMA and for the whole report in
                ' dblSOMARELATORIO; quantities are not added up.
                dblSOMA = (dblSOMA + 1)
                dblSOMARELATORIO = (dblSOMARELATORIO + 1)
                snpAlmoxarifado.MoveNext()
            Loop

            ' The subtotal for the last warehouse is printed here, since the loop prints a
            ' subtotal only when the warehouse changes.
            supImprimeLinha("", "")
            supImprimeLinha("Quantidade Listada no " & funProcuraDsAlmoxarifado(intALMOXARIFADO) & ": " & dblSOMA, "<N>")

            supImprimeLinha("", "")
            supImprimeLinha("Quantidade Geral Listada: " & dblSOMARELATORIO, "<N>")

            supFinalizaRelatorio(Nothing)
        End If

' Reached after normal output, after an empty result and after failed initialization, and the form
' is cleared each time. A runtime error goes to L1 first, which reports it and then resumes here.
L0:
        ' Errors during cleanup are ignored so they cannot jump back to L1 and loop.
        On Error Resume Next
        snpAlmoxarifado.Close()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Clearing after every run means the filters have to be entered again for the next
        ' quantity report.
        sbbButtonBar_Limpa()
        Exit Sub

L1:
        ExibeErroTraduzido()
        ' Resume also resets the error state so the cleanup runs under its own error handling.
        Resume L0
    End Sub

    ''' <summary>
    ''' Puts every filter and option back to its default and re-enables the controls that the Leave
    ''' handlers lock: the unit field and the blocked-products box.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            mskcdAlmoxarifado.Clear()
            mskUnidadeGestora.Clear()
            lbldsAlmoxarifado.Caption = String.Empty
            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = String.Empty
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = String.Empty
            optAlmoxarifadoNumerico.Value = True
            optAlmoxarifadoAlfabetico.Value = False
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False

            chkBloqueado.Value = 0
            chkBloqueado.Enabled = True

            mskUnidadeGestora.Enabled = True

            optPontoControle0.Value = True
            optPontoControle1.Value = False
            optPontoControle2.Value = False
            optPontoControle3.Value = False
            optPontoControle4.Value = False

            ' Only the Value properties are set here; any click handler that ran
            ' AjustaOptPontoControle for the quantity mode would re-enable options 2 to 4.
            optTipoPontoControle_000.Value = True
            optTipoPontoControle_001.Value = False

            ' Focus returns to the unit field, which is the first filter the warehouse lookup
            ' depends on.
            supVoltaCampo(mskUnidadeGestora)

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try

    End Sub

    Public Sub Form_Load()
        Try
            funMudaHelp(MyBase.Form)

            ' Any nonzero Short reads as True in Form_Paint, so -1 arms the one-time clear.
            locPrimeiraVez = -1

            supTornaLabelTransparente(MyBase.Form)
            supCentralizaForm(MyBase.Form)
            supAtribuiPermissaoBotoes(MyBase.Form)
        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            ' The clear is put off until the first paint, so it runs after load has finished, and
            ' never again afterwards.
            If locPrimeiraVez Then
                locPrimeiraVez = 0
                supLimpaForm(MyBase.Form)
            End If
        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try

            If snpClassificacao IsNot Nothing Then snpClassificacao.Close()
            If snpAlmoxarifado IsNot Nothing Then snpAlmoxarifado.Close()

        Catch Exception As Exception
            ' Errors on unload go to supTrataErro instead of the message box used elsewhere.
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()

        Try

            If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                lbldsAlmoxarifado.Caption = "Todos"
                Exit Sub
            End If

            ' The warehouse must belong to the entered unit; this check runs only when a unit has
            ' been entered.
            If Not String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                If fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) = False Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If


            'Procura a descrição do almoxarifado
            lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            ' An empty description from the lookup is taken to mean the warehouse code does not
            ' exist.
            If lbldsAlmoxarifado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' Even a warehouse that exists is rejected if the user has no permission to it; this
            ' matches the PermissaoAlmoxarifado subquery used by both reports.
            If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try

    End Sub

    Public Sub mskcdClasseReduzido_Leave()
        Dim strSQL As String

        Try

            If supValidaCampo(mskcdClasseReduzido) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            If supCampoPreenchido(mskcdClasseReduzido) = False Then Exit Sub

            ' Reset first so a failed lookup cannot leave the prefix mode from an earlier class in
            ' place.
            locLike = 0

            ' CLng makes the code a number in the SQL; a non-numeric entry throws and is reported
            ' by the Catch.
            strSQL = "SELECT * FROM Classificacao " & " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)

            If clsSQL.ConsultaSqlPadrao(strSQL, snpClassificacao, 0) Then

                If snpClassificacao.RecordCount = 0 Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    snpClassificacao.Close()
                    Exit Sub
                Else
                    lbldsClassificacao.Caption = snpClassificacao("dsclassificacao").Value
                    locClassificacao = snpClassificacao("cdClassificacao").Value
                    ' The boolean result is stored in a Short, so a class with inNatureza "S"
                    ' gives locLike -1 and any other value gives 0.
                    locLike = snpClassificacao("inNatureza").Value = "S"
                End If

                snpClassificacao.Close()
            Else
                ' A failed query returns focus to the field without a message; the message, if
                ' any, is shown by ConsultaSqlPadrao.
                supVoltaCampo(mskcdClasseReduzido)
            End If

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Public Sub mskcdMaterial_Leave()
        Try

            'Se deu shift-tab ao invés de tab, não faremos o tratamento abaixo.
            If supValidaCampo(mskcdMaterial) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

            If supCampoPreenchido(mskcdMaterial) = False Then Exit Sub

            ' An empty description from the lookup is treated as a product that does not exist.
            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

            If lbldaMaterial.Caption = String.Empty Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Only products whose type code is 1 are accepted for this report.
            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' A specific material is always listed, even when blocked, and the box is locked until
            ' sbbButtonBar_Limpa unlocks it.
            chkBloqueado.Value = 1
            chkBloqueado.Enabled = False

        Catch Exception As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Private Function Parametros_Cab() As String
        Dim strPC As String
        Dim intTOTMARCADO As Short

        Try

            strPC = "<@" & glbGenericas.NomeCliente & "@>"

            If optPontoControle0.Value = True Then intTOTMARCADO = (intTOTMARCADO + 1)
            If optPontoControle1.Value = True Then intTOTMARCADO = (intTOTMARCADO + 1)
            If optPontoControle2.Value = True Then intTOTMARCADO = (intTOTMARCADO + 1)
            If optPontoControle3.Value = True Then intTOTMARCADO = (intTOTMARCADO + 1)
            If optPontoControle4.Value = True Then intTOTMARCADO = (intTOTMARCADO + 1)

            If intTOTMARCADO = 1 Then
                strPC = strPC & " <@"
                If optPontoControle0.Value = True Then
                    strPC = strPC & "ABAIXO DO ESTOQUE MÍNIMO"
                ElseIf optPontoControle1.Value = True Then
                    strPC = strPC & "ACIMA DO ESTOQUE MÁXIMO"
                ElseIf optPontoControle2.Value = True Then
                    strPC = strPC & "ABAIXO DO ESTOQUE MÉDIO"
                ElseIf optPontoControle3.Value = True Then
                    strPC = strPC & "ACIMA DO ESTOQUE MÉDIO"
                Else
                    strPC = strPC & "ABAIXO DO ESTOQUE DE REPOSIÇÃO"
                End If
                strPC = strPC & " @> "
            Else
                strPC = strPC & " <@ @>"
            End If

            Parametros_Cab = strPC

        Catch Exception As Exception
            ExibeErroTraduzido()
            ' On error an empty string is returned, so the caller still gets a value.
            Parametros_Cab = ""
        End Try
    End Function

    ''' <summary>
    ''' The consumption mode supports only options 0 and 1, so 2 to 4 are disabled.
    ''' </summary>
    Public Sub optTipoPontoControle_001_Click()
        AjustaOptPontoControle(False)
    End Sub

    Public Sub optTipoPontoControle_000_Click()
        AjustaOptPontoControle(True)
    End Sub

    ''' <summary>
    ''' Turns options 2 to 4 on or off together and always selects option 0, so a disabled option
    ''' can never stay selected after the mode changes.
    ''' </summary>
    Private Sub AjustaOptPontoControle(pEnabled As Boolean)
        Me.optPontoControle2.Enabled = pEnabled
        Me.optPontoControle3.Enabled = pEnabled
        Me.optPontoControle4.Enabled = pEnabled
        Me.optPontoControle0.Checked = True
    End Sub

    ''' <summary>
    ''' Shared because it uses only the global Err object; every handler in the form reports errors
    ''' through it.
    ''' </summary>
    Private Shared Sub ExibeErroTraduzido()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' The form is handed to the base controller, which gives access to it through MyBase.Form in
    ''' Form_Load and Form_Paint.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    '''<summary>Referencia ao controle mskcdAlmoxarifado</summary>
    Public Property mskcdAlmoxarifado() As SUControls.ISUMask
    '''<summary>Referencia ao controle mskcdClasseReduzido</summary>
    Public Property mskcdClasseReduzido() As SUControls.ISUMask
    '''<summary>Referencia ao controle mskcdMaterial</summary>
    Public Property mskcdMaterial() As SUControls.ISUMask
    '''<summary>Referencia ao controle optAlmoxarifadoNumerico</summary>
    Public Property optAlmoxarifadoNumerico() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optAlmoxarifadoAlfabetico</summary>
    Public Property optAlmoxarifadoAlfabetico() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optMaterialAlfabetico</summary>
    Public Property optMaterialAlfabetico() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optMaterialNumerico</summary>
    Public Property optMaterialNumerico() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle mskUnidadeGestora</summary>
    Public Property mskUnidadeGestora() As SUControls.ISUMask
    '''<summary>Referencia ao controle sbbButtonBar</summary>
    Public Property sbbButtonBar() As SUControls.ISUButtonBar
    '''<summary>Referencia ao controle optPontoControle0</summary>
    Public Property optPontoControle0() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optPontoControle1</summary>
    Public Property optPontoControle1() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optPontoControle2</summary>
    Public Property optPontoControle2() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optPontoControle3</summary>
    Public Property optPontoControle3() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optPontoControle4</summary>
    Public Property optPontoControle4() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle chkBloqueado</summary>
    Public Property chkBloqueado() As SUControls.ISUCheckBox
    '''<summary>Referencia ao controle lbldsAlmoxarifado</summary>
    Public Property lbldsAlmoxarifado() As SUControls.ISULabel
    '''<summary>Referencia ao controle lbldsClassificacao</summary>
    Public Property lbldsClassificacao() As SUControls.ISULabel
    '''<summary>Referencia ao controle lbldaMaterial</summary>
    Public Property lbldaMaterial() As SUControls.ISULabel
    '''<summary>Referencia ao controle optTipoPontoControle_000</summary>
    Public Property optTipoPontoControle_000() As SUControls.ISUOptionButton
    '''<summary>Referencia ao controle optTipoPontoControle_001</summary>
    Public Property optTipoPontoControle_001() As SUControls.ISUOptionButton
End Class
