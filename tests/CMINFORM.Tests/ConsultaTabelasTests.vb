Imports System.Windows.Forms
Imports SULibrary.modSUSQL
Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Tabelas > Almoxarifado (mnuCAlmoxarifado): frmConsultaTabelas lists the warehouses the user may see.</summary>
Public Class ConsultaTabelasTests

    <Fact>
    Public Sub AlmoxarifadoListaOsAlmoxarifadosDoUsuario()
        Dim locLinhas As New List(Of String)
        Dim locMensagens As Integer
        Sessao.Tela(Sub()
                        Sessao.Inicia()
                        ' Two warehouses of the test user, and one of another user that must not show.
                        RemoveAlmoxarifados()
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9311, "ALMOXARIFADO CENTRAL DE TESTE")
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9312, "ALMOXARIFADO DA SAUDE DE TESTE")
                        supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", 9313, "ALMOXARIFADO DE OUTRO USUARIO")
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, 9311)
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, 9312)
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste + 1, 9313)

                        locMensagens = Sessao.Mensagens.Count
                        Sessao.Inicia().mnuCAlmoxarifado.PerformClick()
                        Application.DoEvents()
                        Dim locForm As frmConsultaTabelas = Application.OpenForms.OfType(Of frmConsultaTabelas)().Last()
                        locForm.Refresh()
                        Application.DoEvents()

                        ' A management unit from 9990 up takes every warehouse the user may see.
                        locForm.mskUnidadeGestora.Text = "9999"
                        locForm.sbbButtonBar.Buttons("Consulta").PerformClick()
                        Application.DoEvents()

                        For locLinha As Integer = 1 To locForm.trgConsulta.Rows
                            locForm.trgConsulta.RowIndex = locLinha
                            locLinhas.Add(locForm.trgConsulta.ColumnText(1) & " " & locForm.trgConsulta.ColumnText(2))
                        Next
                        locForm.Close()
                        RemoveAlmoxarifados()
                    End Sub)

        Assert.Empty(Sessao.Mensagens.Skip(locMensagens))
        Assert.Equal({"9311 ALMOXARIFADO CENTRAL DE TESTE", "9312 ALMOXARIFADO DA SAUDE DE TESTE"}, locLinhas.ToArray())
    End Sub

    ''' <summary>The test's warehouses and every permission of the test user.</summary>
    Private Shared Sub RemoveAlmoxarifados()
        supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0 OR cdAlmoxarifado IN (9311, 9312, 9313)", Sessao.UsuarioTeste)
        supExecutaParametros("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (9311, 9312, 9313)")
    End Sub

End Class
