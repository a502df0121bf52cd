' Builds the consumption-by-warehouse report as an array of 136-character lines, then sends them
' to the printer from the last index down to the first. MontaRelatorioConsumoMaterialAlmox reads
' the recordset from its first row. It groups consecutive rows by six-digit material code when
' parAgrupa is MATERIAL, and by masked location code for any other value. A group closes whenever
' that key or the warehouse changes. Because printing runs backward, each group total, ancestor
' subtotal and warehouse heading is appended after the rows it sums yet prints above them, while
' each warehouse total fills a blank slot reserved before that warehouse's rows. The flag
' glbRelatorioCancelado is checked once per record and once per printed line.
Imports SULibrary
Imports [AS].Comum
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrRelatorioConsumo
    Inherits SULibrary.SUControlador
    '-----------------------------------------------------------------------------
    'Nome....: clrRelatorioConsumo
    'Objetivo: Classe Relatório de Consumos por Setor
    'Data....: 12/06/2008
    '-----------------------------------------------------------------------------


    Public Sub MontaRelatorioConsumoMaterialAlmox(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String)
        'Descrição: Montar string para impressão do relatório de Consumo por Almoxarifado
        '-----------------------------------------------------------------------------
        On Error GoTo trata

        Dim x As Short
        Dim y As Short
        ' Filled by supTiraMascara and used as the depth of a location code: it is the upper bound
        ' of decTotReq and the index of a code's leaf subtotal.
        Dim impAlmoxAux As Short
        Dim intNivel As Short

        Dim decTotLinha As Decimal
        Dim decTotGeral As Decimal
        ' One running subtotal per level of the location mask, used only in REQUISITANTE mode;
        ' index 0 is never added to.
        Dim decTotReq() As Decimal

        Dim strCdItemMaterialAux As String
        Dim strCdItemMaterial As String
        Dim strCdMaterialAux As String
        Dim strCdAlmoxAuxDescricao As String
        Dim strPrimeiroRegistro As String
        Dim strCabecalho As String
        Dim cabec2 As String
        ' Report lines built bottom-up. Index 1 receives TOTAL GERAL at the end, and printing
        ' walks from the last index back to 0.
        Dim vetImpressao() As Global.CM.Comum.typString

        ' Fixed-width holders of 44, 36 and 6 characters, sized to the label columns they fill.
        Dim strDesc As New VBLibrary.VB6FixedString(44)
        Dim strDetalhe As New VBLibrary.VB6FixedString(36)
        Dim strCdMaterialAuxCabec As New VBLibrary.VB6FixedString(6)

        Dim decValor As Decimal
        Dim shtQtdeLinhas As Short
        Dim intChave As Short

        Dim decTotRequisitado As Decimal
        Dim decTotEntregue As Decimal
        Dim decTotDevolvido As Decimal
        Dim shtAlmAuxTotalizador As Short
        Dim decTotAlmTotalizador As Decimal

        ' Index of the blank line reserved for the current warehouse's total; it is written only
        ' once that warehouse ends.
        Dim intLinhaTotalizadorAlmox As Short

        ' Key of the previous group. It is replaced by "000000" on a warehouse change so that the
        ' next comparison forces a group break.
        Dim cdAlmGeralAux As String

        ' Sizes the subtotal array to the depth of the full mask glbMascLocal and zeroes every
        ' level before any row is read.
        If parAgrupa = "REQUISITANTE" Then
            glbSQL = supTiraMascara(modXLIB.glbMascLocal, impAlmoxAux)
            ReDim decTotReq(impAlmoxAux)
            For intNivel = 0 To impAlmoxAux
                decTotReq(intNivel) = Nothing
            Next intNivel
        End If

        ' Grouping compares each row only with the row before it, so rows sharing a warehouse and
        ' key are totalled together only when they are consecutive in the recordset.
        snpParametro.MoveFirst()

        shtQtdeLinhas = 2

        ' Indices 0 to 2 come first, and index 1 is later overwritten with the grand total.
        ReDim vetImpressao(shtQtdeLinhas)

        strPrimeiroRegistro = "S"

        ' Adds blank lines at indices 3, 4 and 5; the middle one (4) is reserved for the first
        ' warehouse's total, so in reversed output it prints beneath that warehouse's rows.
        ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 3)

        intLinhaTotalizadorAlmox = shtQtdeLinhas + 2

        vetImpressao(shtQtdeLinhas + 1).Texto = " "
        vetImpressao(shtQtdeLinhas + 2).Texto = " "
        vetImpressao(shtQtdeLinhas + 3).Texto = " "

        shtQtdeLinhas = shtQtdeLinhas + 3

        ' Seeded from the first row so that the first row is not taken as a warehouse change.
        shtAlmAuxTotalizador = snpParametro("cdAlmoxarifado").Value
        decTotAlmTotalizador = 0

        Do While Not snpParametro.EOF

            If glbRelatorioCancelado = True Then
                Exit Sub
            End If

            ' A warehouse change alters the previous key, so the branch below closes the group and
            ' the warehouse even when the key itself repeats.
            If snpParametro("cdAlmoxarifado").Value <> shtAlmAuxTotalizador Then
                cdAlmGeralAux = "000000"
            End If

            If parAgrupa = "MATERIAL" Then
                ' Material code padded to six digits, e.g. 42 becomes "000042", which also makes
                ' it the group key.
                strCdItemMaterial = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
            Else
                strCdItemMaterial = supEditaMascara(snpParametro("cdLocalizacao").Value, modXLIB.glbMascLocal)
            End If

            ' Year of the current row, passed to funProcuradsLocalizacao for descriptions,
            ' including those of the previous group being closed.
            y = CShort(snpParametro("dtAno").Value)

            If parAgrupa = "REQUISITANTE" Then
                glbSQL = supTiraMascara(strCdItemMaterial, impAlmoxAux)
            End If

            ' Same key as the previous row: the open group keeps accumulating, and no total line
            ' is written.
            If strCdItemMaterial = cdAlmGeralAux Then
                If parAgrupa <> "REQUISITANTE" Then
                    ' Valor is negated and rounded to two places through Format6 before it is
                    ' added, e.g. a Valor of -1234.567 adds 1234.57.
                    decTotLinha = decTotLinha + Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    ' decTotRequisitado sums qtdeRequisitada, decTotEntregue sums qtdeEntregue and
                    ' decTotDevolvido sums qtdeDevolvida. These are the requested, delivered and
                    ' returned columns. In REQUISITANTE mode they are not kept.
                    decTotRequisitado = decTotRequisitado + CDec(snpParametro("qtdeRequisitada").Value)
                    decTotEntregue = decTotEntregue + CDec(snpParametro("qtdeEntregue").Value)
                    decTotDevolvido = decTotDevolvido + CDec(snpParametro("qtdeDevolvida").Value)
                End If
                decTotAlmTotalizador = decTotAlmTotalizador + Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
            Else
                ' The first row only opens the group and warehouse accumulators; no total line
                ' exists yet.
                If strPrimeiroRegistro = "S" Then
                    If parAgrupa <> "REQUISITANTE" Then
                        decTotLinha = Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        decTotRequisitado = snpParametro("qtdeRequisitada").Value
                        decTotEntregue = snpParametro("qtdeEntregue").Value
                        decTotDevolvido = snpParametro("qtdeDevolvida").Value
                    End If
                    decTotAlmTotalizador = Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    strPrimeiroRegistro = "N"
                Else
                    'Caso Salte de página, acumulador decTotLinha (Total de Totais por Material/Usina/Equipamento) é zerado, então 
                    'é carregada a variável com o valor do totalizador de Requisitante decTotReq, evitando ficar com Total Geral
                    'incorreto
                    If parAgrupa = "REQUISITANTE" Then
                        ' The previous code's depth selects its leaf subtotal in decTotReq.
                        glbSQL = supTiraMascara(strCdItemMaterialAux, impAlmoxAux)
                        decValor = decTotReq(impAlmoxAux)
                    Else
                        decValor = decTotLinha
                    End If
                    ' Closes the previous group by appending its total line; in reversed printing
                    ' it appears above that group's detail rows.
                    shtQtdeLinhas = shtQtdeLinhas + 1
                    ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 1)
                    vetImpressao(shtQtdeLinhas).Texto = Space(136)

                    If parAgrupa = "MATERIAL" Then
                        ' Val turns the padded code back into a number for the product description
                        ' lookup.
                        strDetalhe.Value = modXLIB.funProcuraDaProduto(CInt(Val(strCdItemMaterialAux)), 0, 0)
                        strCdMaterialAuxCabec.Value = strCdItemMaterialAux
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strCdMaterialAuxCabec.Value & "  " & strDetalhe.Value, 44, "E", 2)
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotRequisitado, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 15, "D", 52)
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotEntregue, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 68)
                        ' The third quantity column is requested minus delivered, e.g. 10
                        ' requested and 7 delivered shows 3.
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotRequisitado - decTotEntregue, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 84)
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotDevolvido, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 100)
                    Else
                        'Localização
                        strDesc.Value = strCdItemMaterialAux & " - " & funProcuradsLocalizacao(supTiraMascara(strCdItemMaterialAux, glbErro), y)
                        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strDesc.Value, 44, "E", 2)
                    End If
                    ' The value column starts at 116 on every total and detail line.
                    supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)

                    If parAgrupa = "REQUISITANTE" Then
                        'Total de Totais por Requisitante
                        decTotReq(impAlmoxAux) = Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    Else
                        ' Restarts the group accumulators with the current row, which becomes the
                        ' first member of the new group.
                        decTotLinha = Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        decTotRequisitado = snpParametro("qtdeRequisitada").Value
                        decTotEntregue = snpParametro("qtdeEntregue").Value
                        decTotDevolvido = snpParametro("qtdeDevolvida").Value
                    End If

                    If parAgrupa = "REQUISITANTE" Then
                        ' The new code goes into strCdMaterialAux and the previous code into
                        ' strCdAlmoxAuxDescricao, so both can be cut to the same level below.
                        strCdMaterialAux = strCdItemMaterial
                        strCdAlmoxAuxDescricao = strCdItemMaterialAux
                        glbSQL = supTiraMascara(strCdItemMaterialAux, x)
                        ' Zeroes the previous code's leaf level and every deeper level, e.g. for a
                        ' depth x of 3, indices 3 up to the mask depth. The current row is added
                        ' to its own levels after its detail line is built.
                        For intNivel = If(impAlmoxAux = x, impAlmoxAux, x) To UBound6(decTotReq, 1)
                            decTotReq(intNivel) = Nothing
                        Next intNivel
                        ' Walks up the previous code's ancestors. Where the new code's prefix at
                        ' that level differs, or the warehouse changes, that ancestor's subtotal
                        ' is appended and reset.
                        ' Appended after the leaf total, it prints above it.
                        For intNivel = If(impAlmoxAux = x, impAlmoxAux, x) - 1 To 1 Step -1
                            strCdMaterialAux = supRetornaNNiveisMascara(strCdMaterialAux, intNivel)
                            strCdAlmoxAuxDescricao = supRetornaNNiveisMascara(strCdAlmoxAuxDescricao, intNivel)
                            ' A warehouse change makes this test true at every level, so all
                            ' ancestor subtotals of the previous code close together.
                            If strCdMaterialAux <> strCdAlmoxAuxDescricao OrElse shtAlmAuxTotalizador <> snpParametro("cdAlmoxarifado").Value Then
                                strDesc.Value = strCdAlmoxAuxDescricao & " - " & funProcuradsLocalizacao(supTiraMascara(strCdAlmoxAuxDescricao, glbErro), y)
                                decValor = decTotReq(intNivel)
                                shtQtdeLinhas = shtQtdeLinhas + 1
                                ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 1)
                                vetImpressao(shtQtdeLinhas).Texto = Space(136)

                                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strDesc.Value, 44, "E", 2)
                                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)
                                decTotReq(intNivel) = Nothing
                            End If
                        Next intNivel
                    End If

                    ' Warehouse changed: appends a blank line, the finished warehouse's heading,
                    ' another blank and character 12 (form feed). Read backward, the form feed
                    ' comes first, so each warehouse heading starts a page above its own rows.
                    If shtAlmAuxTotalizador <> snpParametro("cdAlmoxarifado").Value Then
                        ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 4)
                        vetImpressao(shtQtdeLinhas + 1).Texto = " "
                        vetImpressao(shtQtdeLinhas + 2).Texto = "Almoxarifado: " & shtAlmAuxTotalizador & " -  " & modXLIB.funProcuraDsAlmoxarifado(shtAlmAuxTotalizador)
                        vetImpressao(shtQtdeLinhas + 3).Texto = " "
                        vetImpressao(shtQtdeLinhas + 4).Texto = Chr6(12S)
                        shtQtdeLinhas = shtQtdeLinhas + 4

                        ' Writes the finished warehouse's total into the slot reserved for it,
                        ' then reserves a new middle blank line for the next warehouse.
                        decValor = decTotAlmTotalizador
                        vetImpressao(intLinhaTotalizadorAlmox).Texto = Space(136)
                        supMontaLinha(vetImpressao(intLinhaTotalizadorAlmox).Texto, "TOTAL Almoxarifado " & shtAlmAuxTotalizador & " -  " & modXLIB.funProcuraDsAlmoxarifado(shtAlmAuxTotalizador), 60, "E", 2)
                        supMontaLinha(vetImpressao(intLinhaTotalizadorAlmox).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)

                        ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 3)
                        vetImpressao(shtQtdeLinhas + 1).Texto = " "
                        vetImpressao(shtQtdeLinhas + 2).Texto = " "
                        vetImpressao(shtQtdeLinhas + 3).Texto = " "
                        intLinhaTotalizadorAlmox = shtQtdeLinhas + 2
                        shtQtdeLinhas = shtQtdeLinhas + 3

                        ' The new warehouse's total starts with the current row's value; on the
                        ' same warehouse the row is added instead.
                        decTotAlmTotalizador = Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    Else
                        decTotAlmTotalizador = decTotAlmTotalizador + Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                    End If
                End If
                ' Records this row's key and warehouse for the next comparison. This runs only on
                ' a break, since on a repeated key they are already equal.
                strCdItemMaterialAux = strCdItemMaterial
                cdAlmGeralAux = strCdItemMaterial
                shtAlmAuxTotalizador = CShort(snpParametro("cdAlmoxarifado").Value)
            End If

            ' Called before this row's detail line is appended, so any lines it adds to
            ' vetImpressao print beneath that detail once the array is read backward.
            If chkLote.Value = 1 Then
                'Depois de imprimir a linha acima, verifica se existe/imprime o lote.
                MontaDetalheLote(vetImpressao, shtQtdeLinhas, snpParametro("cdMaterial").Value, snpParametro("cdAlmoxarifado").Value, snpParametro("cdLocalReduzido").Value)
            End If

            ' Every row, whichever branch ran above, gets its own detail line.
            decValor = snpParametro("Valor").Value * -1
            shtQtdeLinhas = shtQtdeLinhas + 1
            ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 1)
            vetImpressao(shtQtdeLinhas).Texto = Space(136)

            'Detalhe
            If parAgrupa = "MATERIAL" Then

                strDesc.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, modXLIB.glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
                ' Location label cut to 36 characters and indented to column 10, below the group
                ' label at column 2.
                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Left(strDesc.Value, 36), 36, "E", 10)
            Else
                strCdMaterialAuxCabec.Value = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
                strDetalhe.Value = snpParametro("daMaterial").Value

                ' Six-character code, two spaces and 28 characters of description fill exactly 36
                ' characters.
                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strCdMaterialAuxCabec.Value & "  " & Left(strDetalhe.Value, 28), 44, "E", 10)
            End If
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 47)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(snpParametro("qtdeRequisitada").Value, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 15, "D", 52)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(snpParametro("qtdeEntregue").Value, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 68)
            ' The requested-minus-delivered difference is taken per row from the raw fields.
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 84)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(snpParametro("qtdeDevolvida").Value, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 100)

            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)
            ' The grand total adds each row's negated value and is rounded to two decimals after
            ' every addition.
            decTotGeral = decTotGeral + (snpParametro("Valor").Value * -1)
            decTotGeral = Format6(decTotGeral, "0.00", 0, 0)

            If parAgrupa = "REQUISITANTE" Then
                glbSQL = supTiraMascara(strCdItemMaterial, impAlmoxAux)
                ' Adds the row to every level from leaf to top, so each parent level sums all of
                ' its descendants.
                For intNivel = impAlmoxAux To 1 Step -1
                    decTotReq(intNivel) = decTotReq(intNivel) + Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                Next intNivel
            End If

            snpParametro.MoveNext()
        Loop

        ' After the loop the last group is still open; its total is written here in the same way
        ' as at a break.
        If parAgrupa = "REQUISITANTE" Then
            decValor = decTotReq(impAlmoxAux)
        Else
            decValor = decTotLinha
        End If

        shtQtdeLinhas = shtQtdeLinhas + 1
        ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 1)
        vetImpressao(shtQtdeLinhas).Texto = Space(136)
        'Totalizador
        If parAgrupa = "MATERIAL" Then
            strCdMaterialAuxCabec.Value = strCdItemMaterialAux
            strDetalhe.Value = modXLIB.funProcuraDaProduto(CInt(Val(strCdItemMaterialAux)), 0, 0)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strCdMaterialAuxCabec.Value & "  " & strDetalhe.Value, 44, "E", 2)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotRequisitado, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 15, "D", 52)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotEntregue, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 68)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotRequisitado - decTotEntregue, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 84)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decTotDevolvido, modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tipo9), 0, 0), 16, "D", 100)
        Else
            strDesc.Value = strCdItemMaterialAux & " - " & funProcuradsLocalizacao(supTiraMascara(strCdItemMaterialAux, glbErro), y)
            supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strDesc.Value, 44, "E", 2)
        End If
        supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)

        If parAgrupa = "REQUISITANTE" Then
            'Total de Totais por Requisitante
            'TOTAIS POR REQUISITANTE
            For intNivel = impAlmoxAux - 1 To 1 Step -1
                strCdItemMaterialAux = supRetornaNNiveisMascara(strCdItemMaterialAux, intNivel)

                strDesc.Value = strCdItemMaterialAux & " - " & funProcuradsLocalizacao(supTiraMascara(strCdItemMaterialAux, glbErro), y)
                decValor = decTotReq(intNivel)
                shtQtdeLinhas = shtQtdeLinhas + 1
                ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 1)
                vetImpressao(shtQtdeLinhas).Texto = Space(136)

                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, strDesc.Value, 44, "E", 2)
                supMontaLinha(vetImpressao(shtQtdeLinhas).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)
            Next intNivel
        End If

        ' Heading for the last warehouse, with no form feed after it.
        ReDim Preserve vetImpressao(UBound6(vetImpressao, 1) + 3)

        vetImpressao(shtQtdeLinhas + 1).Texto = " "
        vetImpressao(shtQtdeLinhas + 2).Texto = "Almoxarifado: " & shtAlmAuxTotalizador & " -  " & modXLIB.funProcuraDsAlmoxarifado(shtAlmAuxTotalizador)
        vetImpressao(shtQtdeLinhas + 3).Texto = " "
        shtQtdeLinhas = shtQtdeLinhas + 3

        ' Fills the last reserved warehouse total slot.
        decValor = decTotAlmTotalizador
        vetImpressao(intLinhaTotalizadorAlmox).Texto = Space(136)
        supMontaLinha(vetImpressao(intLinhaTotalizadorAlmox).Texto, "TOTAL Almoxarifado " & shtAlmAuxTotalizador & " -  " & modXLIB.funProcuraDsAlmoxarifado(shtAlmAuxTotalizador), 60, "E", 2)
        supMontaLinha(vetImpressao(intLinhaTotalizadorAlmox).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)

        decValor = decTotGeral
        ' The grand total goes at index 1, so it prints next to last.
        vetImpressao(1).Texto = Space(136)
        supMontaLinha(vetImpressao(1).Texto, "TOTAL GERAL", 32, "E", 2)
        supMontaLinha(vetImpressao(1).Texto, Format6(decValor, "#,##0.00", 0, 0), 17, "D", 116)

        ' Prints from the last index down to 0, so lines appended later appear first. Both heading
        ' lines are repeated before a line whenever glbSaltouPagina is set.
        For intChave = UBound6(vetImpressao, 1) To 0 Step -1
            If glbRelatorioCancelado = True Then
                Exit Sub
            End If

            If parAgrupa = "REQUISITANTE" Then
                strCabecalho = "AGRUPADO POR REQUISITANTE/MATERIAL"
                cabec2 = " REQUISITANTE/MATERIAL                       UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            Else
                strCabecalho = "AGRUPADO POR MATERIAL/REQUISITANTE"
                cabec2 = " MATERIAL/REQUISITANTE                       UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            End If
            ' Adds a suffix to the title when the optTipoValores1 option is selected.
            If optTipoValores1.Value Then
                strCabecalho = strCabecalho & " - VALORES MÉDIOS DO PERÍODO"
            End If

            If glbSaltouPagina Then
                supImprimeLinha(strCabecalho, "<N>")
                supImprimeLinha("", "")
                supImprimeLinha(cabec2, "<N>")
            End If

            supImprimeLinha(vetImpressao(intChave).Texto, "")
        Next
        Exit Sub

trata:
        ' Any runtime error while building or printing shows the translated error in a critical
        ' message box and leaves the method.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub


End Class
