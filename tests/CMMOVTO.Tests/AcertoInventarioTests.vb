Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Acerto do Inventário (frmAcertoVenc, clrAcertoVenc): a material's balance is set to
''' the quantity counted; the difference enters (operation 8) or leaves (operation 9) at the average
''' cost under the storeroom's next adjustment number of the year.
''' </summary>
Public Class AcertoInventarioTests

    ''' <summary>Types the adjustment's header (storeroom, date, number, reason) and the material; gives the balance the screen shows.</summary>
    Private Shared Function Acerto(parTela As Torravo.CM.frmAcertoVenc, parAlmox As Integer, parNrAcerto As String, parMotivo As Integer, parMaterial As Integer) As String
        ' Fields are given as pairs of control and text in the screen's order, ending on
        ' mskAlterarSaldo with no text of its own; the balance is read only after that. An empty
        ' parNrAcerto leaves the number to be assigned on saving, while a saved number such as
        ' "1/" & year brings that adjustment back.
        Cadastros.Preenche(parTela, parTela.mskcdAlmoxarifado, CStr(parAlmox), parTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           parTela.msknrAcerto, parNrAcerto, parTela.mskcdMotivo, CStr(parMotivo), parTela.mskcdMaterial, CStr(parMaterial),
                           parTela.mskAlterarSaldo)
        ' The balance comes as the screen formats it, with a decimal comma and four places: a
        ' stock of 10 reads "10,0000".
        Return parTela.msksldQuantidade.Text
    End Function

    Private Shared Function Abre() As Torravo.CM.frmAcertoVenc
        ' DirectCast throws InvalidCastException if the mnuAcerto item opens any other form type.
        Return DirectCast(Telas.Abre("mnuAcerto"), Torravo.CM.frmAcertoVenc)
    End Function

    <Fact>
    Public Sub SetsTheBalancesOfTwoMaterialsToTheirCount()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      ' Materiais takes one pair of quantity and unit cost per
                                      ' material and gives back their codes in that order: the
                                      ' first starts at 10 units at 2.5, the second at 4 at 1.25.
                                      Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {4, 1.25D})
                                      Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                      Dim locMotivo As Integer = locCadastros.Motivo()
                                      Dim locTela = Abre()
                                      ' 13 counted where 10 were, 3 where 4 were.
                                      Assert.Equal("10,0000", Acerto(locTela, locAlmox, "", locMotivo, locMaterial1))
                                      ' The new balance is typed with the material grid as the
                                      ' control that follows it.
                                      Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "13", locTela.trgMaterial)
                                      Telas.Clica(locTela, "Grava")
                                      ' The same screen is reused for the second material, again
                                      ' with an empty number so the save assigns the next one; the
                                      ' balance it returns is not checked.
                                      Acerto(locTela, locAlmox, "", locMotivo, locMaterial2)
                                      Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "3", locTela.trgMaterial)
                                      Telas.Clica(locTela, "Grava")
                                      ' Numbers run per storeroom within the year, so the first
                                      ' save is 1/year and the second 2/year.
                                      Assert.Equal({"Acerto de Inventário gravado sob o número 1/" & Today.Year & ".", "Acerto de Inventário gravado sob o número 2/" & Today.Year & "."}, locMensagens.Textos)
                                      locTela.Close()

                                      ' Rows with operation 0 are left out, so only the two
                                      ' adjustments are compared. Material 1 gains 13 − 10 = 3
                                      ' through operation 8 at 2.5; material 2 loses 4 − 3 = 1
                                      ' through operation 9 at 1.25.
                                      Assert.Equal({locMaterial1 & "|8|1/" & Today.Year & "|3|0|2.5", locMaterial2 & "|9|2/" & Today.Year & "|0|1|1.25"},
                                                   Cadastros.Linhas("SELECT cdMaterial, cdOperacao, nrDocumento, qtdeEntrada, qtdeSaida, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locAlmox))
                                      ' Each row is material, quantity, value and average cost: 13
                                      ' × 2.5 = 32.5 and 3 × 1.25 = 3.75. The average cost is
                                      ' unchanged because the difference moves at that cost.
                                      Assert.Equal({locMaterial1 & "|13|32.5|2.5", locMaterial2 & "|3|3.75|1.25"},
                                                   Cadastros.Saldos(locAlmox))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownMaterialOrReasonAndReversesAnAdjustment()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      ' The starting balance is 10 units at 2.5, a value of 25.
                                      locCadastros.Saldo(locAlmox, locMaterial, 10, 2.5D)
                                      Dim locMotivo As Integer = locCadastros.Motivo()
                                      Dim locTela = Abre()
                                      ' Codes one above those just created are expected to be
                                      ' unknown. The reason is refused first, so only its message
                                      ' is checked here.
                                      Acerto(locTela, locAlmox, "", locMotivo + 1, locMaterial + 1)
                                      Assert.Equal("Motivo não cadastrado.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' The real reason is typed again with the wrong material
                                      ' still in place to reach the material's message. The
                                      ' expected text must match the screen's word for word.
                                      Cadastros.Preenche(locTela, locTela.mskcdMotivo, CStr(locMotivo), locTela.mskcdMaterial, CStr(locMaterial + 1), locTela.mskAlterarSaldo)
                                      Assert.Equal("Material não cadastro.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      locTela.Close()

                                      ' A fresh screen is opened for the valid adjustment after
                                      ' the refused entries.
                                      locTela = Abre()
                                      Acerto(locTela, locAlmox, "", locMotivo, locMaterial)
                                      ' 7 counted where 10 were: 3 leave at 2.5.
                                      Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "7", locTela.trgMaterial)
                                      Telas.Clica(locTela, "Grava")
                                      ' 7 × 2.5 = 17.5.
                                      Assert.Equal({locMaterial & "|7|17.5|2.5"}, Cadastros.Saldos(locAlmox))
                                      locMensagens.Textos.Clear()
                                      ' The messages are cleared so that Single() below sees only
                                      ' the reversal's confirmation.
                                      Acerto(locTela, locAlmox, "1/" & Today.Year, locMotivo, locMaterial)
                                      ' Typed again with its number, the adjustment may be reversed.
                                      Assert.True(locTela.sbbButtonBar.Buttons("Estorna").Enabled)
                                      ' The DadosEstorno scope closes right after the click, so it
                                      ' covers only this reversal.
                                      Using New DadosEstorno("Estorno de teste")
                                          Telas.Clica(locTela, "Estorna")
                                      End Using
                                      ' Both checks use Single(), so the confirmation must be the
                                      ' only message since the clear; its start and end are
                                      ' checked separately.
                                      Assert.StartsWith("O estorno deste Acerto de Saldo irá alterar o saldo do material.", locMensagens.Textos.Single())
                                      Assert.EndsWith("Confirma a Estorno?", locMensagens.Textos.Single())
                                      locTela.Close()
                                      ' The reversal puts back the 3 units: 10 × 2.5 = 25.
                                      Assert.Equal({locMaterial & "|10|25|2.5"}, Cadastros.Saldos(locAlmox))
                                      ' The reversed movement is kept in MovimentoEstorno as
                                      ' operation 9, with 3 out at 2.5.
                                      Assert.Equal({"9|3|2.5"}, Cadastros.Linhas("SELECT cdOperacao, qtdeSaida, vlCustoItem FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0", locAlmox))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub GivesALotTypedInTheGridTheDatesItHasInAnotherStoreroom()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locOutro As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      ' The material has 10 in the other storeroom and 4 in this
                                      ' one. Lot L1 exists only in the other storeroom, expiring a
                                      ' year from today.
                                      locCadastros.Saldo(locOutro, locMaterial, 10, 2.5D)
                                      locCadastros.Saldo(locAlmox, locMaterial, 4, 2.5D)
                                      locCadastros.Lote(locOutro, locMaterial, "L1", Today.AddYears(1), 10)
                                      Dim locMotivo As Integer = locCadastros.Motivo()
                                      Dim locTela = Abre()
                                      ' 6 counted where 4 were, all of them of lot L1, known in the other storeroom.
                                      Acerto(locTela, locAlmox, "", locMotivo, locMaterial)
                                      ' 6 counted where 4 were, an entry of 2.
                                      Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "6", locTela.trgMaterial)
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      ' Insert adds a lot row to the grid. Column 1 takes the lot
                                      ' number and column 6 its quantity, which is the whole count
                                      ' of 6.
                                      Telas.Tecla(locGrade, Keys.Insert)
                                      Telas.DigitaCelula(locGrade, 1, 1, "L1")
                                      Telas.DigitaCelula(locGrade, 1, 6, "6")
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal({"Acerto de Inventário gravado sob o número 1/" & Today.Year & "."}, locMensagens.Textos)
                                      locTela.Close()

                                      ' The expiry is copied from L1 in the other storeroom. The
                                      ' manufacture date expected is the expiry less one year,
                                      ' computed from the expiry: an expiry of 28/02 next year
                                      ' gives 28/02 this year. The lot's balance is 6.
                                      Assert.Equal({"L1|" & Today.AddYears(1).ToString("dd/MM/yyyy") & "|" & Today.AddYears(1).AddYears(-1).ToString("dd/MM/yyyy") & "|6"},
                                                   Cadastros.Linhas("SELECT nrLote, dtValidade, DATA_FABRICACAO, sldQuantidade FROM MaterialVencimento WHERE cdAlmoxarifado = @p0", locAlmox))
                                      ' 6 × 2.5 = 15.
                                      Assert.Equal({locMaterial & "|6|15|2.5"}, Cadastros.Saldos(locAlmox))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub PrintsACountAboveTheBalanceAsAnEntry()
        Programa.ComCadastros(Sub(locCadastros)
                                  ' The helper is built with DialogResult.Yes, so the print
                                  ' question is answered Yes.
                                  Using locMensagens As New Mensagens(DialogResult.Yes)
                                      ' Acertos print on the two-copy form.
                                      locCadastros.Parametro("inImprimeAcerto", 2)
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Materiais(locAlmox, {9, 2.5D})(0)
                                      Dim locMotivo As Integer = locCadastros.Motivo()
                                      Dim locTela = Abre()
                                      ' 10 counted where 9 were: an entry of 1, printed with its line.
                                      Acerto(locTela, locAlmox, "", locMotivo, locMaterial)
                                      Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "10", locTela.trgMaterial)
                                      Telas.Clica(locTela, "Grava")
                                      ' The print question comes after the save message; its
                                      ' trailing space is part of the screen's text.
                                      Assert.Equal({"Acerto de Inventário gravado sob o número 1/" & Today.Year & ".", "Deseja imprimir o acerto de inventário? "}, locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub ReversesOnlyTheMaterialShownWhenItsNumberAlsoNamesAnotherMaterialsAdjustment()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {4, 1.25D}, {6, 2D})
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  ' The next free inventory code is used both to create the
                                  ' inventory and to delete it in the Finally block.
                                  Dim locInventario As Integer = Telas.Proximo("Inventario", "cdInventario")
                                  Try
                                      Using locMensagens As New Mensagens()
                                          ' An inventory closed today: three more of the first (1/year), one less of the second (2/year).
                                          Dim locInv = InventarioTests.AbreInventario(locInventario, locAlmox)
                                          ' Each call gives the material, a number and the counted
                                          ' quantity as text. cmdLimpa clears the entry between
                                          ' the two materials.
                                          InventarioTests.Acerto(locInv, locMateriais(0), 1, "3")
                                          locInv.cmdLimpa.PerformClick()
                                          InventarioTests.Acerto(locInv, locMateriais(1), 2, "1")
                                          ' The third tab (index 2) holds the closing date and the
                                          ' reason; events are processed so the tab is shown
                                          ' before it is filled.
                                          locInv.SSTab.SelectedIndex = 2
                                          Programa.ProcessaEventos()
                                          Cadastros.Preenche(locInv, locInv.mskdtFinal, Today.ToString("dd/MM/yyyy"), locInv.mskcdMotivo, CStr(locMotivo), locInv.txtobsAcerto)
                                          Telas.Clica(locInv, "Grava")
                                          locInv.Close()

                                          ' 8 counted where 6 were of the third: its adjustment takes the number 2/year too.
                                          Dim locTela = Abre()
                                          ' 8 counted where 6 were: an entry of 2 through
                                          ' operation 8.
                                          Acerto(locTela, locAlmox, "", locMotivo, locMateriais(2))
                                          Cadastros.Digita(locTela, locTela.mskAlterarSaldo, "8", locTela.trgMaterial)
                                          Telas.Clica(locTela, "Grava")
                                          ' Two movements share 2/year: the inventory's exit for
                                          ' the second material and this screen's entry for the
                                          ' third.
                                          Assert.Equal({locMateriais(0) & "|8|1/" & Today.Year, locMateriais(1) & "|9|2/" & Today.Year, locMateriais(2) & "|8|2/" & Today.Year},
                                                       Cadastros.Linhas("SELECT cdMaterial, cdOperacao, nrDocumento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locAlmox))

                                          ' Typed again with its number, the screen shows one of the two materials; that one alone is reversed.
                                          Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                             locTela.msknrAcerto, "2/" & Today.Year, locTela.mskcdMotivo)
                                          ' Which of the two materials the screen loads for a
                                          ' shared number is not fixed. The test records whether
                                          ' it was the second and picks its expected rows from
                                          ' that.
                                          Dim locSegundo As Boolean = CInt(locTela.mskcdMaterial.Text) = locMateriais(1)
                                          Using New DadosEstorno("Estorno de teste")
                                              Telas.Clica(locTela, "Estorna")
                                          End Using
                                          locTela.Close()
                                          ' The reversed movement leaves Movimento. If the second
                                          ' material was shown, the 2/year row left is the
                                          ' third's; otherwise it is the second's.
                                          Assert.Equal({locMateriais(0) & "|8|1/" & Today.Year, If(locSegundo, locMateriais(2) & "|8|2/", locMateriais(1) & "|9|2/") & Today.Year},
                                                       Cadastros.Linhas("SELECT cdMaterial, cdOperacao, nrDocumento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locAlmox))
                                          ' Exactly one row is moved to MovimentoEstorno: the
                                          ' second material as operation 9 with 0 in and 1 out, or
                                          ' the third as operation 8 with 2 in and 0 out.
                                          Assert.Equal({If(locSegundo, locMateriais(1) & "|9|0|1", locMateriais(2) & "|8|2|0")},
                                                       Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeEntrada, qtdeSaida FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0", locAlmox))
                                      End Using
                                  Finally
                                      ' The inventory row is removed whatever the outcome of the
                                      ' asserts above.
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Inventario WHERE cdInventario = @p0", locInventario)
                                  End Try
                              End Sub)
    End Sub

End Class
