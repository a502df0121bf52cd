Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Movimento por Material (mnuConsultaMovimentoMaterial): a material's movements in a period, with who they came from or went to and the balance after each.</summary>
Public Class ConsultaMovimentoMaterialTests

    ''' <summary>
    ''' A note brings in 10 papers at 2,5 on the 1st of the month, and a delivery takes out 4 today.
    ''' The balance column reads the stored sldQuantidade, so the test writes it itself: 10 after
    ''' the note, and 6 (10 − 4) after the delivery.
    ''' </summary>
    <Fact>
    Public Sub ListaOsMovimentosDoMaterialComOSaldo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            Dim locNota = locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 10 WHERE nrLancamento = @p0", locNota)
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, Today, locPapel, 4, 2.5D)
                            ' The expected balances, 10 and then 6, require this filter on
                            ' operation 1 to hit only the delivery row, so the note row keeps its
                            ' 10.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 6 WHERE cdMaterial = @p0 AND cdOperacao = 1", locPapel)
                            Dim locData = Function(d As Date) d.ToString("dd/MM/yyyy")
                            ' The value 25 is 10 × 2,5 and the value 10 is 4 × 2,5. The source
                            ' column puts (F) before the supplier and (R) before the requester,
                            ' each followed by code and name. E marks an entry and S an exit.
                            locEsperadas.Add(locData(locDia) & "|Nota de Compra|(F) " & locFornecedor & " - PAPELARIA DE TESTE|PAPEL A4 DE TESTE|UT|10|E|25|2,5|10")
                            locEsperadas.Add(locData(Today) & "|Entrega Material|(R) " & locRequisitante & " - SECRETARIA DE TESTE|PAPEL A4 DE TESTE|UT|4|S|10|2,5|6")

                            Sessao.NaTela(Of frmConsultaMovimentoMaterial)(locMdi.mnuConsultaMovimentoMaterial, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the 1st to today, so both movements
                                    ' fall inside it.
                                    Sessao.Preenche(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.cboAlmoxarifado)
                                    ' The first index that Formata gets after the rows is the date
                                    ' column, which is index 0 here.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Dates as dates, quantities and values as numbers.
                                    locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgMovimento, 1, 2, 4, 5, 6, 7, 8, 9, 10, 11), 0, 5, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
