Imports Xunit

''' <summary>
''' Checks the main MDI window and the access log written when a screen opens; both tests start a
''' session and run inside Programa.Executa without creating data of their own.
''' </summary>
Public Class MdiPrincipalTests

    <Fact>
    Public Sub MainWindowOpensWithItsMenu()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Assert.True(locMdi.Visible)
                             Assert.True(locMdi.IsMdiContainer)
                             ' One menu entry must be enabled, the other only present.
                             Assert.True(Telas.Menu("mnuImplantaSaldo").Enabled)
                             Assert.NotNull(Telas.Menu("mnuDigNota"))
                         End Sub)
    End Sub

    ''' <summary>Opening a screen from its menu entry (Alteração de Requisição Pendente) writes one entry of the access log.</summary>
    <Fact>
    Public Sub OpeningAScreenLogsItsMenuEntryOnce()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Counted before and after, since earlier runs may have left entries
                             ' for the same menu name.
                             Dim locAntes As Integer = CInt(Telas.Valor("SELECT COUNT(*) FROM sulib_log WHERE nmmenu = @p0", "mnuAltReqPen"))
                             Using New Mensagens()
                                 ' Opening and closing at once is enough to write the entry.
                                 Telas.Abre("mnuAltReqPen").Close()
                             End Using
                             Assert.Equal(locAntes + 1, CInt(Telas.Valor("SELECT COUNT(*) FROM sulib_log WHERE nmmenu = @p0", "mnuAltReqPen")))
                         End Sub)
    End Sub

End Class
