Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Tabelas (frmImprimeTabelas): each of the nineteen menu entries prints its table, one line a row, and
''' closes with the count of rows listed.
''' </summary>
Public Class ImpressaoTabelasTests

    <Fact>
    Public Sub CadaEntradaImprimeSuaTabela()
        ' Both dictionaries are keyed by each entry's FROM text, so every entry needs a distinct
        ' one.
        Dim locRelatorios As New Dictionary(Of String, List(Of String))
        Dim locEsperado As New Dictionary(Of String, String())
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locCategoria = locDados.Tabela("Categoria", "cdCategoria", "dsCategoria", "CATEGORIA DE TESTE")
                            Dim locMotivo = locDados.Tabela("Motivo", "cdMotivo", "dsMotivo", "MOTIVO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locClasse = locDados.Classe
                            Dim locUnidade = locDados.UnidadeMedida
                            Dim locTipo As Integer
                            Dim locPais = locDados.Endereco(locTipo)
                            ' The two classes made here are the ones expected in the
                            ' Classificacao_Bens and Classificacao_Obras lines below.
                            Dim locBens = locDados.ClasseDoTipo(2)
                            Dim locObras = locDados.ClasseDoTipo(3)
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Dim locBanco = locDados.Tabela("Banco", "cdBanco", "nmBanco", "BANCO DE TESTE")
                            Dim locAgencia = locDados.Novo("Agencia", "cdAgencia")
                            ' The agency row is inserted directly with check digit '7', which the
                            ' Agência line shows as "-7" after the agency code.
                            Cadastros.Executa("INSERT INTO Agencia (cdBanco, cdAgencia, dgAgencia, nmAgencia) VALUES (@p0, @p1, '7', 'AGENCIA DE TESTE')", locBanco, locAgencia)

                            ' Each tuple holds the menu entry, the text placed after FROM in the
                            ' row count, and one expected report line.
                            Dim locEntradas As New List(Of Tuple(Of Windows.Forms.ToolStripItem, String, String))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRAlmoxarifado, "Almoxarifado", locAlmoxarifado & " ALMOXARIFADO DE TESTE " & locDados.UnidadeGestora.ToString("0000")))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCategoria, "Categoria", locCategoria & " CATEGORIA DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRMotivoMovimentacao, "Motivo", locMotivo & " MOTIVO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRProjeto, "Projeto", locProjeto & " PROJETO DE TESTE"))
                            ' Item2 is concatenated into SELECT COUNT(*) FROM, so this entry
                            ' carries a WHERE clause that counts only the current year's
                            ' Localizacao rows; its expected line starts with the code looked up
                            ' by the requisitioner's reduced code.
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRLocalizacao, "Localizacao WHERE dtAno = " & Today.Year, CStr(Cadastros.Valor("SELECT cdLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0", locRequisitante)) & " " & locRequisitante & " ORGAO DE TESTE REQ" & locRequisitante))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCMaterial, "Classificacao", CStr(Cadastros.Valor("SELECT cdClassificacao FROM Classificacao WHERE cdClasseReduzido = @p0", locClasse)) & " " & locClasse & " CLASSE DE TESTE " & locClasse))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRUnidadeMedida, "UnidadeMedida", locUnidade & " UNIDADE DE TESTE UT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRPais, "Pais", locPais & " PAIS DE TESTE PT"))
                            ' The address entries expect code 1 as a literal, so they depend on
                            ' Endereco's rows having that code.
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRUnidadeFederacao, "UnidadeFederacao", "1 ESTADO DE TESTE ET PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRMunicipio, "Municipio", "1 MUNICIPIO DE TESTE MT ET PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRBairro, "Bairro", "1 BAIRRO DE TESTE MUNICIPIO DE TESTE ET PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRLogradouro, "Logradouro", "1 LOGRADOURO DE TESTE MUNICIPIO DE TESTE ET PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRTipoLogradouro, "TipoLogradouro", locTipo & " RUA DE TESTE R."))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRPosicaoLogradouro, "PosicaoLogradouro", "1 SEGMENTO DE TESTE R. LOGRADOURO DE TESTE BAIRRO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCBens, "Classificacao_Bens", Cadastros.Codigo(locBens) & " " & locBens & " CLASSE DE TESTE " & locBens))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRCObras, "Classificacao_Obras", Cadastros.Codigo(locObras) & " " & locObras & " CLASSE DE TESTE " & locObras))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRLocalFisico, "LocalFisico", Cadastros.Codigo(locLocal) & " " & locLocal & " PRATELEIRA DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRelatorioBanco, "Banco", locBanco & " BANCO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String, String)(locMdi.mnuRelatorioAgencia, "Agencia", locBanco & " " & locAgencia & "-7 AGENCIA DE TESTE"))

                            ' Each entry opens its own form, prints, captures the report and
                            ' closes the form before the next one, so no report mixes two screens.
                            For Each locEntrada In locEntradas
                                Dim locForm = Sessao.Abre(Of frmImprimeTabelas)(locEntrada.Item1)
                                Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                locRelatorios(locEntrada.Item2) = Sessao.Relatorio()
                                locForm.Close()
                                ' The count is read after printing, inside the same data session,
                                ' so it matches whatever the table then holds, including rows made
                                ' by other setup calls.
                                locEsperado(locEntrada.Item2) = {locEntrada.Item3, "Quantidade listada: " & CStr(Cadastros.Valor("SELECT COUNT(*) FROM " & locEntrada.Item2))}
                            Next
                        End Sub)

        ' Assert.Contains checks only that each line is present, not its position, so other rows
        ' of the same table may also be printed.
        For Each locEntrada In locEsperado
            For Each locLinha In locEntrada.Value
                Assert.Contains(locLinha, locRelatorios(locEntrada.Key))
            Next
        Next
    End Sub

End Class
