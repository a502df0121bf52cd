' Builds and prints a repressed-demand report from a recordset of requisition rows. Only rows
' whose delivered quantity is below the requested quantity are kept. They are grouped by warehouse
' and by a hierarchical classification or location code, and printed as detail lines with level
' subtotals, warehouse totals and a grand total. Lines are first collected in VetImprime and then
' printed from the last index down to 0, so totals and headers appended after their details appear
' above them on paper. Groups close on any change from the previous row, so the recordset must
' arrive ordered by warehouse and code.
Imports VBLibrary.VB6Globals
Imports VBLibrary.VB6Classes
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPERSSQL
Imports STComunLibrary.modCOMUM
Imports CM.Comum
Imports CM.Comum.modCMXLIB
Imports System.Math
Imports [AS].Comum.modCMPRINT
Imports [AS].Comum.modFUNPROC
Imports [AS].Comum.modPROCURA
Imports VBLibrary.VB6Methods

Partial Public Class clrRelatorioDemandaReprimida
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Reads snpParametro from its first row to EOF. A parAgrupa of "MATERIAL" groups by
    ''' classification and shows locations on detail lines; any other value groups by location and
    ''' shows classifications. Besides the recordset, it reads form controls directly: the start
    ''' date, the product-type checkboxes and the value-type option.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasseAlmox(ByVal snpParametro As VBLibrary.DAORecordset, _
                                               ByVal parAgrupa As String)

        Dim intControle As Integer
        ' Index of a reserved blank line that is later overwritten with the current warehouse's
        ' total.
        Dim Contador As Integer
        Dim I As Short
        ' Level count of the group being closed.
        Dim intNiveisGrupo As Short
        ' Level count of the active code; it bounds VetorValor and is refreshed from each row's
        ' code.
        Dim intMascaraClasse As Short = Nothing
        Dim clsCod As String = "" '--- Controle - Cod Grupo
        Dim clsCAUX As String = ""
        Dim clsAUX As String = ""
        Dim clsGAUX As String = ""
        Dim ITEM As String = ""
        ' Running value per code level, with index 1 as the top level; the loop that accumulates
        ' never touches index 0.
        Dim VetorValor() As Decimal
        ' Total of the warehouse currently being read.
        Dim VALOR As Decimal
        ' Report lines in build order; index 1 is reserved for the grand total.
        Dim VetImprime() As typString
        ' Warehouse of the last row that opened a group.
        Dim alm As Short
        Dim REGISTRO As String = ""
        Dim anoParam As Integer
        ' Grand total over every qualifying row.
        Dim VALORX As Decimal
        Dim LinhaTitulo As String = ""
        Dim TituloColunas As String = ""

        Dim clsLocal As New VB6FixedString(30)
        Dim clsClasse As New VB6FixedString(30)


        Try

            '--- Recupera o Nível de uma Classificação
            If parAgrupa = "MATERIAL" Then
                ' The call fills intMascaraClasse with the level count of the chosen mask; the
                ' text placed in glbSQL is not used here.
                glbSQL = supTiraMascara(glbMascClasse, intMascaraClasse)
            Else
                glbSQL = supTiraMascara(glbMascLocal, intMascaraClasse)
            End If

            ' Sized by level count so levels 1..n index directly.
            ReDim VetorValor(intMascaraClasse)

            For I = 0 To intMascaraClasse
                VetorValor(I) = 0
            Next I

            snpParametro.MoveFirst()

            ' Indices 0 to 2 stay reserved; index 1 later receives TOTAL GERAL.
            intControle = 2
            ReDim VetImprime(0 To intControle)
            clsAUX = "S"

            'Imprimindo TOTAIS DO ALMOXARIFADO
            ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 3)
            ' Three blanks go at 3, 4 and 5; Contador = 4 makes the middle one the slot for the
            ' first warehouse's total.
            Contador = intControle + 2
            VetImprime(intControle + 1).Texto = Space$(1)
            VetImprime(intControle + 2).Texto = Space$(1)
            VetImprime(intControle + 3).Texto = Space$(1)
            intControle = intControle + 3

            alm = snpParametro("cdAlmoxarifado").Value
            VALOR = 0
            ' Default year for location lookups; in location mode each row's dtAno replaces it.
            anoParam = Year(CDate(mskdtInicial.FormattedText))

            While Not snpParametro.EOF
                ' Only rows with unmet demand enter the report.
                If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then

                    ' A cancel here leaves the method before anything is printed.
                    If glbRelatorioCancelado = True Then Exit Sub

                    If parAgrupa = "MATERIAL" Then
                        ITEM = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
                        ' Refreshes the level count from this row's code before the previous group
                        ' is closed.
                        glbSQL = supTiraMascara(ITEM, intMascaraClasse)
                    Else
                        ITEM = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal)
                        anoParam = snpParametro("dtAno").Value
                    End If
                    'Imprimindo ITEM
                    If ITEM = clsCod And _
                       alm = snpParametro("cdAlmoxarifado").Value Then
                        ' Same code and warehouse: only the warehouse total grows here, and the
                        ' detail line below is still written.
                        VALOR = VALOR + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                    Else ' Imprimir Codigo
                        If clsAUX = "S" Then
                            ' The first qualifying row starts the warehouse total and opens the
                            ' first group without closing anything.
                            VALOR = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                            clsAUX = "N"
                        Else
                            'imprimir Nomes
                            glbSQL = supTiraMascara(clsCod, intMascaraClasse)
                            ' The line for the closed code carries the deepest-level sum.
                            REGISTRO = Format6(VetorValor(intMascaraClasse), "#,##0.00", 0, 0)

                            intControle = intControle + 1
                            ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 1)
                            ' Each line starts as 136 blanks, and supMontaLinha writes each field
                            ' into it at a given width and start column.
                            VetImprime(intControle).Texto = Space(136)

                            If parAgrupa = "MATERIAL" Then

                                ' Checkbox 0 takes precedence over checkbox 1; with neither
                                ' checked, the third description lookup is used.
                                If chkTipoProduto0.Value = 1 Then
                                    clsClasse.Value = clsCod & " - " & _
                                                      funProcuradsClassificacao(supTiraMascara(clsCod, glbErro))
                                ElseIf chkTipoProduto1.Value = 1 Then
                                    clsClasse.Value = clsCod & " - " & _
                                                      funProcuradsClassificacaoBens(supTiraMascara(clsCod, glbErro))
                                Else
                                    clsClasse.Value = clsCod & " - " & _
                                                     funProcuradsClassificacaoObras(supTiraMascara(clsCod, glbErro))
                                End If

                                supMontaLinha(VetImprime(intControle).Texto, clsClasse.Value, 32, "E", 2)
                            Else
                                ' Location descriptions are looked up with the year of the current
                                ' row, not the closed one.
                                clsLocal.Value = clsCod & " - " & _
                                                 funProcuradsLocalizacao(supTiraMascara(clsCod, glbErro), Val(snpParametro("dtAno").Value))

                                supMontaLinha(VetImprime(intControle).Texto, clsLocal.Value, 32, "E", 2)
                            End If

                            supMontaLinha(VetImprime(intControle).Texto, REGISTRO, 17, "D", 111)

                            'Imprimir Totais

                            clsCAUX = ITEM
                            clsGAUX = clsCod
                            ' intNiveisGrupo receives the level count of the group being closed.
                            glbSQL = supTiraMascara(clsGAUX, intNiveisGrupo)

                            ' Clears sums from the closed group's depth upward; the If yields
                            ' intNiveisGrupo in both branches.
                            For I = If(intMascaraClasse = intNiveisGrupo, intMascaraClasse, intNiveisGrupo) To UBound6(VetorValor, 1)
                                VetorValor(I) = 0
                            Next I

                            ' Walks from one level above the closed group to the top. Example:
                            ' closing 1.2.3 for a new 1.4.1 prints and resets level 2 (1.2 vs 1.4
                            ' differ) but keeps level 1 (1 vs 1), unless the warehouse also
                            ' changed.
                            For I = If(intMascaraClasse = intNiveisGrupo, intMascaraClasse, intNiveisGrupo) - 1 To 1 Step -1

                                clsCAUX = supRetornaNNiveisMascara(clsCAUX, I)
                                clsGAUX = supRetornaNNiveisMascara(clsGAUX, I)

                                ' A warehouse change closes every higher level even when the codes
                                ' still share that prefix.
                                If clsCAUX <> clsGAUX Or _
                                   alm <> snpParametro("cdAlmoxarifado").Value Then

                                    REGISTRO = Format6(VetorValor(I), "#,##0.00", 0, 0)

                                    intControle = intControle + 1
                                    ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 1)
                                    VetImprime(intControle).Texto = Space(136)

                                    If parAgrupa = "MATERIAL" Then
                                        If chkTipoProduto0.Value = 1 Then
                                            clsClasse.Value = clsGAUX & " - " & _
                                                              funProcuradsClassificacao(supTiraMascara(clsGAUX, glbErro))
                                        ElseIf chkTipoProduto1.Value = 1 Then
                                            clsClasse.Value = clsGAUX & " - " & _
                                                              funProcuradsClassificacaoBens(supTiraMascara(clsGAUX, glbErro))
                                        Else
                                            clsClasse.Value = clsGAUX & " - " & _
                                                             funProcuradsClassificacaoObras(supTiraMascara(clsGAUX, glbErro))
                                        End If
                                        supMontaLinha(VetImprime(intControle).Texto, clsClasse.Value, 32, "E", 2)
                                    Else
                                        clsLocal.Value = clsGAUX & " - " & _
                                                         funProcuradsLocalizacao(supTiraMascara(clsGAUX, glbErro), Val(snpParametro("dtAno").Value))

                                        supMontaLinha(VetImprime(intControle).Texto, clsLocal.Value, 32, "E", 2)
                                    End If

                                    supMontaLinha(VetImprime(intControle).Texto, REGISTRO, 17, "D", 111)

                                    ' Reset so the next group at this level starts from zero.
                                    VetorValor(I) = 0

                                End If
                            Next I

                            If alm <> snpParametro("cdAlmoxarifado").Value Then
                                ' Reversed, these four lines print as form feed, blank, warehouse
                                ' header, blank, so each warehouse starts a new page with its
                                ' header above its details.
                                ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 4)
                                VetImprime(intControle + 1).Texto = Space(1)
                                VetImprime(intControle + 2).Texto = "Almoxarifado: " & alm & " -  " & _
                                    funProcuraDsAlmoxarifado(alm)
                                VetImprime(intControle + 3).Texto = Space(1)
                                VetImprime(intControle + 4).Texto = Chr6(CShort(12))

                                intControle = intControle + 4

                                'Imprimindo Total do almoxarifado

                                REGISTRO = Format6(VALOR, "#,##0.00", 0, 0)
                                ' A grouped figure longer than 16 characters is reformatted
                                ' without separators to fit the 17-character column.
                                If Len6(REGISTRO) > 16 Then REGISTRO = Format6(VALOR, "0.00", 0, 0)

                                ' Fills the slot reserved for the warehouse just closed; being at
                                ' a lower index than its details, it prints below them.
                                VetImprime(Contador).Texto = Space(136)
                                supMontaLinha(VetImprime(Contador).Texto, "TOTAL Almoxarifado " & alm & " -  " & _
                                              funProcuraDsAlmoxarifado(alm), 60, "E", 2)
                                supMontaLinha(VetImprime(Contador).Texto, REGISTRO, 17, "D", 111)

                                ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 3)
                                VetImprime(intControle + 1).Texto = Space(1)
                                VetImprime(intControle + 2).Texto = Space(1)
                                VetImprime(intControle + 3).Texto = Space(1)
                                ' The middle of the three new blanks becomes the next warehouse's
                                ' total slot.
                                Contador = intControle + 2
                                intControle = intControle + 3

                                ' The new warehouse's total restarts from this row's value.
                                VALOR = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                            Else
                                VALOR = VALOR + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                            End If
                        End If
                        ' Code and warehouse are remembered only when a group changes.
                        clsCod = ITEM
                        alm = snpParametro("cdAlmoxarifado").Value
                    End If

                    ' Rounds to two decimals first, then applies thousands grouping.
                    REGISTRO = Format6(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "#,##0.00", 0, 0)
                    If Len6(REGISTRO) > 16 Then REGISTRO = Format6(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "0.00", 0, 0)

                    intControle = intControle + 1
                    ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 1)
                    VetImprime(intControle).Texto = Space(136)

                    If parAgrupa = "MATERIAL" Then
                        ' Detail lines show the other dimension, indented to column 10 while group
                        ' lines start at column 2.
                        clsLocal.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " & _
                                         snpParametro("dsLocalizacao").Value
                        supMontaLinha(VetImprime(intControle).Texto, Strings.Left(clsLocal.Value, 32), 32, "E", 10)
                    Else
                        clsClasse.Value = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & " - " & _
                                          snpParametro("dsClassificacao").Value
                        supMontaLinha(VetImprime(intControle).Texto, Strings.Left(clsClasse.Value, 32), 32, "E", 10)
                    End If

                    ' Columns start at 41, 48, 63, 79, 95 and 111, each where the previous one
                    ' ends (48 + 15 = 63, 63 + 16 = 79).
                    supMontaLinha(VetImprime(intControle).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                    supMontaLinha(VetImprime(intControle).Texto, Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00", 0, 0), 15, "D", 48)
                    supMontaLinha(VetImprime(intControle).Texto, Format6(snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 63)
                    ' Repressed quantity is requested minus delivered, always positive because of
                    ' the filter above.
                    supMontaLinha(VetImprime(intControle).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 79)
                    supMontaLinha(VetImprime(intControle).Texto, Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00", 0, 0), 16, "D", 95)
                    supMontaLinha(VetImprime(intControle).Texto, REGISTRO, 17, "D", 111)

                    ' Grand total, independent of grouping.
                    VALORX = VALORX + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                    glbSQL = supTiraMascara(ITEM, intMascaraClasse)

                    ' Adds the row to every level so each open subtotal includes it.
                    For I = 1 To intMascaraClasse
                        VetorValor(I) = VetorValor(I) + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                    Next I

                End If
                snpParametro.MoveNext()
            End While

            ' Closes the last group after the loop; skipped when no row qualified, leaving only
            ' the grand total.
            If clsAUX = "N" Then
            REGISTRO = Format6(VetorValor(intMascaraClasse), "#,##0.00", 0, 0)
            If Len6(REGISTRO) > 16 Then REGISTRO = Format6(VetorValor(intMascaraClasse), "0.00", 0, 0)

            '--- Imprime Total do primeiro nivel do ITEM

            intControle = intControle + 1
            ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 1)
            VetImprime(intControle).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then
                If chkTipoProduto0.Value = 1 Then
                    clsClasse.Value = clsCod & " - " & _
                                      funProcuradsClassificacao(supTiraMascara(clsCod, glbErro))
                ElseIf chkTipoProduto1.Value = 1 Then
                    clsClasse.Value = clsCod & " - " & _
                                      funProcuradsClassificacaoBens(supTiraMascara(clsCod, glbErro))
                Else
                    clsClasse.Value = clsCod & " - " & _
                                     funProcuradsClassificacaoObras(supTiraMascara(clsCod, glbErro))
                End If
                supMontaLinha(VetImprime(intControle).Texto, clsClasse.Value, 32, "E", 2)
            Else
                ' Uses anoParam, which in location mode holds the last row's year.
                clsLocal.Value = clsCod & " - " & _
                                 funProcuradsLocalizacao(supTiraMascara(clsCod, glbErro), anoParam)
                supMontaLinha(VetImprime(intControle).Texto, clsLocal.Value, 32, "E", 2)
            End If

            supMontaLinha(VetImprime(intControle).Texto, REGISTRO, 17, "D", 111)

            'Imprimir Totais

            For I = intMascaraClasse - 1 To 1 Step -1

                ' Unlike the in-loop closing, every higher level is printed here because no row
                ' follows.
                REGISTRO = Format6(VetorValor(I), "#,##0.00", 0, 0)
                clsCod = supRetornaNNiveisMascara(clsCod, I)

                intControle = intControle + 1
                ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 1)
                VetImprime(intControle).Texto = Space(136)

                If parAgrupa = "MATERIAL" Then

                    If chkTipoProduto0.Value = 1 Then
                        clsClasse.Value = clsCod & " - " & _
                                          funProcuradsClassificacao(supTiraMascara(clsCod, glbErro))
                    ElseIf chkTipoProduto1.Value = 1 Then
                        clsClasse.Value = clsCod & " - " & _
                                          funProcuradsClassificacaoBens(supTiraMascara(clsCod, glbErro))
                    Else
                        clsClasse.Value = clsCod & " - " & _
                                         funProcuradsClassificacaoObras(supTiraMascara(clsCod, glbErro))
                    End If

                    supMontaLinha(VetImprime(intControle).Texto, clsClasse.Value, 32, "E", 2)

                Else
                    clsLocal.Value = clsCod & " - " & _
                                     funProcuradsLocalizacao(supTiraMascara(clsCod, glbErro), anoParam)
                    supMontaLinha(VetImprime(intControle).Texto, clsLocal.Value, 32, "E", 2)
                End If

                supMontaLinha(VetImprime(intControle).Texto, REGISTRO, 17, "D", 111)

                VetorValor(I) = 0
            Next I

            ' The last warehouse header gets no form feed, only three lines.
            ReDim Preserve VetImprime(UBound6(VetImprime, 1) + 3)
            VetImprime(intControle + 1).Texto = Space(1)
            VetImprime(intControle + 2).Texto = "Almoxarifado: " & alm & " -  " & _
                funProcuraDsAlmoxarifado(alm)
            VetImprime(intControle + 3).Texto = Space(1)

            intControle = intControle + 3

            REGISTRO = Format6(VALOR, "#,##0.00", 0, 0)
            If Len6(REGISTRO) > 16 Then REGISTRO = Format6(VALOR, "0.00", 0, 0)

            ' Writes the last warehouse's total into its reserved slot.
            VetImprime(Contador).Texto = Space(136)
            supMontaLinha(VetImprime(Contador).Texto, "TOTAL Almoxarifado " & alm & " -  " & _
                          funProcuraDsAlmoxarifado(alm), 60, "E", 2)
            supMontaLinha(VetImprime(Contador).Texto, REGISTRO, 17, "D", 111)
            End If

            REGISTRO = Format6(VALORX, "#,##0.00", 0, 0)

            ' Slot 1 prints just before the unused slot 0, so the grand total closes the report.
            VetImprime(1).Texto = Space(136)
            supMontaLinha(VetImprime(1).Texto, "TOTAL GERAL", 32, "E", 2)
            supMontaLinha(VetImprime(1).Texto, REGISTRO, 17, "D", 111)

            ' Printing downward reverses build order, putting each total and header above the
            ' lines it summarizes.
            For intControle = UBound6(VetImprime, 1) To 0 Step -1

                If glbRelatorioCancelado = True Then Exit For

                ' The title is chosen by a test on "REQUISITANTE", while the grouping above tests
                ' "MATERIAL".
                If parAgrupa = "REQUISITANTE" Then
                    LinhaTitulo = "AGRUPADO POR REQUISITANTE/CLASSIFICAÇÃO"
                    TituloColunas = " REQUISITANTE/CLASSIFICAÇÃO             UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                Else
                    LinhaTitulo = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
                    TituloColunas = " CLASSIFICAÇÃO/REQUISITANTE             UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                End If

                ' Adiciona o sufixo do tipo da impressão de valores ao titulo principal.
                If optTipoValores1.Value = True Then
                    ' LinhaTitulo is reassigned on each pass, so the suffix is added only once.
                    LinhaTitulo &= " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' Titles are re-emitted whenever glbSaltouPagina is set; this method only reads
                ' that flag.
                If glbSaltouPagina Then
                    supImprimeLinha(LinhaTitulo, "<N>")
                    supImprimeLinha("", "")
                    supImprimeLinha(TituloColunas, "<N>")
                End If

                supImprimeLinha(VetImprime(intControle).Texto, "")
            Next intControle

        Catch ex As Exception
            ' Any error is shown as a translated message; lines already printed remain printed.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
