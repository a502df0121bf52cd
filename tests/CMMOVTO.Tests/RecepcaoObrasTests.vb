Imports Xunit

''' <summary>
''' Movimentações\Recepção de Obras (frmNotaObras, clrNotaObras): a supplier's invoice of works and
''' services typed with its items records the nota (application 'O') and one receipt movement
''' (operation 13) per item, outside any storeroom (storeroom 0).
''' </summary>
Public Class RecepcaoObrasTests

    ''' <summary>Opens the screen and types the header: supplier, date, number, series, issue date.</summary>
    Private Shared Function Abre(parFornecedor As Integer) As Torravo.CM.frmNotaObras
        Dim locTela = DirectCast(Telas.Abre("mnuRecepcaoObras"), Torravo.CM.frmNotaObras)
        Cadastros.Preenche(locTela, locTela.mskcdFornecedor, CStr(parFornecedor), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskNrNFSe)
        Cadastros.Preenche(locTela, locTela.msknrNota, "99", locTela.txtnrSerie, "1", locTela.mskcdCFOP)
        Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.tabAbas)
        Return locTela
    End Function

    ''' <summary>Types an item (material, quantity, unit price) and leaves its last field, which adds it to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmNotaObras, parMaterial As Integer, parQtde As String, parPreco As String)
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtsgUnidade)
        Cadastros.Preenche(parTela, parTela.txtqtdeMaterial, parQtde, parTela.txtvlPrecoUnitario, parPreco, parTela.txtPerIPI)
        parTela.ActiveControl = parTela.chkinDesconto
        Programa.ProcessaEventos()
        parTela.ActiveControl = parTela.trgMaterial
        Programa.ProcessaEventos()
    End Sub

    <Fact>
    Public Sub RecordsTheReceiptOfTwoWorksItems()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros(), locMensagens As New Mensagens()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMaterial1 As Integer = locCadastros.Material(locUnidade, 3)
                                 Dim locMaterial2 As Integer = locCadastros.Material(locUnidade, 3)
                                 Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                 Dim locTela = Abre(locFornecedor)
                                 Item(locTela, locMaterial1, "4", "300,00")
                                 Item(locTela, locMaterial2, "2", "500,00")
                                 ' The totals' tab: no discount, IPI, freight nor expenses.
                                 For Each locCampo In {locTela.txtvlDesconto, locTela.txtvlIPI, locTela.txtvlFrete, locTela.txtvlDespesa}
                                     Cadastros.Digita(locTela, locCampo, "0", locTela.txtvlTotalNota)
                                 Next
                                 Assert.Equal("2200,00", locTela.txtvlTotalNota.Text)
                                 Cadastros.Clica(locTela, locTela.sbbButtonBar, "Grava")
                                 Assert.Empty(locMensagens.Textos)
                                 locTela.Close()

                                 Assert.Equal({"0|99|O|2200"}, Cadastros.Linhas("SELECT cdAlmoxarifado, nrNota, inAplicacao, vlTotalNota FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor))
                                 Assert.Equal({locMaterial1 & "|0|13|4|300", locMaterial2 & "|0|13|2|500"},
                                              Cadastros.Linhas("SELECT cdMaterial, cdAlmoxarifado, cdOperacao, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdFornecedor = @p0 ORDER BY cdMaterial", locFornecedor))
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownSupplierAConsumptionMaterialAndAZeroQuantity()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros(), locMensagens As New Mensagens()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locObra As Integer = locCadastros.Material(locUnidade, 3)
                                 Dim locConsumo As Integer = locCadastros.Material(locUnidade)
                                 Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                 Abre(locFornecedor + 1).Close()
                                 Assert.Equal("Fornecedor não cadastrado.", locMensagens.Textos.First())
                                 locMensagens.Textos.Clear()
                                 Dim locTela = Abre(locFornecedor)
                                 Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locConsumo), locTela.txtsgUnidade)
                                 Assert.Equal("Produto não cadastrado ou não é Obras e Serviços.", locMensagens.Textos.First())
                                 locMensagens.Textos.Clear()
                                 Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locObra), locTela.txtsgUnidade)
                                 Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "0", locTela.txtvlPrecoUnitario)
                                 Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                 locTela.Close()
                                 Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor)))
                             End Using
                         End Sub)
    End Sub

End Class
