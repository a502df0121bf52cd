Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Tabelas (frmImprimeTabelas): each menu entry prints its table, one line a row, and
''' closes with the count of rows listed.
''' </summary>
Public Class ImpressaoTabelasTests

    <Fact>
    Public Sub CadaEntradaImprimeSuaTabela()
        Dim locRelatorios As New Dictionary(Of String, List(Of String))
        Dim locEsperado As New Dictionary(Of String, String())
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locCategoria = locDados.Novo("Categoria", "cdCategoria")
                            Cadastros.Executa("INSERT INTO Categoria (cdCategoria, dsCategoria) VALUES (@p0, 'CATEGORIA DE TESTE')", locCategoria)
                            Dim locMotivo = locDados.Novo("Motivo", "cdMotivo")
                            Cadastros.Executa("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'MOTIVO DE TESTE')", locMotivo)
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locClasse = locDados.Classe
                            Dim locUnidade = locDados.UnidadeMedida

                            Dim locEntradas As New List(Of Tuple(Of Windows.Forms.ToolStripItem, String, String))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRAlmoxarifado, "Almoxarifado", locAlmoxarifado & " ALMOXARIFADO DE TESTE " & locDados.UnidadeGestora.ToString("0000")))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCategoria, "Categoria", locCategoria & " CATEGORIA DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRMotivoMovimentacao, "Motivo", locMotivo & " MOTIVO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRProjeto, "Projeto", locProjeto & " PROJETO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRLocalizacao, "Localizacao WHERE dtAno = " & Today.Year, CStr(Cadastros.Valor("SELECT cdLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0", locRequisitante)) & " " & locRequisitante & " ORGAO DE TESTE REQ" & locRequisitante))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCMaterial, "Classificacao", CStr(Cadastros.Valor("SELECT cdClassificacao FROM Classificacao WHERE cdClasseReduzido = @p0", locClasse)) & " " & locClasse & " CLASSE DE TESTE " & locClasse))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRUnidadeMedida, "UnidadeMedida", locUnidade & " UNIDADE DE TESTE UT"))

                            For Each locEntrada In locEntradas
                                Dim locForm = Sessao.Abre(Of frmImprimeTabelas)(locEntrada.Item1)
                                Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                locRelatorios(locEntrada.Item2) = Sessao.Relatorio()
                                locForm.Close()
                                locEsperado(locEntrada.Item2) = {locEntrada.Item3, "Quantidade listada: " & CStr(Cadastros.Valor("SELECT COUNT(*) FROM " & locEntrada.Item2))}
                            Next
                        End Using
                    End Sub)

        For Each locEntrada In locEsperado
            For Each locLinha In locEntrada.Value
                Assert.Contains(locLinha, locRelatorios(locEntrada.Key))
            Next
        Next
    End Sub

End Class
