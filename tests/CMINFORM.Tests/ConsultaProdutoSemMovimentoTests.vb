Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Produtos sem Movimentação (mnuCProdutoSemMovimento): the materials with no movement in a period in the management unit's warehouses.</summary>
Public Class ConsultaProdutoSemMovimentoTests

    ''' <summary>
    ''' The paper moves on the 1st, inside the period. The pen's only requisition is on the day
    ''' before, so it counts as having no movement. The search first runs with no product type, to
    ''' get the refusal, and then runs with the first type checked.
    ''' </summary>
    <Fact>
    Public Sub ListaOsMateriaisSemMovimentoNoPeriodo()
        Dim locLinhas As New List(Of String)
        Dim locParado As String = ""
        Dim locMovimentado As String = ""
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA PARADA DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & Today.Year, locDia, locPapel, 10, 2.5D)
                            ' The pen last moved before the period.
                            locDados.Requisicao(locAlmox, locRequisitante, "2/" & Today.Year, locDia.AddDays(-1), locCaneta, 1, 1)
                            ' The expected rows start with 1, followed by the material code and
                            ' name.
                            locParado = "1|" & locCaneta & "|CANETA PARADA DE TESTE"
                            locMovimentado = "1|" & locPapel & "|PAPEL A4 DE TESTE"

                            Sessao.NaTela(Of frmConsultaProdutoSemMovimento)(locMdi.mnuCProdutoSemMovimento, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.chkTipoProduto0)
                                    ' Without a type of product nothing is queried.
                                    locForm.chkTipoProduto0.Value = 0
                                    ' The one expected message comes from this press, so the
                                    ' second press must add none.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locForm.chkTipoProduto0.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Only the rows of the second query are read.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMaterial, 1, 2, 3))
                                End Sub)
                        End Sub)

        Assert.Equal({"Tipo de Produto não informado."}, locMensagens)
        ' The test uses Contains and DoesNotContain rather than Equal, because any other material
        ' without movement in the period would also be listed.
        Assert.Contains(locParado, locLinhas)
        Assert.DoesNotContain(locMovimentado, locLinhas)
    End Sub

End Class
