Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Classificação\Materiais de Consumo: with the classification mask set in Parâmetros Gerais,
''' a first level and a code below it typed into frmClassificacao are saved (the first becomes
''' synthetic, the second analytic) and read back.
''' </summary>
Public Class ClassificacaoTests

    ''' <summary>
    ''' Matches by the 'Teste Classe' description prefix, which every class these tests insert or
    ''' type carries, so other classification rows stay. Products pointing at these classes must go
    ''' first; ClassificacaoRegrasTests deletes its one before calling this.
    ''' </summary>
    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM Classificacao WHERE dsClassificacao LIKE 'Teste Classe%'")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfMaterialClassesUnderTheMask()
        ' The masks are set through Parâmetros Gerais, because the classification screen edits
        ' codes by them.
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             ' Parametros takes name/value pairs. The settings are held by the
                             ' Using for the whole block, so they cover both the save and the
                             ' cleanup in Finally.
                             Using Telas.Parametros("dsMascaraClassificacao", "#.##.###", "dsMascaraClassificacaoBens", "##.##")
                                 Try
                                     ' Code 9 is typed first and 9.01 second, because 9.01 needs
                                     ' level 9 to exist under mask #.##.###. An empty message list
                                     ' means both saved silently.
                                     Assert.Empty(Telas.GravaRegistros("mnuClasseMaterial", {"mskCdClassificacao", "mskDsClassificacao"}, {"9", "Teste Classe grupo"}, {"9.01", "Teste Classe item"}))
                                     ' Codes are stored without dots (9.01 becomes 901). The first
                                     ' level is saved synthetic (S, level 1) and the one below it
                                     ' analytic (A, level 2). ORDER BY 1 sorts by code.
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
                             ' Proximo gives the next free reduced code. The three classes take it
                             ' and the two after it: if it returns 500, group 8 gets 500, 801 gets
                             ' 501 and 802 gets 502.
                             Dim locReduzido As Integer = Telas.Proximo("Classificacao", "cdClasseReduzido")
                             Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
                             Telas.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, '8', 'Teste Classe grupo', 'S', 1), (@p0 + 1, '801', 'Teste Classe usada', 'A', 2), (@p0 + 2, '802', 'Teste Classe livre', 'A', 2)", locReduzido)
                             ' The material points at class 801 through locReduzido + 1. That link
                             ' is what makes 801 undeletable.
                             Telas.Executa("INSERT INTO Produto (cdMaterial, dsMaterial, tpMaterial, cdClasseReduzido) VALUES (@p0, 'Teste Classe material', 1, @p1)", locMaterial, locReduzido + 1)
                             ' With #.##.###, a third-level code such as 8.03.001 is accepted by
                             ' the mask, so the missing-level check below is reached.
                             Using Telas.Parametros("dsMascaraClassificacao", "#.##.###")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuClasseMaterial")
                                         ' Deletes of 8 and 8.01 are attempted. The expected list
                                         ' holds only the two refusals, with no question before
                                         ' them: this screen refuses before asking, unlike the
                                         ' goods and works screens, whose lists put the question
                                         ' first.
                                         Telas.Exclui(locTela, "mskCdClassificacao", "mskDsClassificacao", "8", "8.01")
                                         Telas.Clica(locTela, "Limpa")
                                         ' The second refusal lists each linked material as code
                                         ' and description after a header line. Here it is the one
                                         ' product inserted above.
                                         Assert.Equal({"Não podem ser excluídas as classificações que possuem subníveis cadastrados.",
                                                       "Há materiais vinculados a esta classificação. Operação não permitida." & vbCrLf & "Materiais vinculados:" & vbCrLf & locMaterial & " - Teste Classe material"}, locMensagens.Textos)
                                         locMensagens.Textos.Clear()
                                         ' Typing 8.02 and leaving the code field loads its
                                         ' description, confirming the free class was found before
                                         ' deleting it.
                                         Telas.Digita(locTela, "mskCdClassificacao", "8.02", "mskDsClassificacao")
                                         Assert.Equal("Teste Classe livre", Telas.Campo(locTela, "mskDsClassificacao").Text)
                                         ' 802 has neither subclasses nor materials, so only the
                                         ' confirmation appears. It is answered Yes, and the row
                                         ' goes, as the final query shows.
                                         Telas.Clica(locTela, "Exclui")
                                         Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                         locMensagens.Textos.Clear()
                                         ' 8.03 does not exist, so typing 8.03.001 is refused as
                                         ' soon as the code is entered, without Grava.
                                         Telas.Digita(locTela, "mskCdClassificacao", "8.03.001")
                                         Assert.Equal({"Nível superior não cadastrado."}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     ' Only 8 (has a subclass) and 801 (used by a material)
                                     ' remain; 802 was deleted.
                                     Assert.Equal({"8", "801"}, Telas.Linhas("SELECT cdClassificacao FROM Classificacao WHERE dsClassificacao LIKE 'Teste Classe%' ORDER BY 1"))
                                 Finally
                                     ' The product goes before the classes it points at, then
                                     ' Apaga removes the classes.
                                     Telas.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
                                     ClassificacaoTests.Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class

''' <summary>
''' Tabelas\Classificação\Bens Patrimoniais and Obras e Serviços (frmClassificacaoBens,
''' frmClassificacaoObras): with their masks set in Parâmetros Gerais, a first level and a code below
''' it are saved (the first becomes synthetic) and read back; a class with levels below it, or one a
''' good or work uses, is not deleted, an unused one is; a code whose level above is missing is refused.
''' </summary>
Public Class ClassificacaoBensObrasTests

    ''' <summary>
    ''' Clears the product named 'Teste Classe item' that Regras links to a class, then the classes
    ''' in the table given. The table name is joined into the SQL, and the facts pass only the two
    ''' fixed table names.
    ''' </summary>
    Private Shared Sub Apaga(parTabela As String)
        Telas.Executa("DELETE FROM Produto WHERE dsMaterial = 'Teste Classe item'")
        Telas.Executa("DELETE FROM " & parTabela & " WHERE dsClassificacao LIKE 'Teste Classe%'")
    End Sub

    ''' <summary>
    ''' Shared by both save facts. It takes the menu, the class table and the name of the mask
    ''' parameter. Mask #.## allows exactly two levels, 7 and 7.01.
    ''' </summary>
    Private Shared Sub Grava(parMenu As String, parTabela As String, parMascara As String)
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga(parTabela)
                             Using Telas.Parametros(parMascara, "#.##")
                                 Try
                                     ' These screens name their fields with a Txt prefix, unlike
                                     ' the material screen.
                                     Assert.Empty(Telas.GravaRegistros(parMenu, {"TxtCdClassificacao", "TxtDsClassificacao"}, {"7", "Teste Classe grupo"}, {"7.01", "Teste Classe item"}))
                                     ' Codes are stored without dots. The first level becomes
                                     ' synthetic level 1, the second analytic level 2, the same as
                                     ' materials of consumption.
                                     Assert.Equal({"7|Teste Classe grupo|S|1", "701|Teste Classe item|A|2"},
                                                  Telas.Linhas("SELECT cdClassificacao, dsClassificacao, inNatureza, nrNivel FROM " & parTabela & " WHERE dsClassificacao LIKE 'Teste Classe%' ORDER BY 1"))
                                 Finally
                                     Apaga(parTabela)
                                 End Try
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' parTipo is the product's tpMaterial (2 for goods, 3 for works in the facts). parMensagens is
    ''' the full message sequence the screen must produce, in order.
    ''' </summary>
    Private Shared Sub Regras(parMenu As String, parTabela As String, parMascara As String, parTipo As Integer, parMensagens As String())
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga(parTabela)
                             ' Proximo is read from the table under test, so the three reduced
                             ' codes are free in that table.
                             Dim locReduzido As Integer = Telas.Proximo(parTabela, "cdClasseReduzido")
                             Telas.Executa("INSERT INTO " & parTabela & " (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES" &
                                           " (@p0, '7', 'Teste Classe grupo', 'S', 1), (@p0 + 1, '701', 'Teste Classe usada', 'A', 2), (@p0 + 2, '702', 'Teste Classe livre', 'A', 2)", locReduzido)
                             ' The product points at 701 (locReduzido + 1), making it the class in
                             ' use. Its description matches the first delete in Apaga, so cleanup
                             ' removes it.
                             Telas.Executa("INSERT INTO Produto (cdMaterial, dsMaterial, tpMaterial, cdClasseReduzido) VALUES (@p0, 'Teste Classe item', @p1, @p2)", Telas.Proximo("Produto", "cdMaterial"), parTipo, locReduzido + 1)
                             Using Telas.Parametros(parMascara, "#.##")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre(parMenu)
                                         ' Tries to delete 7, 7.01 and 7.02. Each is asked first
                                         ' and answered Yes. 7 is then refused for its subclass
                                         ' and 701 for its linked product, while 702 is deleted.
                                         ' That gives the first five expected messages.
                                         Telas.Exclui(locTela, "TxtCdClassificacao", "TxtDsClassificacao", "7", "7.01", "7.02")
                                         ' No class 8 exists, so 8.01 gives the sixth message, the
                                         ' missing-level refusal, when the code field is left.
                                         Telas.Digita(locTela, "TxtCdClassificacao", "8.01", "TxtDsClassificacao")
                                         ' The whole sequence is compared, so each text's order
                                         ' and final punctuation must match the screen exactly.
                                         Assert.Equal(parMensagens, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     ' Only 7 and 701 survive; 702 was deleted.
                                     Assert.Equal({"7", "701"}, Telas.Linhas("SELECT cdClassificacao FROM " & parTabela & " WHERE dsClassificacao LIKE 'Teste Classe%' ORDER BY 1"))
                                 Finally
                                     Apaga(parTabela)
                                 End Try
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfClassesOfGoods()
        Grava("mnuClasseBem", "Classificacao_Bens", "dsMascaraClassificacaoBens")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfClassesOfWorks()
        Grava("mnuClasseObra", "Classificacao_Obras", "dsMascaraClassificacaoObras")
    End Sub

    <Fact>
    Public Sub KeepsTheClassesOfGoodsInUse()
        ' The goods screen ends its refusals with "!" and speaks of goods.
        Regras("mnuClasseBem", "Classificacao_Bens", "dsMascaraClassificacaoBens", 2,
               {"Confirma a exclusão do registro?", "Não podem ser excluídas as classificações que possuem subníveis cadastrados!",
                "Confirma a exclusão do registro?", "Não podem ser excluídas as classificações que possuem bens cadastrados!",
                "Confirma a exclusão do registro?", "Nível superior não cadastrado!"})
    End Sub

    <Fact>
    Public Sub KeepsTheClassesOfWorksInUse()
        ' The works screen ends its subclass refusal with "." and speaks of works. Only the
        ' missing-level text is the same on both screens.
        Regras("mnuClasseObra", "Classificacao_Obras", "dsMascaraClassificacaoObras", 3,
               {"Confirma a exclusão do registro?", "Não podem ser excluídas as classificações que possuem subníveis cadastrados.",
                "Confirma a exclusão do registro?", "Não podem ser excluídas as classificações que possuem obras cadastradas.",
                "Confirma a exclusão do registro?", "Nível superior não cadastrado!"})
    End Sub

End Class
