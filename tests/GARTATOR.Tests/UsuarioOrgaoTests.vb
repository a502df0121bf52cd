Imports Xunit

''' <summary>
''' Tabelas\Usuário X Órgão Requisitante: the user typed into frmUsuarioOrgao lists the órgãos; a
''' double click on the access of an órgão releases it with those below it, the full consultation
''' box is ticked, and Grava keeps them in UsuarioOrgao and UsuarioPermissao; without control of the
''' órgãos by year, the released órgãos of the current year come back released.
''' </summary>
Public Class UsuarioOrgaoTests

    ''' <summary>
    ''' It releases the secretaria and saves, then types the same user again so the grid is rebuilt;
    ''' both órgãos, stored with the current year as dtAno, must come back as SIM while
    ''' inControlaOrgaoAno is 0.
    ''' </summary>
    <Fact>
    Public Sub ShowsTheReleasedOrgaosAgainWithoutControlByYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUsuario As Integer = Telas.Proximo("Usuario", "cdUsuario")
                             ' locReduzido is the first of consecutive cdLocalReduzido values: the
                             ' secretaria takes it and the setor locReduzido + 1, and the expected
                             ' grid rows below are built from them.
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             Telas.Executa("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, 'tuo', 'Teste Usuario Orgao')", locUsuario)
                             ' The snapshot is taken before anything is saved, so the Finally
                             ' deletes only permission rows whose user was not already there.
                             Dim locPermissoes = Telas.Linhas("SELECT cdUsuario FROM UsuarioPermissao")
                             ' The Finally runs even when an assertion fails, so a failed run
                             ' leaves no test user, link or órgão behind.
                             Try
                                 ' The mask #.## puts a one-digit first level before a two-digit
                                 ' second one, matching '7' at nrNivel 1 and '701' at nrNivel 2.
                                 Using Telas.Parametros("dsMascaraLocalizacao", "#.##", "inControlaOrgaoAno", "0")
                                     ' The Localização screen writes the current year into the órgãos it saves.
                                     Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, inNatureza, nrNivel) VALUES (@p0, @p1, '7', 'Teste UO secretaria', 'S', 1), (@p0 + 1, @p1, '701', 'Teste UO setor', 'A', 2)", locReduzido, CM.Comum.modCMLIB.glbdtAnoCorrente)
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuUsuarioOrgao")
                                         Telas.Digita(locTela, "mskcdUsuario", CStr(locUsuario))
                                         Dim locGrade = Telas.Grade(locTela, "trgOrgaos")
                                         ' Each grid row reads code|reduced
                                         ' code|description|access; the list index plus one is the
                                         ' row number DuploClique takes, and a missing row gives
                                         ' 0, which the next assert rejects.
                                         Dim locSecretaria As Integer = Telas.Celulas(locGrade).IndexOf("7|" & locReduzido & "|Teste UO secretaria|NÃO") + 1
                                         ' On failure the message lists every grid row, one per
                                         ' line.
                                         Assert.True(locSecretaria > 0, String.Join(vbLf, Telas.Celulas(locGrade)))
                                         ' Column 4 is the access field; a double click on the
                                         ' secretaria releases it together with the órgãos under
                                         ' it.
                                         Telas.DuploClique(locGrade, locSecretaria, 4)
                                         Telas.Clica(locTela, "Grava")
                                         ' Typing the user again reloads the grid, so the SIM rows
                                         ' checked next come from what Grava stored, not from the
                                         ' unsaved grid.
                                         Telas.Digita(locTela, "mskcdUsuario", CStr(locUsuario))
                                         ' & binds looser than +, so locReduzido 10 gives
                                         ' "701|11|Teste UO setor|SIM"; Skip(locSecretaria - 1)
                                         ' starts at the secretaria's own index and Take(2) keeps
                                         ' it and the setor below.
                                         Assert.Equal({"7|" & locReduzido & "|Teste UO secretaria|SIM", "701|" & locReduzido + 1 & "|Teste UO setor|SIM"},
                                                      Telas.Celulas(Telas.Grade(locTela, "trgOrgaos")).Skip(locSecretaria - 1).Take(2))
                                         ' Release, save and reload must all pass without a single
                                         ' message.
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                             Finally
                                 ' The links go first, then the permission rows this test added,
                                 ' then the user, then the órgãos.
                                 Telas.Executa("DELETE FROM UsuarioOrgao WHERE cdUsuario = @p0", locUsuario)
                                 For Each locNova In Telas.Linhas("SELECT cdUsuario FROM UsuarioPermissao").Except(locPermissoes)
                                     Telas.Executa("DELETE FROM UsuarioPermissao WHERE cdUsuario = @p0", CInt(locNova))
                                 Next
                                 Telas.Executa("DELETE FROM Usuario WHERE cdUsuario = @p0", locUsuario)
                                 ' The description prefix matches every órgão either test inserts,
                                 ' whatever its dtAno.
                                 Telas.Executa("DELETE FROM Localizacao WHERE dsLocalizacao LIKE 'Teste UO%'")
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Three órgãos with dtAno 0 are used; the double click alone must mark the secretaria and both
    ''' setores SIM before Grava, and the stored links and permission flags are then read back.
    ''' </summary>
    <Fact>
    Public Sub ReleasesAnOrgaoWithThoseBelowItToAUser()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUsuario As Integer = Telas.Proximo("Usuario", "cdUsuario")
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             Telas.Executa("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, 'tuo', 'Teste Usuario Orgao')", locUsuario)
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, inNatureza, nrNivel) VALUES (@p0, 0, '7', 'Teste UO secretaria', 'S', 1), (@p0 + 1, 0, '701', 'Teste UO setor', 'A', 2), (@p0 + 2, 0, '702', 'Teste UO outro', 'A', 2)", locReduzido)
                             ' Grava gives every user without permissions a row; the rows that were not there are removed after.
                             Dim locPermissoes = Telas.Linhas("SELECT cdUsuario FROM UsuarioPermissao")
                             Try
                                 Using Telas.Parametros("dsMascaraLocalizacao", "#.##", "inControlaOrgaoAno", "0")
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuUsuarioOrgao")
                                         Telas.Digita(locTela, "mskcdUsuario", CStr(locUsuario))
                                         Dim locGrade = Telas.Grade(locTela, "trgOrgaos")
                                         Dim locLinhas = Telas.Celulas(locGrade)
                                         Dim locSecretaria As Integer = locLinhas.IndexOf("7|" & locReduzido & "|Teste UO secretaria|NÃO") + 1
                                         Assert.True(locSecretaria > 0, String.Join(vbLf, locLinhas))
                                         Telas.DuploClique(locGrade, locSecretaria, 4)
                                         ' The two setores are expected right below the
                                         ' secretaria, in code order.
                                         Assert.Equal({"7|" & locReduzido & "|Teste UO secretaria|SIM", "701|" & locReduzido + 1 & "|Teste UO setor|SIM", "702|" & locReduzido + 2 & "|Teste UO outro|SIM"},
                                                      Telas.Celulas(locGrade).Skip(locSecretaria - 1).Take(3))
                                         ' The box is ticked by setting Checked directly instead
                                         ' of clicking it.
                                         DirectCast(Telas.Campo(locTela, "chkConsultaTotal"), Windows.Forms.CheckBox).Checked = True
                                         Telas.Clica(locTela, "Grava")
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                                 ' Every released órgão is stored, the secretaria included, and
                                 ' read back as text in cdOrgao order.
                                 Assert.Equal({"7", "701", "702"}, Telas.Linhas("SELECT cdOrgao FROM UsuarioOrgao WHERE cdUsuario = @p0 ORDER BY 1", locUsuario))
                                 ' The ticked consultation box is stored as -1 and the unticked
                                 ' printing flag as 0.
                                 Assert.Equal({"0|-1"}, Telas.Linhas("SELECT inImpressaoTotal, inConsultaTotal FROM UsuarioPermissao WHERE cdUsuario = @p0", locUsuario))
                             Finally
                                 Telas.Executa("DELETE FROM UsuarioOrgao WHERE cdUsuario = @p0", locUsuario)
                                 ' CInt turns the text rows returned by Linhas back into the
                                 ' numeric user code.
                                 For Each locNova In Telas.Linhas("SELECT cdUsuario FROM UsuarioPermissao").Except(locPermissoes)
                                     Telas.Executa("DELETE FROM UsuarioPermissao WHERE cdUsuario = @p0", CInt(locNova))
                                 Next
                                 Telas.Executa("DELETE FROM Usuario WHERE cdUsuario = @p0", locUsuario)
                                 Telas.Executa("DELETE FROM Localizacao WHERE dsLocalizacao LIKE 'Teste UO%'")
                             End Try
                         End Sub)
    End Sub

End Class
