Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Validade de Produtos (mnuConsultaMaterialVencimento): the lots expiring in a period, or those already expired.</summary>
Public Class ConsultaMaterialVencimentoTests

    ''' <summary>
    ''' Three lots of one material set the bounds. L1 expires in 10 days, inside the window from
    ''' today to a month ahead. L0 expired 5 days ago. L9 expires in two years, outside both
    ''' queries. So the period listing must hold only L1, and the expired listing only L0.
    ''' </summary>
    <Fact>
    Public Sub ListaOsLotesQueVencemNoPeriodoEOsVencidos()
        Dim locPeriodo As New List(Of String)
        Dim locVencidos As New List(Of String)
        Dim locMensagens() As String = Nothing
        Dim locProximo As Date = Today.AddDays(10)
        Dim locPassado As Date = Today.AddDays(-5)
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locVacina = locDados.Material("VACINA DE TESTE")
                            locDados.Lote(locAlmox, locVacina, "L1", locProximo, 6)
                            locDados.Lote(locAlmox, locVacina, "L0", locPassado, 2)
                            locDados.Lote(locAlmox, locVacina, "L9", Today.AddYears(2), 9)

                            ' locMensagens gathers the messages the screen shows, and the final
                            ' Assert.Empty requires that there are none.
                            Sessao.NaTela(Of frmConsultaMaterialVencimento)(locMdi.mnuConsultaMaterialVencimento, locMensagens,
                                Sub(locForm)
                                    ' Preenche takes pairs of control and text, and it ends on a
                                    ' control that is given without text.
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdMaterial)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, Today.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.AddMonths(1).ToString("ddMMyyyy"), locForm.chkinVencido)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locPeriodo.AddRange(Sessao.Linhas(locForm.trgMaterialVencimento, 1, 2, 3, 4, 5, 6))
                                    ' Limpa clears the form. The second query therefore runs with
                                    ' the unit and warehouse typed again, with no dates, and with
                                    ' only the expired box checked.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Limpa")
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdMaterial)
                                    locForm.chkinVencido.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locVencidos.AddRange(Sessao.Linhas(locForm.trgMaterialVencimento, 1, 2, 3, 4, 5, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Quantities come out with four decimals and a decimal comma, so a lot of 6 reads 6,0000.
        Assert.Equal({"ALMOXARIFADO CENTRAL DE TESTE|VACINA DE TESTE|UT|L1|" & locProximo.ToString("dd/MM/yyyy") & "|6,0000"}, locPeriodo)
        Assert.Equal({"ALMOXARIFADO CENTRAL DE TESTE|VACINA DE TESTE|UT|L0|" & locPassado.ToString("dd/MM/yyyy") & "|2,0000"}, locVencidos)
    End Sub

End Class
