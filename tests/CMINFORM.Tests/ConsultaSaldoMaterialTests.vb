Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Saldo de Materiais (mnuConsultaSaldoMaterial, frmConsultaSaldoMaterial): today's
''' balance of each material summed over the user's warehouses, with the average of their average
''' costs; on a past date, one material's balance (and average cost) rebuilt from the last movement
''' up to that date in each warehouse.
''' </summary>
Public Class ConsultaSaldoMaterialTests

    ''' <summary>
    ''' With no field typed, Consulta lists each material once, with its quantity and value summed
    ''' over both warehouses and its cost taken from their average costs.
    ''' </summary>
    <Fact>
    Public Sub SomaOsSaldosDeHojeDosMateriaisPorMaterial()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            ' Paper is 10 worth 25 in the central warehouse and 7 worth 14 in the
                            ' health one. Pen is 4 worth 5.
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {10, 25}, {7, 14}, {4, 5})
                            ' 10 + 7 = 17 and 25 + 14 = 39. The cost 2,2500 is (2.5 + 2) / 2, the
                            ' mean of the two warehouses' average costs, not 39 / 17 ≈ 2.294.
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE|UT|17,00|39,00|2,2500")
                            locEsperadas.Add(locCaneta & "|CANETA AZUL DE TESTE|UT|4,00|5,00|1,2500")

                            Sessao.NaTela(Of frmConsultaSaldoMaterial)(locMdi.mnuConsultaSaldoMaterial, locMensagens,
                                Sub(locForm)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoMaterial, 2, 3, 4, 5, 6, 7))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' Queries a date ten days back in two steps. First it queries without a material, which must
    ''' give exactly one message. Then it queries with the paper, whose line adds the last movement
    ''' up to the date in each warehouse.
    ''' </summary>
    <Fact>
    Public Sub NumaDataPassadaSoUmMaterialComOSaldoDoUltimoMovimentoAteEla()
        Dim locLinhas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Dim locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locSaude = locDados.Almoxarifado("ALMOXARIFADO DA SAUDE DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' Ten days ago 8 and 3 in stock; later movements do not count.
                            Dim locData = Today.AddDays(-10)
                            ' Movements take name and value pairs for the balance columns. The
                            ' central warehouse's movement the day before, 5 worth 10, is
                            ' superseded by its movement on the date itself.
                            locDados.Movimento(locCentral, locPapel, 7, locData.AddDays(-1), 5, 2, "sldQuantidade", 5D, "sldValor", 10D, "vlCustoMedio", 2D)
                            locDados.Movimento(locCentral, locPapel, 7, locData, 3, 2, "sldQuantidade", 8D, "sldValor", 16D, "vlCustoMedio", 2D)
                            locDados.Movimento(locSaude, locPapel, 7, locData, 3, 3, "sldQuantidade", 3D, "sldValor", 9D, "vlCustoMedio", 3D)
                            ' Today's central movement leaves 0 but comes after the queried date,
                            ' so it must not count. If it did, the central share would drop to
                            ' nothing.
                            locDados.Movimento(locCentral, locPapel, 1, Today, 8, 2, "sldQuantidade", 0D, "sldValor", 0D, "vlCustoMedio", 2D)

                            Sessao.NaTela(Of frmConsultaSaldoMaterial)(locMdi.mnuConsultaSaldoMaterial, locMensagens,
                                Sub(locForm)
                                    ' Without a material a past date is refused.
                                    Sessao.Digita(locForm, locForm.mskDtConsulta, locData.ToString("ddMMyyyy"), locForm.mskcdMaterial)
                                    ' This first Consulta runs with the date typed and no
                                    ' material, and raises the one message asserted below.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.txtcdClassificacao)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoMaterial, 2, 3, 5, 6, 7))
                                End Sub)
                        End Sub)

        Assert.Equal({"Não é possível buscar vários materiais com esta data!"}, locMensagens)
        ' 8 + 3 = 11 units, 16 + 9 = 25,00 and (2 + 3) / 2 = 2,5000. Quantity shows four decimals
        ' here, followed by a blank line and the total value line.
        Assert.Equal({locPapel & "|PAPEL A4 DE TESTE|11,0000|25,00|2,5000", "||||", "|Valor Total||25,00|"}, locLinhas)
    End Sub

End Class
