Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The entries of the Suporte and Ajuda menus that hand on to the framework or to outside programs:
''' each gives what the code sets out to give (the connections window, a new sign-in, the news, the
''' last report, or the code's own message where its program or file is not here).
''' </summary>
Public Class SuporteTests

    ''' <summary>Conexões ao Servidor de Dados lists the program's connection (server and database, no password).</summary>
    <Fact>
    Public Sub ConexoesListsTheProgramsConnection()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locTexto As String = Nothing
                             Programa.NaTelaModal(Of SULibrary.frmSUJanelaSistema)(Sub() Telas.Menu("mnuConexaoServidorDados").PerformClick(),
                                                                                  Sub(locTela)
                                                                                      Assert.Equal("Conexões com Servidores de Dados", locTela.Text)
                                                                                      locTexto = locTela.Controls.OfType(Of Label)().Single().Text
                                                                                  End Sub)
                             Assert.StartsWith("CM: ", locTexto)
                             Assert.Contains("127.0.0.1", locTexto)
                             Assert.DoesNotContain("PWD", locTexto.ToUpperInvariant())
                         End Sub)
    End Sub

    ''' <summary>Troca de Usuário closes the screens, opens the database again and signs in the user typed.</summary>
    <Fact>
    Public Sub TrocaDeUsuarioSignsInAnotherUser()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locAntes As Integer = SULibrary.modSULIB.glbCdUsuario
                             Dim locUsuario As Integer = Telas.Proximo("Usuario", "cdUsuario")
                             Telas.Executa("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, 'ttu', 'Teste Troca Usuario')", locUsuario)
                             Try
                                 Dim locAberta = Telas.Abre("mnuUnidadeMedida")
                                 Programa.NaTelaModal(Of SULibrary.frmSUSenha)(Sub() Telas.Menu("mnuReinicializa").PerformClick(),
                                                                              Sub(locTela)
                                                                                  locTela.Controls.OfType(Of TextBox)().Single().Text = CStr(locUsuario)
                                                                                  DirectCast(locTela.AcceptButton, Button).PerformClick()
                                                                              End Sub)
                                 Assert.True(locAberta.IsDisposed OrElse Not locAberta.Visible)
                                 Assert.Equal(locUsuario, SULibrary.modSULIB.glbCdUsuario)
                                 Assert.Equal("Teste Troca Usuario", Telas.Valor("SELECT nmCompletoUsuario FROM Usuario WHERE cdUsuario = @p0", locUsuario))
                             Finally
                                 SULibrary.modSULIB.glbCdUsuario = locAntes
                                 Telas.Executa("DELETE FROM Usuario WHERE cdUsuario = @p0", locUsuario)
                             End Try
                         End Sub)
    End Sub

    ''' <summary>Novidades shows the news file beside the program, or says there is none for the version.</summary>
    <Fact>
    Public Sub NovidadesShowsTheNewsOfTheVersion()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locArquivo As String = IO.Path.Combine(SULibrary.modSULIB.supCaminhoAplicacao(), "NovidadesCM.xml")
                             Dim locVersao As String = [AS].Comum.clsVersaoSistema.CompletaFormatada
                             Using locMensagens As New Mensagens()
                                 Telas.Menu("mnuNovidades").PerformClick()
                                 Programa.ProcessaEventos()
                                 IO.File.WriteAllText(locArquivo, "<novidades><item>Teste: nova consulta de saldos.</item></novidades>")
                                 Try
                                     Telas.Menu("mnuNovidades").PerformClick()
                                     Programa.ProcessaEventos()
                                 Finally
                                     IO.File.Delete(locArquivo)
                                 End Try
                                 Assert.Equal({"Não há novidades registradas para esta versão (" & locVersao & ").",
                                               "Novidades da versão " & locVersao & vbCrLf & vbCrLf & "Teste: nova consulta de saldos." & Environment.NewLine}, locMensagens.Textos)
                             End Using
                         End Sub)
    End Sub

    ''' <summary>Visualização de Relatórios shows the last report printed (its pages, from the file the printing wrote).</summary>
    <Fact>
    Public Sub VisualizacaoShowsTheLastReport()
        Programa.IniciaSessao()
        Programa.Executa(AddressOf Telas.ConfereVisualizacao)
    End Sub

    ''' <summary>Calculadora and Ajuda do CM: CALC.EXE and the help file are not here; each gives the code's own message.</summary>
    <Fact>
    Public Sub CalculadoraAndAjudaSayTheirProgramOrFileIsNotHere()
        Programa.IniciaSessao()
        Programa.Executa(Sub() Assert.Equal({"O arquivo CALC.EXE não foi encontrado !", "Arquivo de ajuda não encontrado."}, Telas.MensagensDoMenu("mnuCalculadora", "mnuAjudaSistema")))
    End Sub

    ''' <summary>Licença de Uso: the licence screen configures nothing; the licence stays refused and no restart notice is given.</summary>
    <Fact>
    Public Sub LicencaStaysRefused()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locMensagens As New Mensagens()
                                 Programa.NaTelaModal(Of SULibrary.frmSUJanelaSistema)(Sub() Telas.Menu("mnuLicencaUso").PerformClick(),
                                                                                      Sub(locTela) Assert.Equal("Licença de Uso", locTela.Text))
                                 Programa.ProcessaEventos()
                                 Assert.Empty(locMensagens.Textos)
                                 Assert.False(SULibrary.modSULIB.supVerificaLicencaUso(True, False))
                                 Assert.Equal({"Licença de uso não encontrada ou inválida." & vbCrLf & "Não é possível utilizar o sistema."}, locMensagens.Textos)
                             End Using
                         End Sub)
    End Sub

    ''' <summary>Exclusão de Fornecedores sem CPF/CNPJ was offered until 29/01/2018: the code hides and disables it.</summary>
    <Fact>
    Public Sub ExclusaoDeFornecedoresIsHiddenAndDisabled()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locItem = Telas.Menu("mnuExclusaoFornecedor")
                             Assert.False(locItem.Available)
                             Assert.False(locItem.Enabled)
                         End Sub)
    End Sub

End Class
