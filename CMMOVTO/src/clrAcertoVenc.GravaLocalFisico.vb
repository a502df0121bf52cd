' Records physical-location stock movements and balances for one material in one warehouse during
' a balance adjustment. It builds SQL text from form fields and shared fields and runs it through
' supCreateRecordset. glfControle picks the path: 1 adjusts the material's single location from
' PRODUTO, 3 walks the per-location entries in locLoteLocal using their operation labels, and 7
' totals those entries per location and posts only the difference from the stored balance. Each
' path writes a MovimentoLocalFisico row carrying the caller's launch number before it updates or
' inserts the matching SALDOLOCALFISICO row. The result is True only when the function reaches its
' end without a failed call or runtime error.
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports [AS].Comum

Partial Public Class clrAcertoVenc
    Inherits SUControlador

    ''' <summary>
    ''' Returns a Short that is False (0) on any failed statement or error and True (-1) at the end.
    ''' parNrLancamento is written into every movement row, and case 7 uses it to find movements
    ''' already posted for the same launch.
    ''' </summary>
    Private Function funGravaLocalFisico(ByVal parNrLancamento As Integer) As Short

        On Error GoTo funGravaLocalFisico_Error
        ' Stays 0 when PRODUTO has no row for the material, and that 0 is then written as the
        ' location code.
        Dim vlCdReduzido As Short
        Dim intCont As Short
        Dim rsLocFisico As DAORecordset
        Dim rsSldLocal As DAORecordset
        Dim intContLocal As Short
        Dim lbySaldoLocalFisico As Decimal
        Dim lbyQtdeDigitada As Decimal
        Dim intRetorno As Short

        ' Set first so that every early Exit Function, and the error handler, returns False.
        funGravaLocalFisico = False

        ' Any glfControle value other than 1, 3 or 7 skips every branch and returns True without
        ' writing anything.
        Select Case glfControle
            Case 1
                ' In this path the location comes from the material's PRODUTO row, not from
                ' locLoteLocal.
                glbSQL = "SELECT cdLocalFisico FROM PRODUTO WHERE CDMATERIAL = " & CInt(mskcdMaterial.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, rsLocFisico) Then
                    Exit Function
                End If
                If Not rsLocFisico.EOF Then
                    vlCdReduzido = rsLocFisico("cdLocalFisico").Value
                End If
                rsLocFisico.Close()
                glbSQL = "INSERT INTO MovimentoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, dtMovimento, nrLancamento,"
                glbSQL = glbSQL & " vlCusto, qtdeEntrada, qtdeSaida, sldQuantidade) VALUES ("
                glbSQL = glbSQL & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & ", " & CInt(mskcdMaterial.Text)
                glbSQL = glbSQL & ", " & vlCdReduzido
                ' The date goes in as a #...# literal in month/day/year order, whatever the
                ' display format of mskdtMovimento.
                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & CStr(parNrLancamento)

                ' The cost is taken from the label text with four decimals.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lblCustoMedio.Caption, "0.0000", 0, 0))
                ' The sign of glfQtdeMaterial picks the column. 5 gives entry 5 and exit 0. -3
                ' gives entry 0 and exit 3 through the * -1 below. 0 falls into the Else and
                ' writes 0 in both.
                If glfQtdeMaterial > 0 Then
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    ' sldQuantidade holds the new balance typed in mskAlterarSaldo, not one
                    ' computed from the old balance plus the movement.
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                Else
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial * -1, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                End If
                glbSQL = glbSQL & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                    Exit Function
                End If
                ' The stored balance is overwritten with the typed value, not incremented.
                ' SLDVALOR is balance times average cost, so 10 units at 2.5 store 25. Here that
                ' value is formatted with the quantity mask.
                glbSQL = "UPDATE SALDOLOCALFISICO SET SLDQUANTIDADE = " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", SLDVALOR = " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text) * CDec(lblCustoMedio.Caption), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & vlCdReduzido
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                    Exit Function
                End If
            Case 3
                ' Indexing starts at 1, so element 0 of locLoteLocal is never read.
                For intContLocal = 1 To UBound6(locLoteLocal, 1)
                    ' Entries whose typed quantity equals their current balance write neither a
                    ' movement nor a balance change.
                    If CDec(locLoteLocal(intContLocal).qtdeDigitada) <> CDec(locLoteLocal(intContLocal).sldAtual) Then
                        glbSQL = "INSERT INTO MovimentoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, dtMovimento, nrLancamento,"
                        glbSQL = glbSQL & " vlCusto, qtdeEntrada, qtdeSaida, sldQuantidade) VALUES ("
                        glbSQL = glbSQL & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & ", " & CInt(mskcdMaterial.Text)
                        glbSQL = glbSQL & ", " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                        glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & ", " & CStr(parNrLancamento)
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lblCustoMedio.Caption, "0.0000", 0, 0))
                        ' InStr returns the match position, and any nonzero position counts as
                        ' True, so the label only has to contain "Acrescentar" or "Baixar".
                        If InStr(1, locLoteLocal(intContLocal).tpOperacao, "Acrescentar") Then
                            ' qtdeMovimentada is the amount moved. The third value written is the
                            ' resulting balance, qtdeDigitada.
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeMovimentada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        ElseIf InStr(1, locLoteLocal(intContLocal).tpOperacao, "Baixar") Then
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeMovimentada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        End If
                        glbSQL = glbSQL & ")"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                            Exit Function
                        End If
                        ' "Antigo" overwrites the existing balance row for this location, and
                        ' "Novo" creates one. Here the value uses two decimals, not the quantity
                        ' mask.
                        If InStr(1, locLoteLocal(intContLocal).tpOperacao, "Antigo") Then
                            glbSQL = "UPDATE SALDOLOCALFISICO SET SLDQUANTIDADE = " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", SLDVALOR = " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada) * CDec(lblCustoMedio.Caption), "0.00", 0, 0))
                            glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                        ElseIf InStr(1, locLoteLocal(intContLocal).tpOperacao, "Novo") Then
                            glbSQL = "INSERT INTO SALDOLOCALFISICO (CDALMOXARIFADO, CDLOCALFISICOREDUZIDO, CDMATERIAL, SLDQUANTIDADE, SLDVALOR)"
                            glbSQL = glbSQL & " VALUES (" & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & ", " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                            glbSQL = glbSQL & ", " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locLoteLocal(intContLocal).qtdeDigitada) * CDec(lblCustoMedio.Caption), "0.00", 0, 0))
                            glbSQL = glbSQL & ")"
                        End If
                        ' Runs whichever balance statement was built above for this entry.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                            Exit Function
                        End If
                    End If
                Next
            Case 7
                ' Each pass handles one entry, but entries that share a location are totalled
                ' together, and lbyQtdeDigitada is reset for each pass.
                For intContLocal = 1 To UBound6(locLoteLocal, 1)
                    lbyQtdeDigitada = 0
                    ' Looks for a movement already written for this launch and location. The first
                    ' entry for a location posts it, so later entries with the same location find
                    ' the row and skip straight to ProximoRec.
                    glbSQL = "SELECT cdLocalFisicoReduzido FROM MOVIMENTOLOCALFISICO"
                    glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
                    glbSQL = glbSQL & " AND NRLANCAMENTO = " & CStr(parNrLancamento)
                    glbSQL = glbSQL & " AND CDLOCALFISICOREDUZIDO = " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, rsLocFisico) Then
                        Exit Function
                    End If
                    If rsLocFisico.EOF Then
                        ' Builds the location's target from all matching entries. For example,
                        ' entries of 3 and 5 on the same location give a target of 8.
                        For intCont = 1 To UBound6(locLoteLocal, 1)
                            If locLoteLocal(intContLocal).cdLocalFisico = locLoteLocal(intCont).cdLocalFisico Then
                                lbyQtdeDigitada = lbyQtdeDigitada + CDec(locLoteLocal(intCont).qtdeDigitada)
                            End If
                        Next
                        ' Reads the balance currently stored for this location, for comparison
                        ' with the target.
                        lbySaldoLocalFisico = funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CInt(locLoteLocal(intContLocal).cdLocalFisico))
                        ' A stored balance above the target gives an exit (0), and one below it
                        ' gives an entry (1). Equal values write nothing and go to ProximoRec.
                        If lbySaldoLocalFisico > lbyQtdeDigitada Then
                            intRetorno = 0
                        ElseIf lbySaldoLocalFisico < lbyQtdeDigitada Then
                            intRetorno = 1
                        Else
                            GoTo ProximoRec
                        End If
                        glbSQL = "INSERT INTO MovimentoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, dtMovimento, nrLancamento,"
                        glbSQL = glbSQL & " vlCusto, qtdeEntrada, qtdeSaida, sldQuantidade) VALUES ("
                        glbSQL = glbSQL & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & ", " & CInt(mskcdMaterial.Text)
                        glbSQL = glbSQL & ", " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                        glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & ", " & CStr(parNrLancamento)
                        ' The cost here comes from glfCustoMedio, unformatted, while the balance
                        ' value further down uses lblCustoMedio.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(glfCustoMedio)
                        If intRetorno = 1 Then
                            ' The entry is the shortfall. A stored balance of 4 and a target of 8
                            ' write entry 4, exit 0 and balance 8.
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada - lbySaldoLocalFisico, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        Else
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            ' In this branch lbySaldoLocalFisico is larger than the target, so the difference
                            ' is negative and is written as its magnitude; balance 10 and target 4
                            ' give qtdeSaida 6.
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(If(lbyQtdeDigitada - lbySaldoLocalFisico >= 0, lbyQtdeDigitada - lbySaldoLocalFisico, (lbyQtdeDigitada - lbySaldoLocalFisico) * -1), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        End If
                        glbSQL = glbSQL & ")"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                            ' The SELECT recordset is still open at this point, so it is closed
                            ' before leaving.
                            rsLocFisico.Close()
                            Exit Function
                        End If
                        ' Checks whether a balance row exists, to choose between UPDATE and
                        ' INSERT.
                        glbSQL = "SELECT cdalmoxarifado FROM SALDOLOCALFISICO"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
                        glbSQL = glbSQL & " AND CDLOCALFISICOREDUZIDO = " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, rsSldLocal) Then
                            rsLocFisico.Close()
                            Exit Function
                        End If
                        If Not rsSldLocal.EOF Then
                            ' The stored balance is set to the full target, not adjusted by the
                            ' difference, and its value is target times average cost to two
                            ' decimals.
                            glbSQL = "UPDATE SALDOLOCALFISICO SET SLDQUANTIDADE = " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", SLDVALOR = " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada * CDec(lblCustoMedio.Caption), "0.00", 0, 0))
                            glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                        Else
                            glbSQL = "INSERT INTO SALDOLOCALFISICO (CDALMOXARIFADO, CDLOCALFISICOREDUZIDO, CDMATERIAL, SLDQUANTIDADE, SLDVALOR)"
                            glbSQL = glbSQL & " VALUES (" & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & ", " & CInt(locLoteLocal(intContLocal).cdLocalFisico)
                            glbSQL = glbSQL & ", " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(lbyQtdeDigitada * CDec(lblCustoMedio.Caption), "0.00", 0, 0))
                            glbSQL = glbSQL & ")"
                        End If
                        ' Both recordsets are open here and are closed before returning False.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpLeituraEGravacao, glbPlataforma) Then
                            rsSldLocal.Close()
                            rsLocFisico.Close()
                            Exit Function
                        End If
                        ' Closes only the balance lookup. rsLocFisico is closed at ProximoRec.
                        rsSldLocal.Close()
                    End If
' Reached both by skipped entries and by processed ones, so rsLocFisico is closed once on every
' pass.
ProximoRec:
                    rsLocFisico.Close()
                Next
        End Select

        funGravaLocalFisico = True
        Exit Function

funGravaLocalFisico_Error:

        ' Shows the translated error as a critical message. The function value set at the start is
        ' still False, so callers see a failure.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function
        Resume

    End Function


End Class
