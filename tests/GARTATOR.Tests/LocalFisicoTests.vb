Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Local Físico: with the physical location mask set in Parâmetros Gerais, a first level and a
''' location below it typed into frmLocalFisico are saved (the first becomes synthetic) and read back;
''' a location with others below it, or with balances, or a material's, is not deleted; an unused one
''' is; a code whose level above is missing is refused.
''' </summary>
Public Class LocalFisicoTests

    ''' <summary>
    ''' Apaga finds the test's rows by their description prefixes. It runs before each test, to
    ''' clear leftovers from a failed run, and again afterwards. The material is deleted first
    ''' because it refers to a location.
    ''' </summary>
    Private Shared Sub Apaga()
        Telas.Executa("DELETE FROM Produto WHERE dsMaterial = 'Teste Local material'")
        Telas.Executa("DELETE FROM LocalFisico WHERE dsLocalFisico LIKE 'Teste Local%'")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfLocationsUnderTheMask()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             ' The "##.##" mask applies only inside this Using block.
                             Using Telas.Parametros("dsMascaraLocalFisico", "##.##")
                                 Try
                                     ' An empty result means no message was shown. Worked example:
                                     ' "97.01" typed under the mask is stored as 9701 at level 2
                                     ' and is analytic, while 97 is stored at level 1 and becomes
                                     ' synthetic once a location exists below it.
                                     Assert.Empty(Telas.GravaRegistros("mnuLocalFisico", {"txtcdLocalFisico", "txtdsLocalFisico"}, {"97", "Teste Local deposito"}, {"97.01", "Teste Local prateleira"}))
                                     Assert.Equal({"97|Teste Local deposito|S|1", "9701|Teste Local prateleira|A|2"},
                                                  Telas.Linhas("SELECT cdLocalFisico, dsLocalFisico, inNatureza, nrNivel FROM LocalFisico WHERE dsLocalFisico LIKE 'Teste Local%' ORDER BY 1"))
                                 Finally
                                     Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub KeepsWhatIsInUseAndRefusesAMissingLevelAbove()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             ' Four locations are inserted under consecutive reduced codes: group
                             ' 97, 9701, 9702 and 9703, each set up to hit a different deletion
                             ' rule.
                             Dim locReduzido As Integer = Telas.Proximo("LocalFisico", "cdLocalFisicoReduzido")
                             Telas.Executa("INSERT INTO LocalFisico (cdLocalFisicoReduzido, cdLocalFisico, dsLocalFisico, inNatureza, nrNivel) VALUES" &
                                           " (@p0, '97', 'Teste Local grupo', 'S', 1), (@p0 + 1, '9701', 'Teste Local com saldo', 'A', 2), (@p0 + 2, '9702', 'Teste Local do material', 'A', 2), (@p0 + 3, '9703', 'Teste Local livre', 'A', 2)", locReduzido)
                             ' The balance refers to reduced code + 1 (9701), and the material
                             ' inserted next refers to + 2 (9702), so 9703 is the only unused
                             ' location.
                             Telas.Executa("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, sldQuantidade) VALUES (1, 1, @p0, 5)", locReduzido + 1)
                             Telas.Executa("INSERT INTO Produto (cdMaterial, dsMaterial, tpMaterial, cdLocalFisico) VALUES (@p0, 'Teste Local material', 1, @p1)", Telas.Proximo("Produto", "cdMaterial"), locReduzido + 2)
                             Using Telas.Parametros("dsMascaraLocalFisico", "##.##")
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuLocalFisico")
                                         ' Each deletion asks for confirmation first, and 97, 9701
                                         ' and 9702 are then refused for subordinates, balances
                                         ' and materials respectively; 9703 shows only the
                                         ' confirmation and is deleted.
                                         Telas.Exclui(locTela, "txtcdLocalFisico", "txtdsLocalFisico", "97", "97.01", "97.02", "97.03")
                                         ' There is no 98, so 98.01 is refused when the code field
                                         ' is left, and no confirmation is asked.
                                         Telas.Digita(locTela, "txtcdLocalFisico", "98.01", "txtdsLocalFisico")
                                         Assert.Equal({"Confirma a exclusão do registro?", "Não podem ser excluídos os locais físicos que possuem subníveis cadastrados!",
                                                       "Confirma a exclusão do registro?", "Não podem ser excluídos os locais físicos que possuem movimentações cadastradas!",
                                                       "Confirma a exclusão do registro?", "Não podem ser excluídos os locais físicos que possuem produtos cadastrados!",
                                                       "Confirma a exclusão do registro?", "Nível superior não cadastrado!"}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     ' Only 9703 is gone.
                                     Assert.Equal({"97", "9701", "9702"}, Telas.Linhas("SELECT cdLocalFisico FROM LocalFisico WHERE dsLocalFisico LIKE 'Teste Local%' ORDER BY 1"))
                                 Finally
                                     ' The balance row is keyed by reduced code rather than by
                                     ' description, so Apaga would not find it; it must also go
                                     ' before its location.
                                     Telas.Executa("DELETE FROM SaldoLocalFisico WHERE cdLocalFisicoReduzido = @p0", locReduzido + 1)
                                     Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
