' Builds an ABC-curve consumption report from a recordset, grouped by material or by requesting
' location, and writes chart points for the material grouping to Grafico.txt. One pass totals
' Valor, which later becomes the denominator of every percentage. A second pass groups contiguous
' rows by code and buffers fixed-width lines in vtpStr, appending each group's summary line after
' that group's detail lines. For the location grouping it also keeps per-level running totals so
' that parent locations get subtotal lines. A last loop prints the buffered lines, repeating the
' title and column headers whenever glbSaltouPagina is set.
Imports SULibrary
Imports [AS].Comum

Partial Public Class clrRelatorioConsumo
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' parAgrupa selects the grouping: "MATERIAL" groups by cdMaterial, and any other value groups
    ''' by the masked cdLocalizacao, with the level subtotals only for "REQUISITANTE". Rows sharing
    ''' a code must be adjacent in snpParametro, because a group ends as soon as the code differs
    ''' from the previous row's code.
    ''' </summary>
    Public Sub MontaCurvaABCMaterialAlmox(snpParametro As VBLibrary.DAORecordset, parAgrupa As String)

        Dim vlngSaltoAtual As Short
        Dim vlngSaltoAtual1 As Short
        Dim vlngSaltoAtual2 As Short
        Dim vstrCodigoAtual As String = ""
        Dim vstrCodigoAnterior As String = ""
        Dim vstrCdLocalAtual As String = ""
        Dim vstrCdLocalAnterior As String = ""
        Dim vstrCdMaterialAtual As String
        Dim vstrCdMaterialAnterior As String
        ' Buffer of report lines; each entry's Texto is a 136-space string that supMontaLinha
        ' fills at fixed columns, and printing starts at index 1 and skips entries that are still
        ' blank.
        Dim vtpStr() As Global.CM.Comum.typString
        Dim vIntSaltoAtual1 As Short
        Dim vIntSaltoAtual2 As Short
        Dim vstrSaltoAnterior As String
        Dim vStrSaltoAnterior2 As String = ""
        Dim vStrQueb As String = ""
        Dim vldblValorMat As Decimal
        Dim vldblValorMat1 As Decimal
        Dim volValorLocal As Decimal
        ' One running total per location level, indexed by the level count that follows each
        ' supTiraMascara call; each row's Valor is added to its own level and every level above
        ' it.
        Dim vldblValorMatTotal() As Decimal
        Dim vlngSaltoAnterior As Short
        Dim vstrSeq As String = ""
        ' The fixed lengths of 30, 24 and 6 characters are the widths used for the location
        ' description, material description and material code placed on the lines.
        Dim vstrDescLoc As VBLibrary.VB6FixedString = New VBLibrary.VB6FixedString(30)
        Dim vstrDescMat As VBLibrary.VB6FixedString = New VBLibrary.VB6FixedString(24)
        Dim vstrCodMat As VBLibrary.VB6FixedString = New VBLibrary.VB6FixedString(6)
        Dim volValorItem As Decimal
        Dim volValorAcum As Decimal
        Dim volQtd As Decimal
        Dim locQtdeRequisitada As Decimal
        Dim locQtdeDevolvida As Decimal
        Dim vintTotItem As Integer
        Dim vldblTotValor As Decimal
        Dim vstrPontos As String = ""
        Dim vInfoFile As Short = 0
        ' Holds the dtAno of the last row read, because after the main loop the recordset is at
        ' EOF and the final location footers can no longer read the field.
        Dim vvarAnoAnterior As Object = Nothing

        Try

            ' The mask for all levels is stripped once so that vlngSaltoAtual1 gives the deepest
            ' level, which sets the upper bound of the per-level totals; every slot starts at
            ' zero.
            If parAgrupa = "REQUISITANTE" Then
                SULibrary.modSULIB.glbSQL = supTiraMascara(modXLIB.glbMascLocal, vlngSaltoAtual1)
                ReDim vldblValorMatTotal(vlngSaltoAtual1)
                For vlngSaltoAtual2 = 0 To vlngSaltoAtual1
                    vldblValorMatTotal(vlngSaltoAtual2) = 0
                Next
            End If
            snpParametro.MoveFirst()

            ' Line writing starts at index vIntSaltoAtual1 + 1 = 3 while the array bound begins at
            ' 5, and both grow by one for each line, so the entries below 3 and the last three
            ' entries stay blank and are skipped when printing.
            vIntSaltoAtual1 = 2
            ReDim vtpStr(vIntSaltoAtual1)
            vStrQueb = "S"

            ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 3)
            vIntSaltoAtual2 = vIntSaltoAtual1 + 2

            vlngSaltoAtual = snpParametro.Fields("cdAlmoxarifado").Value

            volValorItem = 0
            vintTotItem = 0
            vldblTotValor = 0
            ' First pass: the grand total of Valor is the base for the "% Valor" and "% do Total"
            ' figures, so it must be complete before any line is built.
            While Not snpParametro.EOF
                vldblTotValor = vldblTotValor + snpParametro.Fields("Valor").Value
                snpParametro.MoveNext()
            End While

            ' A zero total ends the run before the chart file is opened and before any division by
            ' vldblTotValor takes place.
            If vldblTotValor = 0 Then
                supSMsgBox("Não houve consumo no período!", vbExclamation)
                snpParametro.Close()
                Exit Sub
            End If

            'Arquivo para montar o gráfico
            vInfoFile = VBLibrary.VB6FileMethods.FreeFile6(0)
            ' Append mode adds a new titled block to Grafico.txt on each run instead of replacing
            ' earlier content.
            VBLibrary.VB6FileMethods.FileOpen6(vInfoFile, supCaminhoAplicacao() & "\Grafico.txt", OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)

            ' The first two lines of the chart block are the period title and the "% Itens;%
            ' Valor" column names; each material group later adds one "items%;accumulated%" line.
            vstrPontos = "Análise de Consumo pela Curva ABC - Período: " & Me.locdtInicial & " até " & Me.locdtFinal

            VBLibrary.VB6FileMethods.FilePrintLine6(vInfoFile, vstrPontos)
            vstrPontos = "% Itens;% Valor"
            VBLibrary.VB6FileMethods.FilePrintLine6(vInfoFile, vstrPontos)

            snpParametro.MoveFirst()

            volValorAcum = 0

            While Not snpParametro.EOF

                'Verifica se foi solicitado CANCELAR na impressão do relatório
                If glbRelatorioCancelado Then
                    ' When cancelled mid-pass, the chart file is closed and nothing from the
                    ' buffer is printed.
                    VBLibrary.VB6FileMethods.FileClose6(vInfoFile)
                    Exit Sub
                End If

                ' The grouping key: the material code zero-padded to six digits, for example 42
                ' becomes "000042", or the location code with the location mask applied.
                If parAgrupa = "MATERIAL" Then
                    vstrCodigoAtual = VBLibrary.VB6Methods.Format6(snpParametro.Fields("cdMaterial").Value, "000000", 0, 0)
                Else
                    vstrCodigoAtual = supEditaMascara(snpParametro.Fields("cdLocalizacao").Value, modXLIB.glbMascLocal)
                End If

                ' vlngSaltoAtual1 is taken here as the current code's level; the group-break code
                ' below reuses the variable for the previous code's level before it is set again
                ' for the current code.
                If parAgrupa = "REQUISITANTE" Then
                    SULibrary.modSULIB.glbSQL = supTiraMascara(vstrCodigoAtual, vlngSaltoAtual1)
                End If


                ' Same code as the previous row: the row only adds to the open group's totals and
                ' no summary line is written yet.
                If vstrCodigoAtual = vstrCodigoAnterior Then

                    ' Material value and quantity totals are kept only outside the "REQUISITANTE"
                    ' grouping; that grouping takes its group value from vldblValorMatTotal.
                    If parAgrupa <> "REQUISITANTE" Then
                        vldblValorMat = vldblValorMat + VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                        locQtdeRequisitada = locQtdeRequisitada + CDec(snpParametro.Fields("qtdeRequisitada").Value)
                        locQtdeDevolvida = locQtdeDevolvida + CDec(snpParametro.Fields("qtdeDevolvida").Value)
                    End If

                    volValorItem = volValorItem + VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)

                Else

                    ' vStrQueb is "S" only until the first row has been handled, so the first code
                    ' seeds the totals without writing a summary line for the empty previous code.
                    If vStrQueb = "S" Then
                        If parAgrupa <> "REQUISITANTE" Then
                            vldblValorMat = VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                            locQtdeRequisitada = snpParametro.Fields("qtdeRequisitada").Value
                            locQtdeDevolvida = snpParametro.Fields("qtdeDevolvida").Value
                        End If
                        volValorItem = VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                        vStrQueb = "N"
                    Else
                        ' The group that just ended is summarized using the previous code: its
                        ' level selects which per-level total becomes the line's value.
                        If parAgrupa = "REQUISITANTE" Then
                            SULibrary.modSULIB.glbSQL = supTiraMascara(vstrCodigoAnterior, vlngSaltoAtual1)
                            volValorLocal = vldblValorMatTotal(vlngSaltoAtual1)
                        Else
                            volValorLocal = vldblValorMat
                        End If

                        ' Writes the summary line of the finished group; because it is written
                        ' when the next group's first row arrives, it comes after that group's
                        ' detail lines.
                        vIntSaltoAtual1 = vIntSaltoAtual1 + 1
                        ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 1)

                        vtpStr(vIntSaltoAtual1).Texto = Space(136)

                        If parAgrupa = "MATERIAL" Then
                            vstrDescMat.Value = funProcuraDaProduto(Val(vstrCodigoAnterior), 0, 0)
                            vstrCodMat.Value = vstrCodigoAnterior
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrCodMat.Value & "  " & vstrDescMat.Value, 32, "E", 2)
                            ' vintTotItem counts the rows already read, so it equals the rows of
                            ' all finished groups. For example, with 10 rows and a first group of
                            ' 3 rows, the break on row 4 gives 3 / 10 * 100 = 30.00 in "% Itens".
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((vintTotItem / snpParametro.RecordCount) * 100), "#,##0.00", 0, 0), 6, "D", 48)
                            'Monta string para mostrar pontos do gráfico
                            vstrPontos = VBLibrary.VB6Methods.Format6(((vintTotItem / snpParametro.RecordCount) * 100), "#,##0.00", 0, 0)
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 53)
                            ' Group value as a share of the grand total, followed by the running
                            ' accumulated value and its share, which together form the ABC curve;
                            ' the accumulated share is also written as the chart point's second
                            ' field.
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((volValorLocal / vldblTotValor) * 100), "#,##0.00", 0, 0), 17, "D", 71)
                            volValorAcum = volValorAcum + volValorLocal
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorAcum, "#,##0.00", 0, 0), 17, "D", 88)
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((volValorAcum / vldblTotValor) * 100), "#,##0.00", 0, 0), 17, "D", 105)
                            'Concatena a % acumulada
                            vstrPontos = vstrPontos & ";" & VBLibrary.VB6Methods.Format6(((volValorAcum / vldblTotValor) * 100), "#,##0.00", 0, 0)
                            VBLibrary.VB6FileMethods.FilePrintLine6(vInfoFile, vstrPontos)
                        Else
                            ' Location summary line: the description comes from the stripped
                            ' previous code, and the year is read from the current row, which
                            ' already belongs to the next group.
                            vstrDescLoc.Value = vstrCodigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(vstrCodigoAnterior, modRotinas.glbErro), snpParametro.Fields("dtAno").Value)
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrDescLoc.Value, 32, "E", 2)
                            supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 111)
                        End If

                        If parAgrupa = "REQUISITANTE" Then
                            If supRetornaNNiveisMascara(vstrCodigoAtual, vlngSaltoAtual1) <> supRetornaNNiveisMascara(vstrCodigoAnterior, vlngSaltoAtual1) Then
                                vldblValorMatTotal(vlngSaltoAtual1) = VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                            End If
                        Else
                            vldblValorMat = VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                            locQtdeRequisitada = snpParametro.Fields("qtdeRequisitada").Value
                            locQtdeDevolvida = snpParametro.Fields("qtdeDevolvida").Value
                        End If

                        If parAgrupa = "REQUISITANTE" Then

                            vstrCdLocalAtual = vstrCodigoAtual
                            vstrCdLocalAnterior = vstrCodigoAnterior

                            ' vlngSaltoAnterior receives the level of the location that just
                            ' ended, which is used both for clearing totals and for closing parent
                            ' levels.
                            SULibrary.modSULIB.glbSQL = supTiraMascara(vstrCodigoAnterior, vlngSaltoAnterior)

                            ' When the department changes, the previous code's level and
                            ' everything deeper are cleared, so the next department starts from
                            ' zero at those levels. If the next department lies under the
                            ' previous one, the previous code's own level is kept.
                            For vlngSaltoAtual2 = If(supRetornaNNiveisMascara(vstrCdLocalAtual, vlngSaltoAnterior) = supRetornaNNiveisMascara(vstrCdLocalAnterior, vlngSaltoAnterior), vlngSaltoAnterior + 1, vlngSaltoAnterior) To VBLibrary.VB6ArrayMethods.UBound6(vldblValorMatTotal, 1)
                                vldblValorMatTotal(vlngSaltoAtual2) = 0
                            Next

                            ' Walks from one level above the finished location up to level 1. At
                            ' each level where the two codes' prefixes differ, the parent location
                            ' has also ended, so its subtotal line is written and its total reset.
                            ' Processing stops changing lines at the first shared ancestor.
                            For vlngSaltoAtual2 = If(vlngSaltoAtual1 = vlngSaltoAnterior, vlngSaltoAtual1, vlngSaltoAnterior) - 1 To 1 Step -1

                                ' The codes are cut down one level at each step, so each
                                ' comparison uses the result of the previous cut.
                                vstrCdLocalAtual = supRetornaNNiveisMascara(vstrCdLocalAtual, vlngSaltoAtual2)
                                vstrCdLocalAnterior = supRetornaNNiveisMascara(vstrCdLocalAnterior, vlngSaltoAtual2)

                                If vstrCdLocalAtual <> vstrCdLocalAnterior Then
                                    vstrDescLoc.Value = vstrCdLocalAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(vstrCdLocalAnterior, modRotinas.glbErro), snpParametro.Fields("dtAno").Value)
                                    volValorLocal = vldblValorMatTotal(vlngSaltoAtual2)

                                    vIntSaltoAtual1 = vIntSaltoAtual1 + 1
                                    ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 1)
                                    vtpStr(vIntSaltoAtual1).Texto = Space(136)

                                    supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrDescLoc.Value, 32, "E", 2)
                                    supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 111)
                                    vldblValorMatTotal(vlngSaltoAtual2) = 0
                                End If

                            Next vlngSaltoAtual2

                        End If

                    End If

                    ' The current code becomes the reference for the next row's group comparison.
                    vstrCodigoAnterior = vstrCodigoAtual
                    vlngSaltoAtual = snpParametro.Fields("cdAlmoxarifado").Value

                End If

                ' One detail line is added for every row. In the material grouping nothing is
                ' written onto it, so it stays blank and is skipped when printing.
                volValorLocal = snpParametro.Fields("Valor").Value
                vIntSaltoAtual1 = vIntSaltoAtual1 + 1
                ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 1)
                vtpStr(vIntSaltoAtual1).Texto = Space(136)

                If parAgrupa = "MATERIAL" Then
                    vstrDescLoc.Value = supEditaMascara(snpParametro.Fields("cdLocalizacao").Value, modXLIB.glbMascLocal) & " - " & snpParametro.Fields("dsLocalizacao").Value
                Else
                    ' Location grouping detail: the material code and at most 32 characters of the
                    ' description, indented at column 10 under the location lines.
                    vstrCodMat.Value = VBLibrary.VB6Methods.Format6(snpParametro.Fields("cdMaterial").Value, "000000", 0, 0)
                    vstrDescMat.Value = snpParametro.Fields("daMaterial").Value
                    vvarAnoAnterior = snpParametro.Fields("dtAno").Value
                    supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrCodMat.Value & "  " & Microsoft.VisualBasic.Left(vstrDescMat.Value, 32), 32, "E", 10)
                End If

                vldblValorMat1 = vldblValorMat1 + snpParametro.Fields("Valor").Value

                If parAgrupa = "REQUISITANTE" Then
                    ' The current row's level is computed again here, because the break handling
                    ' above may have left vlngSaltoAtual1 at the previous code's level.
                    SULibrary.modSULIB.glbSQL = supTiraMascara(vstrCodigoAtual, vlngSaltoAtual1)
                    For vlngSaltoAtual2 = vlngSaltoAtual1 To 1 Step -1
                        vldblValorMatTotal(vlngSaltoAtual2) = vldblValorMatTotal(vlngSaltoAtual2) + VBLibrary.VB6Methods.Format6(snpParametro.Fields("Valor").Value, "0.00", 0, 0)
                    Next
                End If

                snpParametro.MoveNext()

                ' The count rises after MoveNext, so at a group break it does not include the row
                ' that opens the new group.
                vintTotItem = vintTotItem + 1


            End While
            ' After the loop, the last group has not been summarized yet, because no following row
            ' caused a break.
            If parAgrupa = "REQUISITANTE" Then
                volValorLocal = vldblValorMatTotal(vlngSaltoAtual1)
            Else
                volValorLocal = vldblValorMat
            End If

            vIntSaltoAtual1 = vIntSaltoAtual1 + 1
            ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 1)
            vtpStr(vIntSaltoAtual1).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then
                vstrCodMat.Value = vstrCodigoAnterior
                vstrDescMat.Value = funProcuraDaProduto(Val(vstrCodigoAnterior), 0, 0)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrCodMat.Value & "  " & vstrDescMat.Value, 32, "E", 2)
                ' All rows have now been counted, so vintTotItem equals RecordCount and the final
                ' "% Itens" point is 100.00.
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((vintTotItem / snpParametro.RecordCount) * 100), "#,##0.00", 0, 0), 6, "D", 48)
                'Monta string para mostrar pontos do gráfico
                vstrPontos = VBLibrary.VB6Methods.Format6(((vintTotItem / snpParametro.RecordCount) * 100), "#,##0.00", 0, 0)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 53)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((volValorLocal / vldblTotValor) * 100), "#,##0.00", 0, 0), 17, "D", 71)
                volValorAcum = volValorAcum + volValorLocal
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorAcum, "#,##0.00", 0, 0), 17, "D", 88)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(((volValorAcum / vldblTotValor) * 100), "#,##0.00", 0, 0), 17, "D", 105)
                'Concatena a % acumulada
                vstrPontos = vstrPontos & ";" & VBLibrary.VB6Methods.Format6(((volValorAcum / vldblTotValor) * 100), "#,##0.00", 0, 0)
                VBLibrary.VB6FileMethods.FilePrintLine6(vInfoFile, vstrPontos)
            Else
                ' The recordset is at EOF here, so the year comes from vvarAnoAnterior, kept from
                ' the last row read.
                vstrDescLoc.Value = vstrCodigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(vstrCodigoAnterior, modRotinas.glbErro), vvarAnoAnterior)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrDescLoc.Value, 32, "E", 2)
                supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 111)
            End If

            If parAgrupa = "REQUISITANTE" Then

                ' Closes every parent level of the last location, from one level above it up to
                ' level 1. Each level's accumulated total is written under the code cut down to
                ' that level.
                For vlngSaltoAtual2 = vlngSaltoAtual1 - 1 To 1 Step -1
                    vstrCodigoAnterior = supRetornaNNiveisMascara(vstrCodigoAnterior, vlngSaltoAtual2)
                    vstrDescLoc.Value = vstrCodigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(vstrCodigoAnterior, modRotinas.glbErro), vvarAnoAnterior)
                    volValorLocal = vldblValorMatTotal(vlngSaltoAtual2)

                    vIntSaltoAtual1 = vIntSaltoAtual1 + 1
                    ReDim Preserve vtpStr(VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1) + 1)
                    vtpStr(vIntSaltoAtual1).Texto = Space(136)

                    supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, vstrDescLoc.Value, 32, "E", 2)
                    supMontaLinha(vtpStr(vIntSaltoAtual1).Texto, VBLibrary.VB6Methods.Format6(volValorLocal, "#,##0.00", 0, 0), 17, "D", 111)
                Next

            End If

            volValorLocal = vldblValorMat1

            ' Printing pass over the buffer; a cancel stops the loop, but the closing rule is
            ' still printed and the chart file is still closed.
            For vIntSaltoAtual1 = 1 To VBLibrary.VB6ArrayMethods.UBound6(vtpStr, 1)

                'Verifica se foi solicitado CANCELAR na impressão do relatório
                If glbRelatorioCancelado Then Exit For

                If parAgrupa = "REQUISITANTE" Then
                    vstrSeq = "AGRUPADO POR REQUISITANTE/MATERIAL"
                    vstrSaltoAnterior = " REQUISITANTE/MATERIAL                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"

                Else
                    vstrSeq = "Análise de Consumo pela Curva ABC"
                End If

                ' When optTipoValores1 is selected, the title notes that the values are period
                ' averages.
                If optTipoValores1.Value Then
                    vstrSeq = vstrSeq & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' Whenever glbSaltouPagina is true before a line, the filter lines, title and
                ' column headers are printed again ahead of it.
                If glbSaltouPagina Then
                    If Trim(mskcdLocalReduzido.Text) <> "" Then
                        ' The filter lines appear only when the reduced location or class fields
                        ' are filled in. The lookup result loses its first character through
                        ' Mid(..., 2), and the whole line is cut to 130 characters.
                        vstrSaltoAnterior2 = "ÓRGÃO REQUISITANTE: " & Mid(funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), Year(mskdtInicial.FormattedText), "TODOS"), 2)
                        Call supImprimeLinha(Microsoft.VisualBasic.Left(vstrSaltoAnterior2, 130), "")
                    End If
                    If Trim(mskcdClasseReduzido.Text) <> "" Then
                        vstrSaltoAnterior2 = "CLASSIFICAÇÃO: " & Mid(funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text)), 2)
                        Call supImprimeLinha(Microsoft.VisualBasic.Left(vstrSaltoAnterior2, 130), "")
                    End If

                    Call supImprimeLinha(vstrSeq, "<N>")
                    Call supImprimeLinha("", "")
                    If parAgrupa = "REQUISITANTE" Then
                        Call supImprimeLinha(vstrSaltoAnterior, "<N>")
                    Else
                        vstrSaltoAnterior2 = " MATERIAL                                       Item                     CONSUMO                          ACUMULADO"
                        Call supImprimeLinha(vstrSaltoAnterior2, "<N>")
                        vstrSaltoAnterior2 = "                                                   %            Valor        % do Total            Valor       % do Total"
                        Call supImprimeLinha(vstrSaltoAnterior2, "<N>")
                    End If
                    vstrSaltoAnterior2 = " ------------------------------------------------------------------------------------------------------------------------"
                    Call supImprimeLinha(vstrSaltoAnterior2, "<N>")

                End If
                ' Blank buffer entries, such as the unused slots and the material-grouping detail
                ' lines, are not printed.
                If Trim(vtpStr(vIntSaltoAtual1).Texto) <> "" Then
                    supImprimeLinha(vtpStr(vIntSaltoAtual1).Texto, "")
                End If
            Next vIntSaltoAtual1

            ' The bottom rule is printed after the last line, and also after a cancel that ended
            ' the loop.
            vstrSaltoAnterior2 = " ------------------------------------------------------------------------------------------------------------------------"
            supImprimeLinha(vstrSaltoAnterior2, "<N>")

            VBLibrary.VB6FileMethods.FileClose6(vInfoFile)

        Catch e As Exception

            ' Any failure is reported as a translated error message instead of being raised to the
            ' caller.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ' vInfoFile stays 0 until FreeFile6 returns a handle, so an error before the chart
            ' file is opened skips the close.
            If vInfoFile <> 0 Then VBLibrary.VB6FileMethods.FileClose6(vInfoFile)

        End Try

    End Sub

End Class
