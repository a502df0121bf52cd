Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Voltar (mnuVoltar) and the toolbar's Retorna ao Módulo Principal (mnuRetorna) with the manager
''' that started the module running (another instance of the system, its main window handed on as
''' supChamaModulo does): each hands back to it without a message (the module's window minimised
''' and the manager's brought forward, which Xvfb without a window manager does not show; a manager
''' not found gives 'Process ... was not found').
''' </summary>
Public Class VoltarTests

    <Fact>
    Public Sub VoltarAndRetornaHandBackToTheRunningManager()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Dim locArquivo = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CM_" & Torravo.CM.modRotinas.glbGenericas.CodigoIdentificadorSistema & ".pid")
                             Dim locAnterior As String = If(IO.File.Exists(locArquivo), IO.File.ReadAllText(locArquivo), Nothing)
                             ' The manager: another process of the same program, registered as the instance before this one.
                             Using locGerenciador = Process.Start(New ProcessStartInfo("sh", "-c ""sleep 60; true"" " & IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))) With {.UseShellExecute = False})
                                 Try
                                     Environment.SetEnvironmentVariable("SULIB_JANELA_PAI", locGerenciador.Id & "|CM - Principal - " & Torravo.CM.modRotinas.glbGenericas.NomeCliente)
                                     IO.File.WriteAllText(locArquivo, CStr(locGerenciador.Id))
                                     Using locMensagens As New Mensagens()
                                         locMdi.mnuVoltar.PerformClick()
                                         Programa.ProcessaEventos()
                                         locMdi.sbbButtonBar.Buttons("Retorna ao Módulo Principal").PerformClick()
                                         Programa.ProcessaEventos()
                                         Assert.Empty(locMensagens.Textos)
                                     End Using
                                 Finally
                                     locMdi.WindowState = FormWindowState.Normal
                                     Environment.SetEnvironmentVariable("SULIB_JANELA_PAI", Nothing)
                                     locGerenciador.Kill()
                                     If locAnterior Is Nothing Then IO.File.Delete(locArquivo) Else IO.File.WriteAllText(locArquivo, locAnterior)
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
