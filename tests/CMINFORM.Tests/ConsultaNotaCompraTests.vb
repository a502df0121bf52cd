Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Nota de Compra (mnuCNota, frmConsultaNotaCompra): the purchase notes of a period, and a note's items on its tab.</summary>
Public Class ConsultaNotaCompraTests

    ''' <summary>
    ''' A note of 10 papers at 2,5 on the 1st is listed, while another dated the day before falls
    ''' outside the period. The items tab of the listed note must then show its one item.
    ''' </summary>
    <Fact>
    Public Sub ListaAsNotasDoPeriodoEOsItensDaNota()
        Dim locNotas As New List(Of String)
        Dim locItens As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        ' This is declared outside the lambdas because the final assertion needs the material
        ' code.
        Dim locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            ' Before the period: not listed.
                            locDados.Nota(locAlmox, locFornecedor, "99", locDia.AddDays(-1), locPapel, 1, 2.5D)
                            ' The unit shows as four digits, 123 and 1 are the note number and
                            ' series, and Estoque is expected in the column after the supplier.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|PAPELARIA DE TESTE|Estoque|123|1|" & locDia.ToString("dd/MM/yyyy"))

                            Sessao.NaTela(Of frmConsultaNotaCompra)(locMdi.mnuCNota, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.mskcdFornecedor)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The date is the last of the seven columns, index 6, so
                                    ' Formata gets 6.
                                    locNotas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgNotaCompra, 3, 4, 6, 7, 8, 10, 11), 6))
                                    ' The first row is selected and then tab 3 is opened, which
                                    ' loads that note's items. DoEvents lets the tab change be
                                    ' handled before the items grid is read.
                                    locForm.trgNotaCompra.RowIndex = 1
                                    locForm.tabNotaCompra.SelectedIndex = 3
                                    System.Windows.Forms.Application.DoEvents()
                                    locItens.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemNota, 1, 2, 3, 4, 5, 6), -1, 3))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locNotas)
        ' 25 is 10 × 2,5. The -1 given to Formata marks rows that have no date.
        Assert.Equal({locPapel & "|PAPEL A4 DE TESTE|UT|10|2,5|25"}, locItens)
    End Sub

End Class
