Imports Torravo.CM
Imports Xunit

''' <summary>Consumo por Requisitante: by classification with two product types, an unknown warehouse and a warehouse without consumption are refused with the screen's messages.</summary>
Public Class RelatorioConsumoRegrasTests

    <Fact>
    Public Sub DoisTiposPorClassificacaoAlmoxarifadoDesconhecidoESemConsumo()
        ' Sessao.Imprime receives this variable and the assertion later calls ToArray on it, so
        ' Imprime must fill it through a ByRef parameter; if it stayed Nothing, the assertion
        ' would throw instead of failing.
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            ' Each step in the callback removes the cause of the previous refusal,
                            ' so one run collects all three messages in the order the assertion
                            ' lists them.
                            locRelatorio = Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm)
                                    locForm.chkTipoProduto1.Value = 1
                                    locForm.optTipoRelatorio1.Value = True
                                    ' Pressing Imprime for a classification report while two types
                                    ' are checked gives the one-type message, which the assertion
                                    ' puts first.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' Unchecking the type and going back to report type 0 lifts
                                    ' the classification rule for the steps that follow.
                                    locForm.chkTipoProduto1.Value = 0
                                    locForm.optTipoRelatorio0.Value = True
                                    ' No warehouse created here has the code 99999, so leaving for
                                    ' mskcdClasseReduzido brings the second message.
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, "99999", locForm.mskcdClasseReduzido)
                                    ' The test's own warehouse exists but has no requisitions,
                                    ' which brings the no-consumption message.
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Assert.Equal({"Para a impressão por Classificação ou Produto por Classificação é necessário optar somente por um Tipo de Produto !",
                      "Almoxarifado não cadastrado !",
                      "Não existe Consumo para a seleção!"}, locMensagens.ToArray())
        ' Every attempt was refused, so no report line may have come out.
        Assert.Empty(locRelatorio)
    End Sub

    <Fact>
    Public Sub UmSoTipoQueNaoEOPrimeiroPorClassificacaoNaoERecusado()
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            ' Only Bens Patrimoniais checked: one type, so the classification report
                            ' goes on to look for consumption.
                            Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm)
                                    ' Type 0 is unchecked explicitly, which leaves type 1 as the
                                    ' only type, so the one-type rule must not fire.
                                    locForm.chkTipoProduto0.Value = 0
                                    locForm.chkTipoProduto1.Value = 1
                                    locForm.optTipoRelatorio1.Value = True
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        ' Only the no-consumption message is expected; this test checks that the one-type message
        ' is absent.
        Assert.Equal({"Não existe Consumo para a seleção!"}, locMensagens.ToArray())
    End Sub

End Class
