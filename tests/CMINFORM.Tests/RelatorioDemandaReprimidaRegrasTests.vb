Imports Torravo.CM
Imports Xunit

''' <summary>Demanda Reprimida: by classification with two product types and a material without requisitions are refused with the screen's messages.</summary>
Public Class RelatorioDemandaReprimidaRegrasTests

    <Fact>
    Public Sub DoisTiposPorClassificacaoESemConsumo()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The callback first breaks the one-type rule and presses Imprime,
                            ' then restores a single type and report type 0. The filter here is
                            ' the material, not a warehouse.
                            locRelatorio = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm)
                                    locForm.chkTipoProduto1.Value = 1
                                    locForm.optTipoRelatorio1.Value = True
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    locForm.chkTipoProduto1.Value = 0
                                    locForm.optTipoRelatorio0.Value = True
                                    ' The paper is created with no requisition, so leaving for
                                    ' mskcdLocalReduzido ends the run with the no-consumption
                                    ' message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locDados.Material("PAPEL A4 DE TESTE")), locForm.mskcdLocalReduzido)
                                End Sub)
                        End Sub)

        Assert.Equal({"Para a impressão por Classificação ou Produto por Classificação é necessário optar somente por um Tipo de Produto !",
                      "Não existe Consumo para a seleção!"}, locMensagens.ToArray())
        ' Both attempts were refused, so nothing was printed.
        Assert.Empty(locRelatorio)
    End Sub

End Class
