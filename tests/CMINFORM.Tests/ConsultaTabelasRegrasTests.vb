Imports System.Windows.Forms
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
        Dim locMensagens As New List(Of String)
        Dim locAlmox As Integer
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Dim locRs As VBLibrary.DAORecordset = Nothing
                        Assert.True(supCreateRecordsetParametros("SELECT COALESCE(MAX(cdAlmoxarifado), 0) + 1 FROM Almoxarifado", locRs))
                        locAlmox = CInt(locRs(0).Value)
                        locRs.Close()
                        Const locUnidade As Integer = 9301
                        Try
                            ' Two warehouses of the test user; only the first belongs to the unit.
                            supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                            For Each locCodigo In {locAlmox, locAlmox + 1}
                                supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", locCodigo, "ALMOXARIFADO DE TESTE " & locCodigo)
                                supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, locCodigo)
                            Next
                            supExecutaParametros("INSERT INTO UnidadeGestoraXAlmoxarifado (cdUnidadeGestora, cdAlmoxarifado) VALUES (@p0, @p1)", locUnidade, locAlmox)

                            Dim locInicio As Integer = Sessao.Mensagens.Count
                            locMdi.mnuCAlmoxarifado.PerformClick()
                            Application.DoEvents()
                            Dim locForm As frmConsultaTabelas = Application.OpenForms.OfType(Of frmConsultaTabelas)().Last()
                            locForm.Refresh()
                            Application.DoEvents()

                            locForm.mskUnidadeGestora.Text = CStr(locUnidade)
                            locForm.sbbButtonBar.Buttons("Consulta").PerformClick()
                            Application.DoEvents()
                            locPorUnidade.AddRange(Linhas(locForm))

                            ' Without any permitted warehouse, the whole list is empty and the screen says so.
                            supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                            locForm.sbbButtonBar.Buttons("Limpa").PerformClick()
                            Application.DoEvents()
                            locForm.mskUnidadeGestora.Text = "9999"
                            locForm.sbbButtonBar.Buttons("Consulta").PerformClick()
                            Application.DoEvents()
                            locSemPermissao.AddRange(Linhas(locForm))

                            ' The unit left empty, nothing is queried.
                            locForm.mskUnidadeGestora.Text = ""
                            locForm.sbbButtonBar.Buttons("Consulta").PerformClick()
                            Application.DoEvents()
                            locMensagens.AddRange(Sessao.Mensagens.Skip(locInicio))
                            locForm.Close()
                        Finally
                            supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", Sessao.UsuarioTeste)
                            supExecutaParametros("DELETE FROM UnidadeGestoraXAlmoxarifado WHERE cdAlmoxarifado IN (@p0, @p1)", locAlmox, locAlmox + 1)
                            supExecutaParametros("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (@p0, @p1)", locAlmox, locAlmox + 1)
                        End Try
                    End Sub)

        Assert.Equal({locAlmox & " ALMOXARIFADO DE TESTE " & locAlmox}, locPorUnidade.ToArray())
        Assert.Empty(locSemPermissao)
        Assert.Equal({"A tabela Almoxarifado não possui registros a serem consultados!", "Este campo tem conteúdo obrigatório"}, locMensagens.ToArray())
    End Sub

    ''' <summary>The rows the grid shows (code and description).</summary>
    Private Shared Function Linhas(parForm As frmConsultaTabelas) As List(Of String)
        Dim locLinhas As New List(Of String)
        For locLinha As Integer = 1 To parForm.trgConsulta.Rows
            parForm.trgConsulta.RowIndex = locLinha
            locLinhas.Add(parForm.trgConsulta.ColumnText(1) & " " & parForm.trgConsulta.ColumnText(2))
        Next
        Return locLinhas
    End Function

End Class
