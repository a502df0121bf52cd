Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Prestação de contas > Anexos TCE/RJ (mnuAnexosTCERJ_2017, clsAnexoController): the
''' window of the files attached to the remittances lists them (name, user, size) and deletes the
''' one picked, once confirmed. The entry is enabled only for an entity of Rio de Janeiro, which
''' the tests' entity is not: the test makes it one (Sessao.Entidade) and clicks the entry.
''' </summary>
Public Class AnexosTCERJTests

    <Fact>
    Public Sub ListaOsAnexosEExcluiOEscolhido()
        Dim locAntes As String() = Nothing
        Dim locDepois As Integer = -1
        Dim locMensagens As String() = Nothing
        Dim locRestantes As Object = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Sessao.Entidade(locDados, "RJ", locMdi.mnuAnexosTCERJ_2017)
                            Dim locId = locDados.ComId("ANEXO", "TP_ORIGEM, NM_ARQUIVO, DS_ARQUIVO, DT_INCLUSAO, CD_USUARIO", "TCERJ", "REMESSA DE TESTE.PDF", New Byte(2047) {}, Today, Sessao.UsuarioTeste)
                            ' The window is modal: a timer of the screens' thread reads it, deletes the
                            ' attachment as the user does (row picked, Excluir, Yes) and closes it.
                            Dim locVigia As New Timer With {.Interval = 100}
                            AddHandler locVigia.Tick, Sub()
                                                          Dim locJanela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Anexos das remessas ao TCE-RJ" AndAlso f.Visible)
                                                          If locJanela Is Nothing Then Exit Sub
                                                          locVigia.Stop()
                                                          Dim locLista = locJanela.Controls.OfType(Of ListView)().First()
                                                          Dim locItem = locLista.Items.Cast(Of ListViewItem)().First(Function(i) CInt(i.Tag) = locId)
                                                          locAntes = locItem.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
                                                          locItem.Selected = True
                                                          Dim locBotoes = locJanela.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)()
                                                          locBotoes.First(Function(b) b.Text = "Excluir").PerformClick()
                                                          locDepois = locLista.Items.Cast(Of ListViewItem)().Count(Function(i) CInt(i.Tag) = locId)
                                                          locBotoes.First(Function(b) b.Text = "Fechar").PerformClick()
                                                      End Sub
                            Dim locInicio = Sessao.Mensagens.Count
                            locVigia.Start()
                            locMdi.mnuAnexosTCERJ_2017.PerformClick()
                            locVigia.Dispose()
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locRestantes = Cadastros.Valor("SELECT COUNT(*) FROM ANEXO WHERE ID = @p0", locId)
                        End Sub)

        Assert.Equal({"REMESSA DE TESTE.PDF", Today.ToString("dd/MM/yyyy"), CStr(Sessao.UsuarioTeste), "2,0 KB"}, locAntes)
        Assert.Equal({"Confirma a exclusão do anexo REMESSA DE TESTE.PDF?"}, locMensagens)
        Assert.Equal(0, locDepois)
        Assert.Equal(0L, CLng(locRestantes))
    End Sub

End Class
