Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Pedido (mnuCPedido, frmConsultaPedido): the purchase orders of a period and an order's items.</summary>
Public Class ConsultaPedidoTests

    ''' <summary>
    ''' Order 5 holds two items, the paper (10 and 10) and the pen (5 and 2), both with 1/year.
    ''' Order 4, dated the day before, is outside the period. One order row and two item rows are
    ''' expected.
    ''' </summary>
    <Fact>
    Public Sub ListaOsPedidosDoPeriodoEOsItens()
        Dim locPedidos As New List(Of String)
        Dim locItens As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            locDados.Pedido(locAlmox, "5/" & Today.Year, locDia, locRequisitante, locPapel, 10, 10, "1/" & Today.Year)
                            ' The order number and date are the same as on the line above, so both
                            ' items belong to one order.
                            locDados.Pedido(locAlmox, "5/" & Today.Year, locDia, locRequisitante, locCaneta, 5, 2, "1/" & Today.Year)
                            ' Before the period: not listed.
                            locDados.Pedido(locAlmox, "4/" & Today.Year, locDia.AddDays(-1), locRequisitante, locPapel, 1, 0)
                            ' Unlike the per-product screen, the order row here includes the
                            ' requester code.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|5/" & Today.Year & "|" & locRequisitante & "|" & locDia.ToString("dd/MM/yyyy"))
                            locEsperadas.Add("1/" & Today.Year & "|" & locPapel & "|PAPEL A4 DE TESTE|UT|10|10")
                            locEsperadas.Add("1/" & Today.Year & "|" & locCaneta & "|CANETA AZUL DE TESTE|UT|5|2")

                            Sessao.NaTela(Of frmConsultaPedido)(locMdi.mnuCPedido, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.txtnrPedido)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The date is index 4 of the five order columns.
                                    locPedidos.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgPedido, 1, 4, 5, 6, 7), 4))
                                    ' Tab 1 holds the items, and DoEvents lets the switch be
                                    ' handled before the grid is read.
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    ' The items are read without an ORDER BY: sorted by material code, not as text, which puts 10 before 9.
                                    locItens.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemPedido, 1, 3, 4, 5, 6, 7), -1, 4).OrderBy(Function(l) CInt(l.Split("|"c)(1))))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The expected list puts the paper before the pen. It therefore relies on the paper's code
        ' being lower than the pen's after the numeric sort.
        Assert.Equal(locEsperadas, locPedidos.Concat(locItens))
    End Sub

End Class
