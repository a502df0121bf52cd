Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Cópia de Centro de Custo and Cópia de Órgãos Requisitantes (frmViradaMensal set by each
''' entry): the origin and destination years typed in copy that year's cost centres (with the mask)
''' or órgãos to the other year; the copies are read back with the screen's message. A year with
''' nothing to copy, or the same year twice, is refused with the screen's message.
''' </summary>
Public Class CopiaAnoTests

    ''' <summary>
    ''' Both years are deleted before and after each test that uses them, so rows from earlier runs
    ''' never count in the copies or the checks.
    ''' </summary>
    Private Const ORIGEM As Integer = 2093
    Private Const DESTINO As Integer = 2094

    ''' <summary>
    ''' Both menu entries open the same form, and the expected title shows which copy the entry set
    ''' up. The helper types the two years, saves, and checks the result message.
    ''' </summary>
    Private Shared Sub Copia(parMenu As String, parTitulo As String, parMensagem As String)
        ' Any question the screen asks is answered with Yes, which lets the save go ahead.
        Using locMensagens As New Mensagens(DialogResult.Yes)
            Dim locTela = Telas.Abre(parMenu)
            Assert.Equal(parTitulo, locTela.Text)
            ' Preenche takes field and value pairs: ORIGEM goes into the origin field and DESTINO
            ' into the destination field.
            Telas.Preenche(locTela, "mskDtAnoOrigem", CStr(ORIGEM), "mskDtAnoDestino", CStr(DESTINO))
            Telas.Clica(locTela, "Grava")
            ' Skip(1) leaves out the first collected message, so only the result message that
            ' follows it is compared.
            Assert.Equal({parMensagem}, locMensagens.Textos.Skip(1))
            locTela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CopiesTheCostCentresOfAYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Cost centres are found through their mask's ID, so they must be
                             ' deleted before the masks. Deleting the masks first would leave the
                             ' subquery with nothing to match.
                             Dim locApaga = Sub()
                                                Telas.Executa("DELETE FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA IN (SELECT ID FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO IN (@p0, @p1))", ORIGEM, DESTINO)
                                                Telas.Executa("DELETE FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO IN (@p0, @p1)", ORIGEM, DESTINO)
                                            End Sub
                             ' Running the cleanup before inserting removes leftovers of both
                             ' years from an earlier, interrupted run.
                             locApaga()
                             Telas.Executa("INSERT INTO CENTRO_CUSTO_MASCARA (ANO_EXERCICIO, MASCARA) VALUES (@p0, '#.##')", ORIGEM)
                             ' Both centres take the ID of the ORIGEM mask through the SELECT, so
                             ' they belong to that year's mask '#.##'.
                             Telas.Executa("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL) SELECT ID, '1', 'Teste Copia geral', 'Ana' FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", ORIGEM)
                             Telas.Executa("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL) SELECT ID, '101', 'Teste Copia setor', 'Rui' FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", ORIGEM)
                             Try
                                 ' Two centres were inserted for ORIGEM, so the message must count
                                 ' 2.
                                 Copia("mnuCopiaCentroCusto", "Cópia de Centro de Custo", "2 centros de custo copiados de " & ORIGEM & " para " & DESTINO & ".")
                                 ' The copies are reached through a mask of the DESTINO year. Each
                                 ' must carry the same mask, code, description and responsible
                                 ' person, ordered by code ('1' before '101').
                                 Assert.Equal({"#.##|1|Teste Copia geral|Ana", "#.##|101|Teste Copia setor|Rui"},
                                              Telas.Linhas("SELECT MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL FROM CENTRO_CUSTO C JOIN CENTRO_CUSTO_MASCARA M ON M.ID = C.FK_CENTRO_CUSTO_MASCARA WHERE M.ANO_EXERCICIO = @p0 ORDER BY CODIGO", DESTINO))
                             Finally
                                 locApaga()
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub CopiesTheOrgaosOfAYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Clearing both years first ensures the count in the message covers
                             ' only the two rows inserted here.
                             Telas.Executa("DELETE FROM Localizacao WHERE dtAno IN (@p0, @p1)", ORIGEM, DESTINO)
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             ' The two origin rows take reduced codes locReduzido and locReduzido
                             ' + 1, one at level 1 and one at level 2.
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel)" &
                                           " VALUES (@p0, @p1, '5', 'Teste Copia secretaria', 'Ana', 'SEC', 'S', 1), (@p0 + 1, @p1, '501', 'Teste Copia setor', 'Rui', 'SET', 'A', 2)", locReduzido, ORIGEM)
                             Try
                                 Copia("mnuCopiaOrgao", "Cópia de Órgãos Requisitantes", "2 órgãos requisitantes copiados de " & ORIGEM & " para " & DESTINO & ".")
                                 ' The test expects the copies to take the next two reduced codes,
                                 ' locReduzido + 2 for '5' and locReduzido + 3 for '501'. Natureza
                                 ' and level are copied unchanged. ORDER BY 1 sorts on the text
                                 ' code, so '5' comes before '501'.
                                 Assert.Equal({"5|" & locReduzido + 2 & "|Teste Copia secretaria|S|1", "501|" & locReduzido + 3 & "|Teste Copia setor|A|2"},
                                              Telas.Linhas("SELECT cdLocalizacao, cdLocalReduzido, dsLocalizacao, inNatureza, nrNivel FROM Localizacao WHERE dtAno = @p0 ORDER BY 1", DESTINO))
                             Finally
                                 Telas.Executa("DELETE FROM Localizacao WHERE dtAno IN (@p0, @p1)", ORIGEM, DESTINO)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyOriginAndTheSameYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Telas.Executa("DELETE FROM Localizacao WHERE dtAno IN (@p0, @p1)", ORIGEM, DESTINO)
                             ' Only ORIGEM gets an órgão, which leaves DESTINO with nothing to
                             ' copy.
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, inNatureza, nrNivel) VALUES (@p0, @p1, '5', 'Teste Copia secretaria', 'A', 1)", Telas.Proximo("Localizacao", "cdLocalReduzido"), ORIGEM)
                             Try
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     Dim locTela = Telas.Abre("mnuCopiaOrgao")
                                     ' Leaving the origin field with DESTINO, a year with no
                                     ' órgãos, must raise the first refusal.
                                     Telas.Digita(locTela, "mskDtAnoOrigem", CStr(DESTINO), "mskDtAnoDestino")
                                     ' With ORIGEM typed in both fields, the second refusal is
                                     ' about the years being the same.
                                     Telas.Preenche(locTela, "mskDtAnoOrigem", CStr(ORIGEM), "mskDtAnoDestino", CStr(ORIGEM))
                                     Assert.Equal({"Não há órgãos requisitantes cadastrados no ano " & DESTINO & ".", "O ano de destino deve ser diferente do ano de origem."}, locMensagens.Textos)
                                     ' After both refusals the Grava button is left disabled, so
                                     ' no copy can be started from this state.
                                     Assert.False(Telas.Barra(locTela).Buttons("Grava").Enabled)
                                     locTela.Close()
                                 End Using
                             Finally
                                 Telas.Executa("DELETE FROM Localizacao WHERE dtAno IN (@p0, @p1)", ORIGEM, DESTINO)
                             End Try
                         End Sub)
    End Sub

End Class
