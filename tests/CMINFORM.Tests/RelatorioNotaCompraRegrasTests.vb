Imports Torravo.CM
Imports Xunit

''' <summary>Nota de Compra: a backwards period and a period without notes are refused with the screen's messages.</summary>
Public Class RelatorioNotaCompraRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemNotas()
        Assert.Equal({"A data inicial não pode ser maior que a data final.",
                      "Data inicial maior que a final !",
                      "A data inicial não pode ser maior que a data final.",
                      "Não há notas de compra com esta seleção."},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioNotaCompra)(Function(m) m.mnuRNota, "mskdtInicial", "mskdtFinal"))
    End Sub

End Class
