Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Saldo por Almoxarifado (mnuConsultaSaldoAlmoxarifado, frmConsultaSaldoAlmoxarifado1): the balances of a warehouse's materials.</summary>
Public Class ConsultaSaldoAlmoxarifadoTests

    ''' <summary>
    ''' Seeds balances in two warehouses and queries only the first. Its paper is 10 worth 25 at
    ''' 2,5000 and its pen is 4 worth 5 at 1,2500. The paper held in the other warehouse, 7 worth
    ''' 14, must not appear.
    ''' </summary>
    <Fact>
    Public Sub MostraOsSaldosDosMateriaisDoAlmoxarifado()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Saldos fills these four codes, two warehouses and two materials,
                            ' from the quantity and value pairs that follow.
                            Dim locAlmox, locOutro, locPapel, locCaneta As Integer
                            locDados.Saldos(locAlmox, locOutro, locPapel, locCaneta, {10, 25}, {7, 14}, {4, 5})
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE|10,00|25,00|2,5000")
                            locEsperadas.Add(locCaneta & "|CANETA AZUL DE TESTE|4,00|5,00|1,2500")

                            Sessao.NaTela(Of frmConsultaSaldoAlmoxarifado1)(locMdi.mnuConsultaSaldoAlmoxarifado, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.cboAlmoxarifado)
                                    ' The combo is set to the index whose ItemData equals the
                                    ' seeded warehouse code. First throws if the combo does not
                                    ' list that warehouse, which fails the test.
                                    locForm.cboAlmoxarifado.ListIndex = Enumerable.Range(0, locForm.cboAlmoxarifado.ListCount).First(Function(i) locForm.cboAlmoxarifado.ItemData(i) = locAlmox)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoMaterial, 2, 3, 5, 6, 7))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The expected rows come straight from the first pair and the pen pair; 2,5000 is 25 / 10
        ' and 1,2500 is 5 / 4.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
