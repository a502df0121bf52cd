Imports Xunit

''' <summary>
''' Movimentações\Doação (frmDoacao, clrDoacao): a donation's invoice typed with its items enters
''' them into the storeroom (operation 7, the nota marked as a donation) at the value given, under
''' the storeroom's next receipt number.
''' </summary>
Public Class DoacaoTests

    ''' <summary>Opens the screen and types the donation's header: storeroom, date, donor, nota, series, CFOP, issue date.</summary>
    Private Shared Function AbreDoacao(parAlmox As Integer, parFornecedor As Integer, parCFOP As Integer) As Torravo.CM.frmDoacao
        Dim locTela = DirectCast(Telas.Abre("mnuDoacao"), Torravo.CM.frmDoacao)
        Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskNrOrdem)
        Cadastros.Preenche(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskcdFornecedor, CStr(parFornecedor),
                           locTela.msknrNota, "55", locTela.txtnrSerie, "1", locTela.mskcdCFOP, CStr(parCFOP),
                           locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial)
        Return locTela
    End Function

    ''' <summary>Types an item (material, quantity, unit value); leaving the value adds it to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmDoacao, parMaterial As Integer, parQtde As String, parValor As String)
        Cadastros.Preenche(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtqtdeMaterial, parQtde, parTela.txtvlCustoUnitario, parValor,
                           parTela.txtvlCustoMedio)
    End Sub

    <Fact>
    Public Sub RecordsTheDonationOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                      Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                      locCadastros.Parametro("inNrOrdemNotaRecebimento", -1)
                                      Dim locTela = AbreDoacao(locAlmox, locCadastros.Fornecedor(), locCadastros.CFOP())
                                      Item(locTela, locMaterial1, "4", "3,00")
                                      Item(locTela, locMaterial2, "2", "5,00")
                                      Cadastros.Digita(locTela, locTela.txtVlNota, "22,00", locTela.trgMaterial)
                                      Assert.Empty(locMensagens.Textos)
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal({"Nota de Compra gravação sob o número da Ordem de Recebimento 1."}, locMensagens.Textos)
                                      locTela.Close()

                                      Assert.Equal({"55|-1|1|22"}, Cadastros.Linhas("SELECT nrNota, inDoacao, nrOrdemNota, vlTotalNota FROM NotaFiscal WHERE cdAlmoxarifado = @p0", locAlmox))
                                      Assert.Equal({locMaterial1 & "|4|3", locMaterial2 & "|2|5"},
                                                   Cadastros.Linhas("SELECT cdMaterial, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 7 ORDER BY cdMaterial", locAlmox))
                                      Assert.Equal({locMaterial1 & "|14|37|2.6429", locMaterial2 & "|2|10|5"},
                                                   Cadastros.Saldos(locAlmox))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownCFOPOrMaterialAndAZeroQuantity()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      Dim locTela = AbreDoacao(locAlmox, locCadastros.Fornecedor(), 0)
                                      Assert.Equal("Operação não cadastrada.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      Cadastros.Preenche(locTela, locTela.mskcdCFOP, CStr(locCadastros.CFOP()),
                                                         locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial, CStr(locMaterial + 1),
                                                         locTela.txtqtdeMaterial)
                                      Assert.Equal("Material não cadastrado ou não é Material de Consumo.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' A material under lot control whose lot, brought in by this nota (55, series 1), has already left.
                                      Dim locLancamento = CInt(Telas.Valor("SELECT COALESCE(MAX(nrLancamento), 0) + 1 FROM Movimento"))
                                      Telas.Executa("UPDATE Produto SET inControleVencimento = -1 WHERE cdMaterial = @p0", locMaterial)
                                      Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, nrDocumento, nrSerie) VALUES (@p0, @p1, @p2, 7, '55', '1'), (@p0 + 1, @p1, @p2, 1, '1', ' ')", locLancamento, locAlmox, locMaterial)
                                      Telas.Executa("INSERT INTO MovimentoVencimento (nrLancamento, cdAlmoxarifado, cdMaterial, nrLote) VALUES (@p0, @p1, @p2, 'L1'), (@p0 + 1, @p1, @p2, 'L1')", locLancamento, locAlmox, locMaterial)
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeMaterial)
                                      Assert.Equal("Material controla vencimento, não pode ser alterado.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      Telas.Executa("UPDATE Produto SET inControleVencimento = 0 WHERE cdMaterial = @p0", locMaterial)
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeMaterial, "0", locTela.txtvlCustoUnitario)
                                      Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal("Informe pelo menos um material.", locMensagens.Textos.Last())
                                      locTela.Close()
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  End Using
                              End Sub)
    End Sub

End Class
