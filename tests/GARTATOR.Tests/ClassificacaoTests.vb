Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Classificação\Materiais de Consumo: with the classification mask set in Parâmetros Gerais,
''' a first level and a code below it typed into frmClassificacao are saved (the first becomes
''' synthetic, the second analytic) and read back.
''' </summary>
Public Class ClassificacaoTests

    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM Classificacao WHERE dsClassificacao LIKE 'Teste Classe%'")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfMaterialClassesUnderTheMask()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Using Telas.Parametros("dsMascaraClassificacao", "#.##.###", "dsMascaraClassificacaoBens", "##.##")
                                 Try
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuClasseMaterial")
                                         For Each locClasse In {New String() {"9", "Teste Classe grupo"}, New String() {"9.01", "Teste Classe item"}}
                                             Telas.Digita(locTela, "mskCdClassificacao", locClasse(0), "mskDsClassificacao")
                                             Telas.Digita(locTela, "mskDsClassificacao", locClasse(1))
                                             Telas.Clica(locTela, "Grava")
                                         Next
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     Assert.Equal({"9|Teste Classe grupo|S|1", "901|Teste Classe item|A|2"},
                                                  Telas.Linhas("SELECT cdClassificacao, dsClassificacao, inNatureza, nrNivel FROM Classificacao WHERE dsClassificacao LIKE 'Teste Classe%' ORDER BY 1"))
                                 Finally
                                     Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class

''' <summary>
''' The rules of the material classes: a code whose level above is missing is refused; a class with
''' levels below it, or one a material uses, is not deleted; an unused class is deleted once confirmed.
''' </summary>
Public Class ClassificacaoRegrasTests

    <Fact>
    Public Sub RefusesAMissingLevelAboveAndKeepsWhatIsInUse()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ClassificacaoTests.Apaga()
                             Dim locReduzido As Integer = Telas.Proximo("Classificacao", "cdClasseReduzido")
                             Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
                             Telas.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, '8', 'Teste Classe grupo', 'S', 1), (@p0 + 1, '801', 'Teste Classe usada', 'A', 2), (@p0 + 2, '802', 'Teste Classe livre', 'A', 2)", locReduzido)
                             Telas.Executa("INSERT INTO Produto (cdMaterial, dsMaterial, tpMaterial, cdClasseReduzido) VALUES (@p0, 'Teste Classe material', 1, @p1)", locMaterial, locReduzido + 1)
                             Using Telas.Parametros("dsMascaraClassificacao", "#.##.###")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuClasseMaterial")
                                         For Each locCodigo In {"8", "8.01"}
                                             Telas.Digita(locTela, "mskCdClassificacao", locCodigo, "mskDsClassificacao")
                                             Telas.Clica(locTela, "Exclui")
                                             Telas.Clica(locTela, "Limpa")
                                         Next
                                         Assert.Equal({"Não podem ser excluídas as classificações que possuem subníveis cadastrados.",
                                                       "Há materiais vinculados a esta classificação. Operação não permitida." & vbCrLf & "Materiais vinculados:" & vbCrLf & locMaterial & " - Teste Classe material"}, locMensagens.Textos)
                                         locMensagens.Textos.Clear()
                                         Telas.Digita(locTela, "mskCdClassificacao", "8.02", "mskDsClassificacao")
                                         Assert.Equal("Teste Classe livre", Telas.Campo(locTela, "mskDsClassificacao").Text)
                                         Telas.Clica(locTela, "Exclui")
                                         Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                         locMensagens.Textos.Clear()
                                         Telas.Digita(locTela, "mskCdClassificacao", "8.03.001")
                                         Assert.Equal({"Nível superior não cadastrado."}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     Assert.Equal({"8", "801"}, Telas.Linhas("SELECT cdClassificacao FROM Classificacao WHERE dsClassificacao LIKE 'Teste Classe%' ORDER BY 1"))
                                 Finally
                                     Telas.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
                                     ClassificacaoTests.Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
