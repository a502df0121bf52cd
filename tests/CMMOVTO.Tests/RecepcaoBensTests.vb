Imports Xunit

''' <summary>
''' Movimentações\Recepção de Bens (frmNotaBens, clrNotaBens): a supplier's invoice of permanent
''' goods typed with its items records the nota (application 'B') and one receipt movement
''' (operation 12) per item, outside any storeroom (storeroom 0).
''' </summary>
Public Class RecepcaoBensTests

    ''' <summary>Opens the screen and types the header: date, management unit, supplier, number, series, issue date.</summary>
    Private Shared Function Abre(parUG As Integer, parFornecedor As Integer) As Torravo.CM.frmNotaBens
        Dim locTela = DirectCast(Telas.Abre("mnuRecepcaoBens"), Torravo.CM.frmNotaBens)
        Cadastros.Preenche(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskcdUnidadeGestora, CStr(parUG), locTela.mskNrNFe)
        Cadastros.Preenche(locTela, locTela.mskcdFornecedor, CStr(parFornecedor), locTela.msknrNota, "88", locTela.txtnrSerie, "1", locTela.mskcdCFOP)
        Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.tabAbas)
        Return locTela
    End Function

    ''' <summary>Types an item (material, quantity, unit price) and leaves its last field, which adds it to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmNotaBens, parMaterial As Integer, parQtde As String, parPreco As String)
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtsgUnidade)
        Cadastros.Preenche(parTela, parTela.txtqtdeMaterial, parQtde, parTela.txtvlPrecoUnitario, parPreco, parTela.txtPerIPI)
        parTela.ActiveControl = parTela.chkinDesconto
        Programa.ProcessaEventos()
        parTela.ActiveControl = parTela.trgMaterial
        Programa.ProcessaEventos()
    End Sub

    <Fact>
    Public Sub RecordsTheReceiptOfTwoGoods()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros(), locMensagens As New Mensagens()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locUG As Integer = CInt(Telas.Valor("SELECT cdUnidadeGestora FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmox))
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMaterial1 As Integer = locCadastros.Material(locUnidade, 2)
                                 Dim locMaterial2 As Integer = locCadastros.Material(locUnidade, 2)
                                 Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                 Dim locTela = Abre(locUG, locFornecedor)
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

                                 Assert.Equal({"0|88|B|2200"}, Cadastros.Linhas("SELECT cdAlmoxarifado, nrNota, inAplicacao, vlTotalNota FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor))
                                 Assert.Equal({locMaterial1 & "|0|12|4|300", locMaterial2 & "|0|12|2|500"},
                                              Cadastros.Linhas("SELECT cdMaterial, cdAlmoxarifado, cdOperacao, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdFornecedor = @p0 ORDER BY cdMaterial", locFornecedor))
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownSupplierAConsumptionMaterialAndAZeroQuantity()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros(), locMensagens As New Mensagens()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locUG As Integer = CInt(Telas.Valor("SELECT cdUnidadeGestora FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmox))
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locBem As Integer = locCadastros.Material(locUnidade, 2)
                                 Dim locConsumo As Integer = locCadastros.Material(locUnidade)
                                 Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                 Abre(locUG, locFornecedor + 1).Close()
                                 Assert.Equal("Fornecedor não cadastrado.", locMensagens.Textos.First())
                                 locMensagens.Textos.Clear()
                                 Dim locTela = Abre(locUG, locFornecedor)
                                 Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locConsumo), locTela.txtsgUnidade)
                                 Assert.Equal("Produto não cadastrado ou não é Bem Patrimonial.", locMensagens.Textos.First())
                                 locMensagens.Textos.Clear()
                                 Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locBem), locTela.txtsgUnidade)
                                 Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "0", locTela.txtvlPrecoUnitario)
                                 Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                 locTela.Close()
                                 Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor)))
                             End Using
                         End Sub)
    End Sub

End Class
