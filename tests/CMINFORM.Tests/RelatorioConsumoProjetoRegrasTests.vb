Imports Torravo.CM
Imports Xunit

''' <summary>Consumo por Projeto: an unknown project and a warehouse without consumption are refused with the screen's messages.</summary>
Public Class RelatorioConsumoProjetoRegrasTests

    <Fact>
    Public Sub ProjetoDesconhecidoESemConsumo()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR)
                            Sessao.Digita(locForm, locForm.mskcdProjeto, "99999", locForm.mskcdMaterial)
                            Sessao.Digita(locForm, locForm.mskcdProjeto, "", locForm.mskcdMaterial)
                            Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"Projeto não cadastrado.",
                      "Não existe Consumo para a seleção!"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
