Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Prestação de contas > TCE-ES: Configuração (mnuTCEES_Configura) and Geração
''' (mnuTCEES_Geracao) start the outside program IAES.EXE from the system's folder; Consultas >
''' Módulo Tributário (mnuModuloTributario) starts CONSULTA.EXE from the folder kept in ARCETIL.INI.
''' Neither program is here: each entry gives its message. The TCE-ES entries are enabled only for
''' an entity of Espírito Santo, which the tests' entity is not: the test runs their handlers as
''' the entries' Click does.
''' </summary>
Public Class ProgramasExternosTCEESTests

    <Fact>
    Public Sub DizemQueOProgramaNaoFoiEncontrado()
        Dim locMensagens As String() = Nothing
        Dim locPasta As String = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        locPasta = SULibrary.modSULIB.supCaminhoAplicacao()
                        Dim locIni = IO.Path.Combine(locPasta, "ARCETIL.INI")
                        Dim locInicio = Sessao.Mensagens.Count
                        locMdi.Controlador.mnuMenu = locMdi.mnuTCEES_Configura
                        locMdi.Controlador.mnuTCEES_Configura_Click()
                        locMdi.Controlador.mnuMenu = locMdi.mnuTCEES_Geracao
                        locMdi.Controlador.mnuTCEES_Geracao_Click()
                        IO.File.WriteAllText(locIni, "[EXECUTAVEL]" & vbCrLf & "PATH=/tmp/TRIBUTARIO" & vbCrLf)
                        Try
                            locMdi.mnuModuloTributario.PerformClick()
                            Application.DoEvents()
                        Finally
                            IO.File.Delete(locIni)
                        End Try
                        locMensagens = Sessao.MensagensDesde(locInicio)
                    End Sub)

        Dim locIAES = "O programa de geração dos arquivos do TCE-ES (IAES.EXE) não foi encontrado em " & locPasta & "."
        Assert.Equal({locIAES, locIAES, "Programa não encontrado: /tmp/TRIBUTARIO\CONSULTA.EXE"}, locMensagens)
    End Sub

End Class
