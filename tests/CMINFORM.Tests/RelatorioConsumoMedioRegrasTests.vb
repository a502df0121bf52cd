Imports Torravo.CM
Imports Xunit

''' <summary>Consumo Médio: a backwards period and a period without consumption are refused with the screen's messages.</summary>
Public Class RelatorioConsumoMedioRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemConsumo()
        Assert.Equal({"O período final deve ser maior que o inicial!",
                      "Não existe movimento no período selecionado!",
                      "O período final deve ser maior que o inicial!",
                      "Não existe movimento no período selecionado!"},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioConsumoMedio)(Function(m) m.mnuRSaldoMedio, "mskdtInicio", "mskdtFim"))
    End Sub

End Class
