Imports Xunit

''' <summary>
''' Suporte\Integração GARMETIX CP: frmIntegracaoCP lists the integration of each year and management
''' unit; a double click switches one off (or on) and Grava keeps it, with the screen's message. It is
''' not switched on while a warehouse is not blocked up to 12/2012, with the screen's message.
''' </summary>
Public Class IntegracaoCPTests

    ''' <summary>
    ''' This is the dtExercicio of every parameter row Alterna inserts, and it is also the value
    ''' matched in the grid line's prefix.
    ''' </summary>
    Private Const EXERCICIO As Integer = 2095

    ''' <summary>
    ''' Alterna inserts a parameter row with the given idIntegracao for a fresh management unit. It
    ''' then double-clicks column 4 of that row's grid line and saves. It returns the screen's
    ''' messages followed by the stored idIntegracao as text. The row is deleted again in the
    ''' Finally.
    ''' </summary>
    Private Shared Function Alterna(parIdIntegracao As Integer) As List(Of String)
        Dim locUG As Integer = Telas.Proximo("ParametrosIntegracaoCMCP", "cdUnidadeGestora", 9000)
        Telas.Executa("INSERT INTO ParametrosIntegracaoCMCP (dtExercicio, cdUnidadeGestora, dsCaminho, idIntegracao) VALUES (@p0, @p1, '/tmp/cm-teste-cp', @p2)", EXERCICIO, locUG, parIdIntegracao)
        Try
            Using Telas.Parametros("inAtualizouMovimento8Decimais", "-1")
                Using locMensagens As New Mensagens()
                    Dim locTela = Telas.Abre("mnuIntegraCP")
                    Dim locGrade = Telas.Grade(locTela, "trgIntegracao")
                    Dim locLinha As Integer = Telas.Celulas(locGrade).FindIndex(Function(l) l.StartsWith(locUG & "|" & EXERCICIO & "|/tmp/cm-teste-cp|")) + 1
                    Assert.True(locLinha > 0)
                    Telas.DuploClique(locGrade, locLinha, 4)
                    Telas.Clica(locTela, "Grava")
                    locTela.Close()
                    ' The messages and the stored value are both read before the Using ends.
                    Return locMensagens.Textos.Concat({CStr(Telas.Valor("SELECT idIntegracao FROM ParametrosIntegracaoCMCP WHERE cdUnidadeGestora = @p0", locUG))}).ToList()
                End Using
            End Using
        Finally
            Telas.Executa("DELETE FROM ParametrosIntegracaoCMCP WHERE cdUnidadeGestora = @p0", locUG)
        End Try
    End Function

    <Fact>
    Public Sub SwitchesTheIntegrationOfAYearOff()
        Programa.IniciaSessao()
        ' Worked example: starting from idIntegracao 2, one double click and Grava store 1, with
        ' the success message.
        Programa.Executa(Sub() Assert.Equal({"Dados gravados com sucesso.", "1"}, Alterna(2)))
    End Sub

    <Fact>
    Public Sub DoesNotSwitchItOnWhileAWarehouseIsNotBlocked()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             ' The new warehouse gets no blocking data, which is what makes
                             ' switching the integration on refused.
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, 'Teste Integracao livre')", locAlmoxarifado)
                             Try
                                 ' Starting from 1, the refusal message is shown and idIntegracao
                                 ' stays at 1.
                                 Assert.Equal({"Para realizar a integração com a contabilidade é necessário que todos os Almoxarifados estejam bloqueados a partir de 12/2012. ", "1"}, Alterna(1))
                             Finally
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                             End Try
                         End Sub)
    End Sub

End Class
