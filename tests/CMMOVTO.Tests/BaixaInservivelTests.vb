Imports Xunit

''' <summary>
''' Movimentações\Baixa de Inservível (frmBaixaInservivel, clrBaixaInservivel): unserviceable units
''' of the materials typed leave the storeroom (operation 15) at the average cost under the next
''' write-off number of the year.
''' </summary>
Public Class BaixaInservivelTests

    ''' <summary>Opens the screen and types the write-off's header: storeroom, a new number, reason, date.</summary>
    Private Shared Function AbreBaixa(parAlmox As Integer, parMotivo As Integer) As Torravo.CM.frmBaixaInservivel
        ' The menu entry's name opens the screen, and DirectCast fails at once if that entry leads
        ' to another form.
        Dim locTela = DirectCast(Telas.Abre("mnuBaixaInservivel"), Torravo.CM.frmBaixaInservivel)
        ' The number is left empty so the screen takes a new one. The material field, the last
        ' control given, is where focus stays, ready for Item.
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.msknrBaixa, "", locTela.mskcdMotivo, CStr(parMotivo),
                           locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial)
        Return locTela
    End Function

    ''' <summary>Types a material, the quantity written off and the justification; leaving it adds the item to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmBaixaInservivel, parMaterial As Integer, parQtde As String)
        ' Each field is left for the next one, so the material, the quantity and then the
        ' justification run their own checks in that order before the item reaches the grid.
        Cadastros.Preenche(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.mskqtdBaixar, parQtde, parTela.mskdsJustificativa, "Quebrado", parTela.trgItens)
    End Sub

    ''' <summary>
    ''' This test writes off 3 units of a material holding 10 at 2,50 and 1 unit of one holding 4 at
    ''' 1,25. Each unit leaves at its material's average cost.
    ''' </summary>
    <Fact>
    Public Sub WritesOffUnitsOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      ' Each pair is an opening quantity and cost, so the values
                                      ' are 10 × 2.5 = 25.00 and 4 × 1.25 = 5.00.
                                      Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {4, 1.25D})
                                      Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                      Dim locTela = AbreBaixa(locAlmox, locCadastros.Motivo())
                                      Item(locTela, locMaterial1, "3")
                                      Item(locTela, locMaterial2, "1")
                                      ' No message before Grava shows that both items passed their
                                      ' field checks.
                                      Assert.Empty(locMensagens.Textos)
                                      Telas.Clica(locTela, "Grava")
                                      ' The storeroom is new, so its first write-off of the year
                                      ' gets number 1.
                                      Assert.Equal({"Baixa de inservível número 1/" & Today.Year & " gravada."}, locMensagens.Textos)
                                      locTela.Close()

                                      Assert.Equal({"1/" & Today.Year}, Cadastros.Linhas("SELECT nrBaixaInservivel FROM BaixaInservivel WHERE cdAlmoxarifado = @p0", locAlmox))
                                      Assert.Equal({locMaterial1 & "|1/" & Today.Year & "|3|2.5", locMaterial2 & "|1/" & Today.Year & "|1|1.25"},
                                                   Cadastros.Linhas("SELECT cdMaterial, nrBaixaInservivel, qtdeSaida, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 15 ORDER BY cdMaterial", locAlmox))
                                      ' 25 − 3 × 2.5 = 17.5 over 7 units and 5 − 1 × 1.25 = 3.75
                                      ' over 3 units, so the averages stay 2.5 and 1.25.
                                      Assert.Equal({locMaterial1 & "|7|17.5|2.5", locMaterial2 & "|3|3.75|1.25"},
                                                   Cadastros.Saldos(locAlmox))
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>
    ''' An unregistered code and a quantity above the balance are each refused on leaving their
    ''' field, and closing without Grava writes nothing.
    ''' </summary>
    <Fact>
    Public Sub RefusesAnUnknownMaterialAndMoreThanTheBalance()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      locCadastros.Saldo(locAlmox, locMaterial, 4, 1.25D)
                                      Dim locTela = AbreBaixa(locAlmox, locCadastros.Motivo())
                                      ' The code after the one just written is not registered, so
                                      ' leaving the field reports it.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial + 1), locTela.mskqtdBaixar)
                                      Assert.Equal("Material não cadastrado.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' The balance is 4, so asking for 5 is refused when the
                                      ' quantity is left.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.mskqtdBaixar, "5", locTela.mskdsJustificativa)
                                      Assert.Equal("Não há saldo suficiente para efetuar a operação.", locMensagens.Textos.First())
                                      locTela.Close()
                                      ' The screen was closed without Grava, so no operation 15
                                      ' movement exists for the storeroom.
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 15", locAlmox)))
                                  End Using
                              End Sub)
    End Sub

End Class
