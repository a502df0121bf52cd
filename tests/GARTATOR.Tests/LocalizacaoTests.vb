Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Órgão Requisitante: with the órgão mask set in Parâmetros Gerais, a first level and an
''' órgão below it typed into frmLocalizacao are saved (the first becomes synthetic) and read back.
''' </summary>
Public Class LocalizacaoTests

    ''' <summary>
    ''' Apaga is Friend Shared so that LocalizacaoRegrasTests can reuse it. The requisition is
    ''' deleted before the órgãos because it refers to one of them.
    ''' </summary>
    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM Requisicao WHERE nrRequisicao = 'TL1/2024'")
        Telas.Executa("DELETE FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%'")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfOrgaosUnderTheMask()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             ' The mask "#.##.##" is set together with inControlaOrgaoAno at "0",
                             ' and both apply only inside this Using block.
                             Using Telas.Parametros("dsMascaraLocalizacao", "#.##.##", "inControlaOrgaoAno", "0")
                                 Try
                                     ' Worked example: "6.01" is stored as 601 at level 2 and is
                                     ' analytic, while 6 becomes synthetic at level 1; the
                                     ' responsible person and the abbreviation are read back as
                                     ' typed.
                                     Assert.Empty(Telas.GravaRegistros("mnuLocalizacao", {"txtcdLocalizacao", "txtdsLocalizacao", "txtdsResponsavel", "txtSigla"},
                                                                       {"6", "Teste Orgao secretaria", "Ana", "SEC"}, {"6.01", "Teste Orgao setor", "Rui", "SET"}))
                                     Assert.Equal({"6|Teste Orgao secretaria|Ana|SEC|S|1", "601|Teste Orgao setor|Rui|SET|A|2"},
                                                  Telas.Linhas("SELECT cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%' ORDER BY 1"))
                                 Finally
                                     Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
''' <summary>
''' The rules of the órgãos: a code whose level above is missing is refused; an órgão with others
''' below it, or with requisitions, is not deleted; an unused one is.
''' </summary>
Public Class LocalizacaoRegrasTests

    <Fact>
    Public Sub RefusesAMissingLevelAboveAndKeepsWhatIsInUse()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             LocalizacaoTests.Apaga()
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             ' All three órgãos are inserted for the program's current year: 6 as
                             ' a group, 601, and 602; the responsible and abbreviation columns are
                             ' filled with a blank.
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel) VALUES (@p0, @p1, '6', 'Teste Orgao grupo', ' ', ' ', 'S', 1), (@p0 + 1, @p1, '601', 'Teste Orgao requisitante', ' ', ' ', 'A', 2), (@p0 + 2, @p1, '602', 'Teste Orgao livre', ' ', ' ', 'A', 2)", locReduzido, CM.Comum.modCMLIB.glbdtAnoCorrente)
                             ' The requisition points at reduced code + 1 (601), so 602 is the
                             ' only unused órgão.
                             Telas.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdLocalReduzido) VALUES (1, 'TL1/2024', @p0)", locReduzido + 1)
                             Using Telas.Parametros("dsMascaraLocalizacao", "#.##.##", "inControlaOrgaoAno", "0")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuLocalizacao")
                                         ' Each code is typed into the code field and the focus is
                                         ' moved on before Exclui is clicked, so the screen has
                                         ' loaded the órgão being deleted.
                                         For Each locCodigo In {"6", "6.01", "6.02"}
                                             Telas.Digita(locTela, "txtcdLocalizacao", locCodigo, "txtdsLocalizacao")
                                             Telas.Clica(locTela, "Exclui")
                                         Next
                                         Telas.Digita(locTela, "txtcdLocalizacao", "6.02.01", "txtdsLocalizacao")
                                         ' Each deletion is confirmed before it is checked. 6 is
                                         ' then refused for its subordinates and 601 for its
                                         ' requisition, while 602 is deleted. Worked example:
                                         ' 6.02.01 is refused because its level above, 6.02, is
                                         ' the one just deleted. These messages use vbCr and end
                                         ' with a period, where the physical-location messages end
                                         ' with "!".
                                         Assert.Equal({"Confirma a exclusão do registro?", "Existem outros órgãos requisitantes cadastradas sob este órgão requisitante!" & vbCr & "Não é possível excluir.",
                                                       "Confirma a exclusão do registro?", "Já existem requisições cadastradas para este Órgão Requisitante ou seus subníveis!" & vbCr & "Não é possível excluir.",
                                                       "Confirma a exclusão do registro?", "Nível superior não cadastrado."}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     ' Only 602 is gone.
                                     Assert.Equal({"6", "601"}, Telas.Linhas("SELECT cdLocalizacao FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%' ORDER BY 1"))
                                 Finally
                                     LocalizacaoTests.Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub TheLevelAboveTurnsAnalyticWhenItsLastOrgaoOfTheYearIsDeleted()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             LocalizacaoTests.Apaga()
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             ' The year comes from the program's current-year global, so the rows
                             ' match the year the screen works in.
                             Dim locAno As Integer = CM.Comum.modCMLIB.glbdtAnoCorrente
                             ' The same two órgãos in the year before and in the current year.
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel) VALUES (@p0, @p1 - 1, '7', 'Teste Orgao grupo', ' ', ' ', 'S', 1), (@p0 + 1, @p1 - 1, '701', 'Teste Orgao setor', ' ', ' ', 'A', 2), (@p0 + 2, @p1, '7', 'Teste Orgao grupo', ' ', ' ', 'S', 1), (@p0 + 3, @p1, '701', 'Teste Orgao setor', ' ', ' ', 'A', 2)", locReduzido, locAno)
                             ' Unlike the other tests, inControlaOrgaoAno is set to "-1" here.
                             Using Telas.Parametros("dsMascaraLocalizacao", "#.##.##", "inControlaOrgaoAno", "-1")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuLocalizacao")
                                         Telas.Digita(locTela, "txtcdLocalizacao", "7.01", "txtdsLocalizacao")
                                         Telas.Clica(locTela, "Exclui")
                                         locTela.Close()
                                         ' Last() checks only that the final message is the
                                         ' confirmation, which means no refusal followed it.
                                         Assert.Equal("Confirma a exclusão do registro?", locMensagens.Textos.Last())
                                     End Using
                                     ' Worked example: the earlier year's rows are unchanged (7
                                     ' synthetic, 701 analytic). In the current year 701 is gone
                                     ' and 7 turns analytic, because only that year's own órgãos
                                     ' below it are counted. The rows are sorted by year and then
                                     ' by code.
                                     Assert.Equal({(locAno - 1) & "|7|S", (locAno - 1) & "|701|A", locAno & "|7|A"},
                                                  Telas.Linhas("SELECT dtAno, cdLocalizacao, inNatureza FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%' ORDER BY 1, 2"))
                                 Finally
                                     LocalizacaoTests.Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
