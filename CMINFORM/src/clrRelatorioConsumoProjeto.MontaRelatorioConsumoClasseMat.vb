Imports SULibrary
Imports [AS].Comum
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrRelatorioConsumoProjeto
   Inherits SULibrary.SUControlador


   ''' <summary>
   ''' Builds all report lines in vLinha, then prints them in reverse order. Per material it prints
   ''' one line per project row, plus totals per material, per classification level and overall.
   ''' Reads the recordset from its first row and assumes it holds at least one row.
   ''' </summary>
   Public Sub MontaRelatorioConsumoClasseMat(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)
      ' Reused by every level loop below; each loop sets it afresh, so no value carries over
      ' between them.
      Dim linha As Short
      ' Index of the last filled slot of vLinha; after building ends it is reused as the print
      ' loop counter.
      Dim cont As Integer
      ' Level of a classification code, as left by supTiraMascara; depending on the step it is the
      ' current row's level or the closing group's level.
      Dim par_nivelFinal1 As Short
      ' Receives the closing group's level from the call that reduces auxCdClassificacao2, and
      ' only inside the group-change branch.
      Dim par_nivelFinal2 As Short
      ' Current row's classification with the mask applied; comparing it as a string with
      ' auxCdClassificacao2 is how a group change is detected.
      Dim auxCdClassificacao1 As String = ""
      ' Classification of the group being summed; it keeps the last group's code after the loop,
      ' where the closing subtotals use it.
      Dim auxCdClassificacao2 As String = ""
      ' Working copies of the new and closing codes, reduced level by level when ancestor
      ' subtotals are closed.
      Dim auxPai1 As String = ""
      Dim auxPai2 As String = ""
      ' Stays "S" until the first row starts the material totals, then "N" for the rest of the
      ' run.
      Dim DadosPadrao As String = ""
      '
      Dim totalgeral As Decimal
      ' Running subtotal per classification level, filled at the end of each row and cleared when
      ' a level's group closes.
      Dim vTotal() As Decimal
      ' Every report line in the order built; printing walks it backwards, so lines added later
      ' appear higher on the page.
      Dim vLinha() As Global.CM.Comum.typString
      Dim wCabecalho As String = ""
      Dim wTitulo As String = ""
      ' Buffers sized 30 for the classification and project labels, which are then placed in
      ' 32-wide columns.
      Dim wDescricao As New VBLibrary.VB6FixedString(30)
      Dim wProjeto As New VBLibrary.VB6FixedString(30)
      '
      Dim w_Valor As String = ""
      '
      Dim gCodMaterial As Integer
      '
      Dim totMaterialValor As Decimal
      ' Quantity totals for the current material, summed alongside totMaterialValor and printed on
      ' the material line.
      Dim totMaterialRequisitado As Decimal
      Dim totMaterialEntregue As Decimal
      Dim totMaterialDevolvido As Decimal
      '
      Try
         ' This call is the only thing that sets par_nivelFinal1, which sizes vTotal. vTotal keeps
         ' one running value per classification level from 1 to par_nivelFinal1; the sums never
         ' use index 0.
         glbSQL = supTiraMascara(glbMascClasse, par_nivelFinal1)
         ' ReDim gives indices 0 to par_nivelFinal1, so the deepest level of the mask has its own
         ' slot.
         ReDim vTotal(par_nivelFinal1)
         '
         For linha = 0 To par_nivelFinal1
            vTotal(linha) = 0
         Next
         '
         snpParametro.MoveFirst()
         ' Starting at 2 keeps index 1 free for the grand total, which is written only after the
         ' loop.
         cont = 2
         ReDim vLinha(cont)
         '
         DadosPadrao = "S"
         ' Read before EOF is checked, so an empty recordset is not handled here.
         gCodMaterial = snpParametro("cdMaterial").Value
         ' totMaterialValor is zeroed explicitly; the quantity totals are Decimals and start at
         ' zero by default.
         totMaterialValor = 0
         '
         Do While Not snpParametro.EOF
            '
            If glbRelatorioCancelado Then
               ' The closing lines below are still built after a cancel, but the print loop checks
               ' the same flag before each line.
               Exit Do
            End If
            '
            auxCdClassificacao1 = supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse)
            '
            glbSQL = supTiraMascara(auxCdClassificacao1, par_nivelFinal1)
            '
            If auxCdClassificacao1 = auxCdClassificacao2 And gCodMaterial = snpParametro("cdMaterial").Value Then
               ' Same classification and same material: add this row to the material totals. Valor
               ' is always used negated, in every sum and print.
               totMaterialValor = totMaterialValor + Format6(snpParametro("Valor").Value * -1, "0.00")
               ' CDec converts each field before summing; the first-row and restart branches
               ' assign the fields without it.
               totMaterialRequisitado = totMaterialRequisitado + CDec(snpParametro("qtdeRequisitada").Value)
               totMaterialEntregue = totMaterialEntregue + CDec(snpParametro("qtdeEntregue").Value)
               totMaterialDevolvido = totMaterialDevolvido + CDec(snpParametro("qtdeDevolvida").Value)
            Else
               '--------------------------------
               If DadosPadrao = "S" Then
                  ' First row only: start the material totals without printing, since nothing has
                  ' been added up yet.
                  totMaterialValor = Format6(snpParametro("Valor").Value * -1, "0.00")
                  totMaterialRequisitado = snpParametro("qtdeRequisitada").Value
                  totMaterialEntregue = snpParametro("qtdeEntregue").Value
                  totMaterialDevolvido = snpParametro("qtdeDevolvida").Value
                  DadosPadrao = "N"
               Else
                  '---------------
                  '--- IMPRIME ---
                  '---------------
                  w_Valor = Format6(totMaterialValor, "#,##0.00")
                  ' cont must always equal UBound6(vLinha, 1). Both start at 2 and grow by one
                  ' together, so each new line lands in the slot just added.
                  cont = cont + 1
                  ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
                  ' Each line starts as 136 blanks, and supMontaLinha places every field at its
                  ' column with the given width and the "E" or "D" flag.
                  vLinha(cont).Texto = Space(136)
                  '
                  Call supMontaLinha(vLinha(cont).Texto, Mid$(Format6(gCodMaterial, "000000") & " - " & Left(funProcuraDaProduto(gCodMaterial, 0, 0), 40), 1, 50), 50, "E", 8)
                  Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialRequisitado, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 15, "D", 48)
                  Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 63)
                  ' The material's pending quantity is the difference of the summed totals, e.g.
                  ' 25 requested and 18 delivered gives 7.
                  Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialRequisitado - totMaterialEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 79)
                  Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 95)
                  Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
                  '
                  'TOTAL DO PRODUTO
                  totMaterialValor = Format6(snpParametro("Valor").Value * -1, "0.00")
                  totMaterialRequisitado = snpParametro("qtdeRequisitada").Value
                  totMaterialEntregue = snpParametro("qtdeEntregue").Value
                  totMaterialDevolvido = snpParametro("qtdeDevolvida").Value
                  '---------------
                  '--- IMPRIME ----------------------------------------------
                  If auxCdClassificacao1 <> auxCdClassificacao2 Then
                     '
                     glbSQL = supTiraMascara(auxCdClassificacao2, par_nivelFinal1)
                     '
                     w_Valor = Format6(vTotal(par_nivelFinal1), "#,##0.00")
                     ' If the grouped format would not fit the 17-wide value column, fall back to
                     ' no separators. For example, "12,345,678,901.00" has 17 characters and
                     ' becomes "12345678901.00".
                     If Len6(w_Valor) > 16 Then
                        w_Valor = Format6(vTotal(par_nivelFinal1), "0.00")
                     End If
                     '
                     cont = cont + 1
                     ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
                     vLinha(cont).Texto = Space(136)
                     '
                     If chkTipoProduto0.Value = 1 Then
                        wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacao(supTiraMascara(auxCdClassificacao2, glbErro))
                     ElseIf chkTipoProduto1.Value = 1 Then
                        wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoBens(supTiraMascara(auxCdClassificacao2, glbErro))
                     Else
                        wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoObras(supTiraMascara(auxCdClassificacao2, glbErro))
                     End If
                     '
                     Call supMontaLinha(vLinha(cont).Texto, wDescricao.Value, 32, "E", 2)
                     Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
                     '
                     auxPai1 = auxCdClassificacao1
                     auxPai2 = auxCdClassificacao2
                     ' These calls put the new code's level in par_nivelFinal1 and the closing
                     ' code's level in par_nivelFinal2; the next two loops use the latter.
                     glbSQL = supTiraMascara(auxCdClassificacao1, par_nivelFinal1)
                     glbSQL = supTiraMascara(auxCdClassificacao2, par_nivelFinal2)
                     '
                     For linha = If(par_nivelFinal1 = par_nivelFinal2, par_nivelFinal1, par_nivelFinal2) To UBound6(vTotal, 1)
                        vTotal(linha) = 0
                     Next
                     '
                     For linha = (If(par_nivelFinal1 = par_nivelFinal2, par_nivelFinal1, par_nivelFinal2) - 1) To 1 Step -1
                        auxPai1 = supRetornaNNiveisMascara(auxPai1, linha)
                        auxPai2 = supRetornaNNiveisMascara(auxPai2, linha)
                        '
                        If auxPai1 <> auxPai2 Then
                           ' Montou possivel total geral.
                           w_Valor = Format6(vTotal(linha), "#,##0.00")
                           If Len6(w_Valor) > 16 Then
                              w_Valor = Format6(vTotal(linha), "0.00")
                           End If
                           '
                           cont = cont + 1
                           ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
                           vLinha(cont).Texto = Space(136)
                           '
                           If chkTipoProduto0.Value = 1 Then
                              wDescricao.Value = auxPai2 & " - " & funProcuradsClassificacao(supTiraMascara(auxPai2, glbErro))
                           ElseIf chkTipoProduto1.Value = 1 Then
                              wDescricao.Value = auxPai2 & " - " & funProcuradsClassificacaoBens(supTiraMascara(auxPai2, glbErro))
                           Else
                              wDescricao.Value = auxPai2 & " - " & funProcuradsClassificacaoObras(supTiraMascara(auxPai2, glbErro))
                           End If
                           '
                           Call supMontaLinha(vLinha(cont).Texto, wDescricao.Value, 32, "E", 2)
                           Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
                           ' Clearing here makes the next group at this level start from zero,
                           ' while levels whose codes matched keep accumulating.
                           vTotal(linha) = 0
                        End If
                     Next
                  End If
                  '-----------------------
                  '--- FIM - IMPRIME -----
                  '-----------------------
               End If
               ' Only updated when the group changes; in the other branch the two codes are
               ' already equal.
               auxCdClassificacao2 = auxCdClassificacao1
            End If
            '
            w_Valor = Format6(snpParametro("Valor").Value * -1, "#,##0.00")
            If Len6(w_Valor) > 16 Then
               w_Valor = Format6(snpParametro("Valor").Value * -1, "0.00")
            End If
            '
            cont = cont + 1
            ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
            vLinha(cont).Texto = Space(136)
            '
            wProjeto.Value = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)
            '
            Call supMontaLinha(vLinha(cont).Texto, Left$(wProjeto.Value, 32), 32, "E", 10)
            Call supMontaLinha(vLinha(cont).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
            Call supMontaLinha(vLinha(cont).Texto, Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 15, "D", 48)
            Call supMontaLinha(vLinha(cont).Texto, Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 63)
            ' Pending = requested minus delivered, e.g. 10 requested and 7 delivered gives 3.
            Call supMontaLinha(vLinha(cont).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 79)
            Call supMontaLinha(vLinha(cont).Texto, Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 95)
            Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
            '
            totalgeral = totalgeral + Format6(snpParametro("Valor").Value * -1, "0.00")
            '
            glbSQL = supTiraMascara(auxCdClassificacao1, par_nivelFinal1)
            '
            For linha = 1 To par_nivelFinal1
               ' Every level from 1 to the row's own level gets the row's value, so each
               ' ancestor's subtotal includes all of its descendants.
               vTotal(linha) = vTotal(linha) + Format6(snpParametro("Valor").Value * -1, "0.00")
            Next
            '
            gCodMaterial = snpParametro("cdMaterial").Value
            '
            snpParametro.MoveNext()
         Loop
         '
         w_Valor = Format6(totMaterialValor, "#,##0.00")
         cont = cont + 1
         ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
         vLinha(cont).Texto = Space(136)
         '
         Call supMontaLinha(vLinha(cont).Texto, Mid$(Format6(gCodMaterial, "000000") & " - " & Left(funProcuraDaProduto(gCodMaterial, 0, 0), 40), 1, 50), 50, "E", 8)
         Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialRequisitado, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 15, "D", 48)
         Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 63)
         Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialRequisitado - totMaterialEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 79)
         Call supMontaLinha(vLinha(cont).Texto, Format6(totMaterialDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao)), 16, "D", 95)
         Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
         '
         w_Valor = Format6(vTotal(par_nivelFinal1), "#,##0.00")
         If Len6(w_Valor) > 16 Then
            w_Valor = Format6(vTotal(par_nivelFinal1), "0.00")
         End If
         '
         cont = cont + 1
         ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
         vLinha(cont).Texto = Space(136)
         '
         If chkTipoProduto0.Value = 1 Then
            wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacao(supTiraMascara(auxCdClassificacao2, glbErro))
         ElseIf chkTipoProduto1.Value = 1 Then
            wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoBens(supTiraMascara(auxCdClassificacao2, glbErro))
         Else
            wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoObras(supTiraMascara(auxCdClassificacao2, glbErro))
         End If
         '
         Call supMontaLinha(vLinha(cont).Texto, wDescricao.Value, 32, "E", 2)
         Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
         '
         For linha = par_nivelFinal1 - 1 To 1 Step -1
            If glbRelatorioCancelado Then
               Exit For
            End If
            '
            auxCdClassificacao2 = supRetornaNNiveisMascara(auxCdClassificacao2, linha)
            '
            w_Valor = Format6(vTotal(linha), "#,##0.00")
            If Len6(w_Valor) > 16 Then
               w_Valor = Format6(vTotal(linha), "0.00")
            End If
            '
            cont = cont + 1
            ReDim Preserve vLinha(UBound6(vLinha, 1) + 1)
            vLinha(cont).Texto = Space(136)
            '
            If chkTipoProduto0.Value = 1 Then
               wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacao(supTiraMascara(auxCdClassificacao2, glbErro))
            ElseIf chkTipoProduto1.Value = 1 Then
               wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoBens(supTiraMascara(auxCdClassificacao2, glbErro))
            Else
               wDescricao.Value = auxCdClassificacao2 & " - " & funProcuradsClassificacaoObras(supTiraMascara(auxCdClassificacao2, glbErro))
            End If
            '
            Call supMontaLinha(vLinha(cont).Texto, wDescricao.Value, 32, "E", 2)
            Call supMontaLinha(vLinha(cont).Texto, w_Valor, 17, "D", 111)
         Next
         '
         w_Valor = Format6(totalgeral, "#,##0.00")
         If Len6(w_Valor) > 16 Then
            w_Valor = Format6(totalgeral, "0.00")
         End If
         '
         vLinha(1).Texto = Space(136)
         If chkQuebraDia.Value = 1 Then
            ' "TOTAL GERAL DO DIA " is 19 characters, so the width of 29 leaves 10 for parDia; the
            ' plain label below is exactly 11.
            Call supMontaLinha(vLinha(1).Texto, "TOTAL GERAL DO DIA " & parDia, 29, "E", 2)
            Call supMontaLinha(vLinha(1).Texto, w_Valor, 17, "D", 111)
         Else
            Call supMontaLinha(vLinha(1).Texto, "TOTAL GERAL", 11, "E", 2)
            Call supMontaLinha(vLinha(1).Texto, w_Valor, 17, "D", 111)
         End If
         '
         For cont = UBound6(vLinha, 1) To 0 Step -1
            If glbRelatorioCancelado Then
               Exit For
            End If
            '
            wTitulo = "AGRUPADO POR CLASSIFICAÇÃO/PROJETO"
            wCabecalho = " CLASSIFICAÇÃO/MATERIAL/PROJETO         UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            ' When optTipoValores1 is set, the average-values note is added to the title.
            If optTipoValores1.Value Then
               wTitulo &= " - VALORES MÉDIOS DO PERÍODO"
            End If
            '
            If glbSaltouPagina Then
               Call supImprimeLinha(wTitulo, "<N>")
               Call supImprimeLinha("", "")
               Call supImprimeLinha(wCabecalho, "<N>")
            End If
            '
            Call supImprimeLinha(vLinha(cont).Texto, "")
         Next
      Catch ex As Exception
         ' An error before the print loop ends the report with only this message; lines already
         ' built are never printed.
         Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub
End Class
