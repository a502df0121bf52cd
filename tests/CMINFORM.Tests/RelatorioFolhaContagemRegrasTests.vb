Imports Torravo.CM
Imports Xunit

''' <summary>Folha de Contagem: a warehouse without balances at a physical place is refused with the screen's message.</summary>
Public Class RelatorioFolhaContagemRegrasTests

    <Fact>
    Public Sub SemSaldoNoLocal()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locRelatorio = Sessao.Imprime(Of frmFolhaContagem)(locMdi.mnuRFolha, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdLocalFisico))
                        End Sub)

        Assert.Equal({"Não existem dados a imprimir."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
