Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Consumo por Requisitante (mnuCConsumoRequisitante): what a requester consumed in a period, by material and by class.</summary>
Public Class ConsultaConsumoRequisitanteTests

    ''' <summary>
    ''' Paper is 10 x 2,50 = 25,00 and pen is 2 x 1,50 = 3,00; the 7 units asked for by locOutro
    ''' must not appear. The pen is moved to its own class, so each class row holds one material.
    ''' </summary>
    <Fact>
    Public Sub MostraOConsumoDoRequisitantePorMaterialEPorClasse()
        Dim locMateriais As New List(Of String)
        Dim locClasses As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locOutro = locDados.Requisitante("OUTRA SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' The pen in a second class.
                            Dim locClasse2 = CInt(Cadastros.Valor("SELECT MAX(c) + 1 FROM (SELECT cdClasseReduzido AS c FROM Classificacao UNION ALL SELECT cdClasseReduzido FROM Classificacao_Bens UNION ALL SELECT cdClasseReduzido FROM Classificacao_Obras) t"))
                            locDados.Lembra("cdClasseReduzido", locClasse2)
                            ' The class is inserted at level 1 with nature 'A' and the code that
                            ' Cadastros.Codigo gives for its reduced number, the same form the
                            ' expected class row shows.
                            Cadastros.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, @p1, 'ESCRITA DE TESTE', 'A', 1)", locClasse2, Cadastros.Codigo(locClasse2))
                            Cadastros.Executa("UPDATE Produto SET cdClasseReduzido = @p1 WHERE cdMaterial = @p0", locCaneta, locClasse2)
                            ' Paper and pen go on the same requisition, "1/" plus the year, for
                            ' the requester that is typed on the screen.
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & Today.Year, locDia, locPapel, 10, 2.5D)
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & Today.Year, locDia, locCaneta, 2, 1.5D)
                            locDados.Requisicao(locAlmox, locOutro, "2/" & Today.Year, locDia, locPapel, 7, 2.5D)

                            ' Each line: requester, material (or class), unit, requested, delivered, pending, returned, value (entries less exits).
                            Dim locSecretaria = Cadastros.Codigo(locRequisitante) & " - SECRETARIA DE TESTE|"
                            ' In the expected rows the pen comes before the paper, even though the
                            ' paper was created first.
                            locEsperadas.Add(locSecretaria & locCaneta & "|CANETA AZUL DE TESTE|UT|2,0000|2,0000||0,0000|-3,00")
                            locEsperadas.Add(locSecretaria & locPapel & "|PAPEL A4 DE TESTE|UT|10,0000|10,0000||0,0000|-25,00")
                            ' The paper's class label ends with its reduced number; the new
                            ' class's label does not, because its description was inserted here as
                            ' plain text.
                            locEsperadas.Add(locSecretaria & Cadastros.Codigo(locDados.Classe) & " - CLASSE DE TESTE " & locDados.Classe & "|UT|10,0000|10,0000||0,0000|-25,00")
                            locEsperadas.Add(locSecretaria & Cadastros.Codigo(locClasse2) & " - ESCRITA DE TESTE|UT|2,0000|2,0000||0,0000|-3,00")

                            Sessao.NaTela(Of frmConsultaConsumoRequisitante)(locMdi.mnuCConsumoRequisitante, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskcdLocalReduzido, CStr(locRequisitante), locForm.mskcdMaterial)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The material grid is read straight after Consulta, without
                                    ' selecting a tab.
                                    locMateriais.AddRange(Sessao.Linhas(locForm.trgConsumoMaterial, 2, 3, 4, 5, 6, 7, 8, 9, 10))
                                    ' The classes on their own tab, as the user opens it.
                                    locForm.picConsulta.SelectedIndex = 2
                                    System.Windows.Forms.Application.DoEvents()
                                    locClasses.AddRange(Sessao.Linhas(locForm.trgConsumoClasse, 2, 3, 4, 5, 6, 7, 8, 9))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locMateriais.Concat(locClasses))
    End Sub

    ''' <summary>
    ''' With optTipoValores1 checked, the start field takes a month and a year, so "13" followed by
    ''' the year is month 13.
    ''' </summary>
    <Fact>
    Public Sub EmMesesRecusaUmMesInvalido()
        Dim locMensagens() As String = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Sessao.NaTela(Of frmConsultaConsumoRequisitante)(locMdi.mnuCConsumoRequisitante, locMensagens,
                            Sub(locForm)
                                locForm.optTipoValores1.Checked = True
                                System.Windows.Forms.Application.DoEvents()
                                ' Typing the value and then moving to mskdtFim runs the check on
                                ' leaving the field, which gives the first message.
                                Sessao.Digita(locForm, locForm.mskdtInicio, "13" & Today.Year, locForm.mskdtFim)
                                ' Consulta checks the period again and gives the second message.
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            End Sub)
                    End Sub)

        ' Refused on leaving the field and again at Consulta.
        Assert.Equal({"Período inválido !", "Período inválido !"}, locMensagens)
    End Sub

End Class
