Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Devolução (mnuCDevolucao, frmConsultaDevolucao): the returns of a period (to suppliers), and a return's items.</summary>
Public Class ConsultaDevolucaoTests

    <Fact>
    Public Sub ListaAsDevolucoesAFornecedorEOsItens()
        ' Each test grid row is collected as one string: the requested columns, in the order
        ' given, joined by "|".
        Dim locDevolucoes As New List(Of String)
        Dim locItens As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        ' Everything below runs inside ComDados, which supplies the main window and the test data.
        ' The assertions run after it returns, on the lists the callback filled.
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            ' The note is dated on the first of the current month. The period
                            ' typed below runs from that day to today, so both the note and
                            ' today's return fall inside it.
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' The note brings in 10 units at 2.5. The item row expects that 10
                            ' next to the 3 returned.
                            locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            ' 3 of the note's 10 go back to the supplier.
                            locDados.Movimento(locAlmox, locPapel, 4, Today, 3, 2.5D, "cdFornecedor", locFornecedor, "nrNota", "123", "nrSerie", "1", "nrDocumento", "D1/" & Today.Year, "qtdeDevolvida", 3D)
                            ' The header row pads the management unit to four digits (7 becomes
                            ' "0007") and carries the return's document "D1/" plus the year, note
                            ' 123, series 1, the supplier and today's date.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|D1/" & Today.Year & "|123|1|PAPELARIA DE TESTE|" & Today.ToString("dd/MM/yyyy"))
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE|UT|10|3")

                            Sessao.NaTela(Of frmConsultaDevolucao)(locMdi.mnuCDevolucao, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.sbbButtonBar)
                                    locForm.optDevolucao0.Checked = True
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The seven values read here put the return date at index 6,
                                    ' counting from 0. That is the index given to Formata, and the
                                    ' expected row writes it as dd/MM/yyyy.
                                    locDevolucoes.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgDevolucao, 1, 3, 4, 5, 6, 9, 12), 6))
                                    locForm.tabDevolucoes.SelectedIndex = 1
                                    ' DoEvents runs the window messages raised by the tab change
                                    ' before trgItemDevolucao is read.
                                    System.Windows.Forms.Application.DoEvents()
                                    locItens.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemDevolucao, 1, 2, 3, 5, 6), -1, 3))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The header row is expected first and the item row second, matching the order of
        ' locEsperadas. An extra row or a swapped order fails the test.
        Assert.Equal(locEsperadas, locDevolucoes.Concat(locItens))
    End Sub

End Class
