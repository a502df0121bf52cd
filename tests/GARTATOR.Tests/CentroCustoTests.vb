Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Centro de Custo: the year's code mask typed into frmCentroCustoMascara is saved (kept with # for a digit); the cost
''' centres typed into frmCentroCusto (a first level and one below it, edited by that mask) are saved
''' under it and read back.
''' </summary>
Public Class CentroCustoTests

    ''' <summary>
    ''' The exercise year for every test in this file and in CentroCustoRegrasTests. Apaga removes
    ''' rows only through that year's mask. The rules test also uses ANO + 1 (2092) as a year with
    ''' no mask of its own.
    ''' </summary>
    Friend Const ANO As Integer = 2091

    ''' <summary>
    ''' Deletes child rows first: locations, then cost centres, then the year's mask, so that no row
    ''' is left pointing at one already gone. Each test calls it before its inserts, to clear what a
    ''' broken earlier run left, and again in Finally.
    ''' </summary>
    Friend Shared Sub Apaga()
        ' Location rows are reached only through their cost centre's join to the mask of ANO, so
        ' the rows of other years are left alone.
        Telas.Executa("DELETE FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_CENTRO_CUSTO IN (SELECT C.ID FROM CENTRO_CUSTO C JOIN CENTRO_CUSTO_MASCARA M ON M.ID = C.FK_CENTRO_CUSTO_MASCARA WHERE M.ANO_EXERCICIO = @p0)", ANO)
        Telas.Executa("DELETE FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA IN (SELECT ID FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0)", ANO)
        Telas.Executa("DELETE FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", ANO)
    End Sub

    ''' <summary>
    ''' The mask screen takes digits typed as 9 and stores them as #. The second query checks that
    ''' conversion.
    ''' </summary>
    <Fact>
    Public Sub SavesTheMaskOfAYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Try
                                 ' Field names and values pair up in order: 2091 goes into
                                 ' mskdtAnoExercicio and 9.99.999 into mskMascara. The only
                                 ' message expected is the screen's success notice.
                                 Assert.Equal({"Máscara gravada com sucesso."}, Telas.GravaRegistros("mnuCentroCMascara", {"mskdtAnoExercicio", "mskMascara"}, {CStr(ANO), "9.99.999"}))
                                 ' Each 9 becomes #, separators kept: 9.99.999 is stored as
                                 ' #.##.###.
                                 Assert.Equal("#.##.###", Telas.Valor("SELECT MASCARA FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", ANO))
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfCostCentresUnderTheMaskOfTheYear()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             ' The mask is inserted directly because the cost centre screen
                             ' refuses a year with no mask, as CentroCustoRegrasTests shows.
                             Telas.Executa("INSERT INTO CENTRO_CUSTO_MASCARA (ANO_EXERCICIO, MASCARA) VALUES (@p0, '#.##.###')", ANO)
                             Try
                                 ' Two records typed in turn. Under #.##.###, 1.02 is the second
                                 ' level below 1, so 1 must be saved first. An empty list means no
                                 ' message at all was raised.
                                 Assert.Empty(Telas.GravaRegistros("mnuCentroCusto", {"mskdtAnoExercicio", "mskCdCentroCusto", "mskDsCentroCusto", "mskdsResponsavel"},
                                                                   {CStr(ANO), "1", "Teste CC Administracao", "Ana"}, {CStr(ANO), "1.02", "Teste CC Compras", "Rui"}))
                                 ' Codes come back without their dots: 1.02 is stored as 102.
                                 ' ORDER BY CODIGO puts 1 before 102.
                                 Assert.Equal({"1|Teste CC Administracao|Ana", "102|Teste CC Compras|Rui"},
                                              Telas.Linhas("SELECT CODIGO, DESCRICAO, NOME_RESPONSAVEL FROM CENTRO_CUSTO C JOIN CENTRO_CUSTO_MASCARA M ON M.ID = C.FK_CENTRO_CUSTO_MASCARA WHERE M.ANO_EXERCICIO = @p0 ORDER BY CODIGO", ANO))
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

End Class

''' <summary>
''' The rules of the cost centres: a code whose level above is missing is refused; a centre with
''' another below it is not deleted; the mask of a year that has cost centres is neither changed
''' nor deleted; a year without a mask is refused on the cost centre screen.
''' </summary>
Public Class CentroCustoRegrasTests

    <Fact>
    Public Sub RefusesAMissingLevelAboveAndKeepsWhatIsInUse()
        ' The fixture under mask #.## is parent 1 and child 101 (1.01). It lets the test reach the
        ' missing-level, has-children and mask-in-use refusals.
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             CentroCustoTests.Apaga()
                             Telas.Executa("INSERT INTO CENTRO_CUSTO_MASCARA (ANO_EXERCICIO, MASCARA) VALUES (@p0, '#.##')", CentroCustoTests.ANO)
                             Telas.Executa("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO) SELECT ID, '1', 'Teste CC pai' FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", CentroCustoTests.ANO)
                             Telas.Executa("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO) SELECT ID, '101', 'Teste CC filho' FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", CentroCustoTests.ANO)
                             Try
                                 ' DialogResult.Yes is handed to Mensagens, so any question the
                                 ' screens ask gets a yes. The refusals asserted below therefore
                                 ' come from the screens' own checks.
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     Dim locTela = Telas.Abre("mnuCentroCusto")
                                     ' 2092 has no mask, and the message names that year: ANO + 1
                                     ' gives "exercício 2092".
                                     Telas.Digita(locTela, "mskdtAnoExercicio", CStr(CentroCustoTests.ANO + 1))
                                     Assert.Equal({"Não há máscara de centro de custo cadastrada para o exercício " & CentroCustoTests.ANO + 1 & "."}, locMensagens.Textos)
                                     locMensagens.Textos.Clear()
                                     ' Under #.##, 2.01 sits below level 2, and no centre 2
                                     ' exists. The refusal names the missing code in brackets,
                                     ' "(2)".
                                     Telas.Preenche(locTela, "mskdtAnoExercicio", CStr(CentroCustoTests.ANO), "mskCdCentroCusto", "2.01",
                                                    "mskDsCentroCusto", "Teste CC sem pai")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"Nível superior (2) não cadastrado."}, locMensagens.Textos)
                                     locMensagens.Textos.Clear()
                                     ' Limpa resets the screen before the existing centre is
                                     ' loaded, so nothing from the refused entry is carried into
                                     ' it.
                                     Telas.Clica(locTela, "Limpa")
                                     ' Typing code 1 and moving on to the description field loads
                                     ' the stored description. The next assert checks it.
                                     Telas.Preenche(locTela, "mskdtAnoExercicio", CStr(CentroCustoTests.ANO), "mskCdCentroCusto", "1", "mskDsCentroCusto")
                                     Assert.Equal("Teste CC pai", Telas.Campo(locTela, "mskDsCentroCusto").Text)
                                     ' Centre 1 has 101 below it, so deletion is refused. Only the
                                     ' refusal is recorded, with no question before it.
                                     Telas.Clica(locTela, "Exclui")
                                     Assert.Equal({"Existe(m) centro(s) de custo em nível abaixo deste. Exclusão não permitida."}, locMensagens.Textos)
                                     locTela.Close()

                                     locMensagens.Textos.Clear()
                                     Dim locMascara = Telas.Abre("mnuCentroCMascara")
                                     ' The stored mask #.## is shown back as 9.99, the reverse of
                                     ' the conversion made on save.
                                     Telas.Digita(locMascara, "mskdtAnoExercicio", CStr(CentroCustoTests.ANO), "mskMascara")
                                     Assert.Equal("9.99", Telas.Campo(locMascara, "mskMascara").Text)
                                     ' Changing the mask to 9.99.9 and then deleting it are both
                                     ' refused, because centres 1 and 101 use this year's mask.
                                     ' Both refusals are collected in order.
                                     Telas.Digita(locMascara, "mskMascara", "9.99.9")
                                     Telas.Clica(locMascara, "Grava")
                                     Telas.Clica(locMascara, "Exclui")
                                     Assert.Equal({"Alteração não permitida." & vbCrLf & "A máscara já esta sendo utilizada.", "Exclusão não permitida. A máscara está sendo utilizada."}, locMensagens.Textos)
                                     locMascara.Close()
                                 End Using
                                 ' After every refused action, the mask and both centres are
                                 ' unchanged.
                                 Assert.Equal({"#.##|1", "#.##|101"}, Telas.Linhas("SELECT MASCARA, CODIGO FROM CENTRO_CUSTO C JOIN CENTRO_CUSTO_MASCARA M ON M.ID = C.FK_CENTRO_CUSTO_MASCARA WHERE M.ANO_EXERCICIO = @p0 ORDER BY CODIGO", CentroCustoTests.ANO))
                             Finally
                                 CentroCustoTests.Apaga()
                             End Try
                         End Sub)
    End Sub

End Class
