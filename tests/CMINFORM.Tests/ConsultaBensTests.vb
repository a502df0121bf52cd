Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Bens (mnuCBens, frmConsultaBens): a product of that type with its description, class, unit and block.</summary>
Public Class ConsultaBensTests

    <Fact>
    Public Sub MostraOProdutoComClasseEUnidade()
        Sessao.ConsultaProduto(Of frmConsultaBens)(Function(m) m.mnuCBens, 2, "MESA DE ESCRITORIO DE TESTE")
    End Sub

End Class
