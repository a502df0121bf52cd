Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Bens Patrimoniais (mnuRBens): the register of the permanent goods of a classification.</summary>
Public Class RelatorioBensTests

    <Fact>
    Public Sub ImprimeOsBensDaClassificacao()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locMesa = locDados.Material("MESA DE ESCRITORIO DE TESTE", 2)
                            Dim locCadeira = locDados.Material("CADEIRA GIRATORIA DE TESTE", 2)
                            locEsperado = {locMesa & " MESA DE ESCRITORIO DE TESTE MESA DE ESCRITORIO DE TESTE UT",
                                           locCadeira & " CADEIRA GIRATORIA DE TESTE CADEIRA GIRATORIA DE TESTE UT",
                                           "Quantidade Listada: 2"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioBens)(locMdi.mnuRBens, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locDados.ClasseDoTipo(2)), locForm.mskcdProduto))
                        End Using
                    End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperado, locLinhas.Where(Function(l) locEsperado.Contains(l)).ToArray())
    End Sub

End Class
