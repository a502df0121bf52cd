' Builds and prints a consumption report whose rows are grouped by a hierarchical code: the
' classification when parAgrupa is "MATERIAL", otherwise the location. The routine walks the
' recordset once and appends one detail row per record to rsCabec. Whenever the grouping code
' changes, it also appends subtotal rows for the closed code and for each higher level where the
' old and new codes differ, taking the amounts from the per-level accumulators in tMes. A group is
' closed only when consecutive records differ, so records sharing a code must be adjacent to be
' totalled together. Rows are then printed from the last one appended down to index 0, which puts
' each group's subtotal lines above its details.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports SUControls
Imports VBLibrary

Partial Public Class clrRelatorioConsumo
    Inherits SUControlador




    Sub MontaRelatorioConsumoClasse(snpParametro As DAORecordset, parAgrupa As String)
        On Error GoTo TrataErro
        Dim iClass As Short
        Dim iColuna As Short
        Dim iColuna1 As Short
        Dim sAno As Short
        Dim iLinha As Short
        Dim tMes() As Decimal
        Dim rsCabec() As Global.CM.Comum.typString
        Dim curTotalGeral As Decimal
        Dim curTotalLinha As Decimal
        Dim sCodAux As String
        Dim sPai As String
        Dim sCodAux1 As String
        Dim sPai1 As String
        Dim sImpr As String
        Dim sTitulo As String
        Dim sLinha2 As String
        Dim dstLoc As New VB6FixedString(43)
        Dim dstClass As New VB6FixedString(40)

        If parAgrupa = "MATERIAL" Then
            ' The count that supTiraMascara leaves in iColuna for the chosen mask sizes tMes, with
            ' one accumulator per code level, indexed 1 to iColuna.
            glbSQL = supTiraMascara([AS].Comum.modXLIB.glbMascClasse, iColuna)
        Else
            glbSQL = supTiraMascara([AS].Comum.modXLIB.glbMascLocal, iColuna)
        End If

        ReDim tMes(0 To iColuna)
        For iClass = 0 To iColuna
            tMes(iClass) = 0
        Next iClass

        snpParametro.MoveFirst()
        ' Slots 0 to 2 of rsCabec are reserved, so report rows start at index 3; slot 1 receives
        ' the grand total once the loop ends.
        iLinha = 2
        ReDim rsCabec(0 To iLinha)

        ' sImpr marks the first record, where no previous group exists to be closed.
        sImpr = "S"
        While Not snpParametro.EOF
            If glbRelatorioCancelado Then Exit Sub
            If parAgrupa = "MATERIAL" Then
                sCodAux = supEditaMascara(snpParametro("cdClassificacao").Value, [AS].Comum.modXLIB.glbMascClasse)
            Else
                sCodAux = supEditaMascara(snpParametro("cdLocalizacao").Value, [AS].Comum.modXLIB.glbMascLocal)
            End If
            sAno = snpParametro("dtAno").Value

            ' Sets iColuna to the level count of the current record's code; the closing branch
            ' below changes it, so it is recomputed before accumulating.
            glbSQL = supTiraMascara(sCodAux, iColuna)
            ' When the code matches the previous one, only a detail row is added.
            If sCodAux = sPai Then
            Else
                If sImpr = "S" Then
                    sImpr = "N"
                Else
                    glbSQL = supTiraMascara(sPai, iColuna)
                    ' Both iColuna and iColuna1 below come from sPai, so this is the deepest-level
                    ' total of the group being closed.
                    curTotalGeral = tMes(iColuna)
                    iLinha = iLinha + 1
                    ReDim Preserve rsCabec(VB6ArrayMethods.UBound6(rsCabec, 1) + 1)
                    rsCabec(iLinha).Texto = Space(136)
                    If parAgrupa = "MATERIAL" Then
                        If chkTipoProduto0.Value = 1 Then
                            dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(supTiraMascara(sPai, glbErro))
                        ElseIf chkTipoProduto1.Value = 1 Then
                            dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(supTiraMascara(sPai, glbErro))
                        Else
                            dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(supTiraMascara(sPai, glbErro))
                        End If
                        supMontaLinha(rsCabec(iLinha).Texto, dstClass.Value, 40, "E", 2)
                    Else
                        ' The location description is looked up with the year of the current
                        ' record.
                        dstLoc.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(supTiraMascara(sPai, glbErro), sAno)
                        supMontaLinha(rsCabec(iLinha).Texto, dstLoc.Value, 43, "E", 2)
                    End If
                    supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)
                    sCodAux1 = sCodAux
                    sPai1 = sPai
                    glbSQL = supTiraMascara(sPai, iColuna1)
                    ' Both bounds of the If are equal here, so the loop starts at the closed
                    ' code's level count. That level and every deeper accumulator are zeroed, so
                    ' the next group starts from zero.
                    For iClass = If(iColuna = iColuna1, iColuna, iColuna1) To VB6ArrayMethods.UBound6(tMes, 1)
                        tMes(iClass) = 0
                    Next iClass
                    ' Walks the upper levels from deepest to 1, comparing the level-iClass forms
                    ' of the new and the closed codes given by supRetornaNNiveisMascara.
                    For iClass = If(iColuna = iColuna1, iColuna, iColuna1) - 1 To 1 Step -1
                        sCodAux1 = supRetornaNNiveisMascara(sCodAux1, iClass)
                        sPai1 = supRetornaNNiveisMascara(sPai1, iClass)
                        ' Only diverging levels get a subtotal row and a reset. For example, if
                        ' the codes agree at level 1 but differ at level 2, only the level 2
                        ' subtotal is emitted, and tMes(1) keeps growing.
                        If sCodAux1 <> sPai1 Then
                            curTotalGeral = tMes(iClass)
                            iLinha = iLinha + 1
                            ReDim Preserve rsCabec(VB6ArrayMethods.UBound6(rsCabec, 1) + 1)
                            rsCabec(iLinha).Texto = Space(136)
                            If parAgrupa = "MATERIAL" Then
                                If chkTipoProduto0.Value = 1 Then
                                    dstClass.Value = sPai1 & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(supTiraMascara(sPai1, glbErro))
                                ElseIf chkTipoProduto1.Value = 1 Then
                                    dstClass.Value = sPai1 & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(supTiraMascara(sPai1, glbErro))
                                Else
                                    dstClass.Value = sPai1 & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(supTiraMascara(sPai1, glbErro))
                                End If
                                supMontaLinha(rsCabec(iLinha).Texto, dstClass.Value, 40, "E", 2)
                            Else
                                dstLoc.Value = sPai1 & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(supTiraMascara(sPai1, glbErro), sAno)
                                supMontaLinha(rsCabec(iLinha).Texto, dstLoc.Value, 43, "E", 2)
                            End If
                            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)
                            tMes(iClass) = 0
                        End If
                    Next iClass
                End If
                sPai = sCodAux
            End If

            ' The value column shows Valor with its sign flipped, and every total below uses the
            ' same negated value.
            curTotalGeral = snpParametro("Valor").Value * -1

            iLinha = iLinha + 1
            ReDim Preserve rsCabec(VB6ArrayMethods.UBound6(rsCabec, 1) + 1)
            rsCabec(iLinha).Texto = Space(136)
            If parAgrupa = "MATERIAL" Then
                dstLoc.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, [AS].Comum.modXLIB.glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
                ' Cuts the edited code and description to 40 minus the raw code length. A
                ' 6-character raw code keeps 34 characters, and the row is indented to column 10,
                ' below the group rows at column 2.
                supMontaLinha(rsCabec(iLinha).Texto, Left(dstLoc.Value, 40 - VB6Methods.Len6(snpParametro("cdLocalizacao").Value)), 40, "E", 10)
            Else
                ' All three tpMaterial branches build the same text.
                If snpParametro("tpMaterial").Value = 1 Then
                    dstClass.Value = supEditaMascara(snpParametro("cdClassificacao").Value, [AS].Comum.modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                ElseIf snpParametro("tpMaterial").Value = 2 Then
                    dstClass.Value = supEditaMascara(snpParametro("cdClassificacao").Value, [AS].Comum.modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                Else
                    dstClass.Value = supEditaMascara(snpParametro("cdClassificacao").Value, [AS].Comum.modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                End If
                supMontaLinha(rsCabec(iLinha).Texto, Left(dstClass.Value, 40 - VB6Methods.Len6(snpParametro("cdClassificacao").Value)), 40, "E", 10)
            End If

            supMontaLinha(rsCabec(iLinha).Texto, [AS].Comum.modPROCURA.funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 47)

            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 15, "D", 52)
            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 68)
            ' The third quantity column is requested minus delivered.
            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 84)
            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 100)
            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)

            curTotalLinha = curTotalLinha + snpParametro("Valor").Value * -1
            ' Formatting to "0.00" and storing back into the Decimal rounds the running grand
            ' total to two places after every record.
            curTotalLinha = VB6Methods.Format6(curTotalLinha, "0.00", 0, 0)

            glbSQL = supTiraMascara(sCodAux, iColuna)

            ' The record's value, rounded to two places, is added to every level from the deepest
            ' up to 1. For a 3-level code and a Valor of -150, tMes(3), tMes(2) and tMes(1) each
            ' grow by 150.
            For iClass = iColuna To 1 Step -1
                tMes(iClass) = CDbl(tMes(iClass)) + CDbl(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0))
            Next iClass

            snpParametro.MoveNext()
        End While
        ' The last group is never closed inside the loop. Its row and all of its ancestor levels
        ' are emitted here without any comparison, using the year of the last record.
        curTotalGeral = tMes(iColuna)
        iLinha = iLinha + 1
        ReDim Preserve rsCabec(VB6ArrayMethods.UBound6(rsCabec, 1) + 1)
        rsCabec(iLinha).Texto = Space(136)
        If parAgrupa = "MATERIAL" Then
            If chkTipoProduto0.Value = 1 Then
                dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(supTiraMascara(sPai, glbErro))
            ElseIf chkTipoProduto1.Value = 1 Then
                dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(supTiraMascara(sPai, glbErro))
            Else
                dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(supTiraMascara(sPai, glbErro))
            End If
            supMontaLinha(rsCabec(iLinha).Texto, dstClass.Value, 40, "E", 2)
        Else
            dstLoc.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(supTiraMascara(sPai, glbErro), sAno)
            supMontaLinha(rsCabec(iLinha).Texto, dstLoc.Value, 43, "E", 2)
        End If

        supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)

        '--- passar tMES para um cabec
        For iClass = iColuna - 1 To 1 Step -1
            curTotalGeral = tMes(iClass)
            sPai = supRetornaNNiveisMascara(sPai, iClass)
            iLinha = iLinha + 1
            ReDim Preserve rsCabec(VB6ArrayMethods.UBound6(rsCabec, 1) + 1)
            rsCabec(iLinha).Texto = Space(136)
            If parAgrupa = "MATERIAL" Then
                If chkTipoProduto0.Value = 1 Then
                    dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(supTiraMascara(sPai, glbErro))
                ElseIf chkTipoProduto1.Value = 1 Then
                    dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(supTiraMascara(sPai, glbErro))
                Else
                    dstClass.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(supTiraMascara(sPai, glbErro))
                End If
                supMontaLinha(rsCabec(iLinha).Texto, dstClass.Value, 40, "E", 2)
            Else
                dstLoc.Value = sPai & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(supTiraMascara(sPai, glbErro), sAno)
                supMontaLinha(rsCabec(iLinha).Texto, dstLoc.Value, 43, "E", 2)
            End If
            supMontaLinha(rsCabec(iLinha).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)
        Next iClass

        ' The grand total comes from curTotalLinha rather than from tMes.
        curTotalGeral = curTotalLinha
        rsCabec(1).Texto = Space(136)
        supMontaLinha(rsCabec(1).Texto, "TOTAL GERAL", 32, "E", 2)
        supMontaLinha(rsCabec(1).Texto, VB6Methods.Format6(curTotalGeral, "#,##0.00", 0, 0), 17, "D", 116)

        ' Printing from the highest index down reverses the appended order. Ancestor subtotals,
        ' which were appended after the group row, come out first, then the group row, then its
        ' details in reverse record order.
        For iLinha = VB6ArrayMethods.UBound6(rsCabec, 1) To 0 Step -1
            If glbRelatorioCancelado Then Exit Sub
            ' The title and column header depend on parAgrupa being "REQUISITANTE", while the row
            ' building above tests for "MATERIAL".
            If parAgrupa = "REQUISITANTE" Then
                sTitulo = "AGRUPADO POR REQUISITANTE/CLASSIFICAÇÃO"
                sLinha2 = " REQUISITANTE/CLASSIFICAÇÃO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            Else
                sTitulo = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
                sLinha2 = " CLASSIFICAÇÃO/REQUISITANTE                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            End If
            If optTipoValores1.Value Then sTitulo = sTitulo & " - VALORES MÉDIOS DO PERÍODO"
            ' The title, a blank line and the column header are printed before a row only when
            ' glbSaltouPagina is nonzero, which is checked again for every row.
            If glbSaltouPagina <> 0 Then
                supImprimeLinha(sTitulo, "<N>")
                supImprimeLinha("", "")
                supImprimeLinha(sLinha2, "<N>")
            End If
            supImprimeLinha(rsCabec(iLinha).Texto, "")
        Next iLinha

        Exit Sub

TrataErro:
        ' Any runtime error, including one raised by the recordset or the lookups, shows a
        ' translated message and abandons the report without printing further rows.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

End Class
