Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Material por Almoxarifado (mnuConsultaMaterialAlmoxarifado): a material's balance in each of the user's warehouses, with its total.</summary>
Public Class ConsultaMaterialAlmoxarifadoTests

    <Fact>
    Public Sub MostraOSaldoDoMaterialEmCadaAlmoxarifadoEOTotal()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locSaude = locDados.Almoxarifado("ALMOXARIFADO DA SAUDE DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The central warehouse holds 10 units worth 25. The expected average
                            ' is 25 / 10 = 2,5000.
                            locDados.Saldo(locCentral, locPapel, 10, 25)
                            ' The health warehouse holds 7 units worth 14. The expected average is
                            ' 14 / 7 = 2,0000.
                            locDados.Saldo(locSaude, locPapel, 7, 14)
                            ' ToString("0000") pads the unit code to four digits, as the grid
                            ' shows it.
                            Dim locUG = locDados.UnidadeGestora.ToString("0000")
                            locEsperadas.Add("PAPEL A4 DE TESTE|UT|" & locUG & "|" & locCentral & " - ALMOXARIFADO CENTRAL DE TESTE|10,0000|25,00|2,5000")
                            locEsperadas.Add("PAPEL A4 DE TESTE|UT|" & locUG & "|" & locSaude & " - ALMOXARIFADO DA SAUDE DE TESTE|7,0000|14,00|2,0000")
                            ' The total row adds the quantities (10 + 7 = 17,0000) and the values
                            ' (25 + 14 = 39,00). Its unit, warehouse and average columns are
                            ' empty.
                            locEsperadas.Add("Total do Material||||17,0000|39,00|")

                            Sessao.NaTela(Of frmConsultaMaterialAlmoxarifado)(locMdi.mnuConsultaMaterialAlmoxarifado, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgMaterialAlmoxarifado)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Seven columns, 2 through 8, are read: description, unit,
                                    ' management unit, "code - name", quantity, value and average.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMaterialAlmoxarifado, 2, 3, 4, 5, 6, 7, 8))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    <Fact>
    Public Sub RecusaMaterialQueNaoEDeConsumoEAvisaQuandoNaoHaSaldo()
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            ' The second argument, 2, gives a material that this screen refuses.
                            Dim locMesa = locDados.Material("MESA DE TESTE", 2)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")

                            Sessao.NaTela(Of frmConsultaMaterialAlmoxarifado)(locMdi.mnuConsultaMaterialAlmoxarifado, locMensagens,
                                Sub(locForm)
                                    ' Typing the desk's code raises the first expected message
                                    ' before any query.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locMesa), locForm.trgMaterialAlmoxarifado)
                                    ' The paper has no Saldo rows. Consulta after it raises the
                                    ' second message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgMaterialAlmoxarifado)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                End Sub)
                        End Sub)

        ' The rejection from typing comes first and the no-balance message from Consulta second.
        Assert.Equal({"Produto não é material de consumo.", "Não há saldo para os produtos selecionados!"}, locMensagens)
    End Sub

End Class
