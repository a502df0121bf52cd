' Builds and runs an aggregate SQL query of requisition consumption grouped by classification,
' then hands the forward-only recordset to one of four printing routines. When the per-day option
' is checked, the whole query is rebuilt once for each day in the selected range, with an
' exact-date filter. Otherwise there is a single pass filtered by the start and end dates. Each
' pass resets the sectioned builder with InicializaSQL, fills its SELECT, FROM and join/WHERE
' sections through AddSQLS, and takes the joined text from RetornaSQL. It then appends the
' remaining filters, GROUP BY and ORDER BY directly to glbSQL, so those suffixes rely on the WHERE
' clause already being present. Typed codes pass through TextoNumericoSQL before being written
' into the SQL text.
Imports [AS].Comum
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrRelatorioConsumoProjeto
    Inherits SULibrary.SUControlador














    '---------------------------------------------------------------------------------------
    ' Procedure : MontaRelatorioClassificacao
    ' DateTime  : 12/05/2006 19:37
    ' Purpose   : se o tipo do relatorio for por classificação, trata o envio dados e
    '           : e chama as rotinas de impressão
    '---------------------------------------------------------------------------------------
    Private Sub MontaRelatorioClassificacao(parTipoRelatorio As String)
        ' Receives a new recordset on each pass. Every path closes it or passes it to a printing
        ' routine before the next pass.
        Dim tabSQL As VBLibrary.DAORecordset
        Dim locOrdem As String
        Dim locContador As Integer
        ' Zero-based day offset for the current pass. The loop stops when it reaches locContador.
        Dim locContLoop As Short
        ' Stays empty when days are not split, so the printing routines receive an empty date in
        ' that mode.
        Dim locdtComparacao As String

        On Error GoTo TrataErro

        locOrdem = ""

        If chkQuebraDia.Value = 1 Then
            ' The count is the day difference plus one, and passes use offsets 0 through count-1.
            ' Example: 03/01 to 03/05 gives 5 passes, 03/01 through 03/05. Equal dates give 1
            ' pass.
            locContador = DateDiff6("d", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
        Else
            ' Without the per-day split, a single pass covers the whole date range.
            locContador = 1
        End If

        locContLoop = 0
        locdtComparacao = ""
        ' Each iteration builds, runs and prints one complete query. In per-day mode there is one
        ' query per calendar day.
        While locContLoop <> locContador

            If chkQuebraDia.Value = 1 Then
                ' Offset 0 is the start date itself. For example, a start of 03/01 and offset 2
                ' give 03/03.
                locdtComparacao = DateAdd6("d", locContLoop, locdtInicial)
            End If

            ' Clears the three SQL sections left by the previous pass before anything is added.
            InicializaSQL(3)
            ' Section 1 holds the SELECT list. Its classification and material columns must match
            ' the GROUP BY lists built later for the same options.
            glbSQL = "SELECT Requisicao.cdAlmoxarifado, " &
                      "Requisicao.cdProjeto, "

            'classsificação de classes reduzidas
            If chkTipoProduto0.Value = 1 Then
                ' The first checked product-type box decides the classification table. Box 0 is
                ' tested before box 1, and any other case falls to Classificacao_Obras.
                glbSQL &= " Classificacao.cdClassificacao," &
                            " Classificacao.dsClassificacao, "
            ElseIf chkTipoProduto1.Value = 1 Then
                glbSQL &= " Classificacao_Bens.cdClassificacao," &
                         " Classificacao_Bens.dsClassificacao, "
            Else
                glbSQL &= " Classificacao_Obras.cdClassificacao," &
                         " Classificacao_Obras.dsClassificacao, "
            End If

            'envia campos referentes a materiais caso seja o tipo
            'de relatório correto
            If optTipoRelatorio2.Value = True Then
                ' Material columns are only selected for the classification-and-material report,
                ' which dispatches to the ...Mat printing routines.
                glbSQL &= " Produto.tpMaterial," &
                          " Produto.cdMaterial," &
                          " Produto.daMaterial, "
            End If

            'grupamento por almoxarifado e projeto
            glbSQL &= " Produto.cdUnidadeMedida, "
            ' Every quantity is a sum divided by locqtMeses, giving a per-month average. For
            ' example, 120 units requisitioned over 3 months yields 40.
            glbSQL &= " (SUM(Movimento.qtdeRequisitada)/" & CStr(locqtMeses) & ") " &
                        " AS qtdeRequisitada, "
            glbSQL &= " (SUM(Movimento.qtdeEntrada)/" & CStr(locqtMeses) & ") " &
                        " AS qtdeDevolvida, "
            glbSQL &= " (SUM(Movimento.qtdeSaida)/" & CStr(locqtMeses) & ") " &
                        " AS qtdeEntregue, "
            ' Valor is the net cost of entries minus exits, averaged the same way. For example, 10
            ' in and 4 out at cost 2 give (20 - 8) / 3 = 4 when locqtMeses is 3.
            glbSQL &= " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - " &
                         " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & CStr(locqtMeses) & ") " &
                        " AS Valor, "
            ' Comes from the LEFT JOIN, so an almoxarifado without a unidade gestora row still
            ' returns its movements, with this column null.
            glbSQL &= " UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora"

            ' Section 2 starts the FROM list. The classification table and Movimento are appended
            ' to it further down.
            AddSQLS(1, glbSQL)
            AddSQLS(2, "FROM Requisicao, Produto")

            ' This LEFT JOIN opens section 3 and must directly follow the FROM list. Its ON clause
            ' refers to Movimento, which is why Movimento is added to section 2 last.
            glbSQL = "LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on " &
                     "UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = " &
                   "movimento.cdAlmoxarifado"

            ' A movement belongs to a requisition when it is in the same almoxarifado and its
            ' requisition number or document number matches.
            glbSQL &= " WHERE Requisicao.cdAlmoxarifado = Movimento.cdAlmoxarifado"
            glbSQL &= " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
            glbSQL &= " OR Requisicao.nrRequisicao = Movimento.nrDocumento)"

            glbSQL &= " AND Movimento.cdMaterial = Produto.cdMaterial"

            ' Later AddSQLS(3, ...) calls add AND conditions after this WHERE clause.
            AddSQLS(3, glbSQL)

            'de acordo com o tipo de material
            If chkTipoProduto0.Value = 1 Then
                ' Adds the classification table to FROM, joins it through the reduced class code,
                ' and applies the same operation-code filter in each of the three branches.
                AddSQLS(2, ", Classificacao")
                AddSQLS(3, "AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido")
                AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)")
            ElseIf chkTipoProduto1.Value = 1 Then
                AddSQLS(2, ", Classificacao_Bens")
                AddSQLS(3, "AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido")
                AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)")
            ElseIf chkTipoProduto2.Value = 1 Then
                AddSQLS(2, ", Classificacao_Obras")
                AddSQLS(3, "AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido")
                AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)")
            End If

            ' Appended after the classification table so Movimento is the last FROM entry before
            ' the LEFT JOIN.
            AddSQLS(2, ", Movimento")

            ' After this call the builder is no longer used. Every later condition is concatenated
            ' onto the assembled text and depends on the WHERE from section 3.
            glbSQL = RetornaSQL()

            ' With no almoxarifado typed, results are limited to almoxarifados the current user
            ' has permission for, plus almoxarifado 0.
            If String.IsNullOrEmpty(mskCdAlmoxarifado.Text) Then
                glbSQL &= " AND (Requisicao.cdAlmoxarifado IN "
                glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
                glbSQL &= " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
                glbSQL &= " OR Requisicao.cdAlmoxarifado = 0)"
            End If

            'se o tipo do relatório escolhido foi MATERIAL, tipo MATERIAL
            If parTipoRelatorio = "MATERIAL" Then

                'completa trecho SQL
                glbSQL &= " AND Produto.cdMaterial = " & TextoNumericoSQL(Me.mskcdMaterial.Text)

                'senão, tipo CLASSIFICAÇÃO
            ElseIf parTipoRelatorio = "CLASSIFICACAO" Then
                ' The classification filter uses the same table choice as the SELECT and FROM for
                ' the checked product type.
                If chkTipoProduto0.Value = 1 Then
                    'completa trecho SQL
                    If locCdClassificacao <> "" Then
                        ' Prefix match in Access/Jet syntax, where * is the LIKE wildcard and text
                        ' sits in double quotes. Any double quote in the unmasked code is doubled
                        ' so the literal stays closed.
                        glbSQL &= " AND Classificacao.cdClassificacao LIKE """ &
                        Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        ' With no classification code, the filter falls back to the reduced class
                        ' typed on the form, converted to a number.
                        glbSQL &= " AND Classificacao.cdClasseReduzido = " & TextoNumericoSQL(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    'completa trecho SQL
                    If locCdClassificacao <> "" Then
                        glbSQL &= " AND Classificacao_Bens.cdClassificacao LIKE """ &
                        Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL &= " AND Classificacao_Bens.cdClasseReduzido = " & TextoNumericoSQL(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    'completa trecho SQL
                    If locCdClassificacao <> "" Then
                        glbSQL &= " AND Classificacao_Obras.cdClassificacao LIKE """ &
                        Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL &= " AND Classificacao_Obras.cdClasseReduzido = " & TextoNumericoSQL(Me.mskcdClasseReduzido.Text)
                    End If
                End If
            End If

            'se foi informado algum projeto para filtragem
            If Me.mskcdProjeto.Text <> "" Then
                'completa trecho SQL
                glbSQL &= " AND Requisicao.cdProjeto =" & TextoNumericoSQL(Me.mskcdProjeto.Text)
            End If

            ' In per-day mode only the current day's movements are counted, and the typed start
            ' and end fields are not applied.
            If chkQuebraDia.Value = 1 Then
                ' Jet date literals go between # signs and are read as month/day/year, which is
                ' why this format is used whatever the locale.
                glbSQL &= " AND Movimento.dtMovimento = #" & Format6(locdtComparacao, "mm/dd/yyyy", 0, 0) & "#"
            Else
                'se foi informado a data inicial para filtragem
                If Me.mskdtInicial.Text <> "" Then
                    'completa trecho SQL
                    glbSQL &= " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
                End If

                'se foi informado a data final para filtragem
                If Me.mskdtFinal.Text <> "" Then
                    'completa trecho SQL
                    glbSQL &= " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
                End If
            End If

            ' locSQL is rebuilt on each pass into an OR list of the checked product types,
            ' optionally followed by the almoxarifado condition.
            locSQL = ""

            ' Each checked box adds one tpMaterial test, joined with OR. For example, boxes 0 and
            ' 2 give "tpMaterial = 1 OR tpMaterial = 3".
            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then
                    'completa trecho SQL
                    locSQL &= " OR "
                End If

                'completa trecho SQL
                locSQL &= " tpMaterial = 1"
            End If

            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then
                    'completa trecho SQL
                    locSQL &= " OR "
                End If

                'completa trecho SQL
                locSQL &= " tpMaterial = 2"
            End If

            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then
                    'completa trecho SQL
                    locSQL &= " OR "
                End If

                'completa trecho SQL
                locSQL &= " tpMaterial = 3"
            End If

            ' Codes of 9990 and above add no unidade gestora condition. Val turns non-numeric text
            ' into 0, which still passes the < 9990 test.
            If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
                'completa trecho SQL
                glbSQL &= " AND UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & TextoNumericoSQL(Me.mskUnidadeGestora.Text)
            End If

            ' The OR list is wrapped in parentheses before the AND is added, because AND binds
            ' tighter than OR. For example, "( tpMaterial = 1 OR tpMaterial = 2) AND
            ' Requisicao.cdAlmoxarifado = 5".
            If Me.mskCdAlmoxarifado.Text <> "" Then
                If locSQL <> "" Then
                    'completa trecho SQL
                    locSQL = "(" & locSQL & ") AND "
                End If

                'completa trecho SQL
                locSQL &= " Requisicao.cdAlmoxarifado = " & TextoNumericoSQL(Me.mskCdAlmoxarifado.Text)
            End If

            'completa trecho SQL
            glbSQL &= " AND (" & locSQL & ")"

            ' Four GROUP BY/ORDER BY layouts follow, chosen by summary versus detailed and by
            ' grouping on material versus project. Every sort key is descending except tpMaterial.
            If Me.optSintetico.Value = True Then
                'se foi escolhido que fosse impresso resumo por material
                If Me.optAgrupaMaterial.Value = True Then

                    'se tipo de relatório = classificação
                    If chkTipoProduto0.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " GROUP BY  Requisicao.cdAlmoxarifado," &
                                    " Classificacao.cdClassificacao," &
                                    " Classificacao.dsClassificacao, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora,"
                    ElseIf chkTipoProduto1.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " GROUP BY  Requisicao.cdAlmoxarifado," &
                                    " Classificacao_Bens.cdClassificacao," &
                                    " Classificacao_Bens.dsClassificacao, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora,"
                    Else
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " GROUP BY  Requisicao.cdAlmoxarifado," &
                                    " Classificacao_Obras.cdClassificacao," &
                                    " Classificacao_Obras.dsClassificacao, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora,"
                    End If

                    'se o tipo de relatório foi escolhido com Classificação e Material
                    If optTipoRelatorio2.Value = True Then
                        'completa SQL
                        glbSQL &= " Produto.tpMaterial," &
                                 " Produto.cdMaterial, Produto.daMaterial, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora, "
                    End If

                    ' In this layout the GROUP BY lists every non-aggregated SELECT column,
                    ' including the material columns when they are selected.
                    glbSQL &= " Requisicao.cdProjeto, Produto.cdUnidadeMedida "

                    'complemento da ordenação
                    If chkTipoProduto0.Value = 1 Then
                        'ordena por código de classificação
                        glbSQL &= " ORDER BY Classificacao.cdClassificacao DESC"
                    ElseIf chkTipoProduto1.Value = 1 Then
                        'ordena por código de classificação
                        glbSQL &= " ORDER BY Classificacao_Bens.cdClassificacao DESC"
                    Else
                        'ordena por código de classificação
                        glbSQL &= " ORDER BY Classificacao_Obras.cdClassificacao DESC"
                    End If

                    'se o tipo de relatório foi escolhido com Classificação e Material
                    If optTipoRelatorio2.Value = True Then
                        'se foi escolhido o fim de classificação com final em
                        If Me.optMaterialNumerico.Value Then
                            ' The numeric option sorts materials by code before description. The
                            ' other option reverses that order. Both first sort tpMaterial
                            ' ascending.
                            glbSQL &= " , Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL &= " , Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If
                    End If

                    ' Project is the last sort key, so within one material or classification,
                    ' projects appear in descending order.
                    glbSQL &= " , Requisicao.cdProjeto DESC"

                Else

                    'prepara filtragem praprimeiro grupamento
                    glbSQL &= " GROUP BY Requisicao.cdProjeto, Requisicao.cdAlmoxarifado, "

                    ' Project grouping lists the project first in ORDER BY, so the printing
                    ' routine receives rows clustered by project.
                    If chkTipoProduto0.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao.cdClassificacao," &
                                            " Classificacao.dsClassificacao, "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao_Bens.cdClassificacao," &
                                            " Classificacao_Bens.dsClassificacao, "
                    Else
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao_Obras.cdClassificacao," &
                                            " Classificacao_Obras.dsClassificacao, "
                    End If

                    ' Both unidade de medida and unidade gestora are grouped because both appear
                    ' in the SELECT without aggregation.
                    glbSQL &= " Produto.cdUnidadeMedida, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "

                    'ordena por código de projeto
                    glbSQL &= " ORDER BY Requisicao.cdProjeto DESC, "
                    If chkTipoProduto0.Value = 1 Then
                        glbSQL &= " Classificacao.cdClassificacao DESC "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL &= " Classificacao_Bens.cdClassificacao DESC "
                    Else
                        glbSQL &= " Classificacao_Obras.cdClassificacao DESC "
                    End If
                End If
            Else
                ' The detailed layouts put almoxarifado first in ORDER BY, so rows arrive grouped
                ' per almoxarifado for the ...Almox printing routines.
                If Me.optAgrupaMaterial.Value = True Then
                    'prepara filtragem praprimeiro grupamento
                    glbSQL &= " GROUP BY Requisicao.cdAlmoxarifado, "
                    If chkTipoProduto0.Value = 1 Then
                        glbSQL &= " Classificacao.cdClassificacao," &
                                           " Classificacao.dsClassificacao, "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL &= " Classificacao_Bens.cdClassificacao," &
                       " Classificacao_Bens.dsClassificacao, "
                    Else
                        glbSQL &= " Classificacao_Obras.cdClassificacao," &
                       " Classificacao_Obras.dsClassificacao, "
                    End If

                    'se o tipo de relatório foi escolhido com Classificação e Material
                    If optTipoRelatorio2.Value = True Then
                        'completa SQL
                        glbSQL &= " Produto.tpMaterial," &
                                 " Produto.cdMaterial, Produto.daMaterial, "
                    End If

                    ' The grouped columns here mirror the summary material layout, but
                    ' almoxarifado leads the ORDER BY that follows.
                    glbSQL &= " Requisicao.cdProjeto, Produto.cdUnidadeMedida, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "

                    'ordena por código de classificação
                    glbSQL &= " ORDER BY Requisicao.cdAlmoxarifado DESC, "
                    If chkTipoProduto0.Value = 1 Then
                        glbSQL &= " Classificacao.cdClassificacao DESC "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL &= " Classificacao_Bens.cdClassificacao DESC "
                    Else
                        glbSQL &= " Classificacao_Obras.cdClassificacao DESC "
                    End If

                    'se o tipo de relatório foi escolhido com Classificação e Material
                    If optTipoRelatorio2.Value = True Then
                        'se foi escolhido o fim de classificação com final em
                        If Me.optMaterialNumerico.Value = True Then
                            ' Same material sort choice as in the summary layout: code first when
                            ' the numeric option is set, description first otherwise.
                            glbSQL &= " , Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL &= " , Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If
                    End If

                    ' As in the summary layout, project is the final descending sort key.
                    glbSQL &= " , Requisicao.cdProjeto DESC"
                Else
                    'prepara filtragem praprimeiro grupamento
                    glbSQL &= " GROUP BY Requisicao.cdAlmoxarifado, Requisicao.cdProjeto, "
                    ' Almoxarifado, then project, then classification: the same order used in the
                    ' ORDER BY below.
                    If chkTipoProduto0.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao.cdClassificacao," &
                                            " Classificacao.dsClassificacao, "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao_Bens.cdClassificacao," &
                                            " Classificacao_Bens.dsClassificacao, "
                    Else
                        'prepara filtragem praprimeiro grupamento
                        glbSQL &= " Classificacao_Obras.cdClassificacao," &
                                            " Classificacao_Obras.dsClassificacao, "
                    End If

                    ' Closes the GROUP BY. The ORDER BY that follows is appended without a
                    ' separating comma.
                    glbSQL &= " Produto.cdUnidadeMedida, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "

                    'ordena por código de projeto
                    glbSQL &= " ORDER BY Requisicao.cdAlmoxarifado DESC, Requisicao.cdProjeto DESC, "
                    If chkTipoProduto0.Value = 1 Then
                        glbSQL &= " Classificacao.cdClassificacao DESC "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL &= " Classificacao_Bens.cdClassificacao DESC "
                    Else
                        glbSQL &= " Classificacao_Obras.cdClassificacao DESC "
                    End If
                End If
            End If

            ' If the recordset cannot be created, the procedure leaves at once, and in per-day
            ' mode the remaining days are not processed.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Forward, glbPlataforma, tabSQL) Then
                Exit Sub
            End If

            ' Tells the printing routine which grouping the ORDER BY used: material-first or
            ' project-first.
            If Me.optAgrupaMaterial.Value = True Then
                locOrdem = "MATERIAL"
            Else
                locOrdem = "PROJETO"
            End If

            ' An empty result is handled differently in the two modes.
            If tabSQL.EOF = True Then
                ' In per-day mode an empty day is skipped silently and the loop continues to the
                ' next day.
                If chkQuebraDia.Value = 1 Then
                    tabSQL.Close()
                Else
                    ' In single-pass mode an empty result ends the report with a warning and
                    ' restores the default mouse pointer.
                    supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
                    tabSQL.Close()
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
            Else
                'preparação para chamar rotina de impressão
                If optSintetico.Value = True Then
                    ' The summary routines get the recordset, the grouping name and the current
                    ' day, which is empty outside per-day mode.
                    If optTipoRelatorio2.Value = True Then

                        ' Used when material columns were selected, so each row carries
                        ' tpMaterial, cdMaterial and daMaterial.
                        MontaRelatorioConsumoClasseMat(tabSQL, locOrdem, locdtComparacao)

                    Else

                        MontaRelatorioConsumoClasse(tabSQL, locOrdem, locdtComparacao)

                    End If
                Else
                    ' The detailed routines receive rows ordered by almoxarifado first.
                    If optTipoRelatorio2.Value = True Then

                        MontaRelatorioConsumoClasseAlmoxMat(tabSQL, locOrdem, locdtComparacao)

                    Else

                        MontaRelatorioConsumoClasseAlmox(tabSQL, locOrdem, locdtComparacao)

                    End If
                End If
            End If


            ' Every path that does not leave the procedure reaches this increment, so each pass
            ' advances by exactly one day.
            locContLoop += 1
        End While

        ' Keeps normal completion from falling through into the error handler.
        Exit Sub

TrataErro:
        ' Any runtime error in the build, query or printing, including conversion failures from
        ' TextoNumericoSQL, is shown as a translated message and ends the report.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Used for every code typed by the user and written into the SQL, so only a plain integer
    ''' reaches the query text.
    ''' </summary>
    Private Function TextoNumericoSQL(parTexto As String) As String
        ' CLng raises an error for empty or non-numeric text, and that error goes to the caller's
        ' TrataErro handler. Leading zeros are dropped, so "0042" becomes "42", and decimals are
        ' rounded.
        Return CStr(CLng(parTexto))
    End Function

End Class
