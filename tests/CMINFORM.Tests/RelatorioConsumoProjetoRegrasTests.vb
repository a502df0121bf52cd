Imports Torravo.CM
Imports Xunit

''' <summary>Consumo por Projeto: an unknown project and a warehouse without consumption are refused with the screen's messages.</summary>
Public Class RelatorioConsumoProjetoRegrasTests

    ''' <summary>
    ''' Each refusal leaves the screen open for the next step, and print is pressed only at the end.
    ''' </summary>
    <Fact>
    Public Sub ProjetoDesconhecidoESemConsumo()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locRelatorio = Sessao.Imprime(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR, locMensagens,
                                Sub(locForm)
                                    ' Project 99999 has no register, which raises the first
                                    ' message when focus moves to the material.
                                    Sessao.Digita(locForm, locForm.mskcdProjeto, "99999", locForm.mskcdMaterial)
                                    ' Clearing the project removes the filter and adds no message.
                                    Sessao.Digita(locForm, locForm.mskcdProjeto, "", locForm.mskcdMaterial)
                                    ' The warehouse exists but has no deliveries, so print finds
                                    ' no consumption and prints nothing.
                                    Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Assert.Equal({"Projeto não cadastrado.",
                      "Não existe Consumo para a seleção!"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
