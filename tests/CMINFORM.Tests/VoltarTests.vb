Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Consultas > Voltar (mnuVoltar) and the toolbar's Retorna ao Módulo Principal (mnuRetorna): with
''' the manager that started the module running (another instance of the system, its main window
''' handed on as supChamaModulo does), the module hands back to it (its window minimised, the
''' manager's brought forward, which Xvfb without a window manager does not show) without a message;
''' alone, nothing happens. The module stays open either way.
''' </summary>
Public Class VoltarTests

    <Fact>
    Public Sub VoltarDevolveAoGerenciadorSemMensagem()
        Dim locMensagens As String() = Nothing
        Dim locAberto As Boolean
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Dim locArquivo = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CM_" & Torravo.CM.modRotinas.glbGenericas.CodigoIdentificadorSistema & ".pid")
                        Dim locAnterior As String = If(IO.File.Exists(locArquivo), IO.File.ReadAllText(locArquivo), Nothing)
                        Dim locInicio = Sessao.Mensagens.Count
                        Try
                            IO.File.Delete(locArquivo)
                            locMdi.mnuVoltar.PerformClick()
                            Application.DoEvents()

                            ' The manager: another process of the same program, registered as the instance before this one.
                            Using locGerenciador = Process.Start(New ProcessStartInfo("sh", "-c ""sleep 60; true"" " & IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))) With {.UseShellExecute = False})
                                Try
                                    Environment.SetEnvironmentVariable("SULIB_JANELA_PAI", locGerenciador.Id & "|CM - Principal - " & Torravo.CM.modRotinas.glbGenericas.NomeCliente)
                                    IO.File.WriteAllText(locArquivo, CStr(locGerenciador.Id))
                                    locMdi.mnuVoltar.PerformClick()
                                    Application.DoEvents()
                                    locMdi.sbbButtonBar.Buttons("Retorna ao Módulo Principal").PerformClick()
                                    Application.DoEvents()
                                    locMdi.WindowState = FormWindowState.Normal
                                Finally
                                    Environment.SetEnvironmentVariable("SULIB_JANELA_PAI", Nothing)
                                    locGerenciador.Kill()
                                End Try
                            End Using
                        Finally
                            If locAnterior Is Nothing Then IO.File.Delete(locArquivo) Else IO.File.WriteAllText(locArquivo, locAnterior)
                        End Try
                        locMensagens = Sessao.MensagensDesde(locInicio)
                        locAberto = Application.OpenForms.Cast(Of Form)().Contains(locMdi) AndAlso locMdi.Visible
                    End Sub)

        Assert.Empty(locMensagens)
        Assert.True(locAberto)
    End Sub

End Class
