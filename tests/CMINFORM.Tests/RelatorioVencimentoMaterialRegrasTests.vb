Imports Torravo.CM
Imports Xunit

''' <summary>Validade de Produtos: no management unit, a backwards period and a period without lots are refused with the screen's messages.</summary>
Public Class RelatorioVencimentoMaterialRegrasTests

    <Fact>
    Public Sub SemUnidadeGestoraPeriodoAoContrarioESemLotes()
        Assert.Equal({"Este campo tem conteúdo obrigatório.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não existem dados para imprimir !"},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioVencimentoMaterial)(Function(m) m.mnuRMaterialVenc, "mskdtInicial", "mskdtFinal", False, AddressOf Sessao.UnidadeGestoraEAlmoxarifado))
    End Sub

End Class
