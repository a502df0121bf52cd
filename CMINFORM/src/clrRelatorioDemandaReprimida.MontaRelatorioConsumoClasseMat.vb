' Builds a pending-demand report from a recordset of requisitions, keeping only rows whose
' delivered quantity is below the requested quantity. For each kept row it writes a detail line
' and adds the row's value to running totals for the current material, for the classification mask
' levels and for the whole report. When consecutive rows change material or classification, it
' first writes total lines for the group just closed. All lines are collected in the lTot array
' and then printed from the last element down, which puts each group total above its own details.
' Setting glbRelatorioCancelado stops either the building or the printing.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports CM.Comum
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SUControls

Partial Public Class clrRelatorioDemandaReprimida
  Inherits SULibrary.SUControlador


  ''' <summary>
  ''' Moves snpParametro from its first row to EOF and uses the ambient globals glbMascClasse,
  ''' glbMascLocal and glbSaltouPagina as well as the form's option and check controls; parAgrupa is
  ''' not read here.
  ''' </summary>
  Public Sub MontaRelatorioConsumoClasseMat(snpParametro As DAORecordset, parAgrupa As String)
    Dim intLinha As Integer
    Dim intQtd As Short
    Dim i As Short, j As Short
    Dim strClass As String = "", strMat As String = ""
    Dim strClassAnt As String = "", strMatAnt As String = ""
    Dim strSubTotal As String = ""
    Dim logPrimeiroProduto As String = ""
    ' Holds one running value subtotal per classification level; index i accumulates every row
    ' whose classification has at least i levels, and is cleared once that level's line is
    ' written.
    Dim vlrSubTotal() As Decimal
    Dim vlrTotalGeral As Decimal
    ' Holds report lines, each padded to 136 characters; intLinha always equals the upper bound,
    ' so each new line grows the array by one.
    Dim lTot() As typString
    Dim strAdicional As String = "", strChave As String = ""
    Dim sNivel As New VB6FixedString(30)
    Dim sChave As New VB6FixedString(30)
    Dim strTotal As String = ""
    Dim intMat As Integer
    Dim dblValorTotalMat As Decimal
    Dim dblQtdTotalMat As Decimal, dblQtdeTotalEntregueMat As Decimal, dblQtdeTotalDevolvidoMat As Decimal

    Try
      ' supTiraMascara returns the level count of the full classification mask in j, which sets
      ' the size of vlrSubTotal.
      glbSQL = supTiraMascara(glbMascClasse, j)

      ReDim vlrSubTotal(j)

      For i = 0 To j
        vlrSubTotal(i) = 0
      Next i

      snpParametro.MoveFirst()
      ' Index 1 is reserved for the grand total, which is written last; real lines start at index
      ' 3.
      intLinha = 2
      ReDim lTot(intLinha)
      ' "S" means no material group has been opened yet, so the first kept row opens one instead
      ' of closing a previous one.
      logPrimeiroProduto = "S"
      intMat = snpParametro("cdMaterial").Value
      dblValorTotalMat = 0
      Do While Not snpParametro.EOF

        ' Rows whose demand is fully met are skipped entirely, so they also leave intMat and the
        ' totals unchanged.
        If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then

          If glbRelatorioCancelado Then
            Exit Sub
          Else
            strClass = supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse)

            glbSQL = supTiraMascara(strClass, j)

            ' strClassAnt starts empty, so the first kept row always goes to the Else branch.
            If strClass = strClassAnt And intMat = snpParametro("cdMaterial").Value Then
              ' The value is made absolute and formatted to two decimals, then converted back
              ' under Option Strict Off; for example, -12.5 adds 12.5.
              dblValorTotalMat = dblValorTotalMat + VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
              dblQtdTotalMat = dblQtdTotalMat + CDec(snpParametro("qtdeRequisitada").Value)
              dblQtdeTotalEntregueMat = dblQtdeTotalEntregueMat + CDec(snpParametro("qtdeEntregue").Value)
              dblQtdeTotalDevolvidoMat = dblQtdeTotalDevolvidoMat + CDec(snpParametro("qtdeDevolvida").Value)
            Else
              If logPrimeiroProduto = "S" Then
                dblValorTotalMat = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                dblQtdTotalMat = snpParametro("qtdeRequisitada").Value
                dblQtdeTotalEntregueMat = snpParametro("qtdeEntregue").Value
                dblQtdeTotalDevolvidoMat = snpParametro("qtdeDevolvida").Value
                logPrimeiroProduto = "N"

              Else
                ' Closes the previous material: its line uses intMat and the totals collected so
                ' far, before they are reset to the current row.
                strSubTotal = VB6Methods.Format6(dblValorTotalMat, "#,##0.00", 0, 0)
                intLinha = intLinha + 1

                ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

                lTot(intLinha).Texto = Space(136)
                supMontaLinha(lTot(intLinha).Texto, Mid(VB6Methods.Format6(intMat, "000000", 0, 0) & " - " & funProcuraDaProduto(intMat, 0, 0), 1, 50), 50, "E", 8)
                supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdTotalMat, "#,##0.00", 0, 0), 15, "D", 48)
                supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdeTotalEntregueMat, "#,##0.00", 0, 0), 16, "D", 63)
                supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdTotalMat - dblQtdeTotalEntregueMat, "#,##0.00", 0, 0), 16, "D", 79)
                supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdeTotalDevolvidoMat, "#,##0.00", 0, 0), 16, "D", 95)
                supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)
                ' On a classification change, the deepest-level subtotal of the old classification
                ' is written; j is recomputed from strClassAnt so the correct slot is used.
                If strClass <> strClassAnt Then
                  glbSQL = supTiraMascara(strClassAnt, j)

                  strSubTotal = VB6Methods.Format6(vlrSubTotal(j), "#,##0.00", 0, 0)
                  intLinha = intLinha + 1

                  ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

                  lTot(intLinha).Texto = Space(136)
                  If chkTipoProduto0.Value = 1 Then
                    sChave.Value = strClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(strClassAnt, glbErro))
                  ElseIf chkTipoProduto1.Value = 1 Then
                    sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(strClassAnt, glbErro))
                  Else
                    sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(strClassAnt, glbErro))
                  End If

                  supMontaLinha(lTot(intLinha).Texto, sChave.Value, 32, "E", 2)
                  supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)
                End If
                ' Starts the new material group with the current row's values, mirroring the
                ' first-row initialisation.
                dblValorTotalMat = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                dblQtdTotalMat = snpParametro("qtdeRequisitada").Value
                dblQtdeTotalEntregueMat = snpParametro("qtdeEntregue").Value
                dblQtdeTotalDevolvidoMat = snpParametro("qtdeDevolvida").Value

                If strClass <> strClassAnt Then
                  strMat = strClass

                  strMatAnt = strClassAnt

                  glbSQL = supTiraMascara(strClassAnt, intQtd)

                  ' Clears the old classification's slots from its own depth upward, so deeper
                  ' levels start again from zero for the new classification.
                  For i = If(j = intQtd, j, intQtd) To VB6ArrayMethods.UBound6(vlrSubTotal, 1)
                    vlrSubTotal(i) = 0
                  Next i

                  ' Walks the shorter prefixes from deepest to shallowest; where the old and new
                  ' prefixes differ, that level has ended, so its subtotal is written and reset.
                  ' Shared prefixes keep accumulating.
                  For i = If(j = intQtd, j, intQtd) - 1 To 1 Step -1
                    strMat = supRetornaNNiveisMascara(strMat, i)
                    strMatAnt = supRetornaNNiveisMascara(strMatAnt, i)
                    If strMat <> strMatAnt Then
                      strSubTotal = VB6Methods.Format6(vlrSubTotal(i), "#,##0.00", 0, 0)
                      intLinha = intLinha + 1

                      ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

                      lTot(intLinha).Texto = Space(136)
                      If chkTipoProduto0.Value = 1 Then
                        sChave.Value = strMatAnt & " - " & funProcuradsClassificacao(supTiraMascara(strMatAnt, glbErro))
                      ElseIf chkTipoProduto1.Value = 1 Then
                        sChave.Value = strMatAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(strMatAnt, glbErro))
                      Else
                        sChave.Value = strMatAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(strMatAnt, glbErro))
                      End If

                      supMontaLinha(lTot(intLinha).Texto, sChave.Value, 32, "E", 2)
                      supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)

                      vlrSubTotal(i) = 0
                    End If
                  Next i

                End If
              End If

              ' Only this branch updates strClassAnt, which is enough because the If branch runs
              ' only when the classification is unchanged.
              strClassAnt = strClass

            End If

            ' The value passes through the same two-decimal rounding used for the totals, so
            ' detail values add up to their subtotals.
            strTotal = VB6Methods.Format6(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "#,##0.00", 0, 0)

            intLinha = intLinha + 1

            ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

            lTot(intLinha).Texto = Space(136)

            sNivel.Value = supEditaMascara(CStr(snpParametro("cdLocalizacao").Value), glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
            supMontaLinha(lTot(intLinha).Texto, Left(sNivel.Value, 32), 32, "E", 10)
            supMontaLinha(lTot(intLinha).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
            supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00", 0, 0), 15, "D", 48)
            supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 63)
            ' The repressed column is requested minus delivered; for example, 10 requested and 4
            ' delivered shows 6.00.
            supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 79)
            supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00", 0, 0), 16, "D", 95)
            supMontaLinha(lTot(intLinha).Texto, strTotal, 17, "D", 111)

            vlrTotalGeral = vlrTotalGeral + VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)

            ' j is set to the depth of the current classification, and the row value is added to
            ' every level from 1 to j; the end-of-data code later reuses this j.
            glbSQL = supTiraMascara(strClass, j)

            For i = 1 To j
              vlrSubTotal(i) = vlrSubTotal(i) + VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
            Next i

            ' Remembers the material so the next row can tell whether it continues the same group.
            intMat = snpParametro("cdMaterial").Value
          End If
        End If

        snpParametro.MoveNext()

      Loop

      ' Runs only if at least one row was kept; it closes the last material, its classification
      ' and every higher level, because no change of classification triggered them.
      If logPrimeiroProduto = "N" Then
      strSubTotal = VB6Methods.Format6(dblValorTotalMat, "#,##0.00", 0, 0)
      intLinha = intLinha + 1

      ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

      lTot(intLinha).Texto = Space(136)
      supMontaLinha(lTot(intLinha).Texto, Mid(VB6Methods.Format6(intMat, "000000", 0, 0) & " - " & funProcuraDaProduto(intMat, 0, 0), 1, 50), 50, "E", 8)
      supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdTotalMat, "#,##0.00", 0, 0), 15, "D", 48)
      supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdeTotalEntregueMat, "#,##0.00", 0, 0), 16, "D", 63)
      supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdTotalMat - dblQtdeTotalEntregueMat, "#,##0.00", 0, 0), 16, "D", 79)
      supMontaLinha(lTot(intLinha).Texto, VB6Methods.Format6(dblQtdeTotalDevolvidoMat, "#,##0.00", 0, 0), 16, "D", 95)
      supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)

      strSubTotal = VB6Methods.Format6(vlrSubTotal(j), "#,##0.00", 0, 0)
      intLinha = intLinha + 1

      ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

      lTot(intLinha).Texto = Space(136)
      If chkTipoProduto0.Value = 1 Then
        sChave.Value = strClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(strClassAnt, glbErro))
      ElseIf chkTipoProduto1.Value = 1 Then
        sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(strClassAnt, glbErro))
      Else
        sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(strClassAnt, glbErro))
      End If

      supMontaLinha(lTot(intLinha).Texto, sChave.Value, 32, "E", 2)
      supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)

      ' strClassAnt is shortened one level per pass, so each line shows the prefix whose subtotal
      ' it reports.
      For i = j - 1 To 1 Step -1
        strSubTotal = VB6Methods.Format6(vlrSubTotal(i), "#,##0.00", 0, 0)
        strClassAnt = supRetornaNNiveisMascara(strClassAnt, i)

        intLinha = intLinha + 1

        ReDim Preserve lTot(VB6ArrayMethods.UBound6(lTot, 1) + 1)

        lTot(intLinha).Texto = Space(136)

        If chkTipoProduto0.Value = 1 Then
          sChave.Value = strClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(strClassAnt, glbErro))
        ElseIf chkTipoProduto1.Value = 1 Then
          sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(strClassAnt, glbErro))
        Else
          sChave.Value = strClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(strClassAnt, glbErro))
        End If

        supMontaLinha(lTot(intLinha).Texto, sChave.Value, 32, "E", 2)
        supMontaLinha(lTot(intLinha).Texto, strSubTotal, 17, "D", 111)
      Next i
      End If

      ' The grand total overwrites slot 1, so it prints after all data lines, because printing
      ' runs from the highest index down to 0.
      strTotal = VB6Methods.Format6(vlrTotalGeral, "#,##0.00", 0, 0)
      lTot(1).Texto = Space(136)

      supMontaLinha(lTot(1).Texto, "TOTAL GERAL", 32, "E", 2)
      supMontaLinha(lTot(1).Texto, strTotal, 17, "D", 111)
      ' Printing in reverse undoes the build order, in which group totals were appended after
      ' their details.
      For intLinha = VB6ArrayMethods.UBound6(lTot, 1) To 0 Step -1

        If glbRelatorioCancelado Then
          Exit For
        End If

        strAdicional = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"

        strChave = " CLASSIFICAÇÃO/MATERIAL/REQUISITANTE    UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"

        If optTipoValores1.Value = True Then
          strAdicional = strAdicional & " - VALORES MÉDIOS DO PERÍODO"
        End If

        ' The header and column titles are printed only when the print layer reports a page break,
        ' so they repeat on each page.
        If glbSaltouPagina Then
          supImprimeLinha(strAdicional, "<N>")
          supImprimeLinha("", "")
          supImprimeLinha(strChave, "<N>")
        End If

        supImprimeLinha(lTot(intLinha).Texto, "")

      Next

    Catch er As Exception
      ' Any exception ends the report and shows the translated error text as a critical message.
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try

  End Sub

End Class
