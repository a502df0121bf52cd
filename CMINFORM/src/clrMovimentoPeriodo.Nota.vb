' Prints the purchase-note and donation-note sections of a period movement report for the current
' row of snpMovimento. Each routine prints a section title and column headings when the operation
' differs from the one last titled or a page break occurred. When the document number or series
' changes, it prints a note header line with the order number from NotaFiscalPedido and the
' supplier code and name, then the item lines. The routines share the class fields
' locImprimeTitulo, locnrDocumentoAnt, locnrSerieAnt, LocNrNFEAnt and locLinha, and the global
' glbSQL.
Imports SULibrary
Imports SULibrary.modSUIMPArquivo
Imports VBLibrary.modVBIO
Imports SULibrary.modSUBDMS
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Partial Public Class clrMovimentoPeriodo
    Inherits SULibrary.SUControlador


    Private Sub subNota()
        On Error GoTo TrataErro
        Dim snpSql As VBLibrary.DAORecordset
        ' With fewer than 3 lines left on the page, a form feed character (Chr 12) is printed so
        ' that a title or note header is not left at the foot of a page apart from its items.
        If glbLinhasRestantes < 3 Then
            supImprimeLinha(Chr6(CShort(12)), "")
        End If

        ' Clearing locnrDocumentoAnt and locnrSerieAnt below makes the next check treat the row as
        ' a new note, so a note header always follows a fresh title.
        If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
            supImprimeLinha("", "")
            locLinha = locLinhaData & "*(H) NOTA DE COMPRA ............"
            locLinha = locLinha & String6(86, "-")
            locImprimeTitulo = snpMovimento("Operacao").Value
            supImprimeLinha(locLinha, "<N>")

            supImprimeLinha("NÚMERO        SÉRIE   EMISSAO      TOTAL DA NOTA                      PEDIDO  FORNECEDOR", "")
            supImprimeLinha("                          EMPENHO     MATERIAL DESCRICAO                 QUANTIDADE UN      PRECO UNITARIO        VALOR TOTAL", "")
            locnrDocumentoAnt = ""
            locnrSerieAnt = ""
            ' LocNrNFEAnt is cleared only when the electronic note number option is checked, the
            ' same condition under which it is printed.
            If chkImprimeNrNFe.Value = 1 Then
                LocNrNFEAnt = ""
            End If
        End If

        If locnrDocumentoAnt <> snpMovimento("nrDocumento").Value Or locnrSerieAnt <> snpMovimento("nrSerie").Value Then

            ' On a change of note, SubImprimeNrNFE runs first, so its output follows the previous
            ' note's items. It is skipped for the first note under a title, when locnrDocumentoAnt
            ' is empty.
            If locnrDocumentoAnt <> "" And chkImprimeNrNFe.Value = 1 Then
                SubImprimeNrNFE()
            End If

            ' Header columns are fixed width: the document number is padded or cut to 15, the
            ' series to 5, and the total is right-aligned in 15, e.g. 1234.5 becomes eight spaces
            ' then "1,234.50". The 7 blanks after it fill the space before the order column.
            locLinha = Left(snpMovimento("nrDocumento").Value & Space(15), 15)
            locLinha = locLinha & Space(1)
            locLinha = locLinha & Left(snpMovimento("nrSerie").Value & Space(4), 5)
            locLinha = locLinha & Space(1)
            locLinha = locLinha & snpMovimento("dtEmissao").Value
            locLinha = locLinha & Space(1)
            locLinha = locLinha & Right(Space(15) & Format6(snpMovimento("vlTotalNota").Value, "#,##0.00", 0, 0), 15)
            locLinha = locLinha & Space(1)
            locLinha = locLinha & Space(7)

            ' Numeric codes are concatenated unquoted; text values are wrapped in single quotes
            ' with embedded single quotes doubled.
            glbSQL = "SELECT * FROM NotaFiscalPedido WHERE cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND cdFornecedor = " & snpMovimento("cdFornecedor").Value
            glbSQL = glbSQL & " AND nrNota = '" & Replace(snpMovimento("nrDocumento").Value & "", "'", "''") & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & Replace(snpMovimento("nrSerie").Value & "", "'", "''") & "'"
            ' If the recordset cannot be created, the routine leaves without printing the header
            ' line it was building.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, snpSql) Then
                Exit Sub
            End If

            ' Only the first matching row supplies nrPedido, right-aligned in 12; without a match
            ' the column stays blank.
            If Not snpSql.EOF Then
                locLinha = locLinha & Right(Space(12) & snpSql("nrPedido").Value, 12)
            Else
                locLinha = locLinha & Space(12)
            End If
            snpSql.Close()
            snpSql = Nothing

            locLinha = locLinha & Space(2)
            ' The supplier code is zero-padded to 6 digits, e.g. 42 gives "000042-", followed by
            ' the supplier name.
            locLinha = locLinha & Format6(snpMovimento("cdFornecedor").Value, "000000", 0, 0) & "-"
            locLinha = locLinha & modPROCURA.funProcuraNmFornecedor(snpMovimento("cdFornecedor").Value)
            supImprimeLinha(locLinha, "")
        End If

        ' Item lines start as 132 blanks, and each value is passed to supMontaLinha with a width,
        ' a flag and a start column.
        locLinha = Space(132)

        glbSQL = "SELECT ItemNotaEmpenho.nrEmpenho, ItemNotaEmpenho.qtdeEmpenho" & _
                 " FROM ItemNotaEmpenho"

        glbSQL = glbSQL & " WHERE ItemNotaEmpenho.cdMaterial = " & snpMovimento("cdMaterial").Value
        glbSQL = glbSQL & " AND ItemNotaEmpenho.cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
        glbSQL = glbSQL & " AND ItemNotaEmpenho.cdFornecedor = " & snpMovimento("cdFornecedor").Value
        ' Here text values are wrapped in double quotes with embedded double quotes doubled,
        ' unlike the single quotes in the NotaFiscalPedido query.
        glbSQL = glbSQL & " AND ItemNotaEMpenho.nrNota = """ & Replace(snpMovimento("nrDocumento").Value & "", """", """""") & """"
        glbSQL = glbSQL & " AND ItemNotaEmpenho.nrSerie = """ & Replace(snpMovimento("nrSerie").Value & "", """", """""") & """"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, snpSql) Then
            Exit Sub
        End If

        If Not snpSql.EOF Then
            ' One line per empenho row, using that row's quantity; the line total is unit cost
            ' times empenho quantity, e.g. 2.5 × 4 prints 10.00.
            Do While Not snpSql.EOF
                supMontaLinha(locLinha, snpSql("nrEmpenho").Value, 11, "E", 28)
                supMontaLinha(locLinha, Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0), 6, "D", 39)
                supMontaLinha(locLinha, Left(funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0), 20), 20, "E", 47)
                supMontaLinha(locLinha, Format6(snpSql("qtdeEmpenho").Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 68)
                supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value), 3, "E", 85)
                ' The unit cost is formatted with 8 decimals and then cut to its first 14
                ' characters.
                supMontaLinha(locLinha, Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 14), 14, "D", 89)
                supMontaLinha(locLinha, Format6(snpMovimento("vlCustoItem").Value * snpSql("qtdeEmpenho").Value, "0.00", 0, 0), 14, "D", 110)
                supImprimeLinha(locLinha, "")
                snpSql.MoveNext()
            Loop
            ' Only the first empenho's quantity is compared with the item's entry quantity. For
            ' one empenho of 5 against an entry of 5 no total line prints; for empenhos of 3 and 2
            ' against 5, 3 differs from 5, so the total line prints.
            snpSql.MoveFirst()

            If CDec(snpSql("qtdeEmpenho").Value) <> CDec(snpMovimento("qtdeEntrada").Value) Then
                ' locLinha still holds the last empenho row, so it is reset before the total line
                ' is built.
                locLinha = Space(132)
                supMontaLinha(locLinha, "TOTAL DO ITEM:", 15, "E", 28)
                supMontaLinha(locLinha, Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0), 6, "D", 39)
                supMontaLinha(locLinha, Left(funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0), 20), 20, "E", 47)
                supMontaLinha(locLinha, Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 68)
                supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value), 3, "E", 85)
                supMontaLinha(locLinha, Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeEntrada").Value, "0.00", 0, 0), 14, "D", 110)

                supImprimeLinha(locLinha, "")

            End If
        Else
            ' Without empenho rows, a single line uses the entry quantity, and the empenho column
            ' is left blank.
            supMontaLinha(locLinha, Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0), 6, "D", 39)
            supMontaLinha(locLinha, Left(funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0), 20), 20, "E", 47)
            supMontaLinha(locLinha, Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 68)
            supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value), 3, "E", 85)
            supMontaLinha(locLinha, Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 14), 14, "D", 89)
            supMontaLinha(locLinha, Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeEntrada").Value, "0.00", 0, 0), 14, "D", 110)
            supImprimeLinha(locLinha, "")
        End If
        snpSql.Close()

        Exit Sub
TrataErro:
        ' The empenho or order recordset is closed if still assigned, and the translated error is
        ' shown as a critical message box.
        If snpSql IsNot Nothing Then snpSql.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Prints donation notes in the same flow as purchase notes, but with a different column
    ''' layout, no empenho lookup, and no electronic note number printed on a change of note.
    ''' </summary>
    Private Sub subNotaDoacao()
        On Error GoTo TrataErro
        Dim snpSql As VBLibrary.DAORecordset
        If glbLinhasRestantes < 3 Then
            supImprimeLinha(Chr6(CShort(12)), "")
        End If

        If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
            supImprimeLinha("", "")
            locLinha = locLinhaData & "*(H) NOTA DE DOAÇÃO ............"
            locLinha = locLinha & String6(86, "-")
            locImprimeTitulo = snpMovimento("Operacao").Value
            supImprimeLinha(locLinha, "<N>")

            supImprimeLinha("            NRO SÉRIE   EMISSAO        EMPENHO   PEDIDO         FORNECEDOR", "")

            supImprimeLinha("                            MATERIAL DESCRICAO                     QUANTIDADE UN      PRECO UNITARIO        VALOR TOTAL", "")
            locnrDocumentoAnt = ""
            locnrSerieAnt = ""
            If chkImprimeNrNFe.Value = 1 Then
                LocNrNFEAnt = ""
            End If
        End If


        ' The header indents 5 spaces, right-aligns the document number in 10, pads the series to
        ' 7 and leaves 15 blanks where the purchase layout has its empenho column.
        If locnrDocumentoAnt <> snpMovimento("nrDocumento").Value Or locnrSerieAnt <> snpMovimento("nrSerie").Value Then
            locLinha = Space(5)
            locLinha = locLinha & Right(Space(10) & snpMovimento("nrDocumento").Value, 10)
            locLinha = locLinha & Space(1)
            locLinha = locLinha & Left(snpMovimento("nrSerie").Value & Space(7), 7)
            locLinha = locLinha & Space(1)
            locLinha = locLinha & snpMovimento("dtEmissao").Value
            locLinha = locLinha & Space(3)
            locLinha = locLinha & Space(11)
            locLinha = locLinha & String6(1, " ")

            glbSQL = "SELECT * FROM NotaFiscalPedido WHERE cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND cdFornecedor = " & snpMovimento("cdFornecedor").Value
            glbSQL = glbSQL & " AND nrNota = '" & Replace(snpMovimento("nrDocumento").Value & "", "'", "''") & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & Replace(snpMovimento("nrSerie").Value & "", "'", "''") & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, snpSql) Then
                Exit Sub
            End If

            If Not snpSql.EOF Then
                ' Unlike the purchase layout, the order number is left-aligned in its 12 columns.
                locLinha = locLinha & Left(snpSql("nrPedido").Value & Space(12), 12)
            Else
                locLinha = locLinha & Space(12)
            End If
            snpSql.Close()

            locLinha = locLinha & String6(3, " ")
            locLinha = locLinha & Format6(snpMovimento("cdFornecedor").Value, "000000", 0, 0) & "-"
            locLinha = locLinha & modPROCURA.funProcuraNmFornecedor(snpMovimento("cdFornecedor").Value)
            supImprimeLinha(locLinha, "")
        End If

        ' Item columns start further left than in the purchase layout (31 against 39) to match the
        ' donation headings, and always use the entry quantity.
        locLinha = Space(132)
        supMontaLinha(locLinha, Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0), 6, "D", 31)
        supMontaLinha(locLinha, Left(funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0), 20), 20, "E", 38)
        supMontaLinha(locLinha, Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 62)
        supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value), 3, "E", 79)
        supMontaLinha(locLinha, Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 14), 14, "D", 87)
        supMontaLinha(locLinha, Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeEntrada").Value, "0.00", 0, 0), 14, "D", 106)
        supImprimeLinha(locLinha, "")

        Exit Sub
TrataErro:
        ' This handler does not close snpSql before showing the translated error.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

End Class
