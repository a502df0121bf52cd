Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The entries of CMMOVTO's Suporte, Ajuda and Movimento menus that hand on to the framework or to
''' outside programs: the last report, the code's own message where its program or file is not
''' here, and the return to the main module.
''' </summary>
Public Class SuporteTests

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

    ''' <summary>
    ''' Voltar (menu) and Retorna ao Módulo Principal (button bar) give the window back to the main
    ''' module only while it runs; with none running (it stops at the licence check here) the
    ''' movements window stays as it is, without a message.
    ''' </summary>
    <Fact>
    Public Sub VoltarKeepsTheWindowWithoutTheMainModule()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Using locMensagens As New Mensagens()
                                 locMdi.mnuVoltar.PerformClick()
                                 Programa.ProcessaEventos()
                                 locMdi.sbbButtonBar.Buttons("Retorna ao Módulo Principal").PerformClick()
                                 Programa.ProcessaEventos()
                                 Assert.Empty(locMensagens.Textos)
                             End Using
                             Assert.True(locMdi.Visible)
                             Assert.Equal(FormWindowState.Normal, locMdi.WindowState)
                         End Sub)
    End Sub

End Class
