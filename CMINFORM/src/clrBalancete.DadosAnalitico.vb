' Handles the month/year reference field of the balance report and produces the report's header
' text and its detailed per-material lines. Leaving the reference field validates it and stores
' the previous month as a month-year string in locMesAno, using mskdtMovimento only as a scratch
' date field. Parametros_Cab joins client name, reference and report mode into <@...@> segments.
' subDadosAnalitico works from the current rows of snpAlmoxarifado and snpMaterial over
' locdtInicio to locdtFim, printing an opening balance line and then one line per movement, each
' built as a 136-character line with supMontaLinha and sent with supImprimeLinha. Shared fields
' such as glbSQL, locLinha and the loc* totals are overwritten on each call.
Imports VB = Microsoft.VisualBasic
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modROTXLIB
Imports CM.Comum.modRECALC
Imports VBLibrary
Imports SULibrary
Imports SUControls

Partial Public Class clrBalancete
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Runs when focus leaves the reference field; it exits quietly when the field is disabled,
    ''' fails the standard field validation, or is empty, so only a filled, valid entry reaches the
    ''' date checks.
    ''' </summary>
    Public Sub mskDataReferencia_Leave()

        Try

            VB6Methods.DoEvents6()

            If Not mskDataReferencia.Enabled Then
                Exit Sub
            End If

            If Not modSULIB.supValidaCampo(mskDataReferencia) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskDataReferencia) Then
                Exit Sub
            End If

            ' The year is read from the last four characters of the text; a year below 1900 or
            ' above 2512 rejects the entry and sends focus back to the field.
            If Val(Right(mskDataReferencia.Text, 4)) < 1900 Or Val(Right(mskDataReferencia.Text, 4)) > 2512 Then
                supSMsgBox("Data inválida.", vbExclamation)
                Call supVoltaCampo(mskDataReferencia)
                Exit Sub
            End If

            ' Prefixing day 01 turns the month/year into a full date in the scratch field, e.g.
            ' 03/2024 becomes 01/03/2024, so IsDate6 can reject an impossible month such as 13.
            mskdtMovimento.Text = "01/" & mskDataReferencia.FormattedText

            If Not VB6Methods.IsDate6(mskdtMovimento.FormattedText) Then
                supSMsgBox("Data inválida.", vbExclamation)
                mskDataReferencia.Enabled = True
                VB6Methods.DoEvents6()
                Call supVoltaCampo(mskDataReferencia)
                Exit Sub
            End If

            ' Takes the month before the reference by slicing the date text at positions 4 (two
            ' characters) and 7 (four characters), which relies on a dd/mm/yyyy text form. For
            ' 01/03/2024 the previous month is 01/02/2024, so locMesAno becomes "022024".
            locMesAno = Mid(CStr(VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText)), 4, 2)
            locMesAno += Mid(CStr(VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText)), 7, 4)
            ' The scratch field is emptied so that only locMesAno carries the result forward.
            mskdtMovimento.Clear()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Entering the scratch date field sends focus straight back to the reference field, which
    ''' keeps mskdtMovimento out of user editing.
    ''' </summary>
    Public Sub mskdtMovimento_Enter()
        Try
            supVoltaCampo(mskDataReferencia)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function Parametros_Cab() As String

        Try

            glbSQL = "<@" & glbGenericas.NomeCliente & "@> <@"

            ' txtTipo chooses the reference wording: MENSAL uses the month/year field, ANUAL the
            ' year field, and any other value the locdtInicio to locdtFim range.
            If txtTipo.Text = "MENSAL" Then
                glbSQL = glbSQL & "Mes/Ano Refêrencia: " & mskDataReferencia.FormattedText & "@> <@MENSAL "
            ElseIf txtTipo.Text = "ANUAL" Then
                glbSQL = glbSQL & "Ano Referência: " & mskAnoReferencia.Text & "@> <@ANUAL "
            Else
                glbSQL = glbSQL & "Período:" & locdtInicio.FormattedText & " a " & locdtFim.FormattedText & "@> <@POR PERÍODO "
            End If

            If optSintetico.Value Then
                glbSQL += "SINTÉTICO@>"
            Else
                glbSQL += "ANALÍTICO@>"
            End If

            Parametros_Cab = glbSQL

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Prints the detailed section for one cdMaterial in one cdAlmoxarifado, taken from the current
    ''' rows of snpMaterial and snpAlmoxarifado. It resets the shared totals, prints the opening
    ''' balance, then one line per movement; locSaldoAtual ends holding the balance of the last
    ''' movement printed.
    ''' </summary>
    Private Sub subDadosAnalitico()

        Dim snpMovimento As VBLibrary.DAORecordset

        ' Holds the counterpart description of a movement, sized to the 25-character column it is
        ' printed in.
        Dim locMovimento As New VBLibrary.VB6FixedString(25)
        Dim snpSaldoMensal As VBLibrary.DAORecordset
        ' Holds the movement quantity first, then quantity times unit value for the value column.
        Dim qtdeRequisicion As Double

        Try

            locMovimento.Value = ""

            locValorDiferenca = 0
            locSaldoDiferenca = 0
            locSaldoAtual = 0

            qtdeRequisicion = 0

            glbSQL = "SELECT * FROM SaldoMensal WHERE cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND cdMaterial = " & snpMaterial.Fields("cdMaterial").Value

            ' mesAnoSaldo is stored as month then year and may lack its leading zero, so it is
            ' left-padded to six digits and reordered as yyyymm. For 22024 this gives 022024, then
            ' 2024 + 02 = 202402, matching a locdtInicio of 01/03/2024 minus one month.
            glbSQL += " AND (right(SaldoMensal.mesAnoSaldo,4) + left(replicate('0', 6 - len(SaldoMensal.mesAnoSaldo)) + Ltrim(SaldoMensal.mesAnoSaldo),2) "
            glbSQL = glbSQL & " =" & VB6Methods.Format6(VB6VariantMethods.DateAdd6("m", -1, VB6Methods.CDate6(locdtInicio.FormattedText)), "yyyymm") & " ) "

            ' supCreateRecordset is treated as successful only when it returns -1; any other
            ' result ends the routine before anything is printed.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpReadOnlySet, glbPlataforma, snpSaldoMensal) <> -1 Then
                Exit Sub
            End If

            ' With no monthly balance for the previous month, the latest movement on or before the
            ' start date is used instead, newest date and highest nrLancamento first, so its
            ' stored balance serves as the opening balance.
            If snpSaldoMensal.EOF Then

                glbSQL = "SELECT TOP 1 * FROM Movimento WHERE cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND cdMaterial = " & snpMaterial.Fields("cdMaterial").Value
                glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(VB6Methods.CDate6(locdtInicio.FormattedText), "mm/dd/yyyy") & "# "
                glbSQL += " ORDER BY dtMovimento DESC, nrLancamento DESC "

                ' The empty recordset is closed before the variable is reused for the fallback
                ' query.
                snpSaldoMensal.Close()

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpReadOnlySet, glbPlataforma, snpSaldoMensal) <> -1 Then
                    Exit Sub
                End If

                If Not snpSaldoMensal.EOF Then
                    impValor = VB6Methods.Format6(snpSaldoMensal("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara)
                Else
                    impValor = "0,00"
                End If
            End If

            ' Each line starts as 136 blanks; every field is written into it at a fixed start
            ' column.
            locLinha = Space(136)

            Call supMontaLinha(locLinha, "SALDO ANTERIOR", 14, "E", 16)


            ' This branch is reached only when both the monthly balance query and the fallback
            ' query returned no row, so impValor is "0,00" and that zero fills quantity, unit
            ' value and value. Otherwise the fields come from whichever row was found.
            If snpSaldoMensal.EOF Then
                Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, "0.00"), 14, "D", 73) 'Qtde
                Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, "0.0000"), 16, "D", 103) 'Vl. Unit.
                Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, "0.00"), 16, "D", 120) 'Valor
                locSaldoDiferenca = 0
            Else

                Call supMontaLinha(locLinha, VB6Methods.Format6(snpSaldoMensal("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara), 14, "D", 73) 'Qtde
                Call supMontaLinha(locLinha, VB6Methods.Format6(snpSaldoMensal("vlCustoMedio").Value, "0.00000000"), 16, "D", 103) 'Vl. Unit.

                ' Opening value is quantity times average cost computed in Decimal; checking
                ' chkexibir_total_08_casas_decimais switches the mask from two to eight decimals.
                ' E.g. 10 units at 2.5 print 25.00.
                Call supMontaLinha(locLinha, VB6Methods.Format6(CDec(snpSaldoMensal("sldQuantidade").Value) * CDec(snpSaldoMensal("vlCustoMedio").Value), IIf(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 16, "D", 120) 'Valor
                ' locSaldoDiferenca keeps the stored sldValor, not the product printed beside it.
                locSaldoDiferenca = CDec(snpSaldoMensal("sldValor").Value)

            End If

            snpSaldoMensal.Close()

            Call supImprimeLinha(locLinha)

            ' Selects movements in the inclusive date range for the same material and
            ' cdAlmoxarifado, leaving out operation 14 and operation-1 rows flagged
            ' inAplicacaoImediata = -1. Ordering by date then nrLancamento keeps the running
            ' sldValor in sequence; dates use the #mm/dd/yyyy# literal form.
            glbSQL = "SELECT dtMovimento, cdOperacao, nrDocumento, nrBaixaInservivel, nrRecibo, sldValor, "
            glbSQL = glbSQL & " cdFornecedor, NrRequisicao, NrNota, nrSerie, vlCustoItem, "
            glbSQL = glbSQL & " qtdeEntrada, qtdeSaida, vlCustoMedio, cdOrgaoReduzido, "
            glbSQL = glbSQL & " cdAlmoxarifadoDestino, cdAlmoxarifadoOrigem, vlPrecoUnitario "
            glbSQL = glbSQL & " , sldQuantidade"

            glbSQL = glbSQL & " FROM Movimento"
            glbSQL = glbSQL & " WHERE ((dtMovimento >= #" & VB6Methods.Format6(locdtInicio.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(locdtFim.FormattedText, "mm/dd/yyyy") & "#)"
            glbSQL = glbSQL & " AND (cdAlmoxarifado=" & snpAlmoxarifado("cdAlmoxarifado").Value
            glbSQL = glbSQL & " ) AND (cdMaterial= " & snpMaterial.Fields("cdMaterial").Value & "))"
            glbSQL += " AND not (inAplicacaoImediata = -1 and cdOperacao = 1)"
            glbSQL += " AND CDOPERACAO <> 14"
            glbSQL += " ORDER BY dtMovimento, nrLancamento"

            ' A failure here returns after the opening balance line has already been printed.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpReadOnlySet, glbPlataforma, snpMovimento) <> -1 Then
                Exit Sub
            End If

            If snpMovimento.EOF Then
                locSaldoDiferenca = 0
            End If

            Do While Not snpMovimento.EOF

                locLinha = Space(136)

                Call supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy"), 10, "E", 5)
                ' Reset for every row, so operations with no counterpart lookup (0, 8, 9, 15 and
                ' codes without a Case) print a blank description.
                locMovimento.Value = " "

                Select Case snpMovimento("cdOperacao").Value

                    Case 0
                        Call supMontaLinha(locLinha, "IMPL.SALDO    ", 14, "E", 16)

                    Case 1
                        ' For operation 1, an empty nrRecibo labels the row REQUISIÇÃO and a
                        ' filled one ENTREGA; the local is looked up with the movement's own year,
                        ' whereas operations 2 and 3 use glbdtAnoCorrente.
                        If Trim(snpMovimento("nrRecibo").Value & "") = "" Then
                            Call supMontaLinha(locLinha, "REQUISIÇÃO", 14, "E", 16)
                        Else
                            Call supMontaLinha(locLinha, "ENTREGA", 14, "E", 16)
                        End If

                        locMovimento.Value = funProcuraDsLocal(snpMovimento("cdOrgaoReduzido").Value, Year(snpMovimento("dtMovimento").Value))

                    Case 2
                        Call supMontaLinha(locLinha, "APL.IMEDIATA", 14, "E", 16)
                        locMovimento.Value = funProcuraDsLocal(snpMovimento("cdOrgaoReduzido").Value, glbdtAnoCorrente)

                    Case 3
                        Call supMontaLinha(locLinha, "DEV.REQUISIÇÃO", 14, "E", 16)
                        locMovimento.Value = funProcuraDsLocal(snpMovimento("cdOrgaoReduzido").Value, glbdtAnoCorrente)

                    Case 4
                        Call supMontaLinha(locLinha, "DEV.NOTA", 14, "E", 16)
                        locMovimento.Value = funProcuraNmFornecedor(snpMovimento("cdFornecedor").Value)

                    Case 5
                        Call supMontaLinha(locLinha, "TRANSF.SAÍDA", 14, "E", 16)
                        locMovimento.Value = funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifadoDestino").Value)

                    Case 6
                        Call supMontaLinha(locLinha, "TRANSF.ENTRADA", 14, "E", 16)
                        locMovimento.Value = funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifadoOrigem").Value)

                    Case 7
                        Call supMontaLinha(locLinha, "NOTA DE COMPRA", 14, "E", 16)
                        locMovimento.Value = funProcuraNmFornecedor(snpMovimento("cdFornecedor").Value)

                    Case 8
                        Call supMontaLinha(locLinha, "ACERTO ENTRADA", 14, "E", 16)

                    Case 9
                        Call supMontaLinha(locLinha, "ACERTO SAÍDA", 14, "E", 16)

                    Case 15
                        Call supMontaLinha(locLinha, "BAIXA INSERVÍ.", 14, "E", 16)

                End Select


                ' Operation 7 appends -nrSerie when the series is not blank (e.g. 1234-A),
                ' operation 15 prints nrBaixaInservivel, and every other operation prints
                ' nrDocumento.
                If snpMovimento("cdOperacao").Value = 7 Then

                    Call supMontaLinha(locLinha, snpMovimento("nrDocumento").Value & IIf(Trim(snpMovimento("nrSerie").Value) = "", "", "-" & snpMovimento("nrSerie").Value), 15, "E", 31)

                ElseIf snpMovimento("cdOperacao").Value = 15 Then
                    Call supMontaLinha(locLinha, snpMovimento("nrBaixaInservivel").Value, 15, "E", 31)
                Else
                    Call supMontaLinha(locLinha, snpMovimento("nrDocumento").Value, 15, "E", 31)
                End If

                Call supMontaLinha(locLinha, locMovimento.Value, 25, "E", 47)

                ' A positive qtdeEntrada marks an entry priced at vlCustoItem; otherwise the row
                ' is treated as an exit using qtdeSaida.
                If snpMovimento("qtdeEntrada").Value > 0 Then

                    Call supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara), 14, "D", 73) 'Qtde
                    qtdeRequisicion = snpMovimento("qtdeEntrada").Value
                    Call supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("vlCustoItem").Value, "0.00000000"), 14, "D", 88) 'Vl. Unit.
                    locValorDiferenca = funConverteDecimal(snpMovimento("vlCustoItem").Value) 'Valor

                Else

                    Call supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara), 14, "D", 73) 'Qtde
                    qtdeRequisicion = snpMovimento("qtdeSaida").Value

                    ' Exits of operations 4, 15 and 2 are priced at vlCustoItem; all other exits
                    ' use the vlCustoMedio stored on the row.
                    If snpMovimento("cdOperacao").Value = 4 Then
                        locValorDiferenca = funConverteDecimal(snpMovimento("vlCustoItem").Value) 'Valor
                    ElseIf snpMovimento("cdOperacao").Value = 15 Then
                        locValorDiferenca = funConverteDecimal(snpMovimento("vlCustoItem").Value) 'Valor
                    ElseIf snpMovimento("cdOperacao").Value = 2 Then
                        locValorDiferenca = funConverteDecimal(snpMovimento("vlCustoItem").Value) 'Valor
                    Else
                        locValorDiferenca = funConverteDecimal(snpMovimento("vlCustoMedio").Value) 'Valor
                    End If

                    Call supMontaLinha(locLinha, VB6Methods.Format6(locValorDiferenca, "0.00000000"), 14, "D", 88) 'Vl. Unit.

                End If

                ' Movement value is quantity times unit value, e.g. 3 units out at an average cost
                ' of 2.5 gives 7.50, or 7.50000000 with the eight-decimal option.
                qtdeRequisicion = qtdeRequisicion * locValorDiferenca

                Call supMontaLinha(locLinha, VB6Methods.Format6(qtdeRequisicion, IIf(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 16, "D", 103) 'Valor

                ' The last column shows the running balance value stored on the movement row, not
                ' a total accumulated here.
                Call supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("sldValor").Value, "0.00"), 16, "D", 120) 'Valor


                Call supImprimeLinha(locLinha)

                ' After the loop this holds the balance of the final movement in the range.
                locSaldoAtual = snpMovimento("sldValor").Value

                snpMovimento.MoveNext()

            Loop

            snpMovimento.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ' On error only the movement recordset is closed, and only when it was created.
            If snpMovimento IsNot Nothing Then
                snpMovimento.Close()
            End If
        End Try

    End Sub

End Class
