Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Consumo por Projeto (mnuConsumoPr, frmConsultaConsumoProjeto): what a project's requisitions consumed in a period, by material and by class.</summary>
Public Class ConsultaConsumoProjetoTests

    ''' <summary>
    ''' Only locProjeto is typed, so the 9 units of paper on locOutro must not appear. Per material,
    ''' paper is 3 x 2,50 = 7,50 and pen is 2 x 1,50 = 3,00, both shown negative as exits. Per
    ''' class, both materials fall under locDados.Classe: 3 + 2 = 5 units and -(7,50 + 3,00) =
    ''' -10,50.
    ''' </summary>
    <Fact>
    Public Sub MostraOConsumoDoProjetoPorMaterialEPorClasse()
        Dim locMateriais As New List(Of String)
        Dim locClasses As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locOutro = locDados.Projeto("OUTRO PROJETO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' Both items of the project share one requisition number, "7/" plus
                            ' the year, and each has its own quantity and unit cost.
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locPapel, 3, 2.5D, locProjeto)
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locCaneta, 2, 1.5D, locProjeto)
                            ' This item has a different requisition number and the other project,
                            ' so it checks that the project filter works.
                            locDados.Requisicao(locAlmox, locRequisitante, "8/" & Today.Year, locDia, locPapel, 9, 2.5D, locOutro)

                            ' Each line: project, material (or class), unit, requested, delivered, pending, returned, value (entries less exits).
                            locEsperadas.Add(locProjeto & "|" & locPapel & "|PAPEL A4 DE TESTE|UT|3,0000|3,0000||0,0000|-7,50")
                            ' The pending column comes out empty, not as zero, which leaves two
                            ' bars side by side in each expected row.
                            locEsperadas.Add(locProjeto & "|" & locCaneta & "|CANETA AZUL DE TESTE|UT|2,0000|2,0000||0,0000|-3,00")
                            ' The class row's label is the code from Cadastros.Codigo, a dash and
                            ' the class description, which here ends with the reduced class
                            ' number.
                            locEsperadas.Add(locProjeto & "|" & Cadastros.Codigo(locDados.Classe) & " - CLASSE DE TESTE " & locDados.Classe & "|UT|5,0000|5,0000||0,0000|-10,50")

                            Sessao.NaTela(Of frmConsultaConsumoProjeto)(locMdi.mnuConsumoPr, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the first of the month to today and the
                                    ' project is typed. mskcdMaterial is the field moved to, so no
                                    ' material narrows the result.
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskcdProjeto, CStr(locProjeto), locForm.mskcdMaterial)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The material and class grids sit on tabs 1 and 2 of
                                    ' picConsulta. DoEvents lets the tab change take effect before
                                    ' a grid is read.
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    locMateriais.AddRange(Sessao.Linhas(locForm.trgProjetoMaterial, 2, 3, 4, 5, 6, 7, 8, 9, 10))
                                    locForm.picConsulta.SelectedIndex = 2
                                    System.Windows.Forms.Application.DoEvents()
                                    ' One column fewer is read here than on the material grid,
                                    ' because the class row carries a single label where the
                                    ' material row has code and description.
                                    locClasses.AddRange(Sessao.Linhas(locForm.trgProjetoClasse, 2, 3, 4, 5, 6, 7, 8, 9))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Material rows come before class rows, in the same order as locEsperadas.
        Assert.Equal(locEsperadas, locMateriais.Concat(locClasses))
    End Sub

    ''' <summary>
    ''' Checking chkTipoProduto1 as well as the default type makes the typed class stop filtering,
    ''' so both the paper and the desk must be listed.
    ''' </summary>
    <Fact>
    Public Sub UmSegundoTipoMarcadoDescartaAClasseDigitada()
        Dim locMateriais As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The desk is created with product type 2, so it counts as goods
                            ' rather than as a consumption material.
                            Dim locMesa = locDados.Material("MESA DE TESTE", 2)
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locPapel, 3, 2.5D, locProjeto)
                            ' A requisition of goods (operation 10) for the same project.
                            Cadastros.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdLocalReduzido, cdProjeto, dtRequisicao, dtMovimento, inAplicacao) VALUES (@p0, @p1, @p2, @p3, @p4, @p4, 'B')",
                                              locAlmox, "8/" & Today.Year, locRequisitante, locProjeto, locDia)
                            ' The goods exit uses operation 10: 1 unit at 100, tied by
                            ' nrRequisicao to the requisition inserted just above. After the fixed
                            ' arguments, Movimento takes field names paired with their values.
                            locDados.Movimento(locAlmox, locMesa, 10, locDia, 1, 100D, "cdOrgaoReduzido", locRequisitante, "nrRequisicao", "8/" & Today.Year, "nrDocumento", "8/" & Today.Year,
                                               "qtdeRequisitada", 1D, "qtdeFornecida", 1D, "vlFornecido", 100D)
                            ' The class typed for consumption materials no longer applies once goods are checked too: both are listed.
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE")
                            locEsperadas.Add(locMesa & "|MESA DE TESTE")

                            Sessao.NaTela(Of frmConsultaConsumoProjeto)(locMdi.mnuConsumoPr, locMensagens,
                                Sub(locForm)
                                    ' A class is typed here. It would normally restrict the
                                    ' consumption materials, and the test shows that it is
                                    ' dropped.
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskcdProjeto, CStr(locProjeto), locForm.mskcdClasseReduzido, CStr(locDados.Classe), locForm.mskcdMaterial)
                                    ' Value 1 marks the second product-type box.
                                    locForm.chkTipoProduto1.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Only the code and description columns are read, so the test
                                    ' checks which materials appear, not their values.
                                    locMateriais.AddRange(Sessao.Linhas(locForm.trgProjetoMaterial, 3, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locMateriais)
    End Sub

End Class
