Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Obras e Serviços (mnuRObras): the register of the works and services of a classification.</summary>
Public Class RelatorioObrasTests

    <Fact>
    Public Sub ImprimeAsObrasDaClassificacao()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locPintura = locDados.Material("PINTURA DE PAREDE DE TESTE", 3)
                            Dim locReparo = locDados.Material("REPARO ELETRICO DE TESTE", 3)
                            locEsperado = {locPintura & " PINTURA DE PAREDE DE TESTE PINTURA DE PAREDE DE TESTE UT",
                                           locReparo & " REPARO ELETRICO DE TESTE REPARO ELETRICO DE TESTE UT",
                                           "Quantidade Listada: 2"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioObras)(locMdi.mnuRObras, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locDados.ClasseDoTipo(3)), locForm.mskcdProduto))
                        End Using
                    End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperado, locLinhas.Where(Function(l) locEsperado.Contains(l)).ToArray())
    End Sub

End Class
