Imports Torravo.CM
Imports Xunit

''' <summary>Saldo por Almoxarifado: the management unit left empty and a warehouse without balances are refused with the screen's messages.</summary>
Public Class RelatorioSaldoAlmoxarifadoRegrasTests

    ''' <summary>
    ''' Two refusals raised in one open screen, with nothing printed.
    ''' </summary>
    <Fact>
    Public Sub SemUnidadeGestoraESemSaldo()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locRelatorio = Sessao.Imprime(Of frmRelatorioSaldoAlmoxarifado)(locMdi.mnuRSAlmoxarifado, locMensagens,
                                Sub(locForm)
                                    ' Leaving the management unit empty.
                                    Sessao.Digita(locForm, locForm.mskUnidadeGestora, "", locForm.mskcdAlmoxarifado)
                                    ' The unit is filled back in. The warehouse was just created
                                    ' and holds no balance, so the search finds none.
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        ' The two messages must come in this order: first the empty unit, then the missing
        ' balance.
        Assert.Equal({"Este campo tem conteúdo obrigatório.",
                      "Não existe saldo para a seleção."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
