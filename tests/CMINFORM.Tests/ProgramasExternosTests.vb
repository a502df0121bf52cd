Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Relatórios > Prestação de Contas > TCE-ES (mnuTCEES_Configura, mnuTCEES_Geracao, an entity of ES) and Consultas >
''' Módulo Tributário (mnuModuloTributario) start programs of other systems (IAES.EXE, CONSULTA.EXE)
''' that are not here: each says so with the code's message.
''' </summary>
Public Class ProgramasExternosTests

    <Fact>
    Public Sub CadaEntradaDizQueSeuProgramaNaoEstaAqui()
        Dim locMensagens As New List(Of String)
        Dim locPasta As String = ""
        Dim locConsulta As String = IO.Path.Combine(IO.Path.GetTempPath(), "cminform_tributario")
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        locPasta = SULibrary.modSULIB.supCaminhoAplicacao()
                        Using locDados As New Cadastros()
                        Sessao.Entidade(locDados, "ES", locMdi.mnuTCEES_Configura, locMdi.mnuTCEES_Geracao)
                        Dim locInicio = Sessao.Mensagens.Count
                        locMdi.mnuTCEES_Configura.PerformClick()
                        Application.DoEvents()
                        locMdi.mnuTCEES_Geracao.PerformClick()
                        Application.DoEvents()
                        ' The folder of CONSULTA.EXE, as the user gave it before (ARCETIL.INI beside the program).
                        Dim locIni = IO.Path.Combine(VisualBasic6_Support.App6.Path, "ARCETIL.INI")
                        IO.File.WriteAllText(locIni, "[EXECUTAVEL]" & vbLf & "PATH=" & locConsulta & vbLf)
                        Try
                            locMdi.mnuModuloTributario.PerformClick()
                            Application.DoEvents()
                        Finally
                            IO.File.Delete(locIni)
                        End Try
                        locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                        End Using
                    End Sub)

        Assert.Equal({"O programa de geração dos arquivos do TCE-ES (IAES.EXE) não foi encontrado em " & locPasta & ".",
                      "O programa de geração dos arquivos do TCE-ES (IAES.EXE) não foi encontrado em " & locPasta & ".",
                      "Programa não encontrado: " & locConsulta & "\CONSULTA.EXE"}, locMensagens.ToArray())
    End Sub

End Class
