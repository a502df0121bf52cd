Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros\Parâmetros Gerais: frmParametrosGerais shows the stored parameters; the code masks,
''' the entity's name and CNPJ typed into it are saved by Grava (masks kept with # for a digit) and
''' read back, with the screen's message.
''' </summary>
Public Class ParametrosGeraisTests

    ''' <summary>Runs parAcao with the country and state the screen checks written, and puts every parameter back after.</summary>
    Friend Shared Sub ComParametros(parAcao As Action)
        ' Every parameter is kept as "key|value" before the action, so the Finally block can put
        ' the table back.
        Dim locParametros = Telas.Linhas("SELECT dsChave, dsValor FROM ParametrosGerais")
        ' Country 1 and its state 35 (SP) are added only if missing. The cleanup later finds them
        ' by their test names.
        Telas.Executa("INSERT INTO Pais (cdPais, nmPais) SELECT 1, 'Teste Brasil' WHERE NOT EXISTS (SELECT 1 FROM Pais WHERE cdPais = 1)")
        Telas.Executa("INSERT INTO UnidadeFederacao (cdPais, cdUF, nmUF, sgUF) SELECT 1, 35, 'Teste Sao Paulo', 'SP' WHERE NOT EXISTS (SELECT 1 FROM UnidadeFederacao WHERE cdPais = 1 AND cdUF = 35)")
        Try
            parAcao()
        Finally
            ' The table is emptied and refilled from the saved rows. Keys the test added
            ' disappear, and values it changed come back.
            Telas.Executa("DELETE FROM ParametrosGerais")
            For Each locParametro In locParametros
                Dim locPartes = locParametro.Split("|"c)
                Telas.Executa("INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", locPartes(0), locPartes(1))
            Next
            ' The parameters are loaded again after the restore. The save test shows the masks are
            ' also held in memory (glbMascClasse), so later tests would otherwise still see the
            ' test's values.
            CM.Comum.modCMLIB.fugCarregaParametrosGlobais()
            ' Only rows with the test's names are removed, so a country 1 or state that already
            ' existed is kept.
            Telas.Executa("DELETE FROM UnidadeFederacao WHERE nmUF = 'Teste Sao Paulo'")
            Telas.Executa("DELETE FROM Pais WHERE nmPais = 'Teste Brasil'")
        End Try
    End Sub

    <Fact>
    Public Sub SavesTheMasksAndTheEntityTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ComParametros(Sub()
                                               ' No answers the question about staying in the
                                               ' window, so the screen may close itself. That is
                                               ' why the close below checks IsDisposed.
                                               Using locMensagens As New Mensagens(DialogResult.No)
                                                   Dim locTela = Telas.Abre("mnuParametrosGerais")
                                                   ' The stored country code 1 is shown when the screen
                                                   ' opens.
                                                   Assert.Equal("1", Telas.Campo(locTela, "mskcdPais").Text)
                                                   ' Masks are typed with 9 for a digit and stored with
                                                   ' #, for example 9.99.999 becomes #.##.###.
                                                   Telas.Preenche(locTela, "txtMaterialConsumo", "9.99.999", "txtOrgao", "9.99", "txtLocalFisico", "99.99")
                                                   ' This CNPJ ends in check digits 81 and is accepted,
                                                   ' while the refusal test uses the same number ending
                                                   ' in 80.
                                                   Telas.Preenche(locTela, "txtCNPJ", "11.222.333/0001-81", "txtEntidade", "Teste Prefeitura")
                                                   Telas.Clica(locTela, "Grava")
                                                   Assert.Equal({"Parâmetros Gerais atualizados com sucesso." & vbCrLf & vbCrLf & "Deseja continuar na janela de Parâmetros Gerais?"}, locMensagens.Textos)
                                                   If Not locTela.IsDisposed Then locTela.Close()
                                               End Using
                                               ' Sorted here, ordinally: an ORDER BY puts Entidade first or last as the database's collation (its cluster's locale) has it.
                                               Assert.Equal({"Entidade|Teste Prefeitura", "dsMascaraClassificacao|#.##.###", "dsMascaraLocalFisico|##.##", "dsMascaraLocalizacao|#.##"},
                                                            Telas.Linhas("SELECT dsChave, dsValor FROM ParametrosGerais WHERE dsChave IN ('dsMascaraClassificacao', 'dsMascaraLocalizacao', 'dsMascaraLocalFisico', 'Entidade')").OrderBy(Function(l) l, StringComparer.Ordinal))
                                               ' Grava also updates the mask held in memory, not
                                               ' only the table.
                                               Assert.Equal("#.##.###", [AS].Comum.modXLIB.glbMascClasse)
                                           End Sub)
                         End Sub)
    End Sub

End Class

''' <summary>The refusals of Parâmetros Gerais: an invalid CNPJ, and a required mask left empty, each with the screen's own message; nothing is saved.</summary>
Public Class ParametrosGeraisRegrasTests

    <Fact>
    Public Sub RefusesAnInvalidCnpjAndAnEmptyMask()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ParametrosGeraisTests.ComParametros(Sub()
                                                                     Using locMensagens As New Mensagens(DialogResult.No)
                                                                         Dim locTela = Telas.Abre("mnuParametrosGerais")
                                                                         ' Leaving txtCNPJ for txtEntidade checks the CNPJ at
                                                                         ' once. The last check digit, 0, is refused before
                                                                         ' any save.
                                                                         Telas.Digita(locTela, "txtCNPJ", "11.222.333/0001-80", "txtEntidade")
                                                                         Assert.Equal({"O CNPJ informado é inválido."}, locMensagens.Textos)
                                                                         Telas.Digita(locTela, "txtCNPJ", "11.222.333/0001-81", "txtEntidade")
                                                                         ' The consumption-material mask is emptied, and
                                                                         ' Grava then stops with the required-field message.
                                                                         Telas.Digita(locTela, "txtMaterialConsumo", "", "txtOrgao")
                                                                         Telas.Clica(locTela, "Grava")
                                                                         Assert.Equal({"O CNPJ informado é inválido.", "Este campo tem conteúdo obrigatório!"}, locMensagens.Textos)
                                                                         locTela.Close()
                                                                     End Using
                                                                     ' This check still runs inside the action, before
                                                                     ' the restore. The absence of an Entidade row shows
                                                                     ' nothing was saved, which assumes there was no such
                                                                     ' row before the test.
                                                                     Assert.Null(Telas.Valor("SELECT dsValor FROM ParametrosGerais WHERE dsChave = 'Entidade'"))
                                                                 End Sub)
                         End Sub)
    End Sub

End Class
