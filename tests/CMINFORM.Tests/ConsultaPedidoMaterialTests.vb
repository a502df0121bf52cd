Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Pedido por Produto (mnuCPedidoMaterial, frmConsultaPedidoMaterial): the purchase orders of a material in a period, and an order's items.</summary>
Public Class ConsultaPedidoMaterialTests

    ''' <summary>
    ''' Order 5 carries the paper, with 10 and 4 in its last two item columns. Order 6 carries only
    ''' the pen, and since the search is by the paper's code it must not be listed. One order row
    ''' and one item row are expected, and they are compared as a single list.
    ''' </summary>
    <Fact>
    Public Sub ListaOsPedidosDoMaterialEOsItensDoPedido()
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
                            ' The last argument, 1/year, appears as the first column of the item
                            ' row.
                            locDados.Pedido(locAlmox, "5/" & Today.Year, locDia, locRequisitante, locPapel, 10, 4, "1/" & Today.Year)
                            ' Another order, of the pen only: not listed.
                            locDados.Pedido(locAlmox, "6/" & Today.Year, locDia, locRequisitante, locCaneta, 5, 0)
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|5/" & Today.Year & "|" & locDia.ToString("dd/MM/yyyy"))
                            locEsperadas.Add("1/" & Today.Year & "|" & locPapel & "|PAPEL A4 DE TESTE|UT|10|4")

                            Sessao.NaTela(Of frmConsultaPedidoMaterial)(locMdi.mnuCPedidoMaterial, locMensagens,
                                Sub(locForm)
                                    ' The search is by product code and period, and the input ends
                                    ' on the class field.
                                    Sessao.Preenche(locForm, locForm.mskcdProduto, CStr(locPapel), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.mskcdClasseReduzido)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The date is index 3 of the four order columns.
                                    locPedidos.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgPedido, 1, 4, 5, 6), 3))
                                    ' Clica picks the first order, and tab 1 then shows its items.
                                    ' DoEvents lets the tab switch be handled before the grid is
                                    ' read.
                                    Sessao.Clica(locForm.trgPedido, 1)
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    locItens.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemPedido, 1, 2, 3, 4, 5, 6), -1, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The orders and then the items must match the expected list exactly, in that order.
        Assert.Equal(locEsperadas, locPedidos.Concat(locItens))
    End Sub

End Class
