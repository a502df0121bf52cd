Imports Torravo.CM
Imports Xunit

''' <summary>Folha de Contagem: a warehouse without balances at a physical place is refused with the screen's message.</summary>
Public Class RelatorioFolhaContagemRegrasTests

    <Fact>
    Public Sub SemSaldoNoLocal()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmFolhaContagem)(locMdi.mnuRFolha)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdLocalFisico)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"Não existem dados a imprimir."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
