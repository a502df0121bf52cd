Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Demanda Reprimida (mnuDemandaReprimida, frmConsultaDemandaReprimida): what a requester asked for in a period and did not get, by material.</summary>
Public Class ConsultaDemandaReprimidaTests

    ''' <summary>
    ''' One operation-1 movement asks for 10 and supplies 6 at 2,50. The row shows requested 10,00,
    ''' delivered 6,00, held back 4,00, returned 0,00 and value 4 x 2,50 = 10,00.
    ''' </summary>
    <Fact>
    Public Sub MostraOQueFoiRequisitadoENaoEntregue()
        Dim locMateriais As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The average cost is set to 2,5, the same as the movement's unit
                            ' cost, so 10,00 is expected whichever of the two the screen uses for
                            ' its price.
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' 10 asked for, 6 delivered: 4 held back, worth 4 x 2,50.
                            locDados.Movimento(locAlmox, locPapel, 1, locDia, 6, 2.5D, "cdOrgaoReduzido", locRequisitante, "nrDocumento", "7/" & Today.Year, "qtdeRequisitada", 10D, "qtdeFornecida", 6D)
                            Dim locSecretaria = Cadastros.Codigo(locRequisitante) & " - SECRETARIA DE TESTE|"
                            ' The label is the requester code, a dash and its description, then
                            ' the material code and description, the unit and the five values.
                            locEsperadas.Add(locSecretaria & locPapel & "|PAPEL A4 DE TESTE|UT|10,00|6,00|4,00|0,00|10,00")

                            Sessao.NaTela(Of frmConsultaDemandaReprimida)(locMdi.mnuDemandaReprimida, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the first of the month to today for the
                                    ' typed requester. mskcdMaterial is the field moved to, so no
                                    ' material is chosen.
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskcdLocalReduzido, CStr(locRequisitante), locForm.mskcdMaterial)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Here the material grid is on tab 1 and is read only after
                                    ' that tab is selected and DoEvents has run.
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    locMateriais.AddRange(Sessao.Linhas(locForm.trgConsumoMaterial, 2, 3, 4, 5, 6, 7, 8, 9, 10))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locMateriais)
    End Sub

    ''' <summary>
    ''' The same movement is read on the class tab. Classes of the other two product types are
    ''' present too, and the row must still carry the material's 10 / 6 / 4 / 0 / 10,00.
    ''' </summary>
    <Fact>
    Public Sub PorClassificacaoValeORequisitadoENaoEntregue()
        Dim locClasses As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' Classes of goods and of works exist beside the material's class.
                            locDados.ClasseDoTipo(2)
                            locDados.ClasseDoTipo(3)
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' 10 asked for, 6 delivered: 4 held back, worth 4 x 2,50.
                            locDados.Movimento(locAlmox, locPapel, 1, locDia, 6, 2.5D, "cdOrgaoReduzido", locRequisitante, "nrDocumento", "7/" & Today.Year, "qtdeRequisitada", 10D, "qtdeFornecida", 6D)
                            ' Only the value columns are compared, so the class label does not
                            ' matter to this test.
                            locEsperadas.Add("10,00|6,00|4,00|0,00|10,00")

                            Sessao.NaTela(Of frmConsultaDemandaReprimida)(locMdi.mnuDemandaReprimida, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskcdLocalReduzido, CStr(locRequisitante), locForm.mskcdMaterial)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Tab 2 holds the class grid; DoEvents lets the change take
                                    ' effect before the grid is read.
                                    locForm.picConsulta.SelectedIndex = 2
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Columns 5 to 9 are the requested, delivered, held back,
                                    ' returned and value columns, in the order of the expected
                                    ' string.
                                    locClasses.AddRange(Sessao.Linhas(locForm.trgConsumoClasse, 5, 6, 7, 8, 9))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locClasses)
    End Sub

End Class
