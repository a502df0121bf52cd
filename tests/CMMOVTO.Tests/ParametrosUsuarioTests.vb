Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros do Usuário (mnuParamUsuario: the status bar's storeroom panel opens
''' FrmParametrosUsuario): the default storeroom, órgão and project typed in are saved in the user's
''' profile and shown in the status bar.
''' </summary>
Public Class ParametrosUsuarioTests

    <Fact>
    Public Sub SavesTheUsersDefaultStoreroomOrgaoAndProject()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Dim locUsuario As Integer = SULibrary.modSULIB.glbCdUsuario
                             Dim locAntes = Cadastros.Linhas("SELECT dsChave, dsValor FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global'", locUsuario)
                             Dim locPadroes = {CM.Comum.modCMLIB.glbcdAlmoxarifadoPadrao, CM.Comum.modCMLIB.glbcdOrgaoPadrao, CM.Comum.modCMLIB.glbcdProjetoPadrao}
                             Using locCadastros As New Cadastros()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locOrgao As Integer = locCadastros.Orgao()
                                 Dim locProjeto As Integer = locCadastros.Projeto()
                                 Try
                                     Using locMensagens As New Mensagens()
                                         ' A click on the panel (Mono's PerformClick leaves the strip's ItemClicked out).
                                         GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                             Invoke(locMdi.stbMDI, {New ToolStripItemClickedEventArgs(locMdi.stbMDI.Items("Almox"))})
                                         Programa.ProcessaEventos()
                                         Dim locTela = Torravo.CM.My.MyProject.Forms.FrmParametrosUsuario
                                         Assert.True(locTela.Visible)
                                         Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                            locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdProjeto, CStr(locProjeto),
                                                            locTela.mskcdAlmoxarifado)
                                         Telas.Clica(locTela, "Grava")
                                         Assert.Empty(locMensagens.Textos)
                                         Assert.False(locTela.Visible)
                                     End Using
                                     Assert.Equal({"Almoxarifado_padrao|" & locAlmox, "Orgao_padrao|" & locOrgao, "Projeto_Padrao|" & locProjeto},
                                                  Cadastros.Linhas("SELECT dsChave, dsValor FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global' ORDER BY dsChave", locUsuario))
                                     Assert.Equal("Almoxarifado: " & locAlmox & "-Almoxarifado de teste", locMdi.stbMDI.Panels.Item("Almox").Text)
                                 Finally
                                     ' The user's profile and defaults as they were.
                                     SULibrary.modSUSQL.supExecutaParametros("DELETE FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global'", locUsuario)
                                     For Each locLinha In locAntes
                                         SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PerfilUsuario (cdUsuario, dsSecao, dsChave, dsValor) VALUES (@p0, 'global', @p1, @p2)", locUsuario, locLinha.Split("|"c)(0), locLinha.Split("|"c)(1))
                                     Next
                                     CM.Comum.modCMLIB.glbcdAlmoxarifadoPadrao = locPadroes(0)
                                     CM.Comum.modCMLIB.glbcdOrgaoPadrao = locPadroes(1)
                                     CM.Comum.modCMLIB.glbcdProjetoPadrao = locPadroes(2)
                                     CM.Comum.modCMLIB.glbPerfil.Inicializa(locUsuario, "global")
                                     locMdi.Atualiza_StatusBar()
                                 End Try
                             End Using
                         End Sub)
    End Sub

    ''' <summary>The screen opens showing the user's default órgão as its code and name, without the órgão's kind.</summary>
    <Fact>
    Public Sub ShowsTheDefaultOrgaoByItsCodeAndName()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Dim locPadrao = CM.Comum.modCMLIB.glbcdOrgaoPadrao
                             Using locCadastros As New Cadastros()
                                 Dim locOrgao As Integer = locCadastros.Orgao()
                                 CM.Comum.modCMLIB.glbcdOrgaoPadrao = locOrgao
                                 Try
                                     Using New Mensagens()
                                         GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                             Invoke(locMdi.stbMDI, {New ToolStripItemClickedEventArgs(locMdi.stbMDI.Items("Almox"))})
                                         Programa.ProcessaEventos()
                                         Dim locTela = Torravo.CM.My.MyProject.Forms.FrmParametrosUsuario
                                         Assert.Equal("T" & locOrgao & " Órgão de teste", locTela.mskcdLocalReduzido.Description)
                                         locTela.Close()
                                     End Using
                                 Finally
                                     CM.Comum.modCMLIB.glbcdOrgaoPadrao = locPadrao
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
