Imports Torravo.CM
Imports Xunit

''' <summary>Baixa de Inservível: a backwards period and a period without write-offs are refused with the screen's messages.</summary>
Public Class RelatorioBaixaInservivelRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemBaixas()
        Assert.Equal({"Data final não pode ser menor que a data inicial!",
                      "Data Inicial maior que a final !",
                      "Data final não pode ser menor que a data inicial!",
                      "Não existe movimento neste período."},
                     Sessao.RecusasDoPeriodo(Of frmRelBaixaInservivel)(Function(m) m.mnuRBaixaInservivel, "mskdtInicial", "mskdtFinal"))
    End Sub

End Class
