Imports Torravo.CM
Imports Xunit

''' <summary>Movimento por Período: a backwards period and a period without movements are refused with the screen's messages.</summary>
Public Class RelatorioMovimentoPeriodoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemMovimento()
        Assert.Equal({"Data Final não pode ser menor que Data Inicial.",
                      "Data Inicial maior que a final !",
                      "Data Final não pode ser menor que Data Inicial.",
                      "Não existe movimento neste período !"},
                     Sessao.RecusasDoPeriodo(Of frmMovimentoPeriodo)(Function(m) m.mnuRPeriodo, "mskdtInicial", "mskdtFinal"))
    End Sub

End Class
