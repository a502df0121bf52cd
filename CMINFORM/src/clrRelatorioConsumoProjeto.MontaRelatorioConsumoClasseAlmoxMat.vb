' Builds a consumption report from a recordset of requisition rows and prints it, with one line
' per project row grouped by warehouse, classification and material. Lines are collected in
' vpVetorRel while the recordset is walked, then printed from the last slot back to the first.
' Because of that, a summary or header appended after its group prints above that group, and a
' slot reserved before a group prints below it. Running sums for the material, each classification
' level, the warehouse and the whole report are flushed when the key changes, and once more after
' the last record.
Option Strict Off
Option Explicit On

Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports SULibrary.modTELA
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrRelatorioConsumoProjeto
	Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Reads cdAlmoxarifado, cdUnidadeGestora, cdMaterial, cdClassificacao, cdProjeto,
    ''' cdUnidadeMedida, Valor and the three quantity fields from snpParametro. Grouping only works
    ''' if rows with the same classification, warehouse and material arrive together. The first
    ''' record's fields are read before the loop, so at least one record is expected, and any
    ''' exception ends in the Catch message box. Classification totals only grow when parAgrupa is
    ''' "MATERIAL". parDia appears only in the grand-total label.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasseAlmoxMat(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)

        Dim vbTamanhoMaxLinha As Short
        Dim vbInd, vbIndLinha As Integer
        Dim Tamanho As Short
        Dim vlParClasseAnt As String = ""
        Dim vlParClasse As String = ""
        Dim vlAuxClasse As String = ""
        Dim vlAuxNivelClasseAnt As String = ""
        Dim vlFirst As String = ""
        ' Sized 30 to match the 30-wide classification column written at position 2.
        Dim vlTextoClasse As New VBLibrary.VB6FixedString(30)
        Dim vlParDsClasse As New VBLibrary.VB6FixedString(30)
        Dim vlTextoValor As String = ""
        Dim vlTitulo1 As String = ""
        Dim vlTitulo2 As String = ""
        Dim CDMaterial As Integer

        ' csSomaValorM and the three quantity sums below accumulate the current material group and
        ' feed its summary line.
        Dim csSomaValorM As Decimal
        ' Despite the name, this holds the current warehouse's total: it is reset when the
        ' warehouse changes and written into the slot at vpLinhaTotalAlmox.
        Dim vlTotal_Projeto As Decimal
        Dim csQtdeRequisitada As Decimal
        Dim csQtdeEntregue As Decimal
        Dim csQtdeDevolvida As Decimal
        ' The array starts as slots 0 to 2. Slot 1 is filled with the grand total at the end, so
        ' it prints near the bottom of the report.
        Const CSNROPOSICOESPROD As Short = 2

        ' Each element's Texto is one printed line, and the array is filled in reverse of print
        ' order.
        Dim vpVetorRel() As Global.CM.Comum.typString
        ' Running total per classification level, indexed by level number from 1 to the deepest
        ' level.
        Dim vpNoTotal() As Decimal
        Dim vpTotalGeral As Decimal
        Dim vpCdAlmoxarifadoAnt As Short
        ' Index of the reserved slot that receives the current warehouse's total once that
        ' warehouse ends.
        Dim vpLinhaTotalAlmox As Integer
        ' Set to -1 when cdUnidadeGestora is null, and the Unidade Gestora header line is then
        ' skipped.
        Dim vpCdUndGestora As Integer

        Try

            ' vbTamanhoMaxLinha gets its value only through this call's second argument; here it
            ' is the level count of the full mask and sizes vpNoTotal. The returned text is just
            ' parked in glbSQL.
            glbSQL = supTiraMascara(glbMascClasse, vbTamanhoMaxLinha)

            ReDim vpNoTotal(vbTamanhoMaxLinha)

            For vbInd = 0 To vbTamanhoMaxLinha
                vpNoTotal(vbInd) = 0
            Next

            snpParametro.MoveFirst()

            vbIndLinha = CSNROPOSICOESPROD
            ReDim vpVetorRel(vbIndLinha)

            ' "S" marks that no material group has started yet, so the first key change only seeds
            ' the sums and emits nothing.
            vlFirst = "S"

            ' Three blank slots go before the first warehouse's rows. vpLinhaTotalAlmox marks the middle one,
            ' which later takes that warehouse's total.
            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 3)

            vpLinhaTotalAlmox = vbIndLinha + 2

            vpVetorRel(vbIndLinha + 1).Texto = " "
            vpVetorRel(vbIndLinha + 2).Texto = " "
            vpVetorRel(vbIndLinha + 3).Texto = " "

            vbIndLinha = vbIndLinha + 3

            ' The previous warehouse and material start as the first record's, so the first row
            ' does not count as a warehouse change.
            vpCdAlmoxarifadoAnt = snpParametro("cdAlmoxarifado").Value

            If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                vpCdUndGestora = snpParametro("cdUnidadeGestora").Value
            Else
                vpCdUndGestora = -1
            End If

            vlTotal_Projeto = 0
            CDMaterial = snpParametro("cdMaterial").Value
            csSomaValorM = 0

            'Início da montagem dos valores
            Do While snpParametro.EOF = False

                If glbRelatorioCancelado Then Exit Do

                vlParClasse = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)

                ' Refreshes vbTamanhoMaxLinha to the level count of this record's classification.
                glbSQL = supTiraMascara(vlParClasse, vbTamanhoMaxLinha)

                ' Same classification, warehouse and material as the previous row means this row
                ' only adds to the open material group.
                If vlParClasse = vlParClasseAnt And vpCdAlmoxarifadoAnt = snpParametro("cdAlmoxarifado").Value And CDMaterial = snpParametro("cdMaterial").Value Then
                    ' Values are sign-inverted and rounded through a two-decimal format before
                    ' being added. For example, a Valor of -10.456 adds 10.46.
                    vlTotal_Projeto = vlTotal_Projeto + Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                    csSomaValorM = csSomaValorM + Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                    csQtdeRequisitada = csQtdeRequisitada + CDec(snpParametro("qtdeRequisitada").Value)
                    csQtdeEntregue = csQtdeEntregue + CDec(snpParametro("qtdeEntregue").Value)
                    csQtdeDevolvida = csQtdeDevolvida + CDec(snpParametro("qtdeDevolvida").Value)
                Else

                    If vlFirst = "S" Then
                        vlTotal_Projeto = Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                        csSomaValorM = Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                        csQtdeRequisitada = snpParametro("qtdeRequisitada").Value
                        csQtdeEntregue = snpParametro("qtdeEntregue").Value
                        csQtdeDevolvida = snpParametro("qtdeDevolvida").Value
                        vlFirst = "N"
                    Else

                        ' A key change closes the previous material group. CDMaterial still holds
                        ' that material, because it is updated only at the end of each pass.
                        vlTextoValor = Format6(csSomaValorM, "#,##0.00", 0, 0)

                        vbIndLinha = vbIndLinha + 1

                        ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

                        vpVetorRel(vbIndLinha).Texto = Space(136)

                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Mid(Format6(CDMaterial, "000000", 0, 0) & " - " & funProcuraDaProduto(CDMaterial, 0, 0), 1, 50), 50, "E", 8)

                        ' Quantity columns start at 48, 63, 79 and 95, and the value column at
                        ' 111. The fourth column is requested minus delivered; detail lines use
                        ' the same positions so they line up.
                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeRequisitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 15, "D", 48)
                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 63)
                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeRequisitada - csQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 79)
                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 95)

                        Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

                        ' A change of material alone only produces the summary line above; a
                        ' change of classification or warehouse also closes classification totals.
                        If vlParClasse <> vlParClasseAnt Or vpCdAlmoxarifadoAnt <> snpParametro("cdAlmoxarifado").Value Then

                            glbSQL = supTiraMascara(vlParClasseAnt, vbTamanhoMaxLinha)

                            ' The deepest level's total for the previous classification is printed
                            ' first. Its level count comes from the call just above.
                            vlTextoValor = Format6(vpNoTotal(vbTamanhoMaxLinha), "#,##0.00", 0, 0)

                            ' "#,##0.00" can exceed the column. For example, 12,345,678,901.23 has
                            ' 17 characters, so it falls back to 12345678901.23 without
                            ' separators.
                            If Len6(vlTextoValor) > 16 Then

                                vlTextoValor = Format6(vpNoTotal(vbTamanhoMaxLinha), "0.00", 0, 0)

                            End If

                            vbIndLinha = vbIndLinha + 1

                            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

                            vpVetorRel(vbIndLinha).Texto = Space(136)

                            ' Which lookup supplies the classification description depends on the
                            ' product-type boxes; the same three-way choice repeats for every
                            ' classification-total line.
                            If chkTipoProduto0.Value = 1 Then
                                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacao(supTiraMascara(vlParClasseAnt, glbErro))
                            ElseIf chkTipoProduto1.Value = 1 Then 'Bem Permanente
                                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vlParClasseAnt, glbErro))
                            Else 'Obras
                                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vlParClasseAnt, glbErro))
                            End If

                            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoClasse.Value, 30, "E", 2)

                            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

                        End If

                        ' Seeds the new material group with the current record, whatever else
                        ' changed.
                        csSomaValorM = Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                        csQtdeRequisitada = snpParametro("qtdeRequisitada").Value
                        csQtdeEntregue = snpParametro("qtdeEntregue").Value
                        csQtdeDevolvida = snpParametro("qtdeDevolvida").Value

                        If vlParClasse <> vlParClasseAnt Or vpCdAlmoxarifadoAnt <> snpParametro("cdAlmoxarifado").Value Then

                            ' Working copies are used because the level loop below truncates them
                            ' step by step.
                            vlAuxClasse = vlParClasse
                            vlAuxNivelClasseAnt = vlParClasseAnt

                            glbSQL = supTiraMascara(vlParClasse, vbTamanhoMaxLinha)

                            ' Tamanho becomes the previous classification's level count. Both
                            ' branches of the If below give that same value, so the reset starts
                            ' at that level.
                            glbSQL = supTiraMascara(vlParClasseAnt, Tamanho)

                            'Mostra o total por classificação
                            For vbInd = If(vbTamanhoMaxLinha = Tamanho, vbTamanhoMaxLinha, Tamanho) To UBound6(vpNoTotal, 1)

                                ' Clears the deepest level, already printed, and anything deeper.
                                vpNoTotal(vbInd) = 0

                            Next

                            ' Walks upward through the levels, comparing both codes truncated to
                            ' vbInd levels. If they share their first level but differ at the
                            ' second, the second-level total is printed and cleared, while the
                            ' first-level total keeps growing.
                            For vbInd = If(vbTamanhoMaxLinha = Tamanho, vbTamanhoMaxLinha, Tamanho) - 1 To 1 Step -1

                                If glbRelatorioCancelado Then Exit For

                                vlAuxClasse = supRetornaNNiveisMascara(vlAuxClasse, vbInd)
                                vlAuxNivelClasseAnt = supRetornaNNiveisMascara(vlAuxNivelClasseAnt, vbInd)

                                ' A warehouse change forces every level to print, so totals never
                                ' carry over into the next warehouse.
                                If vlAuxClasse <> vlAuxNivelClasseAnt Or vpCdAlmoxarifadoAnt <> snpParametro("cdAlmoxarifado").Value Then

                                    vlTextoValor = Format6(vpNoTotal(vbInd), "#,##0.00", 0, 0)

                                    If Len6(vlTextoValor) > 16 Then

                                        vlTextoValor = Format6(vpNoTotal(vbInd), "0.00", 0, 0)

                                    End If

                                    vbIndLinha = vbIndLinha + 1

                                    ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

                                    vpVetorRel(vbIndLinha).Texto = Space(136)

                                    If chkTipoProduto0.Value = 1 Then
                                        vlTextoClasse.Value = vlAuxNivelClasseAnt & " - " & funProcuradsClassificacao(supTiraMascara(vlAuxNivelClasseAnt, glbErro))
                                    ElseIf chkTipoProduto1.Value = 1 Then 'Bem Permanente
                                        vlTextoClasse.Value = vlAuxNivelClasseAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vlAuxNivelClasseAnt, glbErro))
                                    Else 'Obras
                                        vlTextoClasse.Value = vlAuxNivelClasseAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vlAuxNivelClasseAnt, glbErro))
                                    End If

                                    Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoClasse.Value, 30, "E", 2)
                                    Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

                                    vpNoTotal(vbInd) = 0

                                End If

                            Next

                        End If

                        If vpCdAlmoxarifadoAnt <> snpParametro("cdAlmoxarifado").Value Then

                            ' Five header slots follow the warehouse's lines in the array. Since
                            ' printing runs backwards, the Chr(12) form feed in the last slot
                            ' comes out first, then a blank, the Unidade Gestora, the warehouse
                            ' name and a blank, all above that warehouse's rows.
                            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 5)

                            vpVetorRel(vbIndLinha + 1).Texto = " "

                            vpVetorRel(vbIndLinha + 2).Texto = "Almoxarifado: " & vpCdAlmoxarifadoAnt & " -  " & funProcuraDsAlmoxarifado(vpCdAlmoxarifadoAnt)

                            If vpCdUndGestora >= 0 Then
                                vpVetorRel(vbIndLinha + 3).Texto = "Unidade Gestora: " & Format6(vpCdUndGestora, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(vpCdUndGestora)
                            End If

                            vpVetorRel(vbIndLinha + 4).Texto = " "

                            vpVetorRel(vbIndLinha + 5).Texto = Chr6(CShort(12))

                            vbIndLinha = vbIndLinha + 5

                            vlTextoValor = Format6(vlTotal_Projeto, "#,##0.00", 0, 0)

                            If Len6(vlTextoValor) > 16 Then

                                vlTextoValor = Format6(vlTotal_Projeto, "0.00", 0, 0)

                            End If

                            ' Fills the slot reserved before this warehouse's rows, which prints
                            ' below them as the warehouse total.
                            vpVetorRel(vpLinhaTotalAlmox).Texto = Space(136)

                            Call supMontaLinha(vpVetorRel(vpLinhaTotalAlmox).Texto, "TOTAL Almoxarifado " & vpCdAlmoxarifadoAnt & " -  " & funProcuraDsAlmoxarifado(vpCdAlmoxarifadoAnt), 60, "E", 2)
                            Call supMontaLinha(vpVetorRel(vpLinhaTotalAlmox).Texto, vlTextoValor, 17, "D", 111)

                            ' Reserves three slots for the next warehouse; the middle one becomes
                            ' its total line.
                            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 3)

                            vpVetorRel(vbIndLinha + 1).Texto = " "
                            vpVetorRel(vbIndLinha + 2).Texto = " "
                            vpVetorRel(vbIndLinha + 3).Texto = " "

                            vpLinhaTotalAlmox = vbIndLinha + 2

                            vbIndLinha = vbIndLinha + 3

                            ' The new warehouse total starts with the current record's value.
                            vlTotal_Projeto = Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)

                        Else
                            vlTotal_Projeto = vlTotal_Projeto + Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)
                        End If

                    End If

                    ' The previous classification, warehouse and Unidade Gestora change only on a
                    ' key change; within one group they already match.
                    vlParClasseAnt = vlParClasse
                    vpCdAlmoxarifadoAnt = snpParametro("cdAlmoxarifado").Value
                    If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                        vpCdUndGestora = snpParametro("cdUnidadeGestora").Value
                    Else
                        vpCdUndGestora = -1
                    End If

                End If

                ' Every record, including the first of a group, produces its own project detail
                ' line.
                vlTextoValor = Format6(snpParametro("Valor").Value * (-1), "#,##0.00", 0, 0)

                If Len6(vlTextoValor) > 16 Then

                    vlTextoValor = Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)

                End If

                vbIndLinha = vbIndLinha + 1

                ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

                vpVetorRel(vbIndLinha).Texto = Space(136)

                ' Project code and description are cut to the 30-character column.
                vlParDsClasse.Value = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)

                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Left(vlParDsClasse.Value, 30), 30, "E", 10)
                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)

                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 15, "D", 48)
                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 63)
                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 79)
                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 95)

                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

                ' The grand total adds the sign-inverted value with the same two-decimal rounding
                ' applied elsewhere.
                vpTotalGeral = vpTotalGeral + Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)

                If parAgrupa = "MATERIAL" Then

                    glbSQL = supTiraMascara(vlParClasse, vbTamanhoMaxLinha)

                    ' The same value is added to every level of this record's classification, from
                    ' 1 to its deepest level.
                    For vbInd = 1 To vbTamanhoMaxLinha

                        vpNoTotal(vbInd) = vpNoTotal(vbInd) + Format6(snpParametro("Valor").Value * (-1), "0.00", 0, 0)

                    Next

                End If

                ' Remembered only now, so the next pass can compare against it and still name it
                ' in the summary line.
                CDMaterial = snpParametro("cdMaterial").Value

                'Próximo registro do recordset
                snpParametro.MoveNext()

            Loop

            ' After the loop, the open material group, its classification totals and its warehouse
            ' are flushed the same way a key change would do it. This also runs after a cancel,
            ' and the print loop then stops at once.
            vlTextoValor = Format6(csSomaValorM, "#,##0.00", 0, 0)
            vbIndLinha = vbIndLinha + 1
            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

            vpVetorRel(vbIndLinha).Texto = Space(136)

            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Mid(Format6(CDMaterial, "000000", 0, 0) & " - " & funProcuraDaProduto(CDMaterial, 0, 0), 1, 50), 50, "E", 8)

            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeRequisitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 15, "D", 48)
            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 63)
            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeRequisitada - csQtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 79)
            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, Format6(csQtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0), 16, "D", 95)

            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

            vlTextoValor = Format6(vpNoTotal(vbTamanhoMaxLinha), "#,##0.00", 0, 0)

            If Len6(vlTextoValor) > 16 Then

                vlTextoValor = Format6(vpNoTotal(vbTamanhoMaxLinha), "0.00", 0, 0)

            End If

            vbIndLinha = vbIndLinha + 1

            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

            vpVetorRel(vbIndLinha).Texto = Space(136)

            If chkTipoProduto0.Value = 1 Then
                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacao(supTiraMascara(vlParClasseAnt, glbErro))
            ElseIf chkTipoProduto1.Value = 1 Then 'Bem Permanente
                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vlParClasseAnt, glbErro))
            Else 'Obras
                vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vlParClasseAnt, glbErro))
            End If

            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoClasse.Value, 30, "E", 2)

            Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

            ' At the end of the report every higher level is printed unconditionally, since no
            ' later classification can share it.
            For vbInd = vbTamanhoMaxLinha - 1 To 1 Step -1

                If glbRelatorioCancelado Then Exit For

                vlParClasseAnt = supRetornaNNiveisMascara(vlParClasseAnt, vbInd)

                vlTextoValor = Format6(vpNoTotal(vbInd), "#,##0.00", 0, 0)

                If Len6(vlTextoValor) > 16 Then

                    vlTextoValor = Format6(vpNoTotal(vbInd), "0.00", 0, 0)

                End If

                vbIndLinha = vbIndLinha + 1

                ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 1)

                vpVetorRel(vbIndLinha).Texto = Space(136)

                If chkTipoProduto0.Value = 1 Then
                    vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacao(supTiraMascara(vlParClasseAnt, glbErro))
                ElseIf chkTipoProduto1.Value = 1 Then 'Bem Permanente
                    vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vlParClasseAnt, glbErro))
                Else 'Obras
                    vlTextoClasse.Value = vlParClasseAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vlParClasseAnt, glbErro))
                End If

                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoClasse.Value, 30, "E", 2)
                Call supMontaLinha(vpVetorRel(vbIndLinha).Texto, vlTextoValor, 17, "D", 111)

            Next

            ' The last warehouse's header has no form feed. Being appended last, it is the first
            ' thing printed.
            ReDim Preserve vpVetorRel(UBound6(vpVetorRel, 1) + 4)

            vpVetorRel(vbIndLinha + 1).Texto = " "

            vpVetorRel(vbIndLinha + 2).Texto = "Almoxarifado: " & vpCdAlmoxarifadoAnt & " -  " & funProcuraDsAlmoxarifado(vpCdAlmoxarifadoAnt)

            If vpCdUndGestora >= 0 Then
                vpVetorRel(vbIndLinha + 3).Texto = "Unidade Gestora: " & Format6(vpCdUndGestora, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(vpCdUndGestora)
            End If

            vpVetorRel(vbIndLinha + 4).Texto = " "

            vbIndLinha = vbIndLinha + 4

            vlTextoValor = Format6(vlTotal_Projeto, "#,##0.00", 0, 0)

            If Len6(vlTextoValor) > 16 Then

                vlTextoValor = Format6(vlTotal_Projeto, "0.00", 0, 0)

            End If

            ' Fills the last warehouse's reserved total slot.
            vpVetorRel(vpLinhaTotalAlmox).Texto = Space(136)

            Call supMontaLinha(vpVetorRel(vpLinhaTotalAlmox).Texto, "TOTAL Almoxarifado " & vpCdAlmoxarifadoAnt & " -  " & funProcuraDsAlmoxarifado(vpCdAlmoxarifadoAnt), 60, "E", 2)
            Call supMontaLinha(vpVetorRel(vpLinhaTotalAlmox).Texto, vlTextoValor, 17, "D", 111)

            vlTextoValor = Format6(vpTotalGeral, "#,##0.00", 0, 0)

            If Len6(vlTextoValor) > 16 Then
                vlTextoValor = Format6(vpTotalGeral, "0.00", 0, 0)
            End If

            ' Slot 1 was reserved at the start; it prints after all warehouse sections.
            vpVetorRel(1).Texto = Space(136)

            ' With chkQuebraDia checked, the label names the day passed in parDia.
            If chkQuebraDia.Value = 1 Then
                Call supMontaLinha(vpVetorRel(1).Texto, "TOTAL GERAL DO DIA " & parDia, 29, "E", 2)
                Call supMontaLinha(vpVetorRel(1).Texto, vlTextoValor, 17, "D", 111)
            Else
                Call supMontaLinha(vpVetorRel(1).Texto, "TOTAL GERAL", 11, "E", 2)
                Call supMontaLinha(vpVetorRel(1).Texto, vlTextoValor, 17, "D", 111)
            End If

            ' Printing runs from the highest index down to 0, which turns the reversed build order
            ' into the report's reading order.
            For vbIndLinha = UBound6(vpVetorRel, 1) To 0 Step -1

                If glbRelatorioCancelado Then Exit For

                ''11571
                vlTitulo2 = "AGRUPADO POR CLASSIFICAÇÃO/PROJETO"
                vlTitulo1 = " CLASSIFICAÇÃO/MATERIAL/PROJETO         UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"

                If optTipoValores1.Value Then
                    vlTitulo2 = vlTitulo2 & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' The titles are printed before a line whenever glbSaltouPagina is set at that
                ' moment.
                If glbSaltouPagina Then

                    Call supImprimeLinha(vlTitulo2, "<N>")
                    Call supImprimeLinha("", "")
                    Call supImprimeLinha(vlTitulo1, "<N>")

                End If

                Call supImprimeLinha(vpVetorRel(vbIndLinha).Texto, "")
                ''11571

            Next

        Catch ex As Exception
            ' Any exception in building or printing is shown as a critical message, and the method
            ' then returns.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
End Class
