' Builds a warehouse material consumption report from a recordset of requisition rows and prints
' it as fixed-width text lines. One pass over the rows collects every output line into vlArrayRel,
' closing a group whenever the grouping key (material or project) or the warehouse changes from
' the previous row. It also closes a warehouse block whenever the warehouse changes. A second loop
' prints the array from its last index down to 0, so lines built later appear earlier on paper.
' Form controls (chkQuebraDia, optTipoValores1, mskCdAlmoxarifado) and the shared
' glbRelatorioCancelado, glbSaltouPagina and glbMascaraQtdeMaterial decide totals labels, titles,
' page headers, quantity format and cancellation.
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum
Partial Public Class clrRelatorioConsumoProjeto
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' parAgrupa = "MATERIAL" groups by material code and puts projects on detail lines; any other
    ''' value groups by project with materials on detail lines. parDia is only shown in the grand
    ''' total label. A group is a run of consecutive rows with the same key and warehouse, so a key
    ''' that reappears later after another key starts a second group line.
    ''' </summary>
    Public Sub MontaRelatorioConsumoMaterialAlmox(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)
        ' Key of the group currently being summed; starts empty so the first row never matches it.
        Dim vlAuxPrj As String = ""
        Dim vlAuxProjeto As String = ""
        ' "S" until the first row has seeded the accumulators, then "N".
        Dim vlAuxPrimeiro As String = ""
        Dim vlLinha As Integer
        Dim vlArrayRel() As typString
        Dim vlValor As Decimal
        Dim vlAlmoxa As Short
        Dim vlUnidGest As Integer
        Dim vlVERedefinidoUnidGest As Integer
        Dim vlVERedefinidoAlmoxa As Short
        Dim vlAux As String
        Dim vlValorTotal As Decimal
        Dim vlDsMaterial As String = ""
        Dim vlDsProjeto As String = ""
        ' Fixed lengths pad or cut values so columns stay aligned: a 6-character code plus two
        ' spaces plus a 23-character description fills the 31-wide material column exactly.
        Dim vlCdProjeto As New VB6FixedString(30)
        Dim vlDaMaterial As New VB6FixedString(23)
        Dim vlCdMaterial As New VB6FixedString(6)
        Dim vlVlItemStr As String = ""
        ' Index of the blank slot reserved for the current warehouse's total, filled only once
        ' that warehouse ends.
        Dim vlLinhaTotalAlmox As Integer
        Dim vlQtdeRqt As Decimal
        Dim vlQtdeEnt As Decimal
        Dim vlQtdeDev As Decimal
        Dim vlValTotalAlmox As Decimal
        Try
            snpParametro.MoveFirst()
            ' Indexes 0 to 2 sit below all data when printed in reverse; index 1 later receives
            ' the grand total.
            vlLinha = 2
            ReDim vlArrayRel(vlLinha)

            vlAuxPrimeiro = "S"

            ReDim Preserve vlArrayRel(vlLinha + 3)
            ' Three blank lines are reserved for the first warehouse; the middle one becomes its
            ' total line, which prints below that warehouse's groups.
            vlLinhaTotalAlmox = vlLinha + 2
            vlArrayRel(vlLinha + 1).Texto = " "
            vlArrayRel(vlLinha + 2).Texto = " "
            vlArrayRel(vlLinha + 3).Texto = " "
            vlLinha = vlLinha + 3
            ' vlAlmoxa and vlUnidGest keep the first row's warehouse and unit for the page header;
            ' the vlVERedefinido pair tracks the warehouse of the previous row.
            vlAlmoxa = CShort(snpParametro("cdAlmoxarifado").Value)
            vlVERedefinidoAlmoxa = CShort(snpParametro("cdAlmoxarifado").Value)
            If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                vlUnidGest = snpParametro("cdUnidadeGestora").Value
                vlVERedefinidoUnidGest = snpParametro("cdUnidadeGestora").Value
            Else
                ' -1 marks a missing unit so the "Unidade Gestora" line is skipped later.
                vlUnidGest = -1
                vlVERedefinidoUnidGest = -1
            End If
            vlValTotalAlmox = 0

            Do While Not snpParametro.EOF
                If glbRelatorioCancelado Then
                    Exit Do
                End If
                If parAgrupa = "MATERIAL" Then
                    vlAuxProjeto = Format6(snpParametro("cdMaterial").Value, "000000")
                Else
                    vlAuxProjeto = snpParametro("cdProjeto").Value
                End If

                ' A warehouse change alone also closes the group, even when the key is unchanged.
                If vlAuxProjeto = vlAuxPrj And vlVERedefinidoAlmoxa = snpParametro("cdAlmoxarifado").Value Then
                    ' Valor is negated wherever it is shown or summed, so -12.50 prints as 12.50.
                    ' Group, warehouse and grand total sums add each value rounded to 2 decimals.
                    vlValor = vlValor + Format6(snpParametro("Valor").Value * -1, "0.00")
                    vlQtdeRqt = vlQtdeRqt + CDec(snpParametro("qtdeRequisitada").Value)
                    vlQtdeEnt = vlQtdeEnt + CDec(snpParametro("qtdeEntregue").Value)
                    vlQtdeDev = vlQtdeDev + CDec(snpParametro("qtdeDevolvida").Value)
                    vlValTotalAlmox = vlValTotalAlmox + Format6(snpParametro("Valor").Value * -1, "0.00")
                Else
                    ' The first row has no earlier group to close, so it only seeds the group and
                    ' warehouse sums.
                    If vlAuxPrimeiro = "S" Then
                        vlValor = Format6(snpParametro("Valor").Value * -1, "0.00")
                        vlQtdeRqt = snpParametro("qtdeRequisitada").Value
                        vlQtdeEnt = snpParametro("qtdeEntregue").Value
                        vlQtdeDev = snpParametro("qtdeDevolvida").Value
                        vlValTotalAlmox = Format6(snpParametro("Valor").Value * -1, "0.00")
                        vlAuxPrimeiro = "N"
                    Else
                        ' Group summary line for the previous key; Val strips the zero padding, so
                        ' "000123" looks up product 123.
                        If parAgrupa = "MATERIAL" Then
                            vlDaMaterial.Value = funProcuraDaProduto(CInt(Val(vlAuxPrj)), 0)
                            vlCdMaterial.Value = vlAuxPrj
                        Else
                            vlCdProjeto.Value = vlAuxPrj & " - " & funProcuraDsProjeto(CInt(vlAuxPrj))
                        End If
                        ' If thousands separators push the text past 16 characters, it is rebuilt
                        ' without them. For example, 10000000000000 becomes
                        ' "10,000,000,000,000.00" (21 chars) and falls back to
                        ' "10000000000000.00".
                        vlVlItemStr = Format6(vlValor, "#,##0.00")
                        If Len6(vlVlItemStr) > 16 Then
                            vlVlItemStr = Format6(vlValor, "0.00")
                        End If
                        vlLinha = vlLinha + 1
                        ReDim Preserve vlArrayRel(vlLinha + 1)
                        ' Every line starts as 136 spaces and fields are placed into it at fixed
                        ' positions (2, 48, 63, 79, 95, 111). The same positions are used for
                        ' detail and summary lines, so columns line up under the header text.
                        vlArrayRel(vlLinha).Texto = Space(136)
                        If parAgrupa = "MATERIAL" Then
                            supMontaLinha(vlArrayRel(vlLinha).Texto, CStr(vlCdMaterial.Value) & "  " & vlDaMaterial.Value, 31, "E", 2)
                            supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeRqt, glbMascaraQtdeMaterial.Mascara()), 15, "D", 48)
                            supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeEnt, glbMascaraQtdeMaterial.Mascara()), 16, "D", 63)
                            ' Pending (REPRIMIDO) is requested minus delivered: requested 10,
                            ' delivered 7 gives 3.
                            supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeRqt - vlQtdeEnt, glbMascaraQtdeMaterial.Mascara()), 16, "D", 79)
                            supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeDev, glbMascaraQtdeMaterial.Mascara()), 16, "D", 95)
                        Else
                            supMontaLinha(vlArrayRel(vlLinha).Texto, vlCdProjeto.Value, 30, "E", 2)
                        End If
                        supMontaLinha(vlArrayRel(vlLinha).Texto, vlVlItemStr, 17, "D", 111)
                        ' The current row opens the new group, so sums restart from its values.
                        vlValor = Format6(snpParametro("Valor").Value * -1, "0.00")
                        vlQtdeRqt = snpParametro("qtdeRequisitada").Value
                        vlQtdeEnt = snpParametro("qtdeEntregue").Value
                        vlQtdeDev = snpParametro("qtdeDevolvida").Value

                        ' The warehouse changed, so the ending warehouse's block is closed. Its
                        ' header is written after its groups so it prints above them, and Chr(12)
                        ' at the highest index prints first as a form feed before that header.
                        If vlVERedefinidoAlmoxa <> snpParametro("cdAlmoxarifado").Value Then
                            ReDim Preserve vlArrayRel(vlLinha + 5)
                            vlArrayRel(vlLinha + 1).Texto = " "
                            vlArrayRel(vlLinha + 2).Texto = "Almoxarifado: " & CStr(vlVERedefinidoAlmoxa) & " -  " & funProcuraDsAlmoxarifado(vlVERedefinidoAlmoxa)
                            If vlVERedefinidoUnidGest >= 0 Then
                                vlArrayRel(vlLinha + 3).Texto = "Unidade Gestora: " & Format6(vlVERedefinidoUnidGest, "0000") & " - " & FunRetornaDsUnidadeGestora(vlVERedefinidoUnidGest)
                            End If
                            vlArrayRel(vlLinha + 4).Texto = " "
                            vlArrayRel(vlLinha + 5).Texto = Chr(12)
                            vlLinha = vlLinha + 5
                            vlVlItemStr = Format6(vlValTotalAlmox, "#,##0.00")
                            If Len6(vlVlItemStr) > 16 Then
                                vlVlItemStr = Format6(vlValTotalAlmox, "0.00")
                            End If
                            ' Fills the slot reserved when this warehouse began, so its total
                            ' prints under its groups.
                            vlArrayRel(vlLinhaTotalAlmox).Texto = Space(136)
                            supMontaLinha(vlArrayRel(vlLinhaTotalAlmox).Texto, "TOTAL Almoxarifado " & CStr(vlVERedefinidoAlmoxa) & " -  " & funProcuraDsAlmoxarifado(vlVERedefinidoAlmoxa), 60, "E", 2)
                            supMontaLinha(vlArrayRel(vlLinhaTotalAlmox).Texto, vlVlItemStr, 17, "D", 111)

                            ' Reserves three blank lines for the warehouse that starts with the
                            ' current row; the middle one becomes its total slot.
                            ReDim Preserve vlArrayRel(vlLinha + 3)
                            vlArrayRel(vlLinha + 1).Texto = " "
                            vlArrayRel(vlLinha + 2).Texto = " "
                            vlArrayRel(vlLinha + 3).Texto = " "
                            vlLinhaTotalAlmox = vlLinha + 2

                            vlLinha = vlLinha + 3
                            vlValTotalAlmox = Format6(snpParametro("Valor").Value * -1, "0.00")
                        Else
                            ' Same warehouse but a new group: the current row still counts toward
                            ' the warehouse total.
                            vlValTotalAlmox = vlValTotalAlmox + Format6(snpParametro("Valor").Value * -1, "0.00")
                        End If

                    End If
                    ' The current row becomes the "previous" key, warehouse and unit against which
                    ' the next row is compared.
                    vlAuxPrj = vlAuxProjeto
                    vlVERedefinidoAlmoxa = CShort(snpParametro("cdAlmoxarifado").Value)
                    If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                        vlVERedefinidoUnidGest = snpParametro("cdUnidadeGestora").Value
                    Else
                        vlVERedefinidoUnidGest = -1
                    End If
                End If
                ' Every row, grouped or not, also gets its own detail line, built after its
                ' group's summary position is decided.
                vlAux = Format6(snpParametro("Valor").Value * -1, "#,##0.00")
                If Len6(vlAux) > 16 Then
                    vlAux = Format6(snpParametro("Valor").Value * -1, "0.00")
                End If
                vlLinha = vlLinha + 1
                ReDim Preserve vlArrayRel(vlLinha + 1)
                vlArrayRel(vlLinha).Texto = Space(136)
                If parAgrupa = "MATERIAL" Then
                    ' Material grouping shows the project on the detail line, indented to position
                    ' 10 under the summary at position 2.
                    vlCdProjeto.Value = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)
                    supMontaLinha(vlArrayRel(vlLinha).Texto, Left(vlCdProjeto.Value, 30), 30, "E", 10)
                Else
                    vlCdMaterial.Value = Format6(snpParametro("cdMaterial").Value, "000000")
                    vlDaMaterial.Value = snpParametro("daMaterial").Value
                    supMontaLinha(vlArrayRel(vlLinha).Texto, vlCdMaterial.Value & "  " & Left(vlDaMaterial.Value, 31), 31, "E", 10)
                End If
                supMontaLinha(vlArrayRel(vlLinha).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara()), 15, "D", 48)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara()), 16, "D", 63)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara()), 16, "D", 79)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara()), 16, "D", 95)
                supMontaLinha(vlArrayRel(vlLinha).Texto, vlAux, 17, "D", 111)
                ' The grand total sums each detail row's rounded value, independent of group
                ' boundaries.
                vlValorTotal = vlValorTotal + Format6(snpParametro("Valor").Value * -1, "0.00")
                snpParametro.MoveNext()
            Loop
            ' Closes the last group after the loop, as the in-loop close does. This also runs
            ' after a cancellation, closing the group that was in progress.
            vlVlItemStr = Format6(vlValor, "#,##0.00")
            If Len6(vlVlItemStr) > 16 Then
                vlVlItemStr = Format6(vlValor, "0.00")
            End If
            vlLinha = vlLinha + 1
            ReDim Preserve vlArrayRel(vlLinha + 1)
            vlArrayRel(vlLinha).Texto = Space(136)
            If parAgrupa = "MATERIAL" Then
                vlCdMaterial.Value = vlAuxPrj
                vlDaMaterial.Value = funProcuraDaProduto(CInt(Val(vlAuxPrj)), 0)
                supMontaLinha(vlArrayRel(vlLinha).Texto, vlCdMaterial.Value & "  " & vlDaMaterial.Value, 31, "E", 2)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeRqt, glbMascaraQtdeMaterial.Mascara()), 15, "D", 48)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeEnt, glbMascaraQtdeMaterial.Mascara()), 16, "D", 63)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeRqt - vlQtdeEnt, glbMascaraQtdeMaterial.Mascara()), 16, "D", 79)
                supMontaLinha(vlArrayRel(vlLinha).Texto, Format6(vlQtdeDev, glbMascaraQtdeMaterial.Mascara()), 16, "D", 95)
            Else
                vlCdProjeto.Value = vlAuxPrj & " - " & funProcuraDsProjeto(CInt(vlAuxPrj))
                supMontaLinha(vlArrayRel(vlLinha).Texto, vlCdProjeto.Value, 30, "E", 2)
            End If
            supMontaLinha(vlArrayRel(vlLinha).Texto, vlVlItemStr, 17, "D", 111)

            ' The last warehouse's header has no form feed, because it is the first block printed.
            ReDim Preserve vlArrayRel(vlLinha + 4)
            vlArrayRel(vlLinha + 1).Texto = " "
            vlArrayRel(vlLinha + 2).Texto = "Almoxarifado: " & CStr(vlVERedefinidoAlmoxa) & " -  " & funProcuraDsAlmoxarifado(vlVERedefinidoAlmoxa)

            If vlVERedefinidoUnidGest >= 0 Then
                vlArrayRel(vlLinha + 3).Texto = "Unidade Gestora: " & Format6(vlVERedefinidoUnidGest, "0000") & " - " & FunRetornaDsUnidadeGestora(vlVERedefinidoUnidGest)
            End If

            vlArrayRel(vlLinha + 4).Texto = " "
            vlLinha = vlLinha + 4
            vlVlItemStr = Format6(vlValTotalAlmox, "#,##0.00")
            If Len6(vlVlItemStr) > 16 Then
                vlVlItemStr = Format6(vlValTotalAlmox, "0.00")
            End If
            ' Fills the total slot of the last warehouse with its accumulated sum.
            vlArrayRel(vlLinhaTotalAlmox).Texto = Space(136)
            supMontaLinha(vlArrayRel(vlLinhaTotalAlmox).Texto, "TOTAL Almoxarifado " & CStr(vlVERedefinidoAlmoxa) & " -  " & funProcuraDsAlmoxarifado(vlVERedefinidoAlmoxa), 60, "E", 2)
            supMontaLinha(vlArrayRel(vlLinhaTotalAlmox).Texto, vlVlItemStr, 17, "D", 111)

            vlVlItemStr = Format6(vlValorTotal, "#,##0.00")
            If Len6(vlVlItemStr) > 16 Then
                vlVlItemStr = Format6(vlValorTotal, "0.00")
            End If


            ' Index 1 is printed among the last lines, after all warehouse blocks.
            vlArrayRel(1).Texto = Space(136)
            If chkQuebraDia.Value = 1 Then
                ' Width 29 leaves 10 characters for parDia after the 19-character label.
                supMontaLinha(vlArrayRel(1).Texto, "TOTAL GERAL DO DIA " & parDia, 29, "E", 2)
                supMontaLinha(vlArrayRel(1).Texto, vlVlItemStr, 17, "D", 111)
            Else
                supMontaLinha(vlArrayRel(1).Texto, "TOTAL GERAL", 11, "E", 2)
                supMontaLinha(vlArrayRel(1).Texto, vlVlItemStr, 17, "D", 111)
            End If

            ' Printing runs from the highest index down, reversing build order. Each group summary
            ' and warehouse header therefore appears above its detail lines, and groups print in
            ' the reverse of recordset order.
            vlLinha = UBound(vlArrayRel)
            Do While vlLinha >= 0  'SE MUDAR A FORMA DE IMPRIMIR TAMBEM TEM QUE ATUALIZAR AS LINHAS FIXADAS PARA IMPRIMIR.
                If glbRelatorioCancelado Then
                    Exit Do
                End If
                ' Column header text follows parAgrupa = "PROJETO"; any other value gets the
                ' material-first header.
                If (parAgrupa = "PROJETO") Then
                    vlDsMaterial = "AGRUPADO POR PROJETO/MATERIAL"
                    vlDsProjeto = " PROJETO/MATERIAL                       UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                Else
                    vlDsMaterial = "AGRUPADO POR MATERIAL/PROJETO"
                    vlDsProjeto = " MATERIAL/PROJETO                       UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                End If
                ' optTipoValores1 adds the average-values suffix to the title.
                If optTipoValores1.Value Then
                    vlDsMaterial = vlDsMaterial & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' Title and column headers are printed before a line only when glbSaltouPagina is
                ' set. The unit and warehouse lines there come from the first row, and only when
                ' mskCdAlmoxarifado holds text.
                If glbSaltouPagina Then
                    supImprimeLinha(vlDsMaterial, "<N>")
                    If mskCdAlmoxarifado.Text <> "" Then
                        supImprimeLinha("UNIDADE GESTORA: " & Format6(vlUnidGest, "0000") & " - " & FunRetornaDsUnidadeGestora(vlUnidGest), "<N>")
                        supImprimeLinha("ALMOXARIFADO: " & CStr(vlAlmoxa) & " - " & funProcuraDsAlmoxarifado(vlAlmoxa), "<N>")
                    End If
                    supImprimeLinha("", "")
                    supImprimeLinha(vlDsProjeto, "<N>")
                End If
                supImprimeLinha(vlArrayRel(vlLinha).Texto, "")
                vlLinha = vlLinha - 1
            Loop
        Catch ex As Exception
            ' Any error ends both loops and shows the translated message; lines already printed
            ' stay printed.
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

End Class
