Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Transferência (mnuCTransferencia, frmConsultaTransferencia): the transfers of a period between the user's warehouses, and a transfer's items.</summary>
Public Class ConsultaTransferenciaTests

    ''' <summary>
    ''' The test collects the transfer rows and the item rows in separate lists and compares their
    ''' concatenation with one expected list, so the header row must come before the item row.
    ''' </summary>
    <Fact>
    Public Sub ListaAsTransferenciasDoPeriodoEOsItens()
        Dim locTransferencias As New List(Of String)
        Dim locItens As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locSaude = locDados.Almoxarifado("ALMOXARIFADO DA SAUDE DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' The transfer is dated the first day of the month, which is the start
                            ' of the period typed below, so it is listed; quantity 4 at 2,5 gives
                            ' the 10 expected in the item row.
                            locDados.Transferencia(locCentral, locSaude, locPapel, locDia, 4, 2.5D, "T1/" & Today.Year)
                            ' Before the period: not listed.
                            locDados.Transferencia(locCentral, locSaude, locPapel, locDia.AddDays(-1), 1, 2.5D, "T0/" & Today.Year)
                            ' The expected header joins number, origin, destination and date with
                            ' "|", in the order of grid columns 1, 3, 5 and 6 read below.
                            locEsperadas.Add("T1/" & Today.Year & "|ALMOXARIFADO CENTRAL DE TESTE|ALMOXARIFADO DA SAUDE DE TESTE|" & locDia.ToString("dd/MM/yyyy"))
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE|UT|4|10|2,5")

                            ' Only the central warehouse is typed as origin, and the destination
                            ' field is left empty.
                            Sessao.NaTela(Of frmConsultaTransferencia)(locMdi.mnuCTransferencia, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifadoOrigem, CStr(locCentral), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.mskcdAlmoxarifadoDestino)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locTransferencias.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgTransferencia, 1, 3, 5, 6), 3))
                                    ' The items grid is read only after the second tab (index 1)
                                    ' is selected and DoEvents has processed the pending window
                                    ' messages.
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    locItens.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgItemTransferencia, 1, 2, 3, 4, 5, 6), -1, 3))
                                End Sub)
                        End Sub)

        ' Any message collected while the screen ran fails the test, even if the rows match.
        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locTransferencias.Concat(locItens))
    End Sub

End Class
