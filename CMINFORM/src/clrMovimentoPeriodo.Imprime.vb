' Validates a date range, builds one SQL query over stock movements, and prints a report of them
' grouped by management unit, warehouse, date and a derived operation code. The query turns
' cdOperacao into an Operacao column: 7 becomes 10 when the linked NotaFiscal has a nonzero
' inDoacao, and 8 or 9 with both quantities zero becomes 11. The same expression is repeated in
' the optional operation filter and in ORDER BY, so the rows' grouping, the filter and the
' per-operation dispatch all agree. While walking the recordset the method prints headers, detects
' warehouse and date breaks, hands each row to a print routine chosen by Operacao, and adds its
' quantity and value to arrays indexed by that code. Break keys, document trackers and totals live
' in class fields shared with subQuebraData, subQuebraAlmoxarifado, subSomaOperacao, subTotalGeral
' and SubImprimeNrNFE, so those calls must keep their order relative to the field updates.
Imports SULibrary
Imports VBLibrary

Partial Public Class clrMovimentoPeriodo
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Runs the whole report in one pass: input checks, query text, recordset, legend header, row
    ''' loop with breaks, closing totals, then form reset. Any runtime error after the handler is
    ''' armed goes to TrataErro.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        ' Stays 0 unless at least one checked operation box has a Tag other than "-1"; it is then
        ' set to -1, the VB value for True.
        Dim locSelecionou As Short

        ' From here any runtime error jumps to TrataErro, which restores the cursor, shows the
        ' translated error, closes the recordset and ends the report only if it was started.
        On Error GoTo TrataErro

        ' Holds the nrDocumento of the last operation 7 row whose note total was added to
        ' locTotalNotas, so consecutive rows of the same document add that total once. Example:
        ' documents A, A, B in a row add A's total once and B's once.
        Dim strControlechkDevCorrecao As String = ""
        Dim locNumSerie As String
        ' Becomes True only after supInicializaRelatorio succeeds; the error handler reads it to
        ' decide whether supFinalizaRelatorio must be called.
        Dim locRelatorioIniciado As Boolean = False

        ' Each of these four checks exits before the cursor, arrays or query are touched, so a
        ' rejected input leaves no half-built state.
        If Not supCampoPreenchido(mskdtInicial) Then
            Exit Sub
        End If
        If Not supCampoPreenchido(mskdtFinal) Then
            Exit Sub
        End If
        If Not supValidaData(mskdtInicial, locData) Then
            Exit Sub
        End If
        If Not supValidaData(mskdtFinal, locData) Then
            Exit Sub
        End If
        ' DateDiff6 with the final date first returns the initial date minus the final date in
        ' days. Example: initial 10/03, final 05/03 gives 5, which is rejected; equal dates give 0
        ' and pass.
        If VB6VariantMethods.DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
            supSMsgBox("Data Inicial maior que a final !", vbExclamation)
            supVoltaCampo(mskdtFinal)
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Cleared on every run before any row is read.
        glfTemAlmoxarifadoTransferencia = False

        ' ReDim without Preserve discards the previous run's totals and yields 16 zeroed slots,
        ' indices 0 to 15, one per Operacao code. A derived code outside 0..15 would raise an
        ' index error in the accumulation step and end in TrataErro.
        ReDim locQtdeOperacao(0 To 15)
        ReDim locQtdeOperacaoTotal(0 To 15)
        ReDim locValoroperacao(0 To 15)
        ReDim locValorOperacaoTotal(0 To 15)
        ReDim locQuantidade(0 To 15)
        ReDim locQuantidadeTotal(0 To 15)

        ' Two query shapes. With no class filter, movements are read straight from Movimento and
        ' the extra NotaFiscal value columns are selected. With a class filter, Classificacao and
        ' Produto are joined in, because the class condition added later names Classificacao
        ' columns.
        If String.IsNullOrEmpty(mskcdClasseReduzido.Text) = True Then
            glbSQL = "SELECT Movimento.*, NotaFiscal.inDoacao, NotaFiscal.vlTotalNota,"
            ' Derived Operacao: 7 stays 7 when NotaFiscal.inDoacao is NULL (no matching note) or
            ' 0, and becomes 10 otherwise. 8 or 9 with qtdeEntrada and qtdeSaida both 0 becomes
            ' 11. Every other code passes through. Example: cdOperacao 9 with both quantities 0
            ' yields 11.
            glbSQL = glbSQL & " case when Movimento.cdOperacao = 7 then "
            glbSQL = glbSQL & "    case when NotaFiscal.inDoacao is null then "
            glbSQL = glbSQL & "       Movimento.cdOperacao "
            glbSQL = glbSQL & "    else "
            glbSQL = glbSQL & "       case when NotaFiscal.inDoacao = 0 then "
            glbSQL = glbSQL & "          Movimento.cdOperacao "
            glbSQL = glbSQL & "       else "
            glbSQL = glbSQL & "          10 "
            glbSQL = glbSQL & "       end "
            glbSQL = glbSQL & "    end "
            glbSQL = glbSQL & " else "
            glbSQL = glbSQL & "    case when Movimento.cdOperacao in(8, 9) and (Movimento.qtdeEntrada = 0 and Movimento.qtdeSaida = 0) then "
            glbSQL = glbSQL & "       11 "
            glbSQL = glbSQL & "    else "
            glbSQL = glbSQL & "       Movimento.cdOperacao "
            glbSQL = glbSQL & "    end "
            glbSQL = glbSQL & " end as Operacao "
            glbSQL = glbSQL & ", NotaFiscal.vlTotalProduto, NotaFiscal.vlDesconto, NotaFiscal.vlIPI, NotaFiscal.vlFrete, NotaFiscal.vlDespesa"
            ' Pads the management unit code to four digits: 7 becomes '00007' after concatenation,
            ' and Right(..., 4) leaves '0007'. The header lines print this padded value.
            glbSQL = glbSQL & ", Right ('0000' + Cast (Almoxarifado.cdunidadegestora AS VARCHAR), 4) as cdUnidadeGestora "
            'incluído para incluir o numero da NF-e na query
            If chkImprimeNrNFe.Value = 1 Then
                glbSQL = glbSQL & ",Case When Not NFE.NR_NFE IS Null Then NFE.NR_NFE Else '' End as NR_NFE "
            End If
            ' ValorOperacao uses the raw cdOperacao, not the derived code. Outgoing codes 1, 5 and
            ' 9 price qtdeSaida at vlCustoMedio; 2, 4 and 15 price qtdeSaida at vlCustoItem; 0 and
            ' 8 price qtdeEntrada at vlCustoMedio; every other code prices qtdeEntrada at
            ' vlCustoItem. In SQL Server a nonzero third argument makes ROUND truncate. Example:
            ' qtdeSaida 3 at vlCustoMedio 2.5 gives 7.5.
            glbSQL = glbSQL & ",case when Movimento.cdOperacao = 1 then " 'saída por requisição -1
            glbSQL = glbSQL & "     round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "  'valor de saida por Movimento.vlCustoMedio
            glbSQL = glbSQL & " else "
            glbSQL = glbSQL & "     case when Movimento.cdOperacao = 2 then "  'saída por aplicação imediata por Movimento.vlCustoItem
            glbSQL = glbSQL & "         round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "     else "
            glbSQL = glbSQL & "         case when Movimento.cdOperacao = 4 then " 'saida por nota fiscal -1
            glbSQL = glbSQL & "             round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "         else "
            glbSQL = glbSQL & "             case when Movimento.cdOperacao = 5 then " 'saida por tranferencia - 1
            glbSQL = glbSQL & "                 round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "             else "
            glbSQL = glbSQL & "                 case when Movimento.cdOperacao = 9 then " 'saida por acerto de inventario - 1
            glbSQL = glbSQL & "                     round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                 else "
            glbSQL = glbSQL & "                     case when Movimento.cdOperacao = 15 then "
            glbSQL = glbSQL & "                         round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "                     else "
            glbSQL = glbSQL & "                         case when Movimento.cdOperacao = 0 then " 'entrada por implantacao de saldo
            glbSQL = glbSQL & "                             round((Movimento.qtdeEntrada * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                         else "
            glbSQL = glbSQL & "                             case when Movimento.cdOperacao = 8 then " 'entrada por acerto de inventario
            glbSQL = glbSQL & "                                 round((Movimento.qtdeEntrada * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                             else "
            glbSQL = glbSQL & "                                 round((Movimento.qtdeEntrada * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "                             end"
            glbSQL = glbSQL & "                         end"
            glbSQL = glbSQL & "                     end"
            glbSQL = glbSQL & "                 end"
            glbSQL = glbSQL & "             end"
            glbSQL = glbSQL & "         end"
            glbSQL = glbSQL & "     end"
            glbSQL = glbSQL & " end as ValorOperacao"
            glbSQL = glbSQL & " FROM Movimento"
            ' A LEFT JOIN on all four keys keeps movements that have no note, with NULL note
            ' columns. That NULL is what keeps such a 7 row as Operacao 7.
            glbSQL = glbSQL & " LEFT JOIN NotaFiscal ON (Movimento.nrSerie = NotaFiscal.nrSerie) "
            glbSQL = glbSQL & " AND (Movimento.NrNota = NotaFiscal.nrNota) "
            glbSQL = glbSQL & " AND (Movimento.cdFornecedor = NotaFiscal.cdFornecedor) "
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado = NotaFiscal.cdAlmoxarifado)"
            ' The INNER JOIN drops any movement whose warehouse has no Almoxarifado row, so such
            ' movements never reach the report.
            glbSQL = glbSQL & " INNER JOIN Almoxarifado ON Almoxarifado.cdAlmoxarifado = Movimento.cdAlmoxarifado"
            If chkImprimeNrNFe.Value = 1 Then
                glbSQL = glbSQL & " LEFT JOIN NFE ON NotaFiscal.FK_NFE = NFE.PKID "
            End If
            ' WHERE is left open here; the date range clause appended below completes it.
            glbSQL = glbSQL & " WHERE"
        Else
            glbSQL = "SELECT Movimento.*, NotaFiscal.inDoacao, NotaFiscal.vlTotalNota,"
            glbSQL = glbSQL & " case when Movimento.cdOperacao = 7 then "
            glbSQL = glbSQL & "    case when NotaFiscal.inDoacao is null then "
            glbSQL = glbSQL & "       Movimento.cdOperacao "
            glbSQL = glbSQL & "    else "
            glbSQL = glbSQL & "       case when NotaFiscal.inDoacao = 0 then "
            glbSQL = glbSQL & "          Movimento.cdOperacao "
            glbSQL = glbSQL & "       else "
            glbSQL = glbSQL & "          10 "
            glbSQL = glbSQL & "       end "
            glbSQL = glbSQL & "    end "
            glbSQL = glbSQL & " else "
            glbSQL = glbSQL & "    case when Movimento.cdOperacao in(8, 9) and (Movimento.qtdeEntrada = 0 and Movimento.qtdeSaida = 0) then "
            glbSQL = glbSQL & "       11 "
            glbSQL = glbSQL & "    else "
            glbSQL = glbSQL & "       Movimento.cdOperacao "
            glbSQL = glbSQL & "    end "
            glbSQL = glbSQL & " end as Operacao "
            glbSQL = glbSQL & ", Right ('0000' + Cast (Almoxarifado.cdunidadegestora AS VARCHAR), 4) as cdUnidadeGestora "
            'incluído para incluir o numero da NF-e na query
            If chkImprimeNrNFe.Value = 1 Then
                glbSQL = glbSQL & ",Case When Not NFE.NR_NFE IS Null Then NFE.NR_NFE Else '' End as NR_NFE "
            End If
            glbSQL = glbSQL & ",case when Movimento.cdOperacao = 1 then " 'saída por requisição -1
            glbSQL = glbSQL & "     round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "  'valor de saida por Movimento.vlCustoMedio
            glbSQL = glbSQL & " else "
            glbSQL = glbSQL & "     case when Movimento.cdOperacao = 2 then "  'saída por aplicação imediata por Movimento.vlCustoItem
            glbSQL = glbSQL & "         round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "     else "
            glbSQL = glbSQL & "         case when Movimento.cdOperacao = 4 then " 'saida por nota fiscal -1
            glbSQL = glbSQL & "             round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "         else "
            glbSQL = glbSQL & "             case when Movimento.cdOperacao = 5 then " 'saida por tranferencia - 1
            glbSQL = glbSQL & "                 round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "             else "
            glbSQL = glbSQL & "                 case when Movimento.cdOperacao = 9 then " 'saida por acerto de inventario - 1
            glbSQL = glbSQL & "                     round((Movimento.qtdeSaida * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                 else "
            glbSQL = glbSQL & "                     case when Movimento.cdOperacao = 15 then "
            glbSQL = glbSQL & "                         round((Movimento.qtdeSaida * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "                     else "
            glbSQL = glbSQL & "                         case when Movimento.cdOperacao = 0 then " 'entrada por implantacao de saldo
            glbSQL = glbSQL & "                             round((Movimento.qtdeEntrada * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                         else "
            glbSQL = glbSQL & "                             case when Movimento.cdOperacao = 8 then " 'entrada por acerto de inventario
            glbSQL = glbSQL & "                                 round((Movimento.qtdeEntrada * Movimento.vlCustoMedio), 28, 1) "
            glbSQL = glbSQL & "                             else "
            glbSQL = glbSQL & "                                 round((Movimento.qtdeEntrada * Movimento.vlCustoItem), 28, 1) "
            glbSQL = glbSQL & "                             end"
            glbSQL = glbSQL & "                         end"
            glbSQL = glbSQL & "                     end"
            glbSQL = glbSQL & "                 end"
            glbSQL = glbSQL & "             end"
            glbSQL = glbSQL & "         end"
            glbSQL = glbSQL & "     end"
            glbSQL = glbSQL & " end as ValorOperacao"
            ' Classificacao joins Produto on the reduced class code and Produto joins Movimento on
            ' cdMaterial, so only movements whose material has a classification appear. The
            ' NotaFiscal value columns of the other shape are not selected here.
            glbSQL = glbSQL & " FROM ((Classificacao"
            glbSQL = glbSQL & " INNER JOIN Produto ON Classificacao.cdClasseReduzido = Produto.cdClasseReduzido)"
            glbSQL = glbSQL & " INNER JOIN Movimento ON Produto.cdMaterial = Movimento.cdMaterial)"
            glbSQL = glbSQL & " LEFT JOIN NotaFiscal"
            glbSQL = glbSQL & " ON (Movimento.nrSerie = NotaFiscal.nrSerie)"
            glbSQL = glbSQL & " AND (Movimento.NrNota = NotaFiscal.nrNota)"
            glbSQL = glbSQL & " AND (Movimento.cdFornecedor = NotaFiscal.cdFornecedor)"
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado = NotaFiscal.cdAlmoxarifado)"
            glbSQL = glbSQL & " INNER JOIN Almoxarifado ON Almoxarifado.cdAlmoxarifado = Movimento.cdAlmoxarifado"
            If chkImprimeNrNFe.Value = 1 Then
                glbSQL = glbSQL & " LEFT JOIN NFE ON NotaFiscal.FK_NFE = NFE.PKID "
            End If
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            ' Ends with AND so that the shared date clause can follow.
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido AND"
        End If
        ' Both bounds are inclusive and are sent as yyyy-mm-dd text built from the masked fields.
        glbSQL = glbSQL & " (Movimento.dtMovimento >= '" & VB6Methods.Format6(mskdtInicial.FormattedText, "yyyy-mm-dd", 0, 0) & "'"
        glbSQL = glbSQL & " AND Movimento.dtMovimento <='" & VB6Methods.Format6(mskdtFinal.FormattedText, "yyyy-mm-dd", 0, 0) & "')"
        ' Operation 14 is excluded in every case, including when chkTodas is checked.
        glbSQL = glbSQL & " AND Movimento.cdOperacao <> 14"

        ' With chkTodas checked, no operation filter is added beyond the exclusion of 14.
        If chkTodas.Value = 1 Then
            'Força a inclusão de quanto não é escolhido nada nos parametros de operação. 
        Else
            ' The Operacao expression is repeated because SQL Server does not allow a SELECT alias
            ' in WHERE. The list compared against comes from the checked boxes' Tags.
            glbSQL = glbSQL & " and case when Movimento.cdOperacao = 7 then "
            glbSQL = glbSQL & "        case when NotaFiscal.inDoacao is null then "
            glbSQL = glbSQL & "           Movimento.cdOperacao "
            glbSQL = glbSQL & "        else "
            glbSQL = glbSQL & "           case when NotaFiscal.inDoacao = 0 then "
            glbSQL = glbSQL & "              Movimento.cdOperacao "
            glbSQL = glbSQL & "          else "
            glbSQL = glbSQL & "             10 "
            glbSQL = glbSQL & "          end "
            glbSQL = glbSQL & "       end "
            glbSQL = glbSQL & "    else "
            glbSQL = glbSQL & "        case when Movimento.cdOperacao in(8, 9) and (Movimento.qtdeEntrada = 0 and Movimento.qtdeSaida = 0) then "
            glbSQL = glbSQL & "           11 "
            glbSQL = glbSQL & "        else "
            glbSQL = glbSQL & "           Movimento.cdOperacao "
            glbSQL = glbSQL & "        end "
            glbSQL = glbSQL & "    end IN("
            ' Each checked box whose Tag is not "-1" appends its Tag and a comma. Example: boxes
            ' tagged 1 and 7 give "IN(1,7,", which is trimmed below to "IN(1,7)".
            For Each item As SUControls.ISUCheckBox In glfCheckboxes
                If item.Value = 1 Then
                    If item.Tag <> "-1" Then
                        locSelecionou = -1
                        glbSQL = glbSQL & item.Tag & ","
                    End If
                End If
            Next

            ' With no usable box checked, no query is run: the cursor is restored, focus goes to
            ' chkTodas and the method leaves.
            If locSelecionou = 0 Then
                supSMsgBox("Deve ser escolhido no mínimo uma operação para impressão.", vbExclamation)

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                supVoltaCampo(chkTodas)
                Exit Sub
            Else
                ' Drops the trailing comma left by the loop and closes the IN list.
                glbSQL = Mid(glbSQL, 1, VB6Methods.Len6(glbSQL) - 1) & ")"
            End If

        End If
        ' The warehouse list returned by funAchaAlmox is applied on every run, whatever other
        ' filters are set.
        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN (" & funAchaAlmox() & ")"

        ' The management unit filter is skipped when the field is empty or its text contains
        ' "9999"; otherwise the warehouses linked to that unit limit the rows.
        If String.IsNullOrEmpty(mskUnidadeGestora.Text) = False AndAlso mskUnidadeGestora.Text.Contains("9999") = False Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
        End If

        ' Val turns the masked text into a number, and non-numeric text becomes 0.
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If
        If mskcdMaterial.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.cdMaterial = " & Val(mskcdMaterial.Text)
        End If
        ' The reduced class code is matched exactly when locLike is 0; otherwise cdClassificacao
        ' is matched as a prefix of locClassificacao, with single quotes doubled. This test and
        ' the IsNullOrEmpty test that chose the joined query shape both depend on the same field,
        ' so Classificacao is always joined when it is referenced.
        If mskcdClasseReduzido.Text <> "" Then
            If locLike = 0 Then
                glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
            Else
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(locClassificacao, "'", "''") & "%'"
            End If
        End If
        ' The loop's break logic relies on this order. All rows of one unit, warehouse, date and
        ' derived operation arrive together, sorted by inDoacao and then launch number.
        glbSQL = glbSQL & " ORDER BY Almoxarifado.cdUnidadeGestora,Movimento.cdAlmoxarifado, Movimento.dtMovimento,"
        glbSQL = glbSQL & " case when Movimento.cdOperacao = 7 then "
        glbSQL = glbSQL & "    case when NotaFiscal.inDoacao is null then "
        glbSQL = glbSQL & "       Movimento.cdOperacao "
        glbSQL = glbSQL & "    else "
        glbSQL = glbSQL & "       case when NotaFiscal.inDoacao = 0 then "
        glbSQL = glbSQL & "          Movimento.cdOperacao "
        glbSQL = glbSQL & "       else "
        glbSQL = glbSQL & "          10 "
        glbSQL = glbSQL & "       end "
        glbSQL = glbSQL & "    end "
        glbSQL = glbSQL & " else "
        glbSQL = glbSQL & "    case when Movimento.cdOperacao in(8, 9) and (Movimento.qtdeEntrada = 0 and Movimento.qtdeSaida = 0) then "
        glbSQL = glbSQL & "       11 "
        glbSQL = glbSQL & "    else "
        glbSQL = glbSQL & "       Movimento.cdOperacao "
        glbSQL = glbSQL & "    end "
        glbSQL = glbSQL & " end "
        glbSQL = glbSQL & " , NotaFiscal.inDoacao, Movimento.nrLancamento"
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        ' If the recordset cannot be created, the method exits at once without printing.
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then
            Exit Sub
        End If
        ' EOF right after opening means no row matched: a message is shown and supLimpaForm clears
        ' the form.
        If snpMovimento.EOF Then
            supSMsgBox("Não existe movimento neste período !", vbExclamation)
            supLimpaForm(Me.Form)
        Else
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            ' If initialisation returns False, nothing is printed and control falls through to
            ' closing the recordset.
            If supInicializaRelatorio(53, Parametros_Cab, Nothing) Then
                locRelatorioIniciado = True

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
                ' Clears the previous-document trackers so the first row is never treated as a
                ' repeat.
                locnrDocumentoAnt = ""
                locnrSerieAnt = ""
                'incluído para controle de nova coluna com o num da NFE
                If chkImprimeNrNFe.Value = 1 Then
                    LocNrNFEAnt = ""
                End If
                ' Break keys are seeded from the first row so it does not trigger a break.
                ' locImprimeTitulo is set to 99 here and again at every break. locLinhaData starts
                ' with the date plus a space so the first line of a date group shows the date.
                locQuebraData = snpMovimento("dtMovimento").Value
                locQuebraAlmoxarifado = snpMovimento("cdAlmoxarifado").Value
                locImprimeTitulo = 99
                locLinhaData = snpMovimento("dtMovimento").Value
                locLinhaData &= VB6Methods.String6(1, " ")
                ' Opening header with the padded management unit code and its description,
                ' followed by the warehouse line.
                locLinha = "UNIDADE GESTORA No.  " & snpMovimento("cdUnidadeGestora").Value
                locLinha &= " - " & Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(snpMovimento("cdUnidadeGestora").Value)
                Call supImprimeLinha(locLinha, "<N>")
                locLinha = "ALMOXARIFADO No.  " & VB6Methods.String6(3, " ") & VB6Methods.Format6(snpMovimento("cdAlmoxarifado").Value, "0000", 0, 0)
                locLinha &= " - " & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifado").Value)
                Call supImprimeLinha(locLinha, "<N>")
                'Imprime Classificação e Material apenas se o material ou Classificação foram escolhidos
                If mskcdClasseReduzido.Text <> "" Then
                    locLinha = "CLASSIFICAÇÃO No. " & VB6Methods.Format6(mskcdClasseReduzido.Text, "0000000", 0, 0) & " - " & mskcdClasseReduzido.Description
                    Call supImprimeLinha(locLinha, "<N>")
                End If
                If mskcdMaterial.Text <> "" Then
                    locLinha = "MATERIAL No. " & VB6Methods.String6(6, " ") & VB6Methods.Format6(mskcdMaterial.Text, "000000", 0, 0) & " - " & mskcdMaterial.Description
                    Call supImprimeLinha(locLinha, "<N>")
                End If
                ' Legend in two columns, entries on the left and exits on the right. Each item is
                ' marked (X) when its own box or chkTodas is checked; the NF-e number item follows
                ' chkImprimeNrNFe only.
                locLinha = "OPERAÇÕES:" & VB6Methods.String6(10, " ") & "ENTRADAS " & VB6Methods.String6(52, " ") & "SAÍDAS"
                Call supImprimeLinha(locLinha, "<N>")
                If chkImplantacaoSaldo.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Implantação de Saldo"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Implantação de Saldo"
                End If
                If chkRequisicao.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(37, " ") & "(X) Requisição"
                Else
                    locLinha = locLinha & VB6Methods.String6(37, " ") & "( ) Requisição"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkDevRequisicao.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Devolução do Requisitante"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Devolução do Requisitante"
                End If
                If chkAplicacaoImediata.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(32, " ") & "(X) Aplicação Imediata"
                Else
                    locLinha = locLinha & VB6Methods.String6(32, " ") & "( ) Aplicação Imediata"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkTransferenciaEntrada.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Transferência(entrada)"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Transferência(entrada)"
                End If
                If chkDevNota.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(35, " ") & "(X) Devolução ao Fornecedor"
                Else
                    locLinha = locLinha & VB6Methods.String6(35, " ") & "( ) Devolução ao Fornecedor"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkNota.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Nota Fiscal - Compra"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Nota Fiscal - Compra"
                End If
                If chkTransferenciaSaida.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(37, " ") & "(X) Transferência(Saída)"
                Else
                    locLinha = locLinha & VB6Methods.String6(37, " ") & "( ) Transferência(Saída)"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkImprimeNrNFe.Value = 1 Then
                    locLinha = VB6Methods.String6(13, " ") & "(X) Número da NF-e"
                Else
                    locLinha = VB6Methods.String6(13, " ") & "( ) Número da NF-e"
                End If
                If chkAcertoSaida.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(41, " ") & "(X) Acerto de Inventário(Saída)"
                Else
                    locLinha = locLinha & VB6Methods.String6(41, " ") & "( ) Acerto de Inventário(Saída)"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkAcertoEntrada.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Acerto de Inventário(entrada)"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Acerto de Inventário(entrada)"
                End If
                If chkBaixaInserviveis.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = locLinha & VB6Methods.String6(28, " ") & "(X) Baixa de Inservíveis"
                Else
                    locLinha = locLinha & VB6Methods.String6(28, " ") & "( ) Baixa de Inservíveis"
                End If
                Call supImprimeLinha(locLinha, "<N>")
                If chkNotaDoacao.Value = 1 Or chkTodas.Value = 1 Then
                    locLinha = VB6Methods.String6(11, " ") & "(X) Nota Fiscal-Doação"
                Else
                    locLinha = VB6Methods.String6(11, " ") & "( ) Nota Fiscal-Doação"
                End If
                Call supImprimeLinha(locLinha, "<N>")

                ' Progress label on the cancel form showing the current warehouse and date.
                frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Almoxarifado: " & snpMovimento("cdAlmoxarifado").Value & " Data: " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0)
                frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
                locnrDocumento = ""
                ' The note total is accumulated across the whole run and is not cleared at breaks.
                locTotalNotas = 0
                strControlechkDevCorrecao = ""
                ' Runs until EOF or until glbRelatorioCancelado is set; leaving early still prints
                ' the closing breaks and grand totals after the loop.
                While Not snpMovimento.EOF

                    If glbRelatorioCancelado = True Then
                        Exit While
                    End If
                    ' Only raw cdOperacao 7 rows are considered here, so a 7 recoded as 10 still
                    ' adds its note total.
                    If strControlechkDevCorrecao <> snpMovimento("nrDocumento").Value Then
                        If snpMovimento("cdOperacao").Value = 7 Then
                            strControlechkDevCorrecao = snpMovimento("nrDocumento").Value
                            locNumSerie = snpMovimento("nrSerie").Value

                            ' A NULL vlTotalNota adds 0 instead of failing the addition.
                            locTotalNotas = locTotalNotas + If(IsNull(snpMovimento("vlTotalNota")), 0, snpMovimento("vlTotalNota").Value)
                        End If
                    End If
                    ' When glbSaltouPagina is set, the unit and warehouse lines are repeated on
                    ' the new page before the row.
                    If glbSaltouPagina = True Then
                        locLinha = "UNIDADE GESTORA No. " & snpMovimento("cdUnidadeGestora").Value
                        locLinha &= " - " & Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(snpMovimento("cdUnidadeGestora").Value)
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "ALMOXARIFADO No. " & VB6Methods.Format6(snpMovimento("cdAlmoxarifado").Value, "0000", 0, 0)
                        locLinha &= " - " & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifado").Value)
                        Call supImprimeLinha(locLinha, "<N>")

                    End If
                    ' A change of derived operation clears the document trackers so the first
                    ' document of the new group is counted afresh in the counting step below.
                    If locQuebraOperacao <> snpMovimento("Operacao").Value Then
                        locQuebraOperacao = snpMovimento("Operacao").Value
                        locnrDocumento = ""
                        locnrDocumentoAnt = ""
                        locnrSerieAnt = ""
                        If chkImprimeNrNFe.Value = 1 Then
                            LocNrNFEAnt = ""
                        End If
                    End If
                    ' Warehouse break. SubImprimeNrNFE, subQuebraData and subQuebraAlmoxarifado
                    ' run while the break keys still hold the previous group's values; only
                    ' afterwards are the keys reloaded from the current row. DoEvents6 lets
                    ' pending window messages, such as a click on the cancel form, be processed.
                    If locQuebraAlmoxarifado <> snpMovimento("cdAlmoxarifado").Value Then
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Almoxarifado: " & snpMovimento("cdAlmoxarifado").Value &
                             " Data: " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0)
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
                        VB6Methods.DoEvents6()
                        locFezQuebra = -1
                        locnrDocumento = ""
                        locnrDocumentoAnt = ""
                        locnrSerieAnt = ""

                        If chkImprimeNrNFe.Value = 1 Then
                            Call SubImprimeNrNFE()
                            LocNrNFEAnt = ""
                        End If

                        Call subQuebraData()
                        Call subQuebraAlmoxarifado()
                        Call supImprimeLinha("", "")
                        locLinha = "UNIDADE GESTORA No. " & snpMovimento("cdUnidadeGestora").Value
                        locLinha &= " - " & Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(snpMovimento("cdUnidadeGestora").Value)
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "ALMOXARIFADO No. " & VB6Methods.Format6(snpMovimento("cdAlmoxarifado").Value, "0000", 0, 0)
                        locLinha &= " - " & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifado").Value)
                        Call supImprimeLinha(locLinha, "<N>")
                        locQuebraAlmoxarifado = snpMovimento("cdAlmoxarifado").Value
                        ' Reloading the date key here keeps the date check below from firing a
                        ' second time for the same row.
                        locQuebraData = snpMovimento("dtMovimento").Value
                        locImprimeTitulo = 99
                        locLinhaData = snpMovimento("dtMovimento").Value
                        locLinhaData &= VB6Methods.String6(1, " ")
                    End If
                    ' Date break inside the same warehouse. The closing calls are the same as
                    ' above except that the warehouse subtotal and header are not printed.
                    If locQuebraData <> snpMovimento("dtMovimento").Value Then
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Almoxarifado: " & snpMovimento("cdAlmoxarifado").Value &
                         " Data: " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0)
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
                        locFezQuebra = -1
                        locnrDocumento = ""
                        locnrDocumentoAnt = ""
                        locnrSerieAnt = ""

                        If chkImprimeNrNFe.Value = 1 Then
                            Call SubImprimeNrNFE()
                            LocNrNFEAnt = ""
                        End If
                        Call subQuebraData()
                        locQuebraData = snpMovimento("dtMovimento").Value
                        locImprimeTitulo = 99
                        locLinhaData = snpMovimento("dtMovimento").Value
                        locLinhaData &= VB6Methods.String6(1, " ")
                    End If
                    ' Dispatch on the derived code. Codes with no case here, such as 12 or 13,
                    ' print nothing but are still accumulated below.
                    Select Case snpMovimento("Operacao").Value
                        Case 0
                            'Imprime Operação 0 = entrada por implantacao de saldo - 1
                            subImplantacaoSaldo()
                        Case 1
                            'Imprime Operação 1 = saída por requisição -1
                            subRequisicao()
                        Case 2
                            'Imprime Operação 2 = saída por aplicação imediata -1
                            subAplicacao()
                        Case 3
                            'Imprime Operação 3 = entrada por devolução de requisição -1
                            subDevRequisicao()
                        Case 4
                            'Imprime Operação  4 = saída por devolução de nota -1
                            subDevNota()
                        Case 5
                            'Imprime Operação  5 = saída por tranferencia -1
                            subTransfSaida()
                        Case 6
                            'Imprime Operação 6 = entrada por tranferencia -1
                            subTransfEntrada()
                        Case 7
                            'Imprime Operação 7 = entrada por nota de compra -1
                            subNota()
                        Case 8
                            'Imprime Operação 8 = entrada por acerto de inventario -1
                            subAcertoEntrada()
                        Case 9
                            'Imprime Operação 9 = saída por acerto de inventario -1
                            subAcertoSaida()
                        Case 10
                            ' Imprime Operação 10 = entrada por nota de Doação
                            subNotaDoacao()
                        Case 11
                            ' Imprime Operação 11 = entrada e saida por acerto de inventario com quantidades zeradas
                            subAcertoLote()
                        Case 15
                            subBaixaInservivel()
                    End Select

                    ' After the first printed line of a date group, the date column becomes 11
                    ' blanks so the date appears only once per group.
                    locLinhaData = VB6Methods.String6(11, " ")
                    locQuantidadeMovimento = 0
                    locValorMovimento = 0
                    ' Entry codes 0, 3, 6, 7, 8 and 10 add qtdeEntrada; every other code adds
                    ' qtdeSaida. Both arrays of each pair get the same amount. Example: Operacao 7
                    ' with qtdeEntrada 4 and ValorOperacao 20 adds 4 to locQtdeOperacao(7) and 20
                    ' to locValoroperacao(7). The two locXxxMovimento fields hold this row's
                    ' figures for subSomaOperacao.
                    Select Case snpMovimento("Operacao").Value
                        Case 0, 3, 6, 7, 8, 10
                            locValoroperacao(snpMovimento("Operacao").Value) = locValoroperacao(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locValorOperacaoTotal(snpMovimento("Operacao").Value) = locValorOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locQtdeOperacao(snpMovimento("Operacao").Value) = locQtdeOperacao(snpMovimento("Operacao").Value) + snpMovimento("qtdeEntrada").Value
                            locQtdeOperacaoTotal(snpMovimento("Operacao").Value) = locQtdeOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("qtdeEntrada").Value
                            locQuantidadeMovimento = snpMovimento("qtdeEntrada").Value
                            locValorMovimento = snpMovimento("ValorOperacao").Value
                        Case 2, 4, 15
                            locValoroperacao(snpMovimento("Operacao").Value) = locValoroperacao(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locValorOperacaoTotal(snpMovimento("Operacao").Value) = locValorOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locQtdeOperacao(snpMovimento("Operacao").Value) = locQtdeOperacao(snpMovimento("Operacao").Value) + snpMovimento("qtdeSaida").Value
                            locQtdeOperacaoTotal(snpMovimento("Operacao").Value) = locQtdeOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("qtdeSaida").Value
                            locQuantidadeMovimento = snpMovimento("qtdeSaida").Value
                            locValorMovimento = snpMovimento("ValorOperacao").Value
                        Case Else
                            locValoroperacao(snpMovimento("Operacao").Value) = locValoroperacao(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locValorOperacaoTotal(snpMovimento("Operacao").Value) = locValorOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("ValorOperacao").Value
                            locQtdeOperacao(snpMovimento("Operacao").Value) = locQtdeOperacao(snpMovimento("Operacao").Value) + snpMovimento("qtdeSaida").Value
                            locQtdeOperacaoTotal(snpMovimento("Operacao").Value) = locQtdeOperacaoTotal(snpMovimento("Operacao").Value) + snpMovimento("qtdeSaida").Value
                            locQuantidadeMovimento = snpMovimento("qtdeSaida").Value
                            locValorMovimento = snpMovimento("ValorOperacao").Value
                    End Select
                    locQuantidadeListada = 0
                    ' The test is true for every derived code except 0. For those codes a document
                    ' is counted only when nrDocumento differs from the last counted one, so
                    ' several item rows of one document count once. Example: Operacao 1 rows with
                    ' documents 100, 100 and 101 count 2. cdOperacao 15 counts every row and never
                    ' updates the tracker. Operacao 0 counts every row.
                    If snpMovimento("Operacao").Value <> 0 Or snpMovimento("Operacao").Value = 8 Or snpMovimento("Operacao").Value = 9 Then
                        If locnrDocumento <> snpMovimento("nrDocumento").Value Or snpMovimento("cdOperacao").Value = 15 Then
                            If snpMovimento("cdOperacao").Value <> 15 Then
                                locnrDocumento = snpMovimento("nrDocumento").Value
                            End If
                            locQuantidade(snpMovimento("Operacao").Value) = locQuantidade(snpMovimento("Operacao").Value) + 1
                            locQuantidadeTotal(snpMovimento("Operacao").Value) = locQuantidadeTotal(snpMovimento("Operacao").Value) + 1
                            locQuantidadeListada = 1
                        End If
                    Else
                        locQuantidade(snpMovimento("Operacao").Value) = locQuantidade(snpMovimento("Operacao").Value) + 1
                        locQuantidadeTotal(snpMovimento("Operacao").Value) = locQuantidadeTotal(snpMovimento("Operacao").Value) + 1
                        locQuantidadeListada = 1
                    End If
                    ' Called only after the row's quantity, value and listed flag are set, since
                    ' it reads those fields.
                    Call subSomaOperacao()
                    ' Concatenating "" turns the field into a string before it is stored as the
                    ' previous document and series.
                    locnrDocumentoAnt = snpMovimento("nrDocumento").Value & ""
                    locnrSerieAnt = snpMovimento("nrSerie").Value & ""
                    'incluido para verificar a nova coluna com o num de NFE
                    If chkImprimeNrNFe.Value = 1 Then
                        LocNrNFEAnt = snpMovimento("NR_NFE").Value
                    End If
                    ' Advancing last keeps every read above on the same row.
                    snpMovimento.MoveNext()
                End While
                'incluido para imprimir a coluna 
                If chkImprimeNrNFe.Value = 1 Then
                    Call SubImprimeNrNFE()
                    LocNrNFEAnt = ""
                End If
                Call subQuebraData()
                Call subQuebraAlmoxarifado()
                Call subTotalGeral()

                ' The report is closed before sbbButtonBar_Limpa resets the form for the next run.
                supFinalizaRelatorio(Nothing)
                sbbButtonBar_Limpa()
            End If
        End If

        ' Closing is done with errors ignored, so a failure here cannot jump to TrataErro; Exit
        ' Sub keeps the normal path out of the handler.
        On Error Resume Next
        snpMovimento.Close()
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' The cursor is restored before the message box, and the recordset is closed with errors ignored.
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        On Error Resume Next
        snpMovimento.Close()
        ' supFinalizaRelatorio is called only if supInicializaRelatorio succeeded earlier in this
        ' run.
        If locRelatorioIniciado Then
            supFinalizaRelatorio(Nothing)
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    End Sub

End Class
