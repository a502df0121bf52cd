Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Agendamento de Recálculo: frmAgeRec shows no schedule (SQL Server Agent's stand-in has no
''' job) and Grava of a daily schedule stops at the screen's message that the agent is not running;
''' while the integration with the accounting system is on, Grava refuses with its own message first.
''' </summary>
Public Class AgendamentoTests

    <Fact>
    Public Sub SchedulingStopsWhileTheAgentIsNotRunning()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locMensagens As New Mensagens()
                                 Dim locTela = Telas.Abre("mnuAgendamento")
                                 Assert.Equal("", Telas.Campo(locTela, "txtHistorico").Text)
                                 Assert.False(Telas.Barra(locTela).Buttons("Exclui").Enabled)
                                 DirectCast(Telas.Campo(locTela, "optDiario"), RadioButton).Checked = True
                                 Telas.Digita(locTela, "mskHora", "2330")
                                 Telas.Clica(locTela, "Grava")
                                 Assert.Equal({"Para que o agendamento do Recálculo de Movimento seja possível é necessário que o Microsoft SQLSERVER AGENT esteja em execução." & vbCr & "Operação Cancelada."}, locMensagens.Textos)

                                 ' With the accounting integration on, the recalculation is not scheduled at all.
                                 locMensagens.Textos.Clear()
                                 Dim locUG As Integer = Telas.Proximo("ParametrosIntegracaoCMCP", "cdUnidadeGestora", 9000)
                                 Telas.Executa("INSERT INTO ParametrosIntegracaoCMCP (dtExercicio, cdUnidadeGestora, dsCaminho, idIntegracao) VALUES (2096, @p0, ' ', 2)", locUG)
                                 Try
                                     Telas.Clica(locTela, "Grava")
                                 Finally
                                     Telas.Executa("DELETE FROM ParametrosIntegracaoCMCP WHERE cdUnidadeGestora = @p0", locUG)
                                 End Try
                                 Assert.Single(locMensagens.Textos)
                                 Assert.StartsWith("Atenção! Não é permitida a realização do recálculo de movimento enquanto a integração com a contabilidade estiver Ativa.", locMensagens.Textos(0))
                                 locTela.Close()
                             End Using
                         End Sub)
    End Sub

End Class
