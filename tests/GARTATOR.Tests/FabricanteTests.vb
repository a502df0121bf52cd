Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Fabricante: a manufacturer typed into frmFabricante (code, name, CNPJ and its other data)
''' is saved with the screen's message and read back; one with materials linked is not deleted, an
''' unused one is.
''' </summary>
Public Class FabricanteTests

    <Fact>
    Public Sub SavesAManufacturerTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' This code is typed into the screen's code field, built into the
                             ' expected message and used in the read-back query and the cleanup,
                             ' so all of them refer to the same row.
                             Dim locCodigo As Integer = Telas.Proximo("Fabricante", "cdFabricante")
                             ' The Finally deletes the row whether or not the asserts pass, so a
                             ' failed run leaves no test manufacturer behind.
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuFabricante")
                                     Telas.Preenche(locTela, "mskcdFabricante", CStr(locCodigo), "mskdsFabricante", "TESTE FABRICANTE LTDA",
                                                    "msknrCNPJ", "11.444.777/0001-61", "mskSigla", "TFL", "msknrTelefone", "1133334444",
                                                    "mskContato", "Ana", "mskCEP", "01310-100", "mskCidade", "Sao Paulo", "msksgUF", "SP")
                                     Telas.Clica(locTela, "Grava")
                                     ' The array must match exactly, so any extra message box
                                     ' raised while saving, such as a validation warning, fails
                                     ' the test.
                                     Assert.Equal({"Fabricante cadastrado sob número " & locCodigo & "."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' The query runs after the screen is closed. Worked example: the
                                 ' masked CNPJ 11.444.777/0001-61 comes back as 11444777000161,
                                 ' and CEP 01310-100 comes back as 1310100, so both columns keep
                                 ' only the digits and the CEP loses its leading zero.
                                 Assert.Equal({"TESTE FABRICANTE LTDA|11444777000161|TFL|1133334444|Ana|1310100|Sao Paulo|SP"},
                                              Telas.Linhas("SELECT dsFabricante, nrCNPJ, sgFabricante, nrFoneFabricante, nmPessoaContato, nrCEPFabricante, nmCidadeFabricante, sgUFFabricante FROM Fabricante WHERE cdFabricante = @p0", locCodigo))
                             Finally
                                 Telas.Executa("DELETE FROM Fabricante WHERE cdFabricante = @p0", locCodigo)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub DeletesOnlyAManufacturerWithoutMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locCodigo As Integer = Telas.Proximo("Fabricante", "cdFabricante")
                             ' Two manufacturers are inserted, at the code and the code after it.
                             ' The next insert links only the first one to material 1, so the
                             ' second one is unused.
                             Telas.Executa("INSERT INTO Fabricante (cdFabricante, dsFabricante, nrCNPJ) VALUES (@p0, 'TESTE FABRICANTE USADO', 11222333000181), (@p0 + 1, 'TESTE FABRICANTE LIVRE', 11444777000161)", locCodigo)
                             Telas.Executa("INSERT INTO FabricanteMaterial (cdFabricante, cdMaterial) VALUES (@p0, 1)", locCodigo)
                             Try
                                 ' The exclusion question is answered Yes, so any refusal can come
                                 ' only from the screen's own check.
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     Dim locTela = Telas.Abre("mnuFabricante")
                                     ' Messages arrive in this order: the linked manufacturer is
                                     ' refused before any confirmation is asked, while the free
                                     ' one is asked for confirmation and, after Yes, shows nothing
                                     ' more.
                                     Telas.Exclui(locTela, "mskcdFabricante", "mskdsFabricante", CStr(locCodigo), CStr(locCodigo + 1))
                                     Assert.Equal({"Existe(m) material(is) vinculado(s) a este fabricante. Exclusão não permitida.", "Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' Only the linked manufacturer's name is left, which shows that
                                 ' the free one (code + 1) was deleted and the linked one kept.
                                 Assert.Equal({"TESTE FABRICANTE USADO"}, Telas.Linhas("SELECT dsFabricante FROM Fabricante WHERE cdFabricante IN (@p0, @p0 + 1)", locCodigo))
                             Finally
                                 ' The link is removed before the manufacturers, since it refers
                                 ' to the first one by code.
                                 Telas.Executa("DELETE FROM FabricanteMaterial WHERE cdFabricante = @p0", locCodigo)
                                 Telas.Executa("DELETE FROM Fabricante WHERE cdFabricante IN (@p0, @p0 + 1)", locCodigo)
                             End Try
                         End Sub)
    End Sub

End Class
