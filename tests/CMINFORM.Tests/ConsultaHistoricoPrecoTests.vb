Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Histórico de Preços (mnuConsultaHistoricoPreco): a material's purchases in a period, with supplier, note, quantity and prices.</summary>
Public Class ConsultaHistoricoPrecoTests

    <Fact>
    Public Sub MostraAsComprasDoMaterialNoPeriodo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locGrafica = locDados.Fornecedor("GRAFICA DE TESTE")
                            ' The period starts 20 days before today and ends today.
                            Dim locInicio = Today.AddDays(-20)
                            ' Note 101 falls two days into the period, with 4 units at 3. Its
                            ' expected total is 4 × 3 = 12.
                            locDados.Nota(locAlmox, locPapelaria, "101", locInicio.AddDays(2), locPapel, 4, 3)
                            ' Note 202 is dated today, the last day of the period, with 10 units
                            ' at 2.5. Its expected total is 10 × 2.5 = 25, written "2,5" and "25".
                            locDados.Nota(locAlmox, locGrafica, "202", Today, locPapel, 10, 2.5D)
                            ' Before the period: not listed.
                            locDados.Nota(locAlmox, locGrafica, "55", locInicio.AddDays(-1), locPapel, 1, 9)
                            ' The ten values are column 2, which is expected to read "Material",
                            ' then description, date, supplier, note, series 1, unit UT, quantity,
                            ' price and total.
                            locEsperadas.Add("Material|PAPEL A4 DE TESTE|" & locInicio.AddDays(2).ToString("dd/MM/yyyy") & "|PAPELARIA DE TESTE|101|1|UT|4|3|12")
                            locEsperadas.Add("Material|PAPEL A4 DE TESTE|" & Today.ToString("dd/MM/yyyy") & "|GRAFICA DE TESTE|202|1|UT|10|2,5|25")

                            Sessao.NaTela(Of frmConsultaHistoricoPreco)(locMdi.mnuConsultaHistoricoPreco, locMensagens,
                                Sub(locForm)
                                    ' Only the material is typed. The supplier field, which
                                    ' receives focus, stays empty.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdFornecedor)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locInicio.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.sbbButtonBar)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Quantities and prices as numbers (their masks are the program's), dates as dates.
                                    locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgMovimento, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11), 2, 7))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The note dated the day before the period must be absent, so exactly these two rows are
        ' expected.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    <Fact>
    Public Sub DeixaDeForaOsMateriaisBloqueadosSemIncluirBloqueados()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            ' inBloqueio is set to -1, the value VB uses for True, which marks the
                            ' pen as blocked.
                            Cadastros.Executa("UPDATE Produto SET inBloqueio = -1 WHERE cdMaterial = @p0", locCaneta)
                            locDados.Nota(locAlmox, locPapelaria, "101", Today, locPapel, 4, 3)
                            ' The pen is blocked and "Incluir Bloqueados" stays unchecked: not listed.
                            locDados.Nota(locAlmox, locPapelaria, "102", Today, locCaneta, 5, 2)
                            ' Only columns 3 and 6 are read, the description and the note number.
                            ' This leaves just one row to check: the paper's note 101.
                            locEsperadas.Add("PAPEL A4 DE TESTE|101")

                            Sessao.NaTela(Of frmConsultaHistoricoPreco)(locMdi.mnuConsultaHistoricoPreco, locMensagens,
                                Sub(locForm)
                                    ' The filter is the supplier alone, so both of its notes from
                                    ' today would qualify except for the blocking.
                                    Sessao.Digita(locForm, locForm.mskcdFornecedor, CStr(locPapelaria), locForm.mskdtInicio)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, Today.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.sbbButtonBar)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMovimento, 3, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' A row for the pen's note 102 would add a second string and fail the test.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
