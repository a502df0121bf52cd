' Builds the repressed-demand report, keeping only recordset rows whose delivered quantity is
' below the requested quantity. Those rows are grouped by their masked classification code or
' location code, and a subtotal line is emitted each time a code, or one of its parent levels,
' closes. Running sums live in varSubTotal, one slot per mask level, while LastCDCLASSIFICACAO
' holds the open group. All lines are buffered in varAuxiliar, and the grand total goes into
' reserved slot 1. The buffer is then printed from its last index down to 0, so each subtotal
' line, appended after its rows, comes out above them.
Option Strict Off
Option Explicit On

Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Class clrRelatorioDemandaReprimida
	Inherits SULibrary.SUControlador


	#Region "Métodos"
	
	''' <summary>
	''' When parAgrupa is "MATERIAL", rows are grouped by classification under glbMascClasse. Any
	''' other value groups them by location under glbMascLocal and reads each row's dtAno for the
	''' location lookups.
	''' </summary>
	Sub MontaRelatorioConsumoClasse(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)
		
		' On any runtime error, control jumps to ROT_ERRO, which shows the translated message and
		' leaves without printing the buffer.
		On Error GoTo ROT_ERRO
		
		Dim varCDCLASSIFICACAO As String = ""
		' Code of the group currently open. It is compared with each qualifying row's code to
		' detect a group change.
		Dim LastCDCLASSIFICACAO As String = ""
		' This and SegueCDCLASSIFICACAO hold the new and the closing code while they are cut down
		' one level at a time to compare parent prefixes.
		Dim LinhaCDCLASSIFICACAO As String = ""
		Dim SegueCDCLASSIFICACAO As String = ""
		' "S" means no qualifying row has been seen yet. It becomes "N" on the first one, which
		' suppresses the subtotal for a non-existent previous group and enables the final flush.
		Dim TipoRelatorio As String = ""
		' tpMaterial of the group being closed. It picks the description lookup for that group's
		' own subtotal line.
		Dim LastTpMaterial As Object = Nothing

        ' Running sums indexed by mask level, from 1 to the deepest level. Index 0 is sized and
        ' zeroed but never accumulated or printed.
        Dim varSubTotal() As Decimal
        ' Report lines in the order they are built. Each Texto is a 136-character row filled by
        ' supMontaLinha at fixed columns.
        Dim varAuxiliar() As typString
        Dim textoLinha2 As String = ""
        Dim textoLinha1 As String = ""
        Dim varDSLOCALIZACAO As New VB6FixedString(30)
        Dim varDSCLASSIFICACAO As New VB6FixedString(30)
        Dim textoAUXILIAR As String = ""
        Dim varNivel As Short
        Dim varLinha As Integer
        ' Holds the level count returned through supTiraMascara's second argument for whichever
        ' code was passed last, so its value changes during the loop.
        Dim varSubTotalFinal As Short
        Dim varNumeroTracos As Short

        ' The stripped text lands in the shared glbSQL. What this call contributes here is the
        ' level count of the full mask, which sizes varSubTotal.
        If parAgrupa = "MATERIAL" Then
            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(modXLIB.glbMascClasse, varSubTotalFinal)
        Else
            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(modXLIB.glbMascLocal, varSubTotalFinal)
        End If
        ReDim varSubTotal(varSubTotalFinal)
        For varNivel = 0 To varSubTotalFinal
            varSubTotal(varNivel) = 0
        Next varNivel


        ' Rewinds the recordset, so the caller's cursor position does not matter.
        Call snpParametro.MoveFirst()

        ' Slots 0 to 2 are reserved, and varLinha always equals the upper bound of varAuxiliar, so
        ' appended rows start at 3. Slot 1 receives the grand total.
        varLinha = 2
        ' Grand total of all qualifying rows, written to slot 1 after the loop. It starts at zero.
        Dim varValorTotalMedio As Decimal
        TipoRelatorio = "S"
        ReDim varAuxiliar(varLinha)
        ' Location lookups in the final flush use this year. In the non-MATERIAL grouping, each
        ' qualifying row overwrites it with its dtAno.
        Dim iAno As Integer = Year(mskdtInicial.FormattedText)
        Do While Not snpParametro.EOF
            ' Only rows with unmet demand count. As a result, the repressed quantity printed later
            ' is always positive.
            If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then

                ' Cancelling exits before anything is printed. This check runs only for qualifying
                ' rows.
                If glbRelatorioCancelado Then
                    Exit Sub
                End If

                If parAgrupa = "MATERIAL" Then
                    varCDCLASSIFICACAO = supEditaMascara(snpParametro("cdClassificacao").Value, modXLIB.glbMascClasse)
                Else
                    varCDCLASSIFICACAO = supEditaMascara(snpParametro("cdLocalizacao").Value, modXLIB.glbMascLocal)
                    iAno = snpParametro("dtAno").Value
                End If

                ' Level count of the current code, before any group change is processed.
                SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(varCDCLASSIFICACAO, varSubTotalFinal)

                If varCDCLASSIFICACAO = LastCDCLASSIFICACAO Then
                    'OK
                Else
                    ' On the first qualifying row there is nothing to close, so only the flag
                    ' flips and Last* is set below.
                    If TipoRelatorio = "S" Then
                        TipoRelatorio = "N"
                    Else
                        ' Switches varSubTotalFinal to the closing code's depth, so the line below
                        ' emits that code's deepest subtotal.
                        SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, varSubTotalFinal)
                        textoAUXILIAR = Format6(varSubTotal(varSubTotalFinal), "#,##0.00")
                        varLinha = varLinha + 1
                        ReDim Preserve varAuxiliar(VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) + 1)
                        varAuxiliar(varLinha).Texto = Space(136)
                        If parAgrupa = "MATERIAL" Then
                            ' Se classificação tipo = 1 mascara material, tipo = 2 bens patrimoniais senão mascara de obras, serviços e diversos para o grupo
                            If LastTpMaterial = 1 Then
                                ' LastTpMaterial 1, 2 or any other value selects one of three
                                ' description lookups, each fed the unmasked code.
                                varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                            ElseIf LastTpMaterial = 2 Then
                                varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                            Else
                                varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                            End If
                            Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSCLASSIFICACAO.Value, (32), "E", 2)
                        Else
                            ' The year comes from the current row, which already belongs to the
                            ' new group.
                            varDSLOCALIZACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro), Val(snpParametro("dtAno").Value))
                            Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSLOCALIZACAO.Value, (32), "E", 2)
                        End If

                        Call supMontaLinha(varAuxiliar(varLinha).Texto, textoAUXILIAR, (17), "D", 111)
                        ' Linha starts as the new code and Segue as the closing one. The parent
                        ' loop truncates both.
                        LinhaCDCLASSIFICACAO = varCDCLASSIFICACAO
                        SegueCDCLASSIFICACAO = LastCDCLASSIFICACAO

                        SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, varNumeroTracos)

                        ' varSubTotalFinal and varNumeroTracos both come from LastCDCLASSIFICACAO
                        ' here, so both branches give the same start. The deepest level and below
                        ' are cleared, so the new group starts at zero.
                        For varNivel = If(varSubTotalFinal = varNumeroTracos, varSubTotalFinal, varNumeroTracos) To VBLibrary.VB6ArrayMethods.UBound6(varSubTotal, 1)
                            varSubTotal(varNivel) = 0
                        Next varNivel

                        ' Walks from the parent level up to level 1. Truncation is cumulative,
                        ' which works because varNivel only decreases. A parent whose prefix differs has
                        ' closed, so its subtotal is emitted and reset. A parent whose prefix
                        ' matches keeps accumulating. Example: going from 1.2.3 to 1.4.1 closes
                        ' 1.2 but not 1.
                        For varNivel = If(varSubTotalFinal = varNumeroTracos, varSubTotalFinal, varNumeroTracos) - 1 To 1 Step -1
                            LinhaCDCLASSIFICACAO = SULibrary.modSULIB.supRetornaNNiveisMascara(LinhaCDCLASSIFICACAO, varNivel)
                            SegueCDCLASSIFICACAO = SULibrary.modSULIB.supRetornaNNiveisMascara(SegueCDCLASSIFICACAO, varNivel)
                            If LinhaCDCLASSIFICACAO <> SegueCDCLASSIFICACAO Then
                                textoAUXILIAR = Format6(varSubTotal(varNivel), "#,##0.00")
                                varLinha = varLinha + 1
                                ReDim Preserve varAuxiliar(VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) + 1)
                                varAuxiliar(varLinha).Texto = Space(136)

                                If parAgrupa = "MATERIAL" Then
                                    ' Parent lines choose the lookup from the product-type
                                    ' checkboxes rather than from LastTpMaterial.
                                    If chkTipoProduto0.Value = System.Windows.Forms.CheckState.Checked Then
                                        varDSCLASSIFICACAO.Value = SegueCDCLASSIFICACAO & " - " & funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(SegueCDCLASSIFICACAO, modRotinas.glbErro))
                                    Else
                                        If chkTipoProduto1.Value = System.Windows.Forms.CheckState.Checked Then
                                            varDSCLASSIFICACAO.Value = SegueCDCLASSIFICACAO & " - " & funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(SegueCDCLASSIFICACAO, modRotinas.glbErro))
                                        Else
                                            varDSCLASSIFICACAO.Value = SegueCDCLASSIFICACAO & " - " & funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(SegueCDCLASSIFICACAO, modRotinas.glbErro))
                                        End If
                                    End If
                                    Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSCLASSIFICACAO.Value, (32), "E", 2)
                                Else
                                    varDSLOCALIZACAO.Value = SegueCDCLASSIFICACAO & " - " & funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(SegueCDCLASSIFICACAO, modRotinas.glbErro), Val(snpParametro("dtAno").Value))
                                    Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSLOCALIZACAO.Value, (32), "E", 2)
                                End If

                                Call supMontaLinha(varAuxiliar(varLinha).Texto, textoAUXILIAR, (17), "D", 111)

                                ' Only closed parents are cleared. A matching parent, such as 1
                                ' when moving from 1.2.3 to 1.4.1, keeps its sum and later
                                ' receives the new group's values.
                                varSubTotal(varNivel) = 0
                            End If
                        Next varNivel
                    End If
                    LastCDCLASSIFICACAO = varCDCLASSIFICACAO
                    LastTpMaterial = snpParametro("tpMaterial").Value
                End If

                ' The absolute value is rounded to two decimals first, so the displayed value
                ' matches the amount added to the totals below.
                textoAUXILIAR = Format6(Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00"), "#,##0.00")

                varLinha = varLinha + 1
                ReDim Preserve varAuxiliar(VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) + 1)
                varAuxiliar(varLinha).Texto = Space(136)
                If parAgrupa = "MATERIAL" Then
                    ' Detail rows show the other dimension. Grouping by classification lists the
                    ' location, and grouping by location lists the classification. The text is cut
                    ' to 32 characters at column 10.
                    varDSLOCALIZACAO.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, modXLIB.glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
                    Call supMontaLinha(varAuxiliar(varLinha).Texto, Microsoft.VisualBasic.Left(varDSLOCALIZACAO.Value, 32), (32), "E", 10)
                Else
                    If snpParametro("tpMaterial").Value = 1 Then
                        ' All three tpMaterial branches build the same text.
                        varDSCLASSIFICACAO.Value = supEditaMascara(snpParametro("cdClassificacao").Value, modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    ElseIf snpParametro("tpMaterial").Value = 2 Then
                        varDSCLASSIFICACAO.Value = supEditaMascara(snpParametro("cdClassificacao").Value, modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    Else
                        varDSCLASSIFICACAO.Value = supEditaMascara(snpParametro("cdClassificacao").Value, modXLIB.glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    End If
                    Call supMontaLinha(varAuxiliar(varLinha).Texto, Microsoft.VisualBasic.Left(varDSCLASSIFICACAO.Value, 32), (32), "E", 10)
                End If

                ' Fixed columns: unit at 41, requested at 48, delivered at 63, repressed at 79,
                ' returned at 95 and value at 111. Numbers go through the "D" flag and
                ' descriptions through "E".
                Call supMontaLinha(varAuxiliar(varLinha).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00"), 15, "D", 48)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, Format6(snpParametro("qtdeEntregue").Value, "#,##0.00"), 16, "D", 63)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00"), 16, "D", 79)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00"), 16, "D", 95)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, textoAUXILIAR, (17), "D", 111)

                ' The grand total adds the same rounded amount as the level sums, so TOTAL GERAL
                ' equals the sum of the level-1 subtotals.
                varValorTotalMedio = varValorTotalMedio + CType(Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00"), Double)
                SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(varCDCLASSIFICACAO, varSubTotalFinal)

                ' The value is added to every level of the current code. Example: 10 and 5 under
                ' 1.2.3 leave levels 3, 2 and 1 at 15 each.
                For varNivel = varSubTotalFinal To 1 Step -1
                    varSubTotal(varNivel) = varSubTotal(varNivel) + CType(Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00"), Double)
                Next

            End If
            snpParametro.MoveNext()
        Loop

        ' After the last row every open group closes. The deepest subtotal comes first, then each
        ' parent level without any prefix test. If no row qualified, no group is open and no line
        ' is built.
        If TipoRelatorio = "N" Then
        ' varSubTotalFinal still holds the last qualifying code's depth from the recomputation
        ' before accumulation. Continuing the example, after 7 under 1.4.1 this line emits 1.4.1
        ' with 7.
        textoAUXILIAR = Format6(varSubTotal(varSubTotalFinal), "#,##0.00")
        varLinha = varLinha + 1
        ReDim Preserve varAuxiliar(VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) + 1)
        varAuxiliar(varLinha).Texto = Space(136)

        If parAgrupa = "MATERIAL" Then
            If chkTipoProduto0.Value = System.Windows.Forms.CheckState.Checked Then
                varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
            Else
                If chkTipoProduto1.Value = System.Windows.Forms.CheckState.Checked Then
                    varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                Else
                    varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                End If
            End If
            Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSCLASSIFICACAO.Value, (32), "E", 2)
        Else
            ' Uses iAno, the year of the last qualifying row, because the recordset is already at
            ' EOF.
            varDSLOCALIZACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro), iAno)
            Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSLOCALIZACAO.Value, (32), "E", 2)
        End If

        Call supMontaLinha(varAuxiliar(varLinha).Texto, textoAUXILIAR, (17), "D", 111)


        ' Parents are emitted without any prefix comparison. In the example, 1.4 gets 7 and 1 gets
        ' 22, which is 15 plus 7.
        For varNivel = varSubTotalFinal - 1 To 1 Step -1
            textoAUXILIAR = Format6(varSubTotal(varNivel), "#,##0.00")
            ' Cumulative truncation as in the loop above, valid because varNivel only decreases.
            LastCDCLASSIFICACAO = SULibrary.modSULIB.supRetornaNNiveisMascara(LastCDCLASSIFICACAO, varNivel)
            varLinha = varLinha + 1
            ReDim Preserve varAuxiliar(VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) + 1)
            varAuxiliar(varLinha).Texto = Space(136)
            If parAgrupa = "MATERIAL" Then
                If chkTipoProduto0.Value = System.Windows.Forms.CheckState.Checked Then
                    varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                Else
                    If chkTipoProduto1.Value = System.Windows.Forms.CheckState.Checked Then
                        varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                    Else
                        varDSCLASSIFICACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro))
                    End If
                End If
                Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSCLASSIFICACAO.Value, (32), "E", 2)
            Else
                varDSLOCALIZACAO.Value = LastCDCLASSIFICACAO & " - " & funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(LastCDCLASSIFICACAO, modRotinas.glbErro), iAno)
                Call supMontaLinha(varAuxiliar(varLinha).Texto, varDSLOCALIZACAO.Value, (32), "E", 2)
            End If

            Call supMontaLinha(varAuxiliar(varLinha).Texto, textoAUXILIAR, (17), "D", 111)
        Next
        End If

        textoAUXILIAR = Format6(varValorTotalMedio, "#,##0.00")
        ' Slot 1 was reserved at the start, so the grand total is filled in here regardless of how
        ' many rows were appended.
        varAuxiliar(1).Texto = Space(136)
        Call supMontaLinha(varAuxiliar(1).Texto, "TOTAL GERAL", (32), "E", 2)
        Call supMontaLinha(varAuxiliar(1).Texto, textoAUXILIAR, (17), "D", 111)


        ' Walks backwards, so lines print in reverse build order. Parent totals appear above their
        ' children, and the grand total appears near the end.
        For varLinha = VBLibrary.VB6ArrayMethods.UBound6(varAuxiliar, 1) To 0 Step -1
            If glbRelatorioCancelado Then
                Exit Sub
            End If
            ' The header text depends only on "REQUISITANTE". Any other value, "MATERIAL"
            ' included, gets the classification-first wording.
            If parAgrupa = "REQUISITANTE" Then
                textoLinha1 = "AGRUPADO POR REQUISITANTE/CLASSIFICAÇÃO"
                textoLinha2 = " REQUISITANTE/CLASSIFICAÇÃO             UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            Else
                textoLinha1 = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
                textoLinha2 = " CLASSIFICAÇÃO/REQUISITANTE             UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            End If

            ' With this option set, the title gets a suffix about average values for the period.
            If optTipoValores1.Value Then
                textoLinha1 = textoLinha1 & " - VALORES MÉDIOS DO PERÍODO"
            End If

            ' The title, a blank line and the column header are printed only when glbSaltouPagina
            ' is set, so they repeat on every page where the flag is raised.
            If glbSaltouPagina Then
                Call supImprimeLinha(textoLinha1, "<N>")
                Call supImprimeLinha("", "")
                Call supImprimeLinha(textoLinha2, "<N>")
            End If

            Call supImprimeLinha(varAuxiliar(varLinha).Texto, "")
        Next varLinha
        Exit Sub

ROT_ERRO:
        ' Shows the translated error as a critical message box, then leaves the method.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Exit Sub
        Resume

    End Sub
	
	#End Region

End Class
