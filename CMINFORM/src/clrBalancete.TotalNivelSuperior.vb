' Prints class-level subtotal blocks for a materials balance report whenever the class code
' changes between consecutive rows, and handles two small form events. Both subtotal routines
' share locSaldoClasse, whose index is a hierarchy level. Each first clears every level from the
' count that supTiraMascara yields for the previous class up to the top of the array. It then
' walks from the level just above that count down to level 1, and wherever the truncated previous
' and current codes differ it prints that level's totals and resets its accumulators. Rows are
' built in the 132-character buffer locLinha with supMontaLinha and sent out through
' supImprimeLinha, and errors are shown in a message box rather than passed on.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VB = Microsoft.VisualBasic

Partial Public Class clrBalancete
    Inherits SULibrary.SUControlador

    'CONTROLES DO FORM

    'ENUMERADORES
    Private Enum enuTipoSaidaRelatorio
        ''' <summary>
        ''' Impressora is -1, which is also the numeric value of True in Visual Basic;
        ''' subTotalNivelSuperiorPeriodo compares glbSaltouPagina against it to decide whether
        ''' headings must be printed again.
        ''' </summary>
        Impressora = -1
        Arquivo = 0
        PDF = 3
    End Enum

    'CONSTANTES SUPER CHEFE

    'VARIÁVEIS GLOBAIS DE ÂMBITO INTERNO DO FORM
    'VETORES DE ARMAZENAMENTO GLOBAIS DO FORM

    Private Sub subTotalNivelSuperior( _
          ByVal parClasseAnterior As String, ByVal parClasseFilhaAtual As String)

        Dim intI As Short
        ' intInicio and intFim get values only through the supTiraMascara calls below; if those
        ' calls leave them at 0, the clearing loop starts at index 0 and the printing loop,
        ' running from -1 down to 1, does not execute.
        Dim intInicio As Short, intFim As Short
        Dim strClasseAnterior As String
        Dim strClasseFilhaAtual As String

        strClasseAnterior = ""
        strClasseFilhaAtual = ""

        Try

            ' Both codes are put into the class mask layout first so that the level-by-level
            ' truncation and the string comparison below work on the same format.
            strClasseFilhaAtual = supEditaMascara(parClasseFilhaAtual, glbMascClasse)
            strClasseAnterior = supEditaMascara(parClasseAnterior, glbMascClasse)

            ' glbSQL ends up holding the stripped previous class because the second call
            ' overwrites the first; what the loops below use are intInicio and intFim.
            glbSQL = supTiraMascara(strClasseFilhaAtual, intInicio)
            glbSQL = supTiraMascara(strClasseAnterior, intFim)

            ' The conditional always yields intFim, since when the two counts are equal intInicio
            ' is the same value; e.g. intInicio 3 and intFim 4 give 4. The printing loop uses only
            ' indices below that level, so this clearing does not touch the totals it is about to
            ' print.
            For intI = If(intInicio = intFim, intInicio, intFim) To UBound6(locSaldoClasse, 1)
                With locSaldoClasse(intI)
                    .qtdeAnterior = 0
                    .qtdeEntrada = 0
                    .qtdeSaida = 0
                    .qtdeAtual = 0
                    .sldAnterior = 0
                    .sldEntrada = 0
                    .sldSaida = 0
                    .sldAtual = 0
                End With
            Next

            ' Walks from the level just above intFim down to level 1, so totals are closed from
            ' the innermost affected level outward; e.g. intFim 4 visits levels 3, 2 and 1,
            ' printing each level's block before its parent's.
            For intI = (If(intInicio = intFim, intInicio, intFim) - 1) To 1 Step -1

                ' Each pass truncates the already truncated strings to intI levels; because intI
                ' only decreases, cutting the shorter prefix from the previous result gives the
                ' same prefix as cutting it from the full code.
                strClasseFilhaAtual = supRetornaNNiveisMascara(strClasseFilhaAtual, intI)
                strClasseAnterior = supRetornaNNiveisMascara(strClasseAnterior, intI)

                ' Codes that still agree at this level belong to the same group, so nothing is
                ' printed and the level's accumulators keep their sums; only differing levels are
                ' closed off.
                If strClasseFilhaAtual <> strClasseAnterior Then

                    'imprime total da classe
                    supImprimeLinha("")

                    'Verifica se esta proximo do final da página caso esteja,
                    'imprime o cabeçalho
                    If glbLinhasRestantes < 5 Then
                        ' Chr(12) is a form feed, sent when fewer than 5 lines remain so that the
                        ' total block is not split across a page break.
                        supImprimeLinha(Chr6(CShort(12)))
                    End If

                    'Imprime total classe
                    locLinha = "TOTAL DA CLASSIFICACAO: " & _
                            strClasseAnterior & "-" & _
                            funProcuradsClassificacao(supTiraMascara(strClasseAnterior, intFim))
                    ' The title names the group being closed, the previous class, together with
                    ' the description funProcuradsClassificacao returns for its unmasked code; the
                    ' title and heading rows are sent with "<N>", the figure rows without it.
                    supImprimeLinha(locLinha, "<N>")

                    supImprimeLinha("            SALDO ANTERIOR" & _
                          "                           ENTRADAS" & _
                          "                           SAIDAS" & _
                          "                              SALDO ATUAL", "<N>")
                    locLinha = Space(132)
                    ' Quantities use the material quantity mask and the same four field settings
                    ' as the value row below (17 at 10, 24 at 38, 24 at 71, 24 at 106), so each
                    ' value lines up under its quantity.
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeAnterior, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                17, "D", 10)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeEntrada, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                24, "D", 38)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeSaida, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                24, "D", 71)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeAtual, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                24, "D", 106)
                    ' A single "Q" placed at 131 tags this row as the quantity row.
                    supMontaLinha(locLinha, "Q", 1, "E", 131)
                    supImprimeLinha(locLinha)

                    locLinha = Space(132)
                    ' Values print with 8 decimals when chkexibir_total_08_casas_decimais has
                    ' Value 1 and with 2 otherwise, so any other check state, such as 2, also
                    ' gives 2 decimals.
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldAnterior, _
                                                   If(chkexibir_total_08_casas_decimais.Value = 1, _
                                                       "#,##0.00000000", "#,##0.00"), 0, 0), _
                                17, "D", 10)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldEntrada, _
                                                   If(chkexibir_total_08_casas_decimais.Value = 1, _
                                                       "#,##0.00000000", "#,##0.00"), 0, 0), _
                                24, "D", 38)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldSaida, _
                                                   If(chkexibir_total_08_casas_decimais.Value = 1, _
                                                       "#,##0.00000000", "#,##0.00"), 0, 0), _
                                24, "D", 71)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldAtual, _
                                                   If(chkexibir_total_08_casas_decimais.Value = 1, _
                                                       "#,##0.00000000", "#,##0.00"), 0, 0), _
                                24, "D", 106)

                    ' Each term is rounded to 2 decimals through Format6 and converted back with
                    ' CDec before it is added, so the difference is taken on the rounded figures;
                    ' e.g. 100.004 + 50 - 30 - 120.004 becomes 100.00 + 50.00 - 30.00 - 120.00 =
                    ' 0.00.
                    locValorDiferenca = CDec(Format6(locSaldoClasse(intI).sldAnterior, "0.00", 0, 0))
                    locValorDiferenca = locValorDiferenca + CDec(Format6(locSaldoClasse(intI).sldEntrada, "0.00", 0, 0))
                    locValorDiferenca = locValorDiferenca - CDec(Format6(locSaldoClasse(intI).sldSaida, "0.00", 0, 0))
                    locValorDiferenca = locValorDiferenca - CDec(Format6(locSaldoClasse(intI).sldAtual, "0.00", 0, 0))
                    supImprimeLinha(locLinha)

                    ' A blank line closes the block, and this level's accumulators are then zeroed
                    ' so the next class at this level starts its subtotal from nothing.
                    supImprimeLinha("")


                    'SubTotal
                    locSaldoClasse(intI).qtdeAnterior = 0
                    locSaldoClasse(intI).qtdeEntrada = 0
                    locSaldoClasse(intI).qtdeSaida = 0
                    locSaldoClasse(intI).qtdeAtual = 0
                    locSaldoClasse(intI).sldAnterior = 0
                    locSaldoClasse(intI).sldEntrada = 0
                    locSaldoClasse(intI).sldSaida = 0
                    locSaldoClasse(intI).sldAtual = 0
                End If
            Next

        Catch ex As Exception
            ' Any failure is shown as a translated message and swallowed, so a partly printed
            ' block can remain, and levels the loop has not reached yet keep their sums.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Period variant of the same subtotal routine: it also carries the extra entry, transfer and
    ''' adjustment fields, may reprint the page headings before a block, and prints the value row
    ''' only when chkListarValores is checked.
    ''' </summary>
    Private Sub subTotalNivelSuperiorPeriodo( _
          ByVal parClasseAnterior As String, ByVal parClasseFilhaAtual As String)

        Dim intI As Short
        Dim intInicio As Short, intFim As Short
        Dim strClasseAnterior As String
        Dim strClasseFilhaAtual As String

        strClasseAnterior = ""
        strClasseFilhaAtual = ""

        Try
            strClasseFilhaAtual = supEditaMascara(parClasseFilhaAtual, glbMascClasse)
            strClasseAnterior = supEditaMascara(parClasseAnterior, glbMascClasse)

            glbSQL = supTiraMascara(strClasseFilhaAtual, intInicio)
            glbSQL = supTiraMascara(strClasseAnterior, intFim)

            ' Same clearing rule as above, extended to the extra, transfer and adjustment fields;
            ' a field left out here would carry old sums into later groups.
            For intI = If(intInicio = intFim, intInicio, intFim) To UBound6(locSaldoClasse, 1)
                With locSaldoClasse(intI)
                    .qtdeAnterior = 0
                    .qtdeEntrada = 0
                    .qtdeEntradaExtra = 0
                    .qtdeSaida = 0
                    .qtdeSaidaTransferencia = 0
                    .qtdeSaidaAcerto = 0
                    .qtdeAtual = 0
                    .sldAnterior = 0
                    .sldEntrada = 0
                    .sldEntradaExtra = 0
                    .sldSaida = 0
                    .sldSaidaTransferencia = 0
                    .sldSaidaAcerto = 0
                    .sldAtual = 0
                End With
            Next

            ' Same outward walk as in subTotalNivelSuperior, from intFim - 1 down to 1, truncating
            ' both codes one level at a time.
            For intI = (If(intInicio = intFim, intInicio, intFim) - 1) To 1 Step -1

                strClasseFilhaAtual = supRetornaNNiveisMascara(strClasseFilhaAtual, intI)
                strClasseAnterior = supRetornaNNiveisMascara(strClasseAnterior, intI)

                ' A level is printed and zeroed only when its truncated codes differ; the zeroing
                ' at the end of the block runs whether or not the value row was printed.
                If strClasseFilhaAtual <> strClasseAnterior Then

                    'imprime total da classe
                    supImprimeLinha("")

                    'Verifica se esta proximo do final da página caso esteja,
                    'imprime o cabeçalho
                    If glbLinhasRestantes < 5 Then
                        supImprimeLinha(Chr6(CShort(12)))
                    End If

                    ' After a page break flagged through glbSaltouPagina, the report title and
                    ' column headings are printed again so the new page starts with them. The
                    ' analytic layout adds the material line and the four-column heading, and the
                    ' other layout uses the seven-column heading.
                    If glbSaltouPagina = enuTipoSaidaRelatorio.Impressora Then
                        supImprimeLinha(locLinhaTitulo, "<N>")
                        If optAnalitico.Value = True Then
                            supImprimeLinha(locLinhaMaterial, "<N>")
                            supImprimeLinha("            SALDO ANTERIOR" & _
                                        "                           ENTRADAS" & _
                                        "                           SAIDAS" & _
                                        "                              SALDO ATUAL", "<N>")
                        Else
                            If chkListarValores.Value = 1 Then
                                supImprimeLinha("  SALDO ANTERIOR" & _
                                            "        ENTRADAS" & _
                                            "  ENTRADAS EXTRA" & _
                                            "         CONSUMO" & _
                                            "  TRANSFERENCIAS" & _
                                            "         ACERTOS" & _
                                            "                          SALDO ATUAL", "<N>")
                            Else
                                supImprimeLinha("  SALDO ANTERIOR" & _
                                                "        ENTRADAS" & _
                                                "  ENTRADAS EXTRA" & _
                                                "         CONSUMO" & _
                                                "  TRANSFERENCIAS" & _
                                                "         ACERTOS" & _
                                                "                          SALDO ATUAL", "<N>")
                            End If
                        End If
                    End If

                    'Imprime total classe
                    locLinha = "TOTAL DA CLASSIFICACAO: " & _
                            strClasseAnterior & "-" & _
                            funProcuradsClassificacao(supTiraMascara(strClasseAnterior, intFim))
                    ' The title names the previous class, the group being closed, followed by its
                    ' looked-up description.
                    supImprimeLinha(locLinha, "<N>")


                    locLinha = Space(132)
                    ' The quantity row has seven fields in heading order: previous balance,
                    ' entries, extra entries, consumption, transfers, adjustments and current
                    ' balance. The value row below reuses the same field settings so that the
                    ' figures stack in columns.
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeAnterior, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 1)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeEntrada, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                15, "D", 18)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeEntradaExtra, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 33)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeSaida, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 49)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeSaidaTransferencia, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 65)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeSaidaAcerto, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 81)
                    supMontaLinha(locLinha, Format6(locSaldoClasse(intI).qtdeAtual, _
                                                   glbMascaraQtdeMaterial.Mascara, 0, 0), _
                                16, "D", 114)
                    ' "Q" at 131 tags the quantity row, as in the plain version.
                    supMontaLinha(locLinha, "Q", 1, "E", 131)
                    supImprimeLinha(locLinha)

                    ' When chkListarValores is not checked only the quantity row is printed, and
                    ' no blank line follows the block.
                    If chkListarValores.Value = 1 Then
                        locLinha = Space(132)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldAnterior, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 1)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldEntrada, _
                                                       "#,##0.00", 0, 0), _
                                    15, "D", 18)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldEntradaExtra, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 33)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldSaida, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 49)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldSaidaTransferencia, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 65)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldSaidaAcerto, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 81)
                        supMontaLinha(locLinha, Format6(locSaldoClasse(intI).sldAtual, _
                                                       "#,##0.00", 0, 0), _
                                    16, "D", 114)

                        ' Unlike the plain version, the whole balance is computed unrounded and
                        ' rounded once: previous + entries + extra - (consumption + transfers +
                        ' adjustments) - current. E.g. 100 + 50 + 10 - (30 + 20 + 5) - 105 = 0.00;
                        ' a nonzero result means the movements do not account for the change in
                        ' balance.
                        locValorDiferenca = CDec(Format6((locSaldoClasse(intI).sldAnterior _
                                                + locSaldoClasse(intI).sldEntrada _
                                                + locSaldoClasse(intI).sldEntradaExtra _
                                                - (locSaldoClasse(intI).sldSaida _
                                                + locSaldoClasse(intI).sldSaidaTransferencia _
                                                + locSaldoClasse(intI).sldSaidaAcerto) _
                                                - locSaldoClasse(intI).sldAtual), "0.00", 0, 0))
                        ' The difference is placed with a field setting of 10 at 97, between the
                        ' adjustments field at 81 and the current balance at 114, and a "V" at 108
                        ' tags the value row.
                        supMontaLinha(locLinha, Format6(locValorDiferenca, "0.00", 0, 0), 10, "D", 97)
                        supMontaLinha(locLinha, "V", 1, "E", 108)
                        supImprimeLinha(locLinha)

                        supImprimeLinha("")
                    End If

                    'SubTotal
                    locSaldoClasse(intI).qtdeAnterior = 0
                    locSaldoClasse(intI).qtdeEntrada = 0
                    locSaldoClasse(intI).qtdeEntradaExtra = 0
                    locSaldoClasse(intI).qtdeSaida = 0
                    locSaldoClasse(intI).qtdeSaidaTransferencia = 0
                    locSaldoClasse(intI).qtdeSaidaAcerto = 0
                    locSaldoClasse(intI).qtdeAtual = 0
                    locSaldoClasse(intI).sldAnterior = 0
                    locSaldoClasse(intI).sldEntrada = 0
                    locSaldoClasse(intI).sldEntradaExtra = 0
                    locSaldoClasse(intI).sldSaida = 0
                    locSaldoClasse(intI).sldSaidaTransferencia = 0
                    locSaldoClasse(intI).sldSaidaAcerto = 0
                    locSaldoClasse(intI).sldAtual = 0

                End If
            Next

        Catch ex As Exception
            ' Same error handling as the plain version: the message is shown and printing stops
            ' where the failure happened.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches button-bar actions by caption text; only "Balancetes Armazenados" is acted on,
    ''' and any other caption is ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Dim locForm As VB6Form

        ' The 0 passed to Show is the VB6 value for a modeless display, so frmConsultaBalanceteDB
        ' opens without an owner form.
        If parEvento = "Balancetes Armazenados" Then
            'prepara para carregar o Form
            locForm = frmConsultaBalanceteDB
            'carrega form
            locForm.Show(0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every edit of txtTipo.
    ''' </summary>
    Public Sub txtTipo_Change()
        Try
            ' Refreshes the help for the form through funMudaHelp; any exception is reported and
            ' swallowed so that typing in the field is never interrupted.
            funMudaHelp(Form)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
