Imports Torravo.CM
Imports Xunit

''' <summary>Validade por Local Físico: without a management unit it looks into every one (none has lots: the screen's message), a backwards period and a period without lots are refused with the screen's messages.</summary>
Public Class RelatorioVencimentoPorLocalRegrasTests

    <Fact>
    Public Sub SemUnidadeGestoraPeriodoAoContrarioESemLotes()
        Assert.Equal({"Não há dados a serem impressos.",
                      "A data inicial não pode ser maior que a data final.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não há dados a serem impressos."},
                     Sessao.RecusasDoPeriodo(Of frmRelVencimentoPorLocal)(Function(m) m.mnuRValLocal, "mskdtInicial", "mskdtFinal", False, AddressOf Sessao.UnidadeGestoraEAlmoxarifado))
    End Sub

End Class
