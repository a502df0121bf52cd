Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Bens Patrimoniais (mnuRBens): the register of the permanent goods of a classification.</summary>
Public Class RelatorioBensTests

    <Fact>
    Public Sub ImprimeOsBensDaClassificacao()
        Sessao.ImprimeProdutosDaClasse(Of frmRelatorioBens)(Function(m) m.mnuRBens, 2, "MESA DE ESCRITORIO DE TESTE", "CADEIRA GIRATORIA DE TESTE")
    End Sub

End Class
