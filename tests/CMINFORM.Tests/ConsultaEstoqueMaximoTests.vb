Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Estoque Máximo (mnuCEstoqueMaximo): the materials of the user's warehouses whose balance meets the chosen control point.</summary>
Public Class ConsultaEstoqueMaximoTests

    <Fact>
    Public Sub ListaOsMateriaisAbaixoDoMinimo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 3, 6)
                            locDados.Saldo(locAlmox, locCaneta, 20, 20)
                            ' The paper below its minimum of 5 (reorder at 5 + 20% = 6); the pen above it.
                            locDados.NiveisEstoque(locAlmox, locPapel, 5, 10, 30, 20)
                            locDados.NiveisEstoque(locAlmox, locCaneta, 5, 10, 30)
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE|UT|3,0000|5,0000|10,0000|30,0000|6,00")

                            Sessao.NaTela(Of frmConsultaEstoqueMaximo)(locMdi.mnuCEstoqueMaximo, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado)
                                    locForm.optPontoControle0.Checked = True
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgEstoqueMaximo, 1, 3, 4, 5, 6, 7, 8, 9, 10, 11))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
