Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Cotas de Consumo: for an órgão typed into frmCotasConsumo (with the órgão and classification masks set in
''' Parâmetros Gerais) the month's quotas of two materials typed in are saved in CotasConsumo, each
''' with its authorisation record, and read back (a quota changed with all months ticked is saved
''' too); a material of another kind is refused with the screen's message; an órgão's quota on a classification is listed below each level above it,
''' and a classification whose code only appears inside the quota's code is not taken for a level below.
''' </summary>
Public Class CotasConsumoTests

    ''' <summary>
    ''' Three products are inserted. Only the two with tpMaterial 1 get quotas, and the one with
    ''' tpMaterial 2 is used to check the refusal.
    ''' </summary>
    <Fact>
    Public Sub SavesTheMonthsQuotasOfTwoMaterialsForAnOrgao()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
                             ' The authorisation sequence is read before anything is saved. Rows
                             ' at or above it are then this test's own, and they are checked and
                             ' deleted by that bound.
                             Dim locSequencia As Integer = Telas.Proximo("CotasConsumoAutorizacao", "nrSequencia")
                             ' The órgão is stored with code '4' and year 0, under the órgão mask
                             ' set below.
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel) VALUES (@p0, 0, '4', 'Teste Cotas secretaria', ' ', ' ', 'A', 1)", locReduzido)
                             Telas.Executa("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdClasseReduzido) VALUES (@p0, 'Teste Cotas papel', 'Teste Cotas papel', 1, 0), (@p0 + 1, 'Teste Cotas caneta', 'Teste Cotas caneta', 1, 0), (@p0 + 2, 'Teste Cotas mesa', 'Teste Cotas mesa', 2, 0)", locMaterial)
                             Try
                                 ' The masks and inControlaOrgaoAno are held only for the Using
                                 ' block, so the screen opens under them.
                                 Using Telas.Parametros("dsMascaraLocalizacao", "#.##", "dsMascaraClassificacao", "#.##.###", "inControlaOrgaoAno", "0")
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuCotasConsumo")
                                         Telas.Digita(locTela, "txtcdLocalizacao", "4", "mskcdProduto")
                                         ' Typing '4' and leaving the field finds the órgão and
                                         ' fills its description.
                                         Assert.Equal("Teste Cotas secretaria", Telas.Campo(locTela, "txtdsLocalizacao").Text)
                                         ' Material locMaterial + 2 is the tpMaterial 2 product,
                                         ' and it must be refused as soon as it is typed.
                                         Telas.Digita(locTela, "mskcdProduto", CStr(locMaterial + 2), "txtQuantidade")
                                         Assert.Equal({"Este produto é um Bem Patrimonial."}, locMensagens.Textos)
                                         For Each locCota In {New Integer() {locMaterial, 30}, New Integer() {locMaterial + 1, 12}}
                                             ' For each pair (material, quantity), the product and
                                             ' quantity are typed and focus returns to the product
                                             ' field. This adds one quota per material: 30 for the
                                             ' first and 12 for the second.
                                             Telas.Preenche(locTela, "mskcdProduto", CStr(locCota(0)), "txtQuantidade", CStr(locCota(1)), "mskcdProduto")
                                         Next
                                         Telas.Clica(locTela, "Grava")
                                         ' The save adds no message, so the refusal is still the
                                         ' only text.
                                         Assert.Equal({"Este produto é um Bem Patrimonial."}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                                 ' The expected month is the current one, so both quotas must be
                                 ' stored under Today.Month with their quantities at eight
                                 ' decimals.
                                 Dim locMes As Integer = Today.Month
                                 Assert.Equal({locMaterial & "|4|" & locMes & "|30.00000000", locMaterial + 1 & "|4|" & locMes & "|12.00000000"},
                                              Telas.Linhas("SELECT cdMaterial, cdLocalizacao, nrMes, qtCota FROM CotasConsumo WHERE cdLocalReduzido = @p0 ORDER BY cdMaterial", locReduzido))
                                 ' Each saved material must also have its own authorisation row
                                 ' with tpMovimento 'I'.
                                 Assert.Equal({locMaterial & "|I", locMaterial + 1 & "|I"}, Telas.Linhas("SELECT cdMaterial, tpMovimento FROM CotasConsumoAutorizacao WHERE cdLocal = '4' AND nrSequencia >= @p0 ORDER BY cdMaterial", locSequencia))

                                 ' With all months ticked before the órgão is typed, a change to a stored quota is still saved.
                                 Using Telas.Parametros("dsMascaraLocalizacao", "#.##", "dsMascaraClassificacao", "#.##.###", "inControlaOrgaoAno", "0")
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuCotasConsumo")
                                         ' The box is ticked before the órgão is typed, and that
                                         ' order is the case this part checks.
                                         DirectCast(Telas.Campo(locTela, "chkTodosMeses"), CheckBox).Checked = True
                                         Telas.Digita(locTela, "txtcdLocalizacao", "4", "mskcdProduto")
                                         ' Only the first material's quota is changed, from 30 to
                                         ' 40.
                                         Telas.Preenche(locTela, "mskcdProduto", CStr(locMaterial), "txtQuantidade", "40", "mskcdProduto")
                                         Telas.Clica(locTela, "Grava")
                                         ' No message at all may appear, so the save was not
                                         ' refused.
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                                 ' Exactly two rows must remain. The first material's quota is now
                                 ' 40 and the second stays at 12, both in the current month.
                                 Assert.Equal({locMaterial & "|" & locMes & "|40.00000000", locMaterial + 1 & "|" & locMes & "|12.00000000"},
                                              Telas.Linhas("SELECT cdMaterial, nrMes, qtCota FROM CotasConsumo WHERE cdLocalReduzido = @p0 ORDER BY cdMaterial, nrMes", locReduzido))
                             Finally
                                 ' The authorisation rows go first, then the quotas, then the
                                 ' three products (the BETWEEN covers locMaterial to locMaterial +
                                 ' 2), then the órgão.
                                 Telas.Executa("DELETE FROM CotasConsumoAutorizacao WHERE cdLocal = '4' AND nrSequencia >= @p0", locSequencia)
                                 Telas.Executa("DELETE FROM CotasConsumo WHERE cdLocalReduzido = @p0", locReduzido)
                                 Telas.Executa("DELETE FROM Produto WHERE cdMaterial BETWEEN @p0 AND @p0 + 2", locMaterial)
                                 Telas.Executa("DELETE FROM Localizacao WHERE cdLocalReduzido = @p0", locReduzido)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub ListsAndChecksTheLevelsAboveAClassificationQuota()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locReduzido As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
                             ' Four classifications take reduced codes locClasse to locClasse + 3,
                             ' which keeps them apart from existing ones and lets one BETWEEN
                             ' delete them.
                             Dim locClasse As Integer = Telas.Proximo("Classificacao", "cdClasseReduzido")
                             Telas.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel) VALUES (@p0, 0, '4', 'Teste Cotas secretaria', ' ', ' ', 'A', 1)", locReduzido)
                             ' '6', '604' and '604002' form levels 1 to 3, each code a prefix of
                             ' the next. '4' is a separate level 1 whose code only occurs inside
                             ' '604002', not at its start.
                             Telas.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, '6', 'Teste Cotas grupo', 'S', 1), (@p0 + 1, '604', 'Teste Cotas subgrupo', 'S', 2), (@p0 + 2, '604002', 'Teste Cotas papelaria', 'A', 3), (@p0 + 3, '4', 'Teste Cotas limpeza', 'A', 1)", locClasse)
                             ' The órgão's quota is for the current month, on classification
                             ' '604002' (reduced code locClasse + 2), with no material and a value
                             ' of 150.
                             Telas.Executa("INSERT INTO CotasConsumo (cdLocalReduzido, cdLocalizacao, nrMes, nrAno, cdMaterial, qtCota, qtConsumido, cdClasseReduzido, cdClassificacao, vlCota, vlConsumido) VALUES (@p0, '4', @p1, 0, 0, 0, 0, @p2, '604002', 150, 0)", locReduzido, Today.Month, locClasse + 2)
                             Try
                                 Using Telas.Parametros("dsMascaraLocalizacao", "#.##", "dsMascaraClassificacao", "#.##.###", "inControlaOrgaoAno", "0")
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuCotasConsumo")
                                         ' Typing the órgão fills the trgResumo grid with its
                                         ' quotas and the levels above each one.
                                         Telas.Digita(locTela, "txtcdLocalizacao", "4", "TxtCdClassificacao")
                                         ' Each level above the quota is listed, with no quota of its own, before the quota's line.
                                         Assert.Equal({"6|Teste Cotas grupo", "604|Teste Cotas subgrupo", "604002|Teste Cotas papelaria"},
                                                      Telas.Celulas(Telas.Grade(locTela, "trgResumo", False)).Select(Function(l) String.Join("|", l.Split("|"c).Skip(3).Take(2))))
                                         ' A classification whose code only appears inside the quota's code is not a level below it.
                                         Telas.Digita(locTela, "TxtCdClassificacao", "4", "txtValor")
                                         ' Typing '4' must bring up its own description. Although
                                         ' '4' appears inside '604002', it is not taken as a level
                                         ' below that quota.
                                         Assert.Equal("Teste Cotas limpeza", Telas.Campo(locTela, "TxtDsClassificacao").Text)
                                         ' No message may appear, so nothing about the quota on
                                         ' '604002' was raised against '4'.
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                             Finally
                                 ' The quota is deleted before the classifications and the órgão
                                 ' it names.
                                 Telas.Executa("DELETE FROM CotasConsumo WHERE cdLocalReduzido = @p0", locReduzido)
                                 Telas.Executa("DELETE FROM Classificacao WHERE cdClasseReduzido BETWEEN @p0 AND @p0 + 3", locClasse)
                                 Telas.Executa("DELETE FROM Localizacao WHERE cdLocalReduzido = @p0", locReduzido)
                             End Try
                         End Sub)
    End Sub

End Class
