Imports SULibrary.modSUSQL
Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Tabelas > Almoxarifado (mnuCAlmoxarifado): frmConsultaTabelas lists the warehouses the user may see.</summary>
Public Class ConsultaTabelasTests

    ''' <summary>
    ''' Seeds three warehouses with the fixed codes 9311 to 9313. The first two are permitted to the
    ''' test user and the third to another user, so only the first two are expected in the list.
    ''' </summary>
    <Fact>
    Public Sub AlmoxarifadoListaOsAlmoxarifadosDoUsuario()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        ' Two warehouses of the test user, and one of another user that must not show.
                        RemoveAlmoxarifados()
                        ' RemoveAlmoxarifados has just dropped every permission of the test user.
                        ' The two granted below are then its only ones, so the assertion can
                        ' compare the whole list.
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9311, "ALMOXARIFADO CENTRAL DE TESTE")
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9312, "ALMOXARIFADO DA SAUDE DE TESTE")
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9313, "ALMOXARIFADO DE OUTRO USUARIO")
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, 9311)
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, 9312)
                        ' UsuarioTeste + 1 is some other user, and 9313 is permitted only to it.
                        ' Its absence from the result shows the list follows the logged-in user's
                        ' permissions.
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste + 1, 9313)

                        Sessao.NaTela(Of frmConsultaTabelas)(locMdi.mnuCAlmoxarifado, locMensagens,
                            Sub(locForm)
                                ' A management unit from 9990 up takes every warehouse the user may see.
                                locForm.mskUnidadeGestora.Text = "9999"
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                ' Columns 1 and 2 are code and description, joined as
                                ' "9311|ALMOXARIFADO CENTRAL DE TESTE".
                                locLinhas = Sessao.Linhas(locForm.trgConsulta, 1, 2)
                            End Sub)
                        ' Removes the seeded rows, the other user's permission included, so the
                        ' fixed codes are free for the next run.
                        RemoveAlmoxarifados()
                    End Sub)

        Assert.Empty(locMensagens)
        ' Order is part of the check: 9311 before 9312.
        Assert.Equal({"9311|ALMOXARIFADO CENTRAL DE TESTE", "9312|ALMOXARIFADO DA SAUDE DE TESTE"}, locLinhas.ToArray())
    End Sub

    ''' <summary>Every other entry of Consultas > Tabelas lists its own table: the test's row shows with its columns (Localização: both of its rows, each line its own).</summary>
    <Fact>
    Public Sub CadaEntradaListaSuaTabela()
        ' Seeds one record per table and pairs each Consultas > Tabelas menu item with the line
        ' its grid should hold. Every pair whose line is missing is collected, so one run reports
        ' all failures together.
        Dim locFaltando As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locTipo As Integer
                            ' Endereco returns the country code and sets locTipo, the street-type
                            ' code the mnuCTipoLogradouro line expects. The neighbourhood, street,
                            ' city, state and street-position lines expect code 1.
                            Dim locPais = locDados.Endereco(locTipo)
                            Dim locCategoria = locDados.Tabela("Categoria", "cdCategoria", "dsCategoria", "CATEGORIA DE TESTE")
                            Dim locMotivo = locDados.Tabela("Motivo", "cdMotivo", "dsMotivo", "MOTIVO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locLocal = locDados.LocalFisico("LOCAL FISICO DE TESTE")
                            ' Two organs of this year: the grid hides its first column, and each line read back is its own.
                            Dim locRequisitantes = {locDados.Requisitante("ORGAO DE TESTE"), locDados.Requisitante("ORGAO DE TESTE")}
                            ' Both organs get the same responsible name, so the Localização lines,
                            ' which show it, can be written in advance.
                            Cadastros.Executa("UPDATE Localizacao SET dsResponsavel = 'RESPONSAVEL DE TESTE' WHERE cdLocalReduzido IN (@p0, @p1)", locRequisitantes(0), locRequisitantes(1))
                            ' Makes one class for each kind 1, 2 and 3, used for the material,
                            ' asset and works class menus in that order.
                            Dim locClasses = {1, 2, 3}.Select(Function(t) locDados.ClasseDoTipo(t)).ToArray()
                            Dim locUnidade = locDados.UnidadeMedida
                            ' For class code c, the expected line is its Cadastros.Codigo form
                            ' twice, then c, then "CLASSE DE TESTE " followed by c.
                            Dim locClasse = Function(c As Integer) Cadastros.Codigo(c) & "|" & Cadastros.Codigo(c) & "|" & c & "|CLASSE DE TESTE " & c

                            Dim locEntradas As New List(Of Tuple(Of Windows.Forms.ToolStripItem, String))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCBairro, "1|BAIRRO DE TESTE|MUNICIPIO DE TESTE|ET|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCCategoria, locCategoria & "|CATEGORIA DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCCMaterial, locClasse(locClasses(0))))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCCBens, locClasse(locClasses(1))))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCCObras, locClasse(locClasses(2))))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCLocalFisico, Cadastros.Codigo(locLocal) & "|LOCAL FISICO DE TESTE"))
                            ' Each organ gets its own entry. The two share a name, so only their
                            ' codes and the "REQ" suffix tell the lines apart, and each line must
                            ' be found.
                            For Each locRequisitante In locRequisitantes
                                locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCLocalizacao, Cadastros.Codigo(locRequisitante) & "|" & Cadastros.Codigo(locRequisitante) & "|" & locRequisitante & "|ORGAO DE TESTE|RESPONSAVEL DE TESTE|REQ" & locRequisitante))
                            Next
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCLogradouro, "1|LOGRADOURO DE TESTE|LOG TESTE|MUNICIPIO DE TESTE|ET|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCMotivoMovimentacao, locMotivo & "|MOTIVO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCMunicipio, "1|MUNICIPIO DE TESTE|MT|ET|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCPais, locPais & "|PAIS DE TESTE|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCPosicaoLogradouro, "1|RUA DE TESTE|LOGRADOURO DE TESTE|SEGMENTO DE TESTE|BAIRRO DE TESTE|20000000|MUNICIPIO DE TESTE|ET|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCProjeto, locProjeto & "|PROJETO DE TESTE"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCTipoLogradouro, locTipo & "|RUA DE TESTE|R."))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCUnidadeFederacao, "1|ESTADO DE TESTE|ET|PT"))
                            locEntradas.Add(Tuple.Create(Of Windows.Forms.ToolStripItem, String)(locMdi.mnuCUnidadeMedida, locUnidade & "|UNIDADE DE TESTE|UT"))

                            ' Messages already in Sessao.Mensagens before the loop are skipped.
                            ' Only those raised while the screens run are asserted empty.
                            Dim locInicio = Sessao.Mensagens.Count
                            For Each locEntrada In locEntradas
                                ' Each menu item opens its own frmConsultaTabelas, which is closed
                                ' after its check, so every query starts from a newly opened
                                ' screen.
                                Dim locForm = Sessao.Abre(Of frmConsultaTabelas)(locEntrada.Item1)
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                ' The number of columns read equals the number of "|"-separated
                                ' fields expected. "1|MUNICIPIO DE TESTE|MT|ET|PT" has five
                                ' fields, so columns 1 to 5 are read.
                                Dim locColunas = Enumerable.Range(1, locEntrada.Item2.Split("|"c).Length).ToArray()
                                Dim locLinhas = Sessao.Linhas(locForm.trgConsulta, locColunas)
                                ' Contains matches a whole line, so other rows in the table do not
                                ' fail the test. A miss records the menu name, the expected line
                                ' and every line read, joined by " / ".
                                If Not locLinhas.Contains(locEntrada.Item2) Then locFaltando.Add(locEntrada.Item1.Name & ": " & locEntrada.Item2 & " em " & String.Join(" / ", locLinhas))
                                locForm.Close()
                            Next
                            locMensagens = Sessao.MensagensDesde(locInicio)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Empty(locFaltando)
    End Sub

    ''' <summary>The test's warehouses and every permission of the test user.</summary>
    Private Shared Sub RemoveAlmoxarifados()
        ' Deletes every permission of the test user, plus any permission on the three test codes,
        ' which covers the other user's. The permissions go before the warehouses, so none is left
        ' naming a removed warehouse.
        supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0 OR cdAlmoxarifado IN (9311, 9312, 9313)", Sessao.UsuarioTeste)
        supExecutaParametros("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (9311, 9312, 9313)")
    End Sub

End Class
