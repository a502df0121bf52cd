Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Integração GARMETIX SP: the integration ticked in frmIntegracaoSPcetil with the folder of
''' the SP system's SPcetil.INI is kept (IntegraParametrosCMSP) with the screen's message, and shown
''' again when the screen opens; a folder without SPcetil.INI is refused with the screen's message.
''' </summary>
Public Class IntegracaoSPTests

    Private Shared Function Grava(parPasta As String) As List(Of String)
        Using locMensagens As New Mensagens()
            Dim locTela = Telas.Abre("mnuIntegraSP")
            DirectCast(Telas.Campo(locTela, "chkUtilizaIntegracao"), CheckBox).Checked = True
            Programa.ProcessaEventos()
            Telas.Digita(locTela, "txtdsCaminho", parPasta)
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    <Fact>
    Public Sub KeepsTheFolderOfTheSpSystem()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locAntes = Telas.Linhas("SELECT idIntegracao, dsCaminho FROM IntegraParametrosCMSP")
                             Dim locPasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "cm-teste-sp-" & Process.GetCurrentProcess().Id)
                             IO.Directory.CreateDirectory(locPasta)
                             ' The SP system's INI points at a database, as GARTATOR.INI does.
                             IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GARTATOR.INI"), IO.Path.Combine(locPasta, "SPcetil.INI"), True)
                             Try
                                 Assert.Equal({"Arquivo SPcetil.INI não encontrado em " & locPasta & "-nao.", "Dados gravados com sucesso."}, Grava(locPasta & "-nao").Concat(Grava(locPasta)))
                                 Assert.Equal({"2|" & locPasta}, Telas.Linhas("SELECT idIntegracao, dsCaminho FROM IntegraParametrosCMSP"))
                                 Dim locTela = Telas.Abre("mnuIntegraSP")
                                 Assert.True(DirectCast(Telas.Campo(locTela, "chkUtilizaIntegracao"), CheckBox).Checked)
                                 Assert.Equal(locPasta, Telas.Campo(locTela, "txtdsCaminho").Text)
                                 locTela.Close()
                             Finally
                                 IO.Directory.Delete(locPasta, True)
                                 Telas.Executa("DELETE FROM IntegraParametrosCMSP")
                                 For Each locLinha In locAntes
                                     Telas.Executa("INSERT INTO IntegraParametrosCMSP (idIntegracao, dsCaminho) VALUES (@p0, @p1)", CInt(locLinha.Split("|"c)(0)), locLinha.Split("|"c)(1))
                                 Next
                             End Try
                         End Sub)
    End Sub

End Class
