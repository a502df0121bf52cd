Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Devolução: an item's value is the quantity returned times its cost, fractions
''' kept — a return to the warehouse (operation 3, with its requisition and requester) at the
''' average cost, a return to the supplier (operation 4) at the item's cost: 1,5 x 2,5 = 3,75.
''' </summary>
Public Class ConsultaDevolucaoRegrasTests

    ''' <summary>
    ''' The loop opens a fresh screen twice, first for returns to the warehouse and then for returns
    ''' to the supplier. Each pass adds one header row and one item row, in the order of
    ''' locEsperadas.
    ''' </summary>
    <Fact>
    Public Sub OValorDoItemEAQuantidadeDevolvidaPeloCusto()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            Dim locRequisicao = "7/" & Today.Year
                            ' The note brings in 10 at 2,50; operation 4 later refers to it by
                            ' number "123" and series "1".
                            locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            ' The requisition delivers 4, and operation 3 refers back to it by
                            ' locRequisicao.
                            locDados.Requisicao(locAlmox, locRequisitante, locRequisicao, locDia, locPapel, 4, 2.5D)
                            ' 1,5 of the 4 delivered come back to the warehouse; 1,5 of the note's 10 go back to the supplier.
                            locDados.Movimento(locAlmox, locPapel, 3, Today, 1.5D, 2.5D, "cdOrgaoReduzido", locRequisitante, "nrRequisicao", locRequisicao, "nrDocumento", "DV1/" & Today.Year, "qtdeDevolvida", 1.5D)
                            locDados.Movimento(locAlmox, locPapel, 4, Today, 1.5D, 2.5D, "cdFornecedor", locFornecedor, "nrNota", "123", "nrSerie", "1", "nrDocumento", "DF1/" & Today.Year, "qtdeDevolvida", 1.5D)
                            ' Header: document, then requisition or note, then requester or
                            ' supplier. Item: code, description, source quantity (4 delivered or
                            ' 10 on the note), 1,5 returned and 1,5 x 2,5 = 3,75.
                            locEsperadas.AddRange({"DV1/" & Today.Year & "|" & locRequisicao & "|SECRETARIA DE TESTE", locPapel & "|PAPEL A4 DE TESTE|4|1,5|3,75",
                                                   "DF1/" & Today.Year & "|123|PAPELARIA DE TESTE", locPapel & "|PAPEL A4 DE TESTE|10|1,5|3,75"})

                            ' Messages are counted from here, so only those raised by the two
                            ' screens are checked.
                            Dim locInicio = Sessao.Mensagens.Count
                            For Each locAoFornecedor In {False, True}
                                Dim locForm = Sessao.Abre(Of frmConsultaDevolucao)(locMdi.mnuCDevolucao)
                                Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.sbbButtonBar)
                                ' The flag is mapped as follows: optDevolucao0 selects returns to
                                ' the supplier and optDevolucao1 selects returns to the warehouse.
                                If locAoFornecedor Then locForm.optDevolucao0.Checked = True Else locForm.optDevolucao1.Checked = True
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                ' The two kinds place the header columns differently: column 4 in
                                ' both, then 5 and 9 for the supplier or 7 and 11 for the
                                ' warehouse.
                                locLinhas.AddRange(Sessao.Linhas(locForm.trgDevolucao, 4, If(locAoFornecedor, 5, 7), If(locAoFornecedor, 9, 11)))
                                locForm.tabDevolucoes.SelectedIndex = 1
                                System.Windows.Forms.Application.DoEvents()
                                ' The source-quantity column is 5 for the supplier and 4 for the
                                ' warehouse; the item grid sits on tab 1 of tabDevolucoes.
                                locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemDevolucao, 1, 2, If(locAoFornecedor, 5, 4), 6, 7), -1, 2))
                                ' The form is closed so the next pass starts on a new instance
                                ' with no leftover filter.
                                locForm.Close()
                            Next
                            locMensagens = Sessao.MensagensDesde(locInicio)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
