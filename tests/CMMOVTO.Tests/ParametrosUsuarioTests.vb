Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros do Usuário (mnuParamUsuario: the status bar's storeroom panel opens
''' FrmParametrosUsuario): the default storeroom, órgão and project typed in are saved in the user's
''' profile and shown in the status bar.
''' </summary>
Public Class ParametrosUsuarioTests

    ''' <summary>Opens the screen with a click on the status bar's storeroom panel (Mono's PerformClick leaves the strip's ItemClicked out).</summary>
    Private Shared Function AbreParametrosUsuario() As Torravo.CM.FrmParametrosUsuario
        Dim locBarra = Torravo.CM.My.MyProject.Forms.mdiPrincipal.stbMDI
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(locBarra, {New ToolStripItemClickedEventArgs(locBarra.Items("Almox"))})
        Programa.ProcessaEventos()
        Return Torravo.CM.My.MyProject.Forms.FrmParametrosUsuario
    End Function

    ''' <summary>Runs parTeste with a new Cadastros, then gives the user's profile and defaults back as they were.</summary>
    Private Shared Sub ComPerfilRestaurado(parTeste As Action(Of Cadastros))
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locUsuario As Integer = SULibrary.modSULIB.glbCdUsuario
                                  Dim locAntes = Cadastros.Linhas("SELECT dsChave, dsValor FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global'", locUsuario)
                                  Dim locPadroes = {CM.Comum.modCMLIB.glbcdAlmoxarifadoPadrao, CM.Comum.modCMLIB.glbcdOrgaoPadrao, CM.Comum.modCMLIB.glbcdProjetoPadrao}
                                  Try
                                      parTeste(locCadastros)
                                  Finally
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global'", locUsuario)
                                      For Each locLinha In locAntes
                                          SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PerfilUsuario (cdUsuario, dsSecao, dsChave, dsValor) VALUES (@p0, 'global', @p1, @p2)", locUsuario, locLinha.Split("|"c)(0), locLinha.Split("|"c)(1))
                                      Next
                                      CM.Comum.modCMLIB.glbcdAlmoxarifadoPadrao = locPadroes(0)
                                      CM.Comum.modCMLIB.glbcdOrgaoPadrao = locPadroes(1)
                                      CM.Comum.modCMLIB.glbcdProjetoPadrao = locPadroes(2)
                                      CM.Comum.modCMLIB.glbPerfil.Inicializa(locUsuario, "global")
                                      Torravo.CM.My.MyProject.Forms.mdiPrincipal.Atualiza_StatusBar()
                                  End Try
                              End Sub)
    End Sub

    ''' <summary>Types the default storeroom, órgão and project into the screen and saves them, which closes it; returns the screen's messages.</summary>
    Private Shared Function GravaPadroes(parAlmox As Integer, parOrgao As Integer, parProjeto As Integer) As List(Of String)
        Using locMensagens As New Mensagens()
            Dim locTela = AbreParametrosUsuario()
            Assert.True(locTela.Visible)
            Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox),
                               locTela.mskcdLocalReduzido, CStr(parOrgao), locTela.mskcdProjeto, CStr(parProjeto),
                               locTela.mskcdAlmoxarifado)
            Telas.Clica(locTela, "Grava")
            Assert.False(locTela.Visible)
            Return locMensagens.Textos
        End Using
    End Function

    <Fact>
    Public Sub SavesTheUsersDefaultStoreroomOrgaoAndProject()
        ComPerfilRestaurado(Sub(locCadastros)
                                Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                Dim locOrgao As Integer = locCadastros.Orgao()
                                Dim locProjeto As Integer = locCadastros.Projeto()
                                Assert.Empty(GravaPadroes(locAlmox, locOrgao, locProjeto))
                                Assert.Equal({"Almoxarifado_padrao|" & locAlmox, "Orgao_padrao|" & locOrgao, "Projeto_Padrao|" & locProjeto},
                                             Cadastros.Linhas("SELECT dsChave, dsValor FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = 'global' ORDER BY dsChave", SULibrary.modSULIB.glbCdUsuario))
                                Assert.Equal("Almoxarifado: " & locAlmox & "-Almoxarifado de teste", Torravo.CM.My.MyProject.Forms.mdiPrincipal.stbMDI.Panels.Item("Almox").Text)
                            End Sub)
    End Sub

    ''' <summary>The default órgão saved in the screen shows, when it opens again, as its code and name, without the órgão's kind.</summary>
    <Fact>
    Public Sub ShowsTheDefaultOrgaoByItsCodeAndName()
        ComPerfilRestaurado(Sub(locCadastros)
                                Dim locOrgao As Integer = locCadastros.Orgao()
                                Assert.Empty(GravaPadroes(locCadastros.Almoxarifado(), locOrgao, locCadastros.Projeto()))
                                Using New Mensagens()
                                    Dim locTela = AbreParametrosUsuario()
                                    Assert.Equal("T" & locOrgao & " Órgão de teste", locTela.mskcdLocalReduzido.Description)
                                    locTela.Close()
                                End Using
                            End Sub)
    End Sub

End Class
