Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules Tabelas\Unidade de Medida rests on (clrUnidadeMedida over [AS].Comum.clsUnidadeMedida):
''' a code typed into the screen loads that unit and Grava updates it; another unit's abbreviation
''' is refused; Exclui of a unit that a material uses is refused by the integrity check; Exclui of
''' an unused unit deletes it.
''' </summary>
Public Class UnidadeMedidaRegrasTests

    <Fact>
    Public Sub UpdatesAnExistingUnitAndDeletesItOnlyWhenNoMaterialUsesIt()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Two units of the test; the second is the unit of a material.
                             Dim locLivre As Integer = Telas.Proximo("UnidadeMedida", "cdUnidadeMedida")
                             Dim locUsada As Integer = locLivre + 1
                             Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
                             Telas.Executa("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Teste UM livre', @p1)", locLivre, "L" & (locLivre Mod 1000))
                             Telas.Executa("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Teste UM usada', @p1)", locUsada, "U" & (locUsada Mod 1000))
                             Telas.Executa("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida) VALUES (@p0, 'Material de teste UM', 'Material de teste UM', 1, @p1)", locMaterial, locUsada)
                             Dim locTotal As Integer = CInt(Telas.Valor("SELECT COUNT(*) FROM UnidadeMedida"))
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuUnidadeMedida")

                                     ' The typed code loads the stored unit; Grava changes that row, and adds none.
                                     Telas.Digita(locTela, "mskcdUnidadeMedida", CStr(locLivre), "txtdsUnidadeMedida")
                                     Assert.Equal("Teste UM livre", Telas.Campo(locTela, "txtdsUnidadeMedida").Text)
                                     Assert.Equal("L" & (locLivre Mod 1000), Telas.Campo(locTela, "txtsgUnidadeMedida").Text)
                                     ' Another unit's abbreviation is refused on leaving the field.
                                     Telas.Digita(locTela, "txtsgUnidadeMedida", "U" & (locUsada Mod 1000), "txtdsUnidadeMedida")
                                     Assert.Equal({"A sigla U" & (locUsada Mod 1000) & " já está cadastrada para a Unidade de Medida " & locUsada & "."}, locMensagens.Textos)
                                     locMensagens.Textos.Clear()
                                     Telas.Preenche(locTela, "txtsgUnidadeMedida", "L" & (locLivre Mod 1000),
                                                    "txtdsUnidadeMedida", "Teste UM alterada", "txtsgUnidadeMedida")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Empty(locMensagens.Textos)
                                     Assert.Equal("Teste UM alterada", CStr(Telas.Valor("SELECT dsUnidadeMedida FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locLivre)))
                                     Assert.Equal(locTotal, CInt(Telas.Valor("SELECT COUNT(*) FROM UnidadeMedida")))

                                     ' The unit of a material is not deleted: the integrity check says why.
                                     Telas.Digita(locTela, "mskcdUnidadeMedida", CStr(locUsada), "txtdsUnidadeMedida")
                                     Telas.Clica(locTela, "Exclui")
                                     Assert.Equal({"A Unidade de Medida " & locUsada & " está vinculada a 1 material(is)." & vbCrLf & "Exclusão não permitida."}, locMensagens.Textos)
                                     Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locUsada)))

                                     ' An unused unit is deleted once confirmed.
                                     Telas.Clica(locTela, "Limpa")
                                     locMensagens.Textos.Clear()
                                     Telas.Digita(locTela, "mskcdUnidadeMedida", CStr(locLivre), "txtdsUnidadeMedida")
                                     Telas.Clica(locTela, "Exclui")
                                     Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locLivre)))
                                     locTela.Close()
                                 End Using
                             Finally
                                 Telas.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
                                 Telas.Executa("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida IN (@p0, @p1)", locLivre, locUsada)
                             End Try
                         End Sub)
    End Sub

End Class
