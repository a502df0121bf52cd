' Builds the lot-by-lot detail lines of a material consumption report and appends them to the line
' table owned by the caller. It chooses one of two queries: one for materials controlled by expiry
' date and physical location, and one for materials controlled by expiry date only. Each query is
' limited to the given material, organ and operations 1 to 3, and to the dates in mskdtInicial and
' mskdtFinal when those are filled. The rows come sorted by lot, and a control-break loop sums
' consecutive rows of the same lot. Each lot becomes one fixed-width line of monthly averages, and
' errors end the routine with a message box.
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum

Partial Public Class clrRelatorioConsumo
    Inherits SULibrary.SUControlador

    '''''''' (TSK06384) estas propriedades foram criadas para que este controlador alternativo 
    '''''''' possa manipulá-las mesmo não fazendo parte da interface do controlador convencional



    Private Sub MontaDetalheLote(ByRef parTabLinhas() As Global.CM.Comum.typString, ByRef parLinhaAtual As Short, ByVal parcdMaterial As Integer, ByVal parAlmoxarifado As Integer, ByVal parcdLocalReduzido As Integer)

        Dim rs As VBLibrary.DAORecordset
        Dim locLinha As String
        Dim locLotePesquisa As String
        Dim locLotePesquisaAnt As String
        Dim locvlTotalEntregue As Decimal
        Dim locvlTotalDevolvido As Decimal
        Dim locvlTotalConsumido As Decimal
        Dim locdtValidade As String
        Dim locLocalFisico As String
        Dim locCabecalho As String
        Dim locInVencimento As Short
        Dim locInLocalFisico As Short
        ' Nonzero only in the location branch. It decides whether dsLocalFisico is read from each
        ' row and printed as a 37-column field; otherwise two spaces take its place.
        Dim locOptBranco As Short

        ' Any runtime error, including one raised inside the loop, jumps to TrataErro.
        On Error GoTo TrataErro

        locLinha = ""
        locLotePesquisaAnt = ""
        locLotePesquisa = ""
        locdtValidade = ""

        ' The flags are Short values, so the And below is bitwise. The first branch runs only when
        ' that result is nonzero, for example when both flags are -1.
        locInVencimento = funProcurainVencimento(parcdMaterial)
        locInLocalFisico = funProcurainLocalFisico(parcdMaterial)
        If (locInVencimento And locInLocalFisico) Then
            ' imprime movimentação para material controlado por data de vencmento e local físico

            glbSQL = " SELECT Movimento.cdOperacao, IIF(MovimentoLoteLocal.qtdeMovimentada < 0,MovimentoLoteLocal.qtdeMovimentada * -1, MovimentoLoteLocal.qtdeMovimentada) as QtdMovimentada, "

            ' The IIF turns negative movement quantities into positive ones, and Valor applies the
            ' same absolute quantity to vlCustoMedio. A row of -5 units at cost 2 yields
            ' QtdMovimentada 5 and Valor 10.
            glbSQL = glbSQL & " LocalFisico.dsLocalFisico, MovimentoLoteLocal.nrLote, MovimentoLoteLocal.dtValidade, "
            glbSQL = glbSQL & " (Movimento.vlCustoMedio * IIF(MovimentoLoteLocal.qtdeMovimentada < 0,MovimentoLoteLocal.qtdeMovimentada * -1, MovimentoLoteLocal.qtdeMovimentada))  as Valor "
            glbSQL = glbSQL & " FROM MovimentoLoteLocal, Movimento, LocalFisico "
            glbSQL = glbSQL & " WHERE MovimentoLoteLocal.nrLancamento = Movimento.nrLancamento "
            glbSQL = glbSQL & " AND Movimento.cdmaterial = " & parcdMaterial
            glbSQL = glbSQL & " AND LocalFisico.cdLocalFisicoReduzido = MovimentoLoteLocal.cdLocalFisicoReduzido "
            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = " & parcdLocalReduzido

            ' The loop treats operations 1 and 2 as deliveries and any other code as a return, so
            ' widening this list changes the totals.
            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,2,3) "

            '---------------------------------------------------------------------
            '           testar as datas dos parametros
            '---------------------------------------------------------------------
            If mskdtInicial.Text <> "" Then
                ' Jet-style date literal, with the month first inside # delimiters. The bound
                ' comes from locdtInicial and is added only when the mask field has text.
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' Sorting by lot keeps each lot's rows adjacent, which the control-break loop needs.
            ' Without it, one lot would print as several lines.
            glbSQL = glbSQL & " ORDER BY MovimentoLoteLocal.nrlote DESC, MovimentoLoteLocal.nrLancamento "

            ' The column positions in this header line up with the padding widths used when each
            ' detail line is built.
            locCabecalho = "          LOTE                   VALIDADE       LOCAL FÍSICO                            ENTREGUE         DEVOLVIDO           VALOR"
            locOptBranco = -1 'TRUE
        ElseIf locInVencimento Then
            ' imprime movimentação para material controlado por data de vencmento
            glbSQL = " SELECT MovimentoVencimento.cdOperacao, MovimentoVencimento.qtdeMovimentada as QtdMovimentada, "
            ' In this branch the quantity is taken as stored, with no sign conversion, and there
            ' is no location column.
            glbSQL = glbSQL & " MovimentoVencimento.nrLote, MovimentoVencimento.dtValidade, "
            glbSQL = glbSQL & " (Movimento.vlCustoMedio * MovimentoVencimento.qtdeMovimentada) as Valor "
            glbSQL = glbSQL & " FROM MovimentoVencimento, Movimento "
            glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento "
            glbSQL = glbSQL & " AND Movimento.cdmaterial = " & parcdMaterial
            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = " & parcdLocalReduzido

            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,2,3) "

            '---------------------------------------------------------------------
            '           testar as datas dos parametros
            '---------------------------------------------------------------------
            If mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            glbSQL = glbSQL & " ORDER BY MovimentoVencimento.nrlote DESC, MovimentoVencimento.nrLancamento "

            locCabecalho = "          LOTE                   VALIDADE            ENTREGUE         DEVOLVIDO           VALOR"
        Else
            ' A material with neither flag set adds no lines to the table.
            Exit Sub
        End If

        ' If the recordset cannot be created, the routine returns without touching the line table.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuRsTipo_SnapShot, glbPlataforma, rs) Then
            Exit Sub
        End If

        If Not rs.EOF Then

            ' Every append grows the array by one slot and advances parLinhaAtual. This assumes
            ' the caller passes parLinhaAtual equal to the array's current upper bound, so each
            ' write lands in the new slot.
            ReDim Preserve parTabLinhas(0 To VB6ArrayMethods.UBound6(parTabLinhas, 1) + 1)
            parLinhaAtual = parLinhaAtual + 1
            parTabLinhas(parLinhaAtual).Texto = "" 'para que imprima a primeira linha em branco como na versão antiga

            ' Seeding the previous lot with the first row's lot sends that row into the
            ' accumulation branch instead of emitting an empty line.
            locLotePesquisaAnt = rs("nrLote").Value

            Do While rs.EOF = False
                locLotePesquisa = rs("nrLote").Value

                If locLotePesquisa = locLotePesquisaAnt Then

                    ' Deliveries add both quantity and value to the totals. Returns add quantity
                    ' to the returned total and subtract their value, so the value column is
                    ' delivered minus returned.
                    If rs("cdOperacao").Value = 1 Or rs("cdOperacao").Value = 2 Then
                        locvlTotalEntregue = locvlTotalEntregue + rs("qtdMovimentada").Value
                        locvlTotalConsumido = locvlTotalConsumido + rs("Valor").Value
                    Else
                        locvlTotalDevolvido = locvlTotalDevolvido + rs("qtdMovimentada").Value
                        locvlTotalConsumido = locvlTotalConsumido - rs("Valor").Value
                    End If

                    ' Validity and location are overwritten on every row, so the printed line
                    ' shows those of the lot's last row read.
                    locdtValidade = VB6Methods.Str6(rs("dtValidade").Value)

                    If locOptBranco <> 0 Then
                        locLocalFisico = rs("dsLocalFisico").Value
                    End If

                Else

                    ' The lot has changed, so the finished totals are divided by locqtMeses to
                    ' give monthly averages. For example, 30 delivered over locqtMeses = 3 prints
                    ' as 10.
                    locvlTotalEntregue = locvlTotalEntregue / locqtMeses
                    locvlTotalDevolvido = locvlTotalDevolvido / locqtMeses
                    locvlTotalConsumido = locvlTotalConsumido / locqtMeses


                    locLinha = Space(10)
                    ' The lot is left-aligned in 20 columns after a 10-space margin. A 4-character
                    ' lot gets 16 trailing spaces.
                    locLinha = locLinha & locLotePesquisaAnt & VB6Methods.String6(20 - VB6Methods.Len6(locLotePesquisaAnt), " ")
                    locLinha = locLinha & Space(3) & locdtValidade & Space(5)

                    If locOptBranco <> 0 Then
                        locLinha = locLinha & locLocalFisico & VB6Methods.String6(37 - VB6Methods.Len6(locLocalFisico), " ")
                    Else
                        locLinha = locLinha & Space(2)
                    End If

                    ' acrescentar as tres variáveis locvlTotalEntregue, locvlTotalDevolvido e locvlTotalConsumido
                    '***************************************************************************************************
                    '            definição da máscara para a quantidade
                    '***************************************************************************************************

                    locLinha = locLinha & VB6Methods.String6(11 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)), " ") & VB6Methods.Format6(locvlTotalEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)
                    ' Quantities are right-aligned by padding to a fixed width before the
                    ' formatted number. The delivered, returned and value fields are 11, 18 and 16
                    ' columns wide, measured after the quantity mask is applied.
                    locLinha = locLinha & VB6Methods.String6(18 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)), " ") & VB6Methods.Format6(locvlTotalDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)
                    ' The value uses a fixed two-decimal mask. For example, 1234.5 becomes
                    ' "1,234.50", which is 8 characters, so 8 spaces precede it.
                    locLinha = locLinha & VB6Methods.String6(16 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalConsumido, "#,##0.00", 0, 0)), " ") & VB6Methods.Format6(locvlTotalConsumido, "#,##0.00", 0, 0)

                    ReDim Preserve parTabLinhas(0 To VB6ArrayMethods.UBound6(parTabLinhas, 1) + 1)
                    parLinhaAtual = parLinhaAtual + 1
                    parTabLinhas(parLinhaAtual).Texto = locLinha


                    ' reinicializar esta variaveis caso surja novo lote
                    locvlTotalEntregue = 0
                    ' Clearing the totals here keeps the next lot from inheriting the previous
                    ' lot's sums.
                    locvlTotalDevolvido = 0
                    locvlTotalConsumido = 0
                    locLocalFisico = ""
                    locLinha = ""

                    ' The row that triggered the break belongs to the new lot, so it starts the
                    ' new totals here rather than being skipped.
                    locLotePesquisaAnt = locLotePesquisa
                    If rs("cdOperacao").Value = 1 Or rs("cdOperacao").Value = 2 Then
                        locvlTotalEntregue = locvlTotalEntregue + rs("qtdMovimentada").Value
                        locvlTotalConsumido = locvlTotalConsumido + rs("Valor").Value
                    Else
                        locvlTotalDevolvido = locvlTotalDevolvido + rs("qtdMovimentada").Value
                        locvlTotalConsumido = locvlTotalConsumido - rs("Valor").Value
                    End If

                    locdtValidade = VB6Methods.Str6(rs("dtValidade").Value)

                    If locOptBranco <> 0 Then
                        locLocalFisico = rs("dsLocalFisico").Value
                    End If
                End If
                ' The loop advances exactly one row per pass, in both branches.
                rs.MoveNext()
            Loop

            'caso só tenha um lote
            'imprime o ultimo lote do relatorio
            rs.Close()
            ' The recordset is released before the last line is built, because only local
            ' variables are needed from here on.
            rs = Nothing

            ' The loop writes a lot only when a different lot follows it. The last lot, or the
            ' only lot, is therefore finished here using the same averaging and layout.
            locvlTotalEntregue = locvlTotalEntregue / locqtMeses
            locvlTotalDevolvido = locvlTotalDevolvido / locqtMeses
            locvlTotalConsumido = locvlTotalConsumido / locqtMeses


            locLinha = Space(10)
            locLinha = locLinha & locLotePesquisaAnt & VB6Methods.String6(20 - VB6Methods.Len6(locLotePesquisaAnt), " ")
            locLinha = locLinha & Space(3) & locdtValidade & Space(5)

            If locOptBranco <> 0 Then
                locLinha = locLinha & locLocalFisico & VB6Methods.String6(37 - VB6Methods.Len6(locLocalFisico), " ")
            Else
                locLinha = locLinha & Space(2)
            End If

            ' acrescentar as tres variáveis locvlTotalEntregue, locvlTotalDevolvido e locvlTotalConsumido
            '***************************************************************************************************
            '            definição da máscara para a quantidade
            '***************************************************************************************************

            locLinha = locLinha & VB6Methods.String6(11 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)), " ") & VB6Methods.Format6(locvlTotalEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)
            locLinha = locLinha & VB6Methods.String6(18 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)), " ") & VB6Methods.Format6(locvlTotalDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total), 0, 0)
            locLinha = locLinha & VB6Methods.String6(16 - VB6Methods.Len6(VB6Methods.Format6(locvlTotalConsumido, "#,##0.00", 0, 0)), " ") & VB6Methods.Format6(locvlTotalConsumido, "#,##0.00", 0, 0)

            ' imprime a última linha de um lote
            locLotePesquisaAnt = locLotePesquisa
            ReDim Preserve parTabLinhas(0 To VB6ArrayMethods.UBound6(parTabLinhas, 1) + 1)
            parLinhaAtual = parLinhaAtual + 1
            parTabLinhas(parLinhaAtual).Texto = locLinha

            ' The header is appended after all lot lines, and the blank line was appended before
            ' them. Since lots are read in descending order, the table from its end reads header,
            ' lots in ascending order, then the blank line.
            ReDim Preserve parTabLinhas(0 To VB6ArrayMethods.UBound6(parTabLinhas, 1) + 1)
            parLinhaAtual = parLinhaAtual + 1
            parTabLinhas(parLinhaAtual).Texto = locCabecalho


        Else
            ' With no rows, only the recordset is closed, so neither the blank line nor the header
            ' is added.
            rs.Close()
        End If

        Exit Sub

TrataErro:
        ' The error is translated and shown as a critical message. The recordset is closed if it
        ' was opened, and the routine ends without rethrowing, so the caller keeps whatever lines
        ' were already appended.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        If Not rs Is Nothing Then rs.Close()
        Exit Sub
        Resume

    End Sub

End Class
