Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Obras e Serviços (mnuRObras): the register of the works and services of a classification.</summary>
Public Class RelatorioObrasTests

    <Fact>
    Public Sub ImprimeAsObrasDaClassificacao()
        Sessao.ImprimeProdutosDaClasse(Of frmRelatorioObras)(Function(m) m.mnuRObras, 3, "PINTURA DE PAREDE DE TESTE", "REPARO ELETRICO DE TESTE")
    End Sub

End Class
