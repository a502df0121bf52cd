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
                            Dim locPapel As Integer
                            ' locPapel starts at 0 and is passed for AbaixoDoMinimo to set. The
                            ' expected row below reads its value after this call.
                            Dim locAlmox = locDados.AbaixoDoMinimo(locPapel)
                            ' The paper below its minimum of 10 (reorder at 10 + 20% = 12); the pen above it.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE|UT|7,0000|10,0000|30,0000|50,0000|12,00")

                            Sessao.NaTela(Of frmConsultaEstoqueMaximo)(locMdi.mnuCEstoqueMaximo, locMensagens,
                                Sub(locForm)
                                    ' Only the management unit is typed. The warehouse field,
                                    ' which receives focus, is left empty.
                                    Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado)
                                    locForm.optPontoControle0.Checked = True
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Ten columns are read, skipping column 2. The expected row
                                    ' has ten values to match: balance 7,0000, minimum 10,0000,
                                    ' then 30,0000, 50,0000 and 12,00.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgEstoqueMaximo, 1, 3, 4, 5, 6, 7, 8, 9, 10, 11))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Exactly one row is expected, so a row for the pen makes the lists differ.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
