Imports SULibrary.modSUSQL
Imports Torravo.CM
Imports Xunit

''' <summary>
''' The branches of Consultas > Tabelas > Almoxarifado (clrConsultaTabelas.sbbButtonBar_Consulta): a
''' management unit below 9990 limits the list to the user's warehouses linked to that unit; a user
''' with no warehouse gets the screen's message and no rows; an empty unit is refused.
''' </summary>
Public Class ConsultaTabelasRegrasTests

    <Fact>
    Public Sub AlmoxarifadoFiltraPelaUnidadeGestoraEAvisaQuandoNaoHaPermitidos()
        Dim locPorUnidade As New List(Of String)
        Dim locSemPermissao As New List(Of String)
        Dim locMensagens As String() = Nothing
        Dim locAlmox As Integer
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        locAlmox = CInt(Cadastros.Valor("SELECT COALESCE(MAX(cdAlmoxarifado), 0) + 1 FROM Almoxarifado"))
                        Const locUnidade As Integer = 9301
                        Try
                            ' Two warehouses of the test user; only the first belongs to the unit.
                            supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                            For Each locCodigo In {locAlmox, locAlmox + 1}
                                supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", locCodigo, "ALMOXARIFADO DE TESTE " & locCodigo)
                                supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, locCodigo)
                            Next
                            supExecutaParametros("INSERT INTO UnidadeGestoraXAlmoxarifado (cdUnidadeGestora, cdAlmoxarifado) VALUES (@p0, @p1)", locUnidade, locAlmox)

                            Sessao.NaTela(Of frmConsultaTabelas)(locMdi.mnuCAlmoxarifado, locMensagens,
                                Sub(locForm)
                                    locForm.mskUnidadeGestora.Text = CStr(locUnidade)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locPorUnidade.AddRange(Sessao.Linhas(locForm.trgConsulta, 1, 2))

                                    ' Without any permitted warehouse, the whole list is empty and the screen says so.
                                    supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Limpa")
                                    locForm.mskUnidadeGestora.Text = "9999"
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locSemPermissao.AddRange(Sessao.Linhas(locForm.trgConsulta, 1, 2))

                                    ' The unit left empty, nothing is queried.
                                    locForm.mskUnidadeGestora.Text = ""
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                End Sub)
                        Finally
                            supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                            supExecutaParametros("DELETE FROM UnidadeGestoraXAlmoxarifado WHERE cdAlmoxarifado IN (@p0, @p1)", locAlmox, locAlmox + 1)
                            supExecutaParametros("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (@p0, @p1)", locAlmox, locAlmox + 1)
                        End Try
                    End Sub)

        Assert.Equal({locAlmox & "|ALMOXARIFADO DE TESTE " & locAlmox}, locPorUnidade.ToArray())
        Assert.Empty(locSemPermissao)
        Assert.Equal({"A tabela Almoxarifado não possui registros a serem consultados!", "Este campo tem conteúdo obrigatório"}, locMensagens.ToArray())
    End Sub

End Class
