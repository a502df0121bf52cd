Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Obras (mnuCObras, frmConsultaObras): a product of that type with its description, class, unit and block.</summary>
Public Class ConsultaObrasTests

    <Fact>
    Public Sub MostraOProdutoComClasseEUnidade()
        Sessao.ConsultaProduto(Of frmConsultaObras)(Function(m) m.mnuCObras, 3, "PINTURA DE PAREDE DE TESTE")
    End Sub

End Class
