Imports Torravo.CM
Imports Xunit

''' <summary>Histórico de Preços: a backwards period and a period without purchases are refused with the screen's messages.</summary>
Public Class RelatorioHistoricoPrecoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemCompras()
        Assert.Equal({"Data inicial maior que a final !",
                      "Data inicial maior que a final !",
                      "Data inicial maior que a final !",
                      "Não existem dados a imprimir !"},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioHistoricoPreco)(Function(m) m.mnuRHistoricoPreco, "mskdtInicial", "mskdtFinal", False,
                                             Sub(f, d, a) Sessao.Digita(f, f.mskdtInicial, New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy"), f.mskdtInicial)))
    End Sub

End Class
