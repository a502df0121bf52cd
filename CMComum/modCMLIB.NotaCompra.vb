' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the report of the
' purchase notes (relatório de notas de compra), printed from the note screens (the note just
' saved) and from the report screen (the notes of a period, storeroom, supplier ...).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

        ''' <summary>
        ''' Imprime as notas de compra do tipo de material (1 consumo, 2 bens, 3 obras) conforme os
        ''' filtros informados (vazios não filtram). parTipoNota: 1 as notas com os itens, 2 só as
        ''' notas (com os totais), 3 os totais por fornecedor. parImprimeNrNFe acrescenta o número da
        ''' NF-e/NFS-e; parPorDtEmissao escolhe a data do período (emissão ou entrada);
        ''' parAlmoxarifadoNumerico e parFornecedorNumerico ordenam pelos códigos (senão pelos nomes);
        ''' parDescricaoLonga imprime a descrição completa dos materiais.
        ''' </summary>
        Public Sub subImprimeNotaCompra(ByVal parTipoProduto As Object, ByVal parTipoNota As Object, ByVal parImprimeNrNFe As Object,
                                        ByVal parnrNFe As Object, ByVal parnrNFSe As Object, ByVal parnrEmpenho As Object, ByVal parcdCategoria As Object,
                                        ByVal parcdAlmoxarifado As Object, ByVal parcdUnidadeGestora As Object, ByVal parcdFornecedor As Object,
                                        ByVal parnrNota As Object, ByVal parnrSerie As Object, ByVal pardtInicial As Object, ByVal pardtFinal As Object,
                                        Optional ByVal parPorDtEmissao As Object = False, Optional ByVal parAlmoxarifadoNumerico As Object = True,
                                        Optional ByVal parFornecedorNumerico As Object = True, Optional ByVal parDescricaoLonga As Object = False)
            ' Both types are floored at 1, so any value that funNumero turns into zero or less
            ' prints as material type 1 and as report mode 1 (notes with items).
            Dim vlTipoProduto As Integer = Math.Max(1, funNumero(parTipoProduto))
            Dim vlTipoNota As Integer = Math.Max(1, funNumero(parTipoNota))
            Dim vlImprimeNFe As Boolean = Logico(parImprimeNrNFe)
            ' The date column is a column name, so it is joined into the SQL text rather than
            ' passed as a parameter. Only these two fixed literals can reach the query. The choice
            ' drives both the period filter and the ordering.
            Dim vlColunaData As String = If(Logico(parPorDtEmissao), "n.dtEmissao", "n.dtMovimento")
            Try
                ' A note is kept only if at least one of its items is a material of the requested
                ' type; a product with no tpMaterial counts as type 1. Each filter has the form
                ' "@pN = 0 OR ..." or "@pN = '' OR ...", so an empty value switches it off. Series
                ' are compared through COALESCE, so a null series matches an empty one. The
                ' ordering puts storeroom first, so in mode 3 a supplier that appears in two
                ' storerooms gets two separate subtotal lines.
                Dim vlSQL As String = "SELECT n.cdAlmoxarifado, a.dsAlmoxarifado, n.cdFornecedor, f.nmFornecedor, n.nrNota, n.nrSerie, n.dtEmissao, n.dtMovimento," &
                                      " n.vlTotalProduto, n.vlDesconto, n.vlIPI, n.vlFrete, n.vlDespesa, n.vlTotalNota, nfe.NR_NFE, nfse.NR_NFSE" &
                                      " FROM NotaFiscal n LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = n.cdAlmoxarifado" &
                                      " LEFT JOIN Fornecedor f ON f.cdFornecedor = n.cdFornecedor" &
                                      " LEFT JOIN NFE nfe ON nfe.PKID = n.FK_NFE LEFT JOIN NFSE nfse ON nfse.PKID = n.FK_NFSE" &
                                      " WHERE EXISTS (SELECT 1 FROM ItemNota i INNER JOIN Produto p ON p.cdMaterial = i.cdMaterial" &
                                      " WHERE i.cdAlmoxarifado = n.cdAlmoxarifado AND i.cdFornecedor = n.cdFornecedor AND i.nrNota = n.nrNota" &
                                      " AND COALESCE(i.nrSerie, '') = COALESCE(n.nrSerie, '') AND COALESCE(p.tpMaterial, 1) = @p0)" &
                                      " AND (@p1 = 0 OR n.cdAlmoxarifado = @p1) AND (@p2 = 0 OR n.cdFornecedor = @p2)" &
                                      " AND (@p3 = '' OR n.nrNota = @p3) AND (@p4 = '' OR COALESCE(n.nrSerie, '') = @p4)" &
                                      " AND (@p5 = '' OR CAST(nfe.NR_NFE AS varchar) = @p5) AND (@p6 = '' OR CAST(nfse.NR_NFSE AS varchar) = @p6)" &
                                      " AND (@p7 = 0 OR a.cdUnidadeGestora = @p7)" &
                                      " AND (@p8 = '' OR EXISTS (SELECT 1 FROM ItemNota e WHERE e.cdAlmoxarifado = n.cdAlmoxarifado AND e.cdFornecedor = n.cdFornecedor AND e.nrNota = n.nrNota AND e.nrEmpenho = @p8))" &
                                      " AND (@p9 = 0 OR EXISTS (SELECT 1 FROM CategoriaFornecedor c WHERE c.cdFornecedor = n.cdFornecedor AND c.cdCategoria = @p9))" &
                                      " AND " & vlColunaData & " >= @p10 AND " & vlColunaData & " < @p11" &
                                      " ORDER BY " & If(Logico(parAlmoxarifadoNumerico), "n.cdAlmoxarifado", "a.dsAlmoxarifado") & ", " &
                                      If(Logico(parFornecedorNumerico), "n.cdFornecedor", "f.nmFornecedor") & ", " & vlColunaData & ", n.nrNota"
                Dim vlDtInicial As Object = modCMConsulta.funData(pardtInicial)
                Dim vlDtFinal As Object = modCMConsulta.funData(pardtFinal)
                Dim vlRecordset As DAORecordset = Nothing
                ' The arguments bind to @p0..@p11 by position, so their order must follow the
                ' query. A missing start becomes 1/1/1900 and a missing end becomes 12/31/2999.
                ' The end moves one day forward to match the "<" test: a final date of 31/03 gives
                ' "< 01/04", which keeps notes from any hour of 31/03.
                If Not supCreateRecordsetParametros(vlSQL, vlRecordset, vlTipoProduto, funNumero(parcdAlmoxarifado), funNumero(parcdFornecedor), funTexto(parnrNota), funTexto(parnrSerie),
                                                    funTexto(parnrNFe), funTexto(parnrNFSe), funNumero(parcdUnidadeGestora), funTexto(parnrEmpenho), funNumero(parcdCategoria),
                                                    If(vlDtInicial, CObj(#1/1/1900#)), CDate(If(vlDtFinal, CObj(#12/31/2999#))).AddDays(1)) Then Exit Sub
                ' An empty result is reported before the report is initialized, so no empty report
                ' is produced.
                If vlRecordset.EOF Then
                    vlRecordset.Close()
                    supSMsgBox("Não há notas de compra com esta seleção.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' Choose is 1-based. vlTipoProduto is at least 1 and Math.Min caps it at 3, so
                ' type 4 or more still gets the third title.
                Dim vlTitulo As String = "RELAÇÃO DE NOTAS DE COMPRA - " & Choose(Math.Min(vlTipoProduto, 3), "MATERIAL DE CONSUMO", "BENS PATRIMONIAIS", "OBRAS E SERVIÇOS").ToString()
                ' The period line is printed only when a start date was given. If only the start
                ' was given, the header shows that date as both ends.
                Dim vlPeriodo As String = If(vlDtInicial Is Nothing, "", "Período: " & Format(CDate(vlDtInicial), "dd/MM/yyyy") & " a " & Format(CDate(If(vlDtFinal, vlDtInicial)), "dd/MM/yyyy"))
                ' The report code is 700 plus the material type, e.g. 702 for bens. The header
                ' text is three "<@...@>" segments: client name, title and period.
                If Not supInicializaRelatorio(700 + vlTipoProduto, "<@" & Torravo.CM.modRotinas.glbGenericas.NomeCliente & "@><@" & vlTitulo & "@><@" & vlPeriodo & "@>") Then Exit Sub

                ' vlTotalGeral adds vlTotalNota for every row read, in all three modes.
                ' vlFornecedorAtual stays Nothing until the first row, which marks that no
                ' supplier group is open yet.
                Dim vlTotalGeral As Decimal = 0
                Dim vlTotalFornecedor As Decimal = 0
                Dim vlFornecedorAtual As String = Nothing
                Dim vlLinha As String
                ImprimeTitulosNota(vlTipoNota, vlImprimeNFe)
                ' A cancelled report leaves the loop early, so the subtotals and the general total
                ' cover only the rows already read.
                Do While Not vlRecordset.EOF AndAlso Not glbRelatorioCancelado
                    ' The supplier key is the code and the name joined together. It is used both
                    ' to detect group changes and as the printed label.
                    Dim vlFornecedor As String = funTexto(vlRecordset("cdFornecedor").Value) & " - " & funTexto(vlRecordset("nmFornecedor").Value)
                    Dim vlValor As Decimal = funDecimalValor(vlRecordset("vlTotalNota").Value)
                    If vlTipoNota = 3 Then
                        If vlFornecedorAtual IsNot Nothing AndAlso vlFornecedor <> vlFornecedorAtual Then
                            vlLinha = "" : supMontaLinha(vlLinha, vlFornecedorAtual, 90, "E", 1) : supMontaLinha(vlLinha, Format(vlTotalFornecedor, "#,##0.00"), 18, "D", 95)
                            supImprimeLinha(vlLinha) : vlTotalFornecedor = 0
                        End If
                        vlFornecedorAtual = vlFornecedor
                        vlTotalFornecedor += vlValor
                    Else
                        ' Headings are reprinted after a page skip only in modes 1 and 2; mode 3
                        ' prints them just once.
                        If glbSaltouPagina Then ImprimeTitulosNota(vlTipoNota, vlImprimeNFe)
                        vlLinha = ""
                        supMontaLinha(vlLinha, funTexto(vlRecordset("cdAlmoxarifado").Value), 5, "D", 1)
                        supMontaLinha(vlLinha, vlFornecedor, 45, "E", 8)
                        ' The note is shown as number/series, e.g. "123/1", or just "123" when the
                        ' series is empty.
                        supMontaLinha(vlLinha, funTexto(vlRecordset("nrNota").Value) & If(funTexto(vlRecordset("nrSerie").Value) <> "", "/" & funTexto(vlRecordset("nrSerie").Value), ""), 15, "E", 55)
                        supMontaLinha(vlLinha, modCMConsulta.funTextoData(vlRecordset("dtEmissao").Value), 10, "E", 72)
                        supMontaLinha(vlLinha, modCMConsulta.funTextoData(vlRecordset("dtMovimento").Value), 10, "E", 84)
                        supMontaLinha(vlLinha, Format(vlValor, "#,##0.00"), 16, "D", 96)
                        ' The column shows the NF-e number when the note has one, otherwise the
                        ' NFS-e number.
                        If vlImprimeNFe Then supMontaLinha(vlLinha, funTexto(If(vlRecordset("NR_NFE").Value Is Nothing, vlRecordset("NR_NFSE").Value, vlRecordset("NR_NFE").Value)), 15, "D", 114)
                        supImprimeLinha(vlLinha)
                        ' The current note row is passed so its key can be read. The items come
                        ' from a separate recordset, so the position of the main recordset is
                        ' untouched.
                        If vlTipoNota = 1 Then ImprimeItensNota(vlRecordset, vlTipoProduto, Logico(parDescricaoLonga))
                    End If
                    vlTotalGeral += vlValor
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()
                ' The last supplier group is never closed inside the loop, so its subtotal is
                ' printed here.
                If vlTipoNota = 3 AndAlso vlFornecedorAtual IsNot Nothing Then
                    vlLinha = "" : supMontaLinha(vlLinha, vlFornecedorAtual, 90, "E", 1) : supMontaLinha(vlLinha, Format(vlTotalFornecedor, "#,##0.00"), 18, "D", 95)
                    supImprimeLinha(vlLinha)
                End If
                supImprimeLinha(New String("-"c, 130))
                vlLinha = "" : supMontaLinha(vlLinha, "TOTAL GERAL", 20, "E", 1) : supMontaLinha(vlLinha, Format(vlTotalGeral, "#,##0.00"), 18, "D", 94)
                supImprimeLinha(vlLinha)
                supFinalizaRelatorio()
            Catch ex As Exception
                ' Any failure in the query or in printing ends up in this single message.
                supSMsgBox("Erro na impressão das notas de compra:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

        ''' <summary>
        ''' The column widths and positions here repeat those used for the data lines in
        ''' subImprimeNotaCompra, so a change to one must be made in both.
        ''' </summary>
        Private Sub ImprimeTitulosNota(ByVal parTipoNota As Integer, ByVal parImprimeNFe As Boolean)
            Dim vlLinha As String = ""
            If parTipoNota = 3 Then
                supMontaLinha(vlLinha, "FORNECEDOR", 90, "E", 1) : supMontaLinha(vlLinha, "VALOR TOTAL", 18, "D", 95)
            Else
                supMontaLinha(vlLinha, "ALMOX", 5, "D", 1)
                supMontaLinha(vlLinha, "FORNECEDOR", 45, "E", 8)
                supMontaLinha(vlLinha, "NOTA/SÉRIE", 15, "E", 55)
                supMontaLinha(vlLinha, "EMISSÃO", 10, "E", 72)
                supMontaLinha(vlLinha, "ENTRADA", 10, "E", 84)
                supMontaLinha(vlLinha, "VALOR TOTAL", 16, "D", 96)
                If parImprimeNFe Then supMontaLinha(vlLinha, "NF-e/NFS-e", 15, "D", 114)
            End If
            supImprimeLinha(vlLinha)
            supImprimeLinha(New String("-"c, 130))
        End Sub

        ''' <summary>
        ''' Items are looked up by the full note key: storeroom, supplier, number and series. A null
        ''' series in ItemNota matches an empty one. The material type is not filtered, so every
        ''' item of the note is listed, ordered by description.
        ''' </summary>
        Private Sub ImprimeItensNota(ByVal parNota As DAORecordset, ByVal parTipoProduto As Integer, ByVal parDescricaoLonga As Boolean)
            Dim vlItens As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT i.cdMaterial, p.dsMaterial, u.sgUnidadeMedida, i.qtdeMaterial, i.vlPrecoUnitario FROM ItemNota i" &
                                                " LEFT JOIN Produto p ON p.cdMaterial = i.cdMaterial LEFT JOIN UnidadeMedida u ON u.cdUnidadeMedida = p.cdUnidadeMedida" &
                                                " WHERE i.cdAlmoxarifado = @p0 AND i.cdFornecedor = @p1 AND i.nrNota = @p2 AND COALESCE(i.nrSerie, '') = @p3 ORDER BY p.dsMaterial",
                                                vlItens, parNota("cdAlmoxarifado").Value, parNota("cdFornecedor").Value, funTexto(parNota("nrNota").Value),
                                                funTexto(parNota("nrSerie").Value)) Then Exit Sub
            Do While Not vlItens.EOF
                ' Item values are read only for display. The note totals come from vlTotalNota,
                ' not from summing these lines.
                Dim vlQtde As Decimal = funDecimalValor(vlItens("qtdeMaterial").Value)
                Dim vlPreco As Decimal = funDecimalValor(vlItens("vlPrecoUnitario").Value)
                Dim vlLinha As String = ""
                supMontaLinha(vlLinha, funTexto(vlItens("cdMaterial").Value), 8, "D", 10)
                Dim vlDescricao As String = funTexto(vlItens("dsMaterial").Value)
                supMontaLinha(vlLinha, vlDescricao, 55, "E", 20)
                supMontaLinha(vlLinha, funTexto(vlItens("sgUnidadeMedida").Value), 6, "E", 76)
                supMontaLinha(vlLinha, Format(vlQtde, "#,##0.0000"), 14, "D", 83)
                supMontaLinha(vlLinha, Format(vlPreco, "#,##0.0000"), 14, "D", 98)
                ' The line value is rounded to cents, e.g. 3 × 1.3333 = 3.9999 prints as 4.00.
                supMontaLinha(vlLinha, Format(Math.Round(vlQtde * vlPreco, 2), "#,##0.00"), 16, "D", 113)
                supImprimeLinha(vlLinha)
                ' The text from character 56 onward is wrapped at 55 columns starting at column
                ' 20, so the continuation lines sit under the description.
                If parDescricaoLonga AndAlso vlDescricao.Length > 55 Then supWordWrapString(vlDescricao.Substring(55), 55, 20, True)
                vlItens.MoveNext()
            Loop
            vlItens.Close()
            ' The blank line separates this note's items from the next note line.
            supImprimeLinha("")
        End Sub

        ''' <summary>
        ''' Nothing and DBNull are False, and a Boolean is taken as it is. A string is True when Val
        ''' reads a non-zero number or the string is "True" in any case, so "1" and "true" give True
        ''' and "Sim" gives False. Any other type goes through Val of its text, so 0 gives False and
        ''' -1 gives True.
        ''' </summary>
        Private Function Logico(ByVal parValor As Object) As Boolean
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return False
            If TypeOf parValor Is Boolean Then Return CBool(parValor)
            If TypeOf parValor Is String Then Return Val(CStr(parValor)) <> 0 OrElse String.Equals(CStr(parValor), "True", StringComparison.OrdinalIgnoreCase)
            Return Val(CStr(parValor)) <> 0
        End Function

    End Module

End Namespace
