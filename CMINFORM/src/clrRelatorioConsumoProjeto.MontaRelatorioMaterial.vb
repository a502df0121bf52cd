' Builds and runs the aggregate query behind a consumption-by-project report and checks two of its
' filter fields when the user leaves them. MontaRelatorioMaterial reads the form's controls and
' the class fields locdtInicial, locdtFinal, locqtMeses and locCdClassificacao. From them it
' assembles one SQL statement for the whole period, or one per day when day splitting is on. It
' hands each non-empty result set to one of two report builders. The classification leave handler
' sets locCdClassificacao, which the query later uses as a prefix filter, so that handler must run
' before the report is built.
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary

Partial Public Class clrRelatorioConsumoProjeto : Inherits SUControlador

    Private Sub MontaRelatorioMaterial(ByVal parTipoRelatorio As String)

        Dim tabela As DAORecordset
        Dim tipoConsumo As String = ""
        ' Number of passes through the loop below: one per day when splitting by day, otherwise
        ' one.
        Dim loc_qtdemeses As Integer
        Dim locDtMovAux As String = ""
        ' Pass counter, starting at the Integer default of 0; in per-day mode it also serves as
        ' the day offset from the start date.
        Dim ContaMeses As Integer

        Try

            ' Lets the form process pending window messages before the query work starts.
            VB6Methods.DoEvents6()

            If chkQuebraDia.Value = 1 Then
                ' When split per day, the loop runs once per day from the start to the end date,
                ' both included. For example, 01/03 to 05/03 gives 5 passes with day offsets 0
                ' to 4. If both dates are the same, a single pass runs for that day.
                loc_qtdemeses = VB6VariantMethods.DateDiff6("d", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
            Else
                loc_qtdemeses = 1
            End If

            ' Stays empty unless splitting by day, so the report builders receive an empty day
            ' string for a whole-period report.
            locDtMovAux = ""


            ' Each pass rebuilds glbSQL from scratch, runs it and passes the result on before
            ' moving to the next day.
            While ContaMeses <> loc_qtdemeses
                If chkQuebraDia.Value = 1 Then
                    ' Pass n queries the day n days after the start date, so pass 0 is the start
                    ' date itself.
                    locDtMovAux = VB6VariantMethods.DateAdd6("d", ContaMeses, locdtInicial)
                End If

                ' The non-aggregated columns listed here must match the GROUP BY built further
                ' down. In synthetic mode the warehouse column appears only when a warehouse was
                ' typed, and the analytic mode always includes it.
                If optSintetico.Value Then
                    If mskCdAlmoxarifado.Text <> "" Then
                        glbSQL = "SELECT Requisicao.cdAlmoxarifado, Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial,  "
                    Else
                        glbSQL = "SELECT Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial,  "
                    End If
                Else
                    glbSQL = "SELECT Requisicao.cdAlmoxarifado, Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, "
                End If

                glbSQL = glbSQL & " Produto.daMaterial, Produto.cdUnidadeMedida, "
                ' Each sum is divided by the class field locqtMeses, so every quantity and value
                ' in a row is the total scaled by that count.
                glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & CStr(locqtMeses) & ") " & " AS qtdeRequisitada, "
                glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & CStr(locqtMeses) & ") " & " AS qtdeDevolvida, "
                glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & CStr(locqtMeses) & ") " & " AS qtdeEntregue, "
                ' Net value is (incoming − outgoing) × item cost, summed and divided like the
                ' quantities. For example, a row with 0 in, 5 out and cost 2 adds −10 before the
                ' division.
                glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - " & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & CStr(locqtMeses) & ") " & " AS Valor, "

                'TORRAVO - Inclusão de unidade gestora
                glbSQL = glbSQL & " UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora"

                Select Case parTipoRelatorio
                    Case "MATERIAL"
                        ' Single-material mode: the join conditions are common to every branch,
                        ' followed by an equality filter on the material code.
                        glbSQL = glbSQL & " FROM Produto, Requisicao, Movimento"
                        'TORRAVO - inclusão de join para pegar unidade gestora
                        glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                        glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                        'TORRAVO - Inclusão de almoxarifado
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                        ' A movement belongs to a requisition either through its requisition
                        ' number, or through its document number when the movement date also
                        ' matches.
                        glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                        glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                        glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                        ' Ties the movement's organ code to the requisition's location code, so a
                        ' requisition number repeated across locations does not mix their
                        ' movements.
                        glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                        ' Only movements with these operation codes are counted.
                        glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                        ' Val reads the leading digits of the typed text, so non-numeric input
                        ' becomes 0, and "12abc" becomes 12.
                        glbSQL = glbSQL & " AND Produto.cdMaterial = " & CStr(Val(Me.mskcdMaterial.Text))
                    Case "TODOS"
                        glbSQL = glbSQL & " FROM Produto, Requisicao, Movimento"
                        'TORRAVO - inclusão de join para pegar unidade gestora
                        glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                        glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                        'TORRAVO - Inclusão de almoxarifado
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                        glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                        glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                        glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                        glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                        glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                    ' Classification mode: the classification table is chosen from the first
                    ' checked product-type box, in the order registry, goods, works. The same
                    ' priority is used by mskcdClasseReduzido_Leave.
                    Case Else
                        'Produtos de Cadastro
                        If Me.chkTipoProduto0.Value = 1 Then
                            glbSQL = glbSQL & " FROM Produto, Requisicao, Classificacao, Movimento"
                            'TORRAVO - inclusão de join para pegar unidade gestora
                            glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                            'TORRAVO - Inclusão de almoxarifado
                            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                            glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                            If locCdClassificacao <> "" Then
                                ' A classification code found by the classification lookup takes
                                ' priority and is matched as a prefix. It is unmasked and uses the
                                ' double-quote and * wildcard syntax of Access SQL.
                                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
                            Else
                                ' With no classification code stored, the filter falls back to the
                                ' exact reduced class code typed on the form.
                                glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CStr(Val(Me.mskcdClasseReduzido.Text))
                            End If

                        ElseIf Me.chkTipoProduto1.Value = 1 Then
                            'Produtos de Bens
                            glbSQL = glbSQL & " FROM Produto, Requisicao, Classificacao_Bens, Movimento"
                            'TORRAVO - inclusão de join para pegar unidade gestora
                            glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                            'TORRAVO - Inclusão de almoxarifado
                            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                            glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "

                            If locCdClassificacao <> "" Then
                                glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
                            Else
                                glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CStr(Val(Me.mskcdClasseReduzido.Text))
                            End If

                        ElseIf Me.chkTipoProduto2.Value = 1 Then
                            'Produtos de Obras
                            glbSQL = glbSQL & " FROM Produto, Requisicao, Classificacao_Obras, Movimento"
                            'TORRAVO - inclusão de join para pegar unidade gestora
                            glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                            'TORRAVO - Inclusão de almoxarifado
                            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                            glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "

                            If locCdClassificacao <> "" Then
                                glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
                            Else
                                glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CStr(Val(Me.mskcdClasseReduzido.Text))
                            End If

                        Else
                            ' When no product-type box is checked, this branch adds neither a
                            ' classification filter nor the operation-code filter.
                            glbSQL = glbSQL & " FROM Produto, Requisicao, Movimento"
                            'TORRAVO - inclusão de join para pegar unidade gestora
                            glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO on UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = movimento.cdAlmoxarifado"

                            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"

                            'TORRAVO - Inclusão de almoxarifado
                            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "

                            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrRequisicao"
                            glbSQL = glbSQL & " OR (Requisicao.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento))" 'Correcao para incluir requisições com PEDIDO DE ENTREGA PARCIAL
                            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                        End If
                End Select

                ' An empty project field means all projects are included.
                If mskcdProjeto.Text <> "" Then
                    glbSQL = glbSQL & " AND Requisicao.cdProjeto = " & CStr(Val(Me.mskcdProjeto.Text))
                End If

                If chkQuebraDia.Value = 1 Then
                    ' Access date literals are delimited by # and read as month/day/year, hence
                    ' the fixed format whatever the machine's locale.
                    glbSQL = glbSQL & " AND Movimento.dtMovimento = #" & VB6Methods.Format6(locDtMovAux, "mm/dd/yyyy", 0, 0) & "#"
                Else
                    If mskdtInicial.Text <> "" Then
                        ' The range bounds come from locdtInicial and locdtFinal, but each bound
                        ' is only applied when its date box has text.
                        glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
                    End If
                    If mskdtFinal.Text <> "" Then
                        glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
                    End If
                End If

                'Soh enviar Unidade Gestora quando for prefeitura
                If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then
                    ' Management unit codes of 9990 and above are never sent as a filter. Because
                    ' And does not short-circuit, Val also runs on empty text, where it gives 0.
                    glbSQL = glbSQL & " AND UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CStr(Val(Me.mskUnidadeGestora.Text))
                End If

                ' A typed warehouse restricts the query to that warehouse alone. Otherwise the
                ' query is limited to the warehouses listed in the user's permissions.
                If Me.mskCdAlmoxarifado.Text <> "" Then
                    glbSQL = glbSQL & " AND Requisicao.cdAlmoxarifado = " & CStr(Val(Me.mskCdAlmoxarifado.Text))
                Else
                    'Exibir somente almoxarifados que o usuario tem acesso
                    glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN " & _
                             " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
                    glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
                    ' Movements with warehouse 0 pass the permission check for every user.
                    glbSQL = glbSQL & " OR Movimento.cdALmoxarifado = 0)"

                End If

                ' Collects one tpMaterial test per checked box, joined with OR; boxes 0 and 2 give
                ' " tpMaterial = 1  OR  tpMaterial = 3 ". Unlike the FROM choice above, several
                ' types can be combined here.
                locSQL = ""
                If Me.chkTipoProduto0.Value = 1 Then
                    If locSQL <> "" Then
                        locSQL = locSQL & " OR "
                    End If
                    locSQL = locSQL & " tpMaterial = 1 "
                End If
                If Me.chkTipoProduto1.Value = 1 Then
                    If locSQL <> "" Then
                        locSQL = locSQL & " OR "
                    End If
                    locSQL = locSQL & " tpMaterial = 2 "
                End If
                If Me.chkTipoProduto2.Value = 1 Then
                    If locSQL <> "" Then
                        locSQL = locSQL & " OR "
                    End If
                    locSQL = locSQL & " tpMaterial = 3 "
                End If

                ' The parentheses keep the OR list from binding loosely with the preceding AND
                ' conditions.
                glbSQL = glbSQL & " AND (" & locSQL & ")"

                ' There are four layouts, synthetic or analytic crossed with grouping by material
                ' or by project. In each one the GROUP BY repeats exactly the non-aggregated
                ' SELECT columns, management unit included.
                If Me.optSintetico.Value = True Then
                    If optAgrupaMaterial.Value = True Then
                        'TORRAVO - ALTERACAO
                        If Me.mskCdAlmoxarifado.Text <> "" Then
                            ' The warehouse is grouped only when it was also selected above,
                            ' keeping the SELECT and GROUP BY lists in step.
                            glbSQL = glbSQL & " GROUP BY Requisicao.cdAlmoxarifado, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                        Else
                            glbSQL = glbSQL & " GROUP BY Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                        End If
                        glbSQL = glbSQL & "Produto.cdUnidadeMedida, Requisicao.cdProjeto, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "
                        ' The numeric option orders by code before description, and the other
                        ' option orders by description first. Either way the order is within
                        ' material type, descending, with project last.
                        If Me.optMaterialNumerico.Value = True Then
                            glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If
                        glbSQL = glbSQL & ", Requisicao.cdProjeto DESC"
                    Else
                        'TORRAVO - ALTERACAO
                        If Me.mskCdAlmoxarifado.Text <> "" Then
                            glbSQL = glbSQL & " GROUP BY Requisicao.cdAlmoxarifado, Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, "
                        Else
                            glbSQL = glbSQL & " GROUP BY Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, "
                        End If
                        glbSQL = glbSQL & "Produto.daMaterial, Produto.cdUnidadeMedida, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "
                        ' Grouping by project puts the project first in the sort order, ahead of
                        ' the material ordering.
                        glbSQL = glbSQL & "ORDER BY Requisicao.cdProjeto DESC "
                        If Me.optMaterialNumerico.Value = True Then
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If
                    End If
                Else
                    ' Analytic mode always groups by warehouse and sorts by it first, descending.
                    If optAgrupaMaterial.Value = True Then
                        'TORRAVO - ALTERACAO
                        glbSQL = glbSQL & " GROUP BY Requisicao.cdAlmoxarifado"

                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial "
                        glbSQL = glbSQL & ", Produto.cdUnidadeMedida, Requisicao.cdProjeto, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "
                        glbSQL = glbSQL & "ORDER BY Requisicao.cdAlmoxarifado DESC"
                        If Me.optMaterialNumerico.Value = True Then
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If
                        glbSQL = glbSQL & " , Requisicao.cdProjeto DESC"

                    Else

                        'TORRAVO - ALTERACAO
                        glbSQL = glbSQL & " GROUP BY Requisicao.cdAlmoxarifado, Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, "
                        glbSQL = glbSQL & "Produto.daMaterial, Produto.cdUnidadeMedida, UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora "
                        ' Analytic project mode sorts by warehouse, then project, then material.
                        glbSQL = glbSQL & "ORDER BY Requisicao.cdAlmoxarifado DESC, Requisicao.cdProjeto DESC"
                        If Me.optMaterialNumerico.Value = True Then
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                        Else
                            glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                        End If

                    End If
                End If

                ' If the recordset cannot be opened, the whole method exits, including any days
                ' still left in the loop.
                If Not supCreateRecordset(glbSQL, _
                                            0, _
                                            glbDatabase, _
                                            glbDataBaseODBC, _
                                            TipoRecordset.snapshotODBC, _
                                            glbPlataforma, _
                                            tabela) Then Exit Sub

                ' Tells the report builders whether rows are grouped by material or by project; it
                ' follows optAgrupaMaterial, not parTipoRelatorio.
                If optAgrupaMaterial.Value = True Then
                    tipoConsumo = "MATERIAL"
                Else
                    tipoConsumo = "PROJETO"
                End If

                ' An empty result set ends the report only in whole-period mode. In per-day mode
                ' an empty day is skipped and the loop goes on to the next day.
                If tabela.EOF = True Then
                    If chkQuebraDia.Value = 1 Then

                        tabela.Close()
                    Else
                        Call supSMsgBox("Não existe Consumo para a seleção!", MsgBoxStyle.Exclamation)
                        tabela.Close()
                        ' Puts the mouse pointer back to the default before leaving on the no-data
                        ' path.
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                Else
                    ' The still-open recordset and the current day string go to the synthetic or
                    ' analytic builder.
                    If optSintetico.Value = True Then
                        Call MontaRelatorioConsumoMaterial(tabela, tipoConsumo, locDtMovAux)
                    Else
                        Call MontaRelatorioConsumoMaterialAlmox(tabela, tipoConsumo, locDtMovAux)
                    End If

                End If

                ' Once the counter reaches loc_qtdemeses, the loop ends.
                ContaMeses = ContaMeses + 1

            End While

        Catch ex As Exception

            ' Any error aborts the remaining passes and shows the translated error from the Err
            ' object.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' KeyCode is ByRef, so changing it here changes the key the field receives.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = Keys.Delete Then
                ' Clearing KeyCode cancels the Delete keystroke, and character 255 is sent through
                ' SendKeys in its place.
                KeyCode = 0
                Call modRotinas.SendKeys(VB6VariantMethods.Chr6(255), False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the typed warehouse. When a management unit below 9990 is filled in, the warehouse
    ''' must belong to it; otherwise it only has to exist. A valid warehouse shows its description
    ''' and locks the field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Try

            'Alteração da validação de almoxarifado para verificar se ele pertence a unidade gestora informada
            If supValidaCampo(mskCdAlmoxarifado) = False Then Exit Sub

            ' An empty field is accepted without a lookup, and the field stays editable.
            If String.IsNullOrEmpty(mskCdAlmoxarifado.Text) Then Exit Sub

            ' Cleared before the check, and filled by the validation call with the text shown when
            ' the warehouse does not belong to the unit.
            locMensagem = ""

            'Soh pode validar almoxarifado por Unidade Gestora se for Prefeitura
            If Me.mskUnidadeGestora.Text <> "" And Val(Me.mskUnidadeGestora.Text) < 9990 Then

                ' CInt throws on non-numeric text, and the error is then reported by the Catch
                ' block.
                If fugValidaAlmoxarifadoPorUGInformada(CInt(mskCdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locMensagem) = False Then

                    supSMsgBox(locMensagem, MsgBoxStyle.Exclamation)
                    ' Returns focus to the warehouse field so the user can correct it.
                    supVoltaCampo(mskCdAlmoxarifado)

                    Exit Sub
                Else
                    Me.lblDsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(mskCdAlmoxarifado.Text))
                End If

            Else
                ' Here the description lookup gets the text as it stands, and an empty description
                ' is taken to mean the warehouse is not registered.
                lblDsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskCdAlmoxarifado.Text)
                If lblDsAlmoxarifado.Caption = "" Then
                    supSMsgBox("Almoxarifado não cadastrado", MsgBoxStyle.Exclamation)
                    supVoltaCampo(mskCdAlmoxarifado)
                    Exit Sub
                End If
            End If

            'Bloquendo o almoxarifado nao eh mais possivel mudar a unidade
            mskCdAlmoxarifado.Enabled = False
            ' The field and its label are disabled only after a successful check; every failure
            ' path exits before reaching this point.
            lblDsAlmoxarifado.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed reduced class code in the classification table of the first checked
    ''' product type, shows its description, and sets or clears locCdClassificacao for the report
    ''' query.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Dim locAux As String = ""

        Try

            ' Leaving the field empty keeps the previous description and locCdClassificacao
            ' unchanged.
            If supValidaCampo(Me.mskcdClasseReduzido) = False Then Exit Sub
            If String.IsNullOrEmpty(Me.mskcdClasseReduzido.Text) Then Exit Sub

            ' Cleared first so a description from an earlier lookup does not stay on screen if
            ' this lookup fails.
            Me.lbldsClassificacao.Caption = ""
            If mskcdClasseReduzido.Text <> "" Then
                ' Same priority as the report's classification branch. If no box is checked,
                ' locAux stays empty and the code is reported as not registered.
                If Me.chkTipoProduto0.Value = 1 Then
                    locAux = funProcuraClassificacao_CM(CInt(Me.mskcdClasseReduzido.Text))
                ElseIf Me.chkTipoProduto1.Value = 1 Then
                    locAux = funProcuraClassificacaoBens(CInt(Me.mskcdClasseReduzido.Text))
                ElseIf Me.chkTipoProduto2.Value = 1 Then
                    locAux = funProcuraClassificacaoObras(CInt(Me.mskcdClasseReduzido.Text))
                End If

                ' An empty lookup result means the code was not found, and focus goes back to the
                ' field.
                If locAux = "" Then
                    supSMsgBox("Classificação não cadastrada!", MsgBoxStyle.Exclamation)
                    supVoltaCampo(Me.mskcdClasseReduzido)
                    Exit Sub
                Else
                    ' A leading "S" means the result also carries a full classification code
                    ' before the first space.
                    If Left(locAux, 1) = "S" Then
                        ' Takes the characters between position 2 and the first space, and the
                        ' description is everything after that space. For "S1234 Papel", InStr
                        ' gives 6, so the code is Mid(…, 2, 4) = "1234" and the description is
                        ' Right(…, 11 − 6) = "Papel".
                        locCdClassificacao = Mid(locAux, 2, InStr(locAux, " ") - 2)
                        Me.lbldsClassificacao.Caption = Right(locAux, VB6Methods.Len6(locAux) - InStr(locAux, " "))
                    Else
                        ' Without the "S" marker no code is stored, so the report filters by the
                        ' reduced class code instead of a prefix.
                        locCdClassificacao = ""
                        Me.lbldsClassificacao.Caption = Right(locAux, VB6Methods.Len6(locAux) - InStr(locAux, " "))
                    End If
                End If

            End If

        Catch ex As Exception

            ' Conversion or lookup errors end here with the translated error message.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

#Region "Componentes visuais"
#End Region
End Class
