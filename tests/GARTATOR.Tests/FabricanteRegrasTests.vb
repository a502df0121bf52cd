Imports Xunit

''' <summary>
''' Tabelas\Fabricante (clrFABRICANTE.mskNrCNPJ_Leave): the CNPJ typed with its mask is looked up as
''' a number, so another manufacturer's CNPJ is found and refused with the screen's message.
''' </summary>
Public Class FabricanteRegrasTests

    ''' <summary>
    ''' The existing CNPJ is stored as a bare number, while the new one is typed with dots, slash
    ''' and dash.
    ''' </summary>
    <Fact>
    Public Sub AnotherManufacturersCnpjIsFoundAndRefused()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locExistente As Integer = Telas.Proximo("Fabricante", "cdFabricante")
                             ' The first manufacturer holds CNPJ 11222333000181 in numeric form.
                             Telas.Executa("INSERT INTO Fabricante (cdFabricante, dsFabricante, nrCNPJ) VALUES (@p0, 'FABRICANTE DE TESTE', 11222333000181)", locExistente)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuFabricante")
                                     ' The new manufacturer takes the next code, locExistente + 1.
                                     ' Leaving the masked CNPJ field must find the first
                                     ' manufacturer's CNPJ despite the punctuation.
                                     Telas.Preenche(locTela, "mskcdFabricante", CStr(locExistente + 1), "mskdsFabricante", "OUTRO FABRICANTE DE TESTE",
                                                    "msknrCNPJ", "11.222.333/0001-81")
                                     ' The refusal names the code and description of the
                                     ' manufacturer that already holds the CNPJ.
                                     Assert.Equal({"CNPJ já cadastrado para o Fabricante: " & locExistente & " - FABRICANTE DE TESTE."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                             Finally
                                 ' Both codes are deleted, which also covers the second
                                 ' manufacturer in case it was saved.
                                 Telas.Executa("DELETE FROM Fabricante WHERE cdFabricante IN (@p0, @p1)", locExistente, locExistente + 1)
                             End Try
                         End Sub)
    End Sub

End Class
