Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros\Parâmetros de Controle do Estoque: for the material typed into FrmControleEstoque, a
''' line of the quantity grid (warehouse, maximum, average and minimum stock, replacement percentage)
''' is saved in ParametroEstoque and comes back when the material is typed again; an average above the
''' maximum is refused with the screen's message, and a save refused by its checks keeps the stored line.
''' </summary>
Public Class ControleEstoqueTests

    ''' <summary>
    ''' The material and warehouse are created by the test itself, so the saved line can be read
    ''' back by material code alone and removed in the Finally block whatever the screen does.
    ''' </summary>
    <Fact>
    Public Sub SavesTheStockLimitsOfAMaterialInAWarehouse()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Both keys come from Telas.Proximo for their table and column, which
                             ' keeps the test's rows apart from existing material and warehouse
                             ' codes.
                             Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Telas.Executa("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial) VALUES (@p0, 'Teste Controle', 'Teste Controle', 1)", locMaterial)
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Controle central', 1)", locAlmoxarifado)
                             Try
                                 ' Mensagens collects the texts of the screen's messages in
                                 ' Textos, and each assertion on them below counts the messages
                                 ' gathered so far.
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuControle")
                                     Telas.Digita(locTela, "mskcdProduto", CStr(locMaterial), "trgMaterial")
                                     Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                     ' Insert opens a new row in the grid. Row 1 then takes the
                                     ' warehouse in column 1, the maximum in column 3 and the
                                     ' average in column 4.
                                     Telas.Tecla(locGrade, Keys.Insert)
                                     Telas.DigitaCelula(locGrade, 1, 1, CStr(locAlmoxarifado))
                                     Telas.DigitaCelula(locGrade, 1, 3, "100")
                                     ' An average of 150 above the maximum of 100 must raise the
                                     ' screen's refusal before anything is saved.
                                     Telas.DigitaCelula(locGrade, 1, 4, "150")
                                     Assert.Equal({"Estoque médio deve ser menor que o estoque máximo."}, locMensagens.Textos)
                                     ' CancelEdit drops the refused 150 from the cell, so typing
                                     ' 50 starts from a clean edit.
                                     locGrade.CancelEdit()
                                     Telas.DigitaCelula(locGrade, 1, 4, "50")
                                     Telas.DigitaCelula(locGrade, 1, 5, "10")
                                     Telas.DigitaCelula(locGrade, 1, 6, "20")
                                     Telas.Clica(locTela, "Grava")
                                     ' The save adds no message, so Textos still holds only the
                                     ' earlier refusal.
                                     Assert.Single(locMensagens.Textos)
                                     ' The table keeps eight decimals, so 100 is read back as
                                     ' 100.00000000 and likewise for the other quantities.
                                     Assert.Equal({locAlmoxarifado & "|100.00000000|50.00000000|10.00000000|20.00000000"},
                                                  Telas.Linhas("SELECT cdAlmoxarifado, qtdeEstoqueMaximo, qtdeEstoqueMedio, qtdeEstoqueMinimo, perReposicao FROM ParametroEstoque WHERE cdMaterial = @p0", locMaterial))
                                     ' Typing the material again reloads its grid from
                                     ' ParametroEstoque. The warehouse's description and whole
                                     ' numbers then show that the stored line came back.
                                     Telas.Digita(locTela, "mskcdProduto", CStr(locMaterial), "trgMaterial")
                                     Assert.Equal({locAlmoxarifado & "|Teste Controle central|100|50|10|20"}, Telas.Celulas(Telas.Grade(locTela, "trgMaterial", False)))

                                     ' A refused save (a new line with no quantity) keeps the stored line.
                                     locGrade = Telas.Grade(locTela, "trgMaterial")
                                     Telas.Tecla(locGrade, Keys.Insert)
                                     ' Row 2 gets warehouse 0 and no quantities, a line that the
                                     ' save's checks must refuse.
                                     Telas.DigitaCelula(locGrade, 2, 1, "0")
                                     ' Clearing the earlier messages leaves only what this save
                                     ' produces in Textos.
                                     locMensagens.Textos.Clear()
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"Valor inválido."}, locMensagens.Textos)
                                     ' Only the first line is stored, with its maximum still 100,
                                     ' so the refused save left the table as it was.
                                     Assert.Equal({locAlmoxarifado & "|100.00000000"}, Telas.Linhas("SELECT cdAlmoxarifado, qtdeEstoqueMaximo FROM ParametroEstoque WHERE cdMaterial = @p0", locMaterial))
                                     locTela.Close()
                                 End Using
                             Finally
                                 ' Rows that name the material in ParametroEstoque go first, then
                                 ' the material and warehouse the test inserted.
                                 Telas.Executa("DELETE FROM ParametroEstoque WHERE cdMaterial = @p0", locMaterial)
                                 Telas.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                             End Try
                         End Sub)
    End Sub

End Class
