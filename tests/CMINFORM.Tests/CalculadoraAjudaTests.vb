Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Ajuda > Calculadora (mnuCalculadora) and Ajuda do Sistema (mnuAjudaSistema): CALC.EXE and the
''' help file are not here; each says so with the code's message.
''' </summary>
Public Class CalculadoraAjudaTests

    <Fact>
    Public Sub CalculadoraEAjudaDizemQueNaoEstaoAqui()
        Dim locMensagens As New List(Of String)
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Dim locInicio = Sessao.Mensagens.Count
                        locMdi.mnuCalculadora.PerformClick()
                        Application.DoEvents()
                        locMdi.mnuAjudaSistema.PerformClick()
                        Application.DoEvents()
                        locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                    End Sub)

        Assert.Equal({"O arquivo CALC.EXE não foi encontrado !", "Arquivo de ajuda não encontrado."}, locMensagens.ToArray())
    End Sub

End Class
