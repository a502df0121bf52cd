' Builds and prints a consumption report from a recordset of requisition rows, grouped by
' warehouse (almoxarifado), classification and material. Each row is compared with the previous
' row's warehouse, classification and material, and each change appends subtotal lines before the
' new row's detail line. Lines are collected in the vudtRelatorio array and printed from the last
' index down to 0, so lines appended after a group print above it. Lines placed in slots reserved
' before a group print below it. Running totals live in locals and in vdblTotal, which holds one
' total per classification level. Printing reads the shared glbSaltouPagina and
' glbRelatorioCancelado flags.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary

Imports [AS].Comum
Imports CM.Comum


Partial Public Class clrRelatorioConsumo
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Every row's Valor is negated and rounded to two decimals before it is added to any total.
    ''' For example, -25.4 becomes 25.40. Fields are read right after MoveFirst with no EOF check,
    ''' so the code expects at least one row. The grouping breaks only give sensible subtotals when
    ''' rows with the same warehouse, classification and material come next to each other.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasseAlmoxMat(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)

        Dim vlngDiv As Short
        Dim vintUltimoElemento As Short
        Dim vintUltimoElementoPrt As Short
        Dim vintContador As Short
        Dim vblnAlmoxTotalPrt As String
        Dim vstrClasse As String
        Dim vstrClasseNX As String
        Dim vstrClasseNXPrt As String
        Dim vstrClasseNXAnt As String
        Dim vstrClasseNXPrtAnt As String
        ' vdblTotal holds one running total for each classification level, 1 to the level count;
        ' index 0 is allocated but never accumulated.
        Dim vdblTotal() As Decimal
        Dim idblTotalGeral As Decimal
        ' vudtRelatorio holds the report lines, each padded to 136 columns. The array is always
        ' grown by ReDim Preserve just before a new index is written.
        Dim vudtRelatorio() As typString
        Dim vintJanela As Short
        Dim vlinha As String
        Dim vcolunas As String
        ' Declaracao de variaveis
        Dim vlclasse As New VB6FixedString(30)
        Dim vlmaterial As New VB6FixedString(30)


        ' Any runtime error jumps to PGerenciaErro, which shows the translated message and ends
        ' the report without printing.
        On Error GoTo PGerenciaErro

        Dim vlngTotal As Decimal
        ' supTiraMascara reports the level count of the classification mask through
        ' vintUltimoElemento, which sizes vdblTotal.
        modSULIB.glbSQL = supTiraMascara(glbMascClasse, vintUltimoElemento)

        ' Monta valores totais
        vdblTotal = New Decimal((vintUltimoElemento)) {}
        For vintContador = 0 To vintUltimoElemento
            vdblTotal(vintContador) = 0
        Next
        snpParametro.MoveFirst()

        ' Indices 0 to 2 are reserved first. Index 1 later receives TOTAL GERAL, and because
        ' printing runs backwards it is among the last lines printed.
        vintContador = 2

        ReDim vudtRelatorio(vintContador)

        vblnAlmoxTotalPrt = "S"
        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 3)
        ' Three blank slots are reserved for the first warehouse, and vintJanela points at the
        ' middle one. For example, slots 3 to 5 give vintJanela = 4. That slot is overwritten with
        ' the warehouse total once the warehouse ends, and it prints below the warehouse's lines.
        vintJanela = vintContador + 2

        vudtRelatorio(vintContador + 1).Texto = " "
        vudtRelatorio(vintContador + 2).Texto = " "
        vudtRelatorio(vintContador + 3).Texto = " "
        vintContador = vintContador + 3
        ' These hold the previous row's warehouse and material, the current warehouse total and
        ' the current material total. They are seeded from the first row so that the first
        ' comparison has something to test against.
        Dim vintCdAlmoxarifadoATUAL As Short
        Dim vdblTOTALIZADORAlmoxarifado As Decimal
        Dim vlngCodigoEXTATUAL As Integer
        Dim vlngTOTALIZADOR_INICIAL As Decimal
        vintCdAlmoxarifadoATUAL = snpParametro("cdAlmoxarifado").Value
        vdblTOTALIZADORAlmoxarifado = 0
        vlngCodigoEXTATUAL = snpParametro("cdMaterial").Value
        vlngTOTALIZADOR_INICIAL = 0
        Do While Not snpParametro.EOF
            ' Cancelling stops reading at once and prints nothing.
            If glbRelatorioCancelado Then
                Exit Sub
            End If
            vstrClasse = supEditaMascara(snpParametro("cdClassificacao").Value, [AS].Comum.glbMascClasse)
            vstrClasseNX = vstrClasse
            modSULIB.glbSQL = supTiraMascara(vstrClasseNX, vintUltimoElemento)

            ' The same classification, warehouse and material as the previous row only adds to the
            ' open warehouse and material totals. vlngCodigoEXTATUAL still holds the previous
            ' row's material here, because it is updated only at the end of the loop.
            If (vstrClasse = vstrClasseNXPrt) And (vintCdAlmoxarifadoATUAL = snpParametro("cdAlmoxarifado").Value) And (vlngCodigoEXTATUAL = snpParametro("cdMaterial").Value) Then
                vdblTOTALIZADORAlmoxarifado = vdblTOTALIZADORAlmoxarifado + VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)

                vlngTOTALIZADOR_INICIAL = vlngTOTALIZADOR_INICIAL + VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
            Else
                ' The "S" flag is true only for the first row, which opens the totals instead of
                ' closing a group that does not exist.
                If vblnAlmoxTotalPrt = "S" Then
                    vdblTOTALIZADORAlmoxarifado = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    vlngTOTALIZADOR_INICIAL = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    vblnAlmoxTotalPrt = "N"
                Else
                    ' A break always closes the previous material first: its code, description and
                    ' total are written on one line.
                    vlngTotal = vlngTOTALIZADOR_INICIAL
                    vintContador = vintContador + 1
                    ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
                    vudtRelatorio(vintContador).Texto = Space(136)

                    supMontaLinha(vudtRelatorio(vintContador).Texto, Mid(VB6Methods.Format6(vlngCodigoEXTATUAL, "000000", 0, 0) & " - " & funProcuraDaProduto(vlngCodigoEXTATUAL, 0, 0), 1, 50), 50, "E", 8)
                    supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)

                    ' A classification or warehouse change also closes the deepest level of the
                    ' previous classification. vintUltimoElemento is recomputed from that previous
                    ' classification so the correct level total is read.
                    If (vstrClasse <> vstrClasseNXPrt) Or (vintCdAlmoxarifadoATUAL <> snpParametro("cdAlmoxarifado").Value) Then
                        modSULIB.glbSQL = supTiraMascara(vstrClasseNXPrt, vintUltimoElemento)
                        vlngTotal = vdblTotal(vintUltimoElemento)
                        vintContador = vintContador + 1
                        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
                        vudtRelatorio(vintContador).Texto = Space(136)
                        ' The three product-type options choose which description lookup names the
                        ' classification. The same three-way choice is repeated for every
                        ' classification total line.
                        If chkTipoProduto0.Value = 1 Then
                            vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacao(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
                        Else
                            If chkTipoProduto1.Value = 1 Then
                                vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
                            Else
                                vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
                            End If
                        End If

                        supMontaLinha(vudtRelatorio(vintContador).Texto, vlmaterial.Value, 32, "E", 2)
                        supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
                    End If

                    ' The material total restarts with the current row's value, so the row is
                    ' counted once.
                    vlngTOTALIZADOR_INICIAL = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    If (vstrClasse <> vstrClasseNXPrt) Or (vintCdAlmoxarifadoATUAL <> snpParametro("cdAlmoxarifado").Value) Then
                        vstrClasseNXAnt = vstrClasse
                        vstrClasseNXPrtAnt = vstrClasseNXPrt
                        modSULIB.glbSQL = supTiraMascara(vstrClasseNXPrtAnt, vintUltimoElementoPrt)

                        ' Level totals are cleared from the starting level to the top of the
                        ' array, because the deepest level was already printed above.
                        For vlngDiv = If(vintUltimoElemento = vintUltimoElementoPrt, vintUltimoElemento, vintUltimoElementoPrt) To VB6ArrayMethods.UBound6(vdblTotal, 1)
                            vdblTotal(vlngDiv) = 0
                        Next

                        ' Working upward from the next level, each level at which the two reduced
                        ' classifications differ, or at every level when the warehouse changed,
                        ' gets a total line. That level's total is then cleared, and shared parent
                        ' levels keep accumulating.
                        For vlngDiv = (If(vintUltimoElemento = vintUltimoElementoPrt, vintUltimoElemento, vintUltimoElementoPrt) - 1) To 1 Step -1
                            vstrClasseNXAnt = supRetornaNNiveisMascara(vstrClasseNXAnt, vlngDiv)
                            vstrClasseNXPrtAnt = supRetornaNNiveisMascara(vstrClasseNXPrtAnt, vlngDiv)

                            If (vstrClasseNXAnt <> vstrClasseNXPrtAnt) Or (vintCdAlmoxarifadoATUAL <> snpParametro("cdAlmoxarifado").Value) Then
                                vlngTotal = vdblTotal(vlngDiv)
                                vintContador = vintContador + 1
                                ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
                                vudtRelatorio(vintContador).Texto = Space(136)
                                If chkTipoProduto0.Value = 1 Then
                                    vlmaterial.Value = vstrClasseNXPrtAnt & " - " & funProcuradsClassificacao(supTiraMascara(vstrClasseNXPrtAnt, modRotinas.glbErro))
                                Else
                                    If chkTipoProduto1.Value = 1 Then
                                        vlmaterial.Value = vstrClasseNXPrtAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vstrClasseNXPrtAnt, modRotinas.glbErro))
                                    Else
                                        vlmaterial.Value = vstrClasseNXPrtAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vstrClasseNXPrtAnt, modRotinas.glbErro))
                                    End If
                                End If
                                supMontaLinha(vudtRelatorio(vintContador).Texto, vlmaterial.Value, 32, "E", 2)
                                supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
                                vdblTotal(vlngDiv) = 0
                            End If
                        Next vlngDiv
                    End If

                    ' A warehouse change appends the heading block in reverse order. Because
                    ' printing runs backwards, the form feed comes out first, followed by the
                    ' heading lines.
                    If vintCdAlmoxarifadoATUAL <> snpParametro("cdAlmoxarifado").Value Then
                        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 4)
                        vudtRelatorio(vintContador + 1).Texto = " "
                        vudtRelatorio(vintContador + 2).Texto = "Almoxarifado: " & vintCdAlmoxarifadoATUAL & " -  " & funProcuraDsAlmoxarifado(vintCdAlmoxarifadoATUAL)
                        vudtRelatorio(vintContador + 3).Texto = " "
                        vudtRelatorio(vintContador + 4).Texto = VB6VariantMethods.Chr6(CShort(12))
                        vintContador = vintContador + 4
                        vlngTotal = vdblTOTALIZADORAlmoxarifado
                        ' The previous warehouse's total fills the slot reserved at its start. New
                        ' blank slots are then reserved for the next warehouse.
                        vudtRelatorio(vintJanela).Texto = Space(136)
                        supMontaLinha(vudtRelatorio(vintJanela).Texto, "TOTAL Almoxarifado " & vintCdAlmoxarifadoATUAL & " -  " & funProcuraDsAlmoxarifado(vintCdAlmoxarifadoATUAL), 60, "E", 2)
                        supMontaLinha(vudtRelatorio(vintJanela).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
                        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 3)
                        vudtRelatorio(vintContador + 1).Texto = " "
                        vudtRelatorio(vintContador + 2).Texto = " "
                        vudtRelatorio(vintContador + 3).Texto = " "
                        vintJanela = vintContador + 2
                        vintContador = vintContador + 3
                        ' The new warehouse total starts from this row's value, and its level
                        ' totals start from zero.
                        vdblTOTALIZADORAlmoxarifado = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        For vlngDiv = (vintUltimoElemento - 1) To 1 Step -1
                            vdblTotal(vlngDiv) = 0
                        Next

                    Else
                        ' When only the material or classification changed, the warehouse total
                        ' simply keeps accumulating.
                        vdblTOTALIZADORAlmoxarifado = vdblTOTALIZADORAlmoxarifado + VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    End If
                End If

                ' The remembered classification and warehouse are updated only on a break, since
                ' in the unchanged branch they are already equal.
                vstrClasseNXPrt = vstrClasse
                vintCdAlmoxarifadoATUAL = snpParametro("cdAlmoxarifado").Value

            End If
            vlngTotal = snpParametro("Valor").Value * -1
            ' Lot details are added only when the lot option is checked, and before this row's own
            ' line is appended.
            If chkLote.Value = 1 Then
                MontaDetalheLote(vudtRelatorio, vintContador, snpParametro("cdMaterial").Value, snpParametro("cdAlmoxarifado").Value, snpParametro("cdLocalReduzido").Value)
            End If

            ' The detail line shows the location, unit, requested, delivered, requested minus
            ' delivered, returned quantity and the value. The value column always starts at column
            ' 111 and is 17 wide on every line.
            vintContador = vintContador + 1
            ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
            vudtRelatorio(vintContador).Texto = Space(136)
            vlclasse.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
            supMontaLinha(vudtRelatorio(vintContador).Texto, Left(vlclasse.Value, 32), 32, "E", 10)
            supMontaLinha(vudtRelatorio(vintContador).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0), 15, "D", 48)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0), 16, "D", 63)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0), 16, "D", 79)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0), 16, "D", 95)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
            ' The grand total is re-rounded to two decimals after each addition, through the
            ' string returned by Format6.
            idblTotalGeral = idblTotalGeral + (snpParametro("Valor").Value * -1)
            idblTotalGeral = VB6Methods.Format6(idblTotalGeral, "0.00", 0, 0)
            ' The row's value is added to every level from 1 to the depth of its own
            ' classification, so each ancestor level total includes it.
            modSULIB.glbSQL = supTiraMascara(vstrClasse, vintUltimoElemento)
            For vlngDiv = 1 To vintUltimoElemento
                vdblTotal(vlngDiv) = vdblTotal(vlngDiv) + VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
            Next vlngDiv

            ' The material code is remembered only now, after the break tests above have compared
            ' against the previous row.
            vlngCodigoEXTATUAL = snpParametro("cdMaterial").Value
            snpParametro.MoveNext()
        Loop
        ' After the loop, the last material, the last classification at every level, and the last
        ' warehouse are closed unconditionally. No form feed is appended here, so the first
        ' printed page gets none.
        vlngTotal = vlngTOTALIZADOR_INICIAL
        vintContador = vintContador + 1
        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
        vudtRelatorio(vintContador).Texto = Space(136)

        supMontaLinha(vudtRelatorio(vintContador).Texto, Mid(VB6Methods.Format6(vlngCodigoEXTATUAL, "000000", 0, 0) & " - " & funProcuraDaProduto(vlngCodigoEXTATUAL, 0, 0), 1, 50), 50, "E", 8)
        supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
        vlngTotal = vdblTotal(vintUltimoElemento)
        vintContador = vintContador + 1
        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
        vudtRelatorio(vintContador).Texto = Space(136)
        If chkTipoProduto0.Value = 1 Then
            vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacao(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
        Else
            If chkTipoProduto1.Value = 1 Then
                vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
            Else
                vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
            End If
        End If

        supMontaLinha(vudtRelatorio(vintContador).Texto, vlmaterial.Value, 32, "E", 2)
        supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
        ' Unlike the in-loop breaks, every level above the deepest is printed here, because the
        ' report ends.
        For vlngDiv = (vintUltimoElemento - 1) To 1 Step -1
            vlngTotal = vdblTotal(vlngDiv)
            vstrClasseNXPrt = supRetornaNNiveisMascara(vstrClasseNXPrt, vlngDiv)

            vintContador = vintContador + 1
            ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 1)
            vudtRelatorio(vintContador).Texto = Space(136)
            If chkTipoProduto0.Value = 1 Then
                vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacao(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
            Else
                If chkTipoProduto1.Value = 1 Then
                    vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoBens(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
                Else
                    vlmaterial.Value = vstrClasseNXPrt & " - " & funProcuradsClassificacaoObras(supTiraMascara(vstrClasseNXPrt, modRotinas.glbErro))
                End If
            End If
            supMontaLinha(vudtRelatorio(vintContador).Texto, vlmaterial.Value, 32, "E", 2)
            supMontaLinha(vudtRelatorio(vintContador).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
        Next vlngDiv
        ReDim Preserve vudtRelatorio(VB6ArrayMethods.UBound6(vudtRelatorio, 1) + 3)
        vudtRelatorio(vintContador + 1).Texto = " "
        vudtRelatorio(vintContador + 2).Texto = "Almoxarifado: " & vintCdAlmoxarifadoATUAL & " -  " & funProcuraDsAlmoxarifado(vintCdAlmoxarifadoATUAL)
        vudtRelatorio(vintContador + 3).Texto = " "
        vintContador = vintContador + 3
        vlngTotal = vdblTOTALIZADORAlmoxarifado
        vudtRelatorio(vintJanela).Texto = Space(136)
        supMontaLinha(vudtRelatorio(vintJanela).Texto, "TOTAL Almoxarifado " & vintCdAlmoxarifadoATUAL & " -  " & funProcuraDsAlmoxarifado(vintCdAlmoxarifadoATUAL), 60, "E", 2)
        supMontaLinha(vudtRelatorio(vintJanela).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
        ' The grand total is written into index 1, which was reserved at the start.
        vlngTotal = idblTotalGeral
        vudtRelatorio(1).Texto = Space(136)
        supMontaLinha(vudtRelatorio(1).Texto, "TOTAL GERAL", 32, "E", 2)
        supMontaLinha(vudtRelatorio(1).Texto, VB6Methods.Format6(vlngTotal, "#,##0.00", 0, 0), 17, "D", 111)
        ' Printing runs from the last index to 0, which reverses the append order described above.
        ' Cancelling stops mid-print.
        For vintContador = VB6ArrayMethods.UBound6(vudtRelatorio, 1) To 0 Step -1
            If glbRelatorioCancelado Then
                Exit For
            End If
            vlinha = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
            vcolunas = " CLASSIFICAÇÃO/MATERIAL/REQUISITANTE    UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            'MONTA CABEÇALHO COM VALORES MÉDIOS
            If optTipoValores1.Value Then
                vlinha = vlinha & " - VALORES MÉDIOS DO PERÍODO"
            End If
            ' Column headers are reprinted only when glbSaltouPagina is set. The average-values
            ' suffix is added to the heading when optTipoValores1 is selected.
            If glbSaltouPagina Then
                supImprimeLinha(vlinha, "<N>")
                Dim vazio As String = ""
                supImprimeLinha(vazio, "")
                supImprimeLinha(vcolunas, "<N>")
            End If
            supImprimeLinha(vudtRelatorio(vintContador).Texto, "")
        Next
        Exit Sub
PGerenciaErro:
        ' The error is shown as a critical OK-only message, and the procedure then ends normally.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

End Class
