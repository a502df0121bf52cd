' Builds and prints a material-consumption report from a recordset of request rows, grouped by
' material or by project, with a control break on the grouping key. One pass over the rows fills
' an array of 136-character lines. Each row adds a detail line, and each change of key adds a
' summary line for the group just finished, so in the array a group's summary comes after its
' details. The array is then printed backwards, which puts each summary above its details and the
' grand total, kept in slot 1, after every group. Header lines come from the form's controls and
' are printed again whenever glbSaltouPagina is set.
Imports CM.Comum
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports CM.Comum.modPROCURA
Imports SULibrary
Imports SULibrary.modSULIB
Imports [AS].Comum.modPROCURA
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VB6 = VBLibrary.VB6Methods

Partial Public Class clrRelatorioConsumoProjeto
    Inherits SULibrary.SUControlador


    '----------------------------------------------------------------------------
    '-- geração do relatório
    '----------------------------------------------------------------------------
    Public Sub MontaRelatorioConsumoMaterial(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)
        ' Running value total of the group under way. It is seeded from the group's first row and
        ' written out as a summary line when the key changes, together with the three quantity
        ' accumulators below.
        Dim vTotalZone As Decimal
        Dim vRegistro As String
        Dim vRegistroAnterior As String
        Dim vTitulo1 As String
        Dim vTitulo2 As String
        ' Fixed-length holders: the 6-digit material code and its description, which is cut to 23
        ' characters no matter what Left asks for later.
        Dim vMaterial As New VB6FixedString(23)
        Dim vMaterial2 As New VB6FixedString(6)
        Dim vQtdeRequisitada As Decimal
        Dim vQtdeEntregue As Decimal
        Dim vQtdeDevolvida As Decimal
        ' Report lines in build order; the output loop reads them from the highest index down.
        Dim vTotais() As typString
        Dim i As Integer
        Dim vValor As String
        Dim vPrimeiraLinha As String
        Dim vTotalGeral As Decimal
        Dim vUnidadeGestora As Integer
        Dim vAlmoxarifado As Short
        ' "S" until the first row has seeded the accumulators, so the first change of key does not
        ' emit a summary for an empty previous group.
        Dim vControle As String
        Dim vTituloProjeto As String


        Try

            snpParametro.MoveFirst()

            ' Slots 0 to 2 are set aside before any row is read; slot 1 later receives the grand
            ' total, and appended lines start at index 3.
            i = 2
            ReDim vTotais(i)

            vControle = "S"

            ' Unit and warehouse are taken from the first row only, and only when a warehouse code
            ' was typed; the page header shows them under the same condition.
            If mskCdAlmoxarifado.Text <> "" AndAlso Not snpParametro.EOF Then

                vUnidadeGestora = snpParametro("cdUnidadeGestora").Value
                vAlmoxarifado = snpParametro("cdAlmoxarifado").Value

            End If

            While Not snpParametro.EOF
                ' A cancel stops reading rows, but the closing summary and the grand total are
                ' still built from the rows already read.
                If glbRelatorioCancelado Then Exit While

                ' The material key is padded to six digits, so it compares as text and later fills
                ' the 6-character code field exactly.
                If parAgrupa = "MATERIAL" Then
                    vRegistro = VB6.Format6((snpParametro("cdMaterial").Value), "000000", 0, 0)
                Else
                    vRegistro = snpParametro("cdProjeto").Value
                End If

                If vRegistro = vRegistroAnterior Then 'regra de quebra do auxiliar
                    ' Values are stored negative and are flipped for the report; rounding through
                    ' "0.00" keeps two decimals, e.g. -1234.567 becomes 1234.57.
                    vTotalZone = vTotalZone + VB6.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)

                    vQtdeRequisitada = vQtdeRequisitada + CDec(snpParametro("qtdeRequisitada").Value)
                    vQtdeEntregue = vQtdeEntregue + CDec(snpParametro("qtdeEntregue").Value)
                    vQtdeDevolvida = vQtdeDevolvida + CDec(snpParametro("qtdeDevolvida").Value)

                Else

                    ' Example with keys A, A, B: row 1 seeds the totals, row 2 adds to them, and
                    ' row 3 emits A's summary and then reseeds with B's figures.
                    If vControle = "S" Then
                        vTotalZone = VB6.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                        vQtdeRequisitada = (snpParametro("qtdeRequisitada").Value)
                        vQtdeEntregue = (snpParametro("qtdeEntregue").Value)
                        vQtdeDevolvida = (snpParametro("qtdeDevolvida").Value)
                        vControle = "N"

                    Else

                        ' Grouped format first; when it is longer than 16 characters the ungrouped
                        ' format is used instead.
                        vValor = VB6.Format6(vTotalZone, "#,##0.00", 0, 0)
                        If Len6(vValor) > 16 Then
                            vValor = VB6.Format6(vTotalZone, "0.00", 0, 0)
                        End If

                        ' The summary for the previous key is appended before the current row's
                        ' detail line, so after the reverse print it sits above that group's
                        ' details.
                        i = i + 1
                        ReDim Preserve vTotais(UBound6(vTotais, 1) + 1)

                        vTotais(i).Texto = Space(136)

                        If parAgrupa = "MATERIAL" Then

                            ' Material summaries begin at position 2 and detail lines at position
                            ' 9, which indents the details under their summary.
                            vMaterial.Value = funProcuraDaProduto(Val(vRegistroAnterior), 0, 0)
                            vMaterial2.Value = vRegistroAnterior
                            supMontaLinha(vTotais(i).Texto, vMaterial2.Value + "  " + Left(vMaterial.Value, 31), 31, "E", 2)

                            supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeRequisitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 48)
                            supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 60)
                            ' The REPRIMIDO column is requested minus delivered, e.g. 10 requested
                            ' and 7 delivered prints 3.
                            supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeRequisitada - vQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 72)
                            supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 84)

                        Else
                            vTituloProjeto = vRegistroAnterior + " - " + funProcuraDsProjeto(CInt(vRegistroAnterior))
                            supMontaLinha(vTotais(i).Texto, vTituloProjeto, 132, "E", 2)
                        End If

                        supMontaLinha(vTotais(i).Texto, vValor, 14, "D", 96)

                        ' The current row opens the new group, so its own figures replace the old
                        ' totals rather than being added to them.
                        vTotalZone = VB6.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                        vQtdeRequisitada = (snpParametro("qtdeRequisitada").Value)
                        vQtdeEntregue = (snpParametro("qtdeEntregue").Value)
                        vQtdeDevolvida = (snpParametro("qtdeDevolvida").Value)
                    End If

                    ' The previous key changes only on a break, so rows that follow with the same
                    ' key keep adding to the same group.
                    vRegistroAnterior = vRegistro

                End If

                ' Every row, including the first row of a group, also gets its own detail line
                ' holding that row's figures.
                vValor = VB6.Format6(snpParametro("Valor").Value * -1, "#,##0.00", 0, 0)
                If Len6(vValor) > 16 Then
                    vValor = VB6.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                End If

                i = i + 1
                ReDim Preserve vTotais(UBound6(vTotais, 1) + 1)

                vTotais(i).Texto = Space(136)

                If parAgrupa = "MATERIAL" Then

                    ' In material grouping each detail line names the project, and in project
                    ' grouping it names the material, matching the column titles.
                    vTituloProjeto = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)

                    supMontaLinha(vTotais(i).Texto, Left(vTituloProjeto, 31), 31, "E", 9)

                Else
                    vMaterial2.Value = VB6.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
                    vMaterial.Value = snpParametro("daMaterial").Value
                    supMontaLinha(vTotais(i).Texto, vMaterial2.Value + "  " + Left(vMaterial.Value, 31), 31, "E", 9)
                End If

                supMontaLinha(vTotais(i).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 48)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 60)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 72)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 84)
                supMontaLinha(vTotais(i).Texto, vValor, 14, "D", 96)

                ' The stock balance is looked up per material for the warehouse typed on the form
                ' and printed at position 110, the column that the SALDO title adds.
                If chkImprimirSaldo.Enabled = True And chkImprimirSaldo.Value = 1 Then
                    glbSQL = funProcuraQtdeSaldo(Val(mskCdAlmoxarifado.Text), snpParametro("cdMaterial").Value)
                    supMontaLinha(vTotais(i).Texto, VB6.Format6(glbSQL, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 110)
                End If

                ' The grand total adds each row's negated value after grouped formatting, unlike
                ' group totals, which use "0.00".
                vTotalGeral = vTotalGeral + VB6.Format6((snpParametro("Valor").Value * -1), "#,##0.00", 0, 0)

                snpParametro.MoveNext()
            End While

            ' The last group never meets a change of key inside the loop, so its summary is
            ' written here. With an empty recordset the loop never runs, and this line is still
            ' built from the empty previous key and zero totals.
            vValor = VB6.Format6(vTotalZone, "#,##0.00", 0, 0)
            If Len6(vValor) > 16 Then
                vValor = VB6.Format6(vTotalZone, "0.00", 0, 0)
            End If

            i = i + 1
            ReDim Preserve vTotais(UBound6(vTotais, 1) + 1)

            vTotais(i).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then

                vMaterial2.Value = vRegistroAnterior

                vMaterial.Value = funProcuraDaProduto(Val(vRegistroAnterior), 0, 0)
                supMontaLinha(vTotais(i).Texto, vMaterial2.Value + "  " + vMaterial.Value, 31, "E", 2)

                supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeRequisitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 48)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 60)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeRequisitada - vQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 72)
                supMontaLinha(vTotais(i).Texto, VB6.Format6(vQtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Nenhum), 0, 0), 12, "D", 84)
            Else
                vTituloProjeto = vRegistroAnterior + " - " + funProcuraDsProjeto(Val(vRegistroAnterior))
                supMontaLinha(vTotais(i).Texto, vTituloProjeto, 132, "E", 2)
            End If

            supMontaLinha(vTotais(i).Texto, vValor, 14, "D", 96)

            vValor = VB6.Format6(vTotalGeral, "#,##0.00", 0, 0)
            If Len6(vValor) > 16 Then
                vValor = VB6.Format6(vTotalGeral, "0.00", 0, 0)
            End If

            ' Slot 1 is printed after every group because the output loop runs backwards.
            vTotais(1).Texto = Space(136)
            ' With the per-day break on, the total label includes the day passed in parDia.
            If chkQuebraDia.Value = 1 Then
                supMontaLinha(vTotais(1).Texto, "TOTAL GERAL DO DIA " + parDia, 29, "E", 2)
                supMontaLinha(vTotais(1).Texto, vValor, 17, "D", 111)
            Else
                supMontaLinha(vTotais(1).Texto, "TOTAL GERAL", 11, "E", 2)
                supMontaLinha(vTotais(1).Texto, vValor, 17, "D", 111)
            End If

            ' The titles are rebuilt on every pass, but they print only when glbSaltouPagina is
            ' set, so they can appear again on each new page before the next line.
            For i = UBound6(vTotais, 1) To 0 Step -1
                If glbRelatorioCancelado Then Exit For

                If parAgrupa = "PROJETO" Then
                    vTitulo1 = "AGRUPADO POR PROJETO/MATERIAL"
                    vTitulo2 = " PROJETO/MATERIAL                       UNID    REQUISITADO    ENTREGUE   REPRIMIDO   DEVOLVIDO         VALOR"

                    If chkImprimirSaldo.Enabled = True And chkImprimirSaldo.Value = 1 Then
                        vTitulo2 = vTitulo2 + "       SALDO"
                    End If
                Else
                    vTitulo1 = "AGRUPADO POR MATERIAL/PROJETO"
                    vTitulo2 = " MATERIAL/PROJETO                       UNID    REQUISITADO    ENTREGUE   REPRIMIDO   DEVOLVIDO         VALOR"

                    If chkImprimirSaldo.Enabled = True And chkImprimirSaldo.Value = 1 Then
                        vTitulo2 = vTitulo2 + "       SALDO"
                    End If
                End If
                ' The average-values option adds a suffix to the main title.
                If optTipoValores1.Value = True Then vTitulo1 = vTitulo1 + " - VALORES MÉDIOS DO PERÍODO"

                If glbSaltouPagina Then
                    supImprimeLinha(vTitulo1, "<N>")

                    ' The unit and warehouse lines use the values captured from the first row.
                    If mskCdAlmoxarifado.Text <> "" Then
                        vPrimeiraLinha = "UNIDADE GESTORA: " + VB6.Format6(vUnidadeGestora, "0000", 0, 0) + " - " + funRetornaDsUnidadeGestora(vUnidadeGestora)
                        supImprimeLinha(vPrimeiraLinha, "<N>")

                        vPrimeiraLinha = "ALMOXARIFADO: " + CStr(vAlmoxarifado) + " - " + funProcuraDsAlmoxarifado(vAlmoxarifado)
                        supImprimeLinha(vPrimeiraLinha, "<N>")
                    End If

                    vPrimeiraLinha = ""
                    supImprimeLinha(vPrimeiraLinha, "")

                    supImprimeLinha(vTitulo2, "<N>")
                End If

                supImprimeLinha(vTotais(i).Texto, "")

            Next

        Catch ex As Exception
            ' Any failure while building or printing stops the report and shows the translated
            ' error in a critical message box.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

End Class
