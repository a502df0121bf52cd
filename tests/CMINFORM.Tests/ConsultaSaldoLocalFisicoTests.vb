Imports System.Windows.Forms
Imports SUControls
Imports Xunit

''' <summary>Consultas > Saldo por Local Físico (mnuConsultaSLocalFisico, frmConsultaSaldoLocalFisico): a material's balance at each physical place of the user's warehouses.</summary>
Public Class ConsultaSaldoLocalFisicoTests

    <Fact>
    Public Sub MostraOSaldoDoMaterialEmCadaLocal()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPrateleira = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Dim locArmario = locDados.LocalFisico("ARMARIO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 10, 25)
                            locDados.SaldoLocal(locAlmox, locPapel, locPrateleira, 6, 15)
                            locDados.SaldoLocal(locAlmox, locPapel, locArmario, 4, 10)
                            locEsperadas.Add(Cadastros.Codigo(locPrateleira) & " - PRATELEIRA DE TESTE|6,00|15,00")
                            locEsperadas.Add(Cadastros.Codigo(locArmario) & " - ARMARIO DE TESTE|4,00|10,00")
                            ' The grid shows one line more than the places: slot 0 of its list, left blank.
                            locEsperadas.Add("||")

                            Sessao.NaTela(Of Form)(locMdi.mnuConsultaSLocalFisico, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, Sessao.Controle(Of SUMask)(locForm, "mskUnidadeGestora"), CStr(locDados.UnidadeGestora),
                                                    Sessao.Controle(Of SUMask)(locForm, "mskcdAlmoxarifado"), CStr(locAlmox),
                                                    Sessao.Controle(Of SUMask)(locForm, "mskcdMaterial"), CStr(locPapel),
                                                    Sessao.Controle(Of SUMask)(locForm, "txtcdLocalFisico"))
                                    Sessao.Aperta(Sessao.Controle(Of SUButtonBar)(locForm, "sbbButtonBar"), "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(Sessao.Controle(Of SUGrid)(locForm, "trgSaldoLocalFisico"), 2, 3, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
