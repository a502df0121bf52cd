Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Consumo Médio (mnuCSaldoMedio, frmConsultaConsumoMedio): each material's exits in
''' the period averaged over its months and over the months it moved, with the warehouse's stock.
''' </summary>
Public Class ConsultaConsumoMedioTests

    ''' <summary>
    ''' Stock of 50 and exits of 10 and then 20 over three months give 30 / 3 = 10,00 as the average
    ''' over the period and 30 / 2 = 15,00 as the average over the months that moved.
    ''' </summary>
    <Fact>
    Public Sub MostraAsMediasDoPeriodoEOEstoqueAtual()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 50, 125)
                            ' Three months; 10 requisitioned in the first, 20 in the last: 30 / 3 months and 30 / 2 months moved.
                            Dim locInicio = New Date(Today.Year, Today.Month, 1).AddMonths(-2)
                            ' The first requisition falls on day 5 of the month two months back,
                            ' inside the period that starts at locInicio, and its number carries
                            ' that month's year.
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & locInicio.Year, locInicio.AddDays(4), locPapel, 10, 2.5D)
                            locDados.Requisicao(locAlmox, locRequisitante, "2/" & Today.Year, Today, locPapel, 20, 2.5D)
                            ' Expected row: the unidade gestora padded to four digits, the
                            ' warehouse, the material, the unit, both averages, the stock of 50
                            ' and a last column of zero.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|PAPEL A4 DE TESTE|UT|10,00|15,00|50,0000|0,0000")

                            Sessao.NaTela(Of frmConsultaConsumoMedio)(locMdi.mnuCSaldoMedio, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the first day of the first month to
                                    ' today, typed as ddMMyyyy. mskcdProduto ends the list as the
                                    ' field to move on to, so it gets no value.
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locInicio.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado, CStr(locAlmox),
                                                    locForm.mskcdProduto)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Only these columns are read, in the order of the expected
                                    ' row, so a change in grid layout shows up here.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoProduto, 2, 4, 7, 8, 9, 10, 11, 12))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' Two refusals in order: Consulta with an empty unidade gestora gives the required-field
    ''' message, then a warehouse with no permission row gives M0002.
    ''' </summary>
    <Fact>
    Public Sub ExigeAUnidadeGestoraERecusaAlmoxarifadoSemPermissao()
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locAlheio = locDados.Almoxarifado("ALMOXARIFADO DE OUTRO USUARIO")
                            ' Deleting the permission rows of this warehouse is what makes the
                            ' screen refuse it.
                            Cadastros.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado = @p0", locAlheio)

                            Sessao.NaTela(Of frmConsultaConsumoMedio)(locMdi.mnuCSaldoMedio, locMensagens,
                                Sub(locForm)
                                    ' Consulta is pressed before anything is filled, so the
                                    ' required unidade gestora is still empty.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlheio), locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Assert.Equal({"Este campo tem conteúdo obrigatório.", "M0002 - Acesso não permitido a este almoxarifado!"}, locMensagens)
    End Sub

End Class
