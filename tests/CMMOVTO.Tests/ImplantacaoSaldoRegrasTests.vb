Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules Implantação do Saldo rests on (clrSaldo): only a consumption material takes an opening
''' balance; a zero quantity with a cost, or a zero cost with a quantity, is refused; a material that
''' already has its implantation is offered only its reversal, which is refused while the material
''' has other movements and otherwise removes the movement and the balance and records the reversal.
''' </summary>
Public Class ImplantacaoSaldoRegrasTests

    ''' <summary>Types the storeroom, the date and the material (their Leave validates them).</summary>
    Private Shared Sub DigitaMaterial(parTela As Torravo.CM.frmSaldo, parAlmox As Integer, parMaterial As Integer)
        Cadastros.Preenche(parTela, parTela.mskcdAlmoxarifado, CStr(parAlmox), parTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           parTela.mskcdMaterial, CStr(parMaterial), parTela.txtqtdeMaterial)
    End Sub

    <Fact>
    Public Sub RefusesWhatTheOpeningBalanceMayNotTakeAndReversesIt()
        Programa.ComCadastros(Sub(locCadastros)
                                  ' A storeroom of the test with its movement date, a consumption material and a
                                  ' permanent one (tpMaterial 2), a reason.
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  Dim locConsumo As Integer = locCadastros.Material(locUnidade)
                                  Dim locPermanente As Integer = locCadastros.Material(locUnidade, 2)
                                  Dim locTela = DirectCast(Telas.Abre("mnuImplantaSaldo"), Torravo.CM.frmSaldo)

                                  Using locMensagens As New Mensagens()
                                      ' Only a consumption material takes an opening balance.
                                      DigitaMaterial(locTela, locAlmox, locPermanente)
                                      Assert.Equal({"O material não é de consumo."}, locMensagens.Textos)
                                      Assert.False(locTela.sbbButtonBar.Buttons("Grava").Enabled)

                                      ' A cost with a zero quantity is refused, on leaving the field and on Grava.
                                      locMensagens.Textos.Clear()
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locConsumo), locTela.txtqtdeMaterial, "0",
                                                         locTela.txtvlCustoMedio, "2,50", locTela.sbbButtonBar)
                                      Assert.Equal({"Quantidade não pode ser zerada."}, locMensagens.Textos)
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal({"Quantidade não pode ser zerada."}, locMensagens.Textos)

                                      ' A quantity with a zero cost is refused as well.
                                      locMensagens.Textos.Clear()
                                      Cadastros.Preenche(locTela, locTela.txtqtdeMaterial, "10", locTela.txtvlCustoMedio, "0", locTela.sbbButtonBar)
                                      Assert.Equal({"Valor do custo unitário não pode ser zerado."}, locMensagens.Textos)
                                      Telas.Clica(locTela, "Grava")
                                      Assert.All(locMensagens.Textos, Sub(t) Assert.Equal("Valor do custo unitário não pode ser zerado.", t))
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmox)))

                                      ' With both, the balance is implanted.
                                      locMensagens.Textos.Clear()
                                      Cadastros.Preenche(locTela, locTela.txtvlCustoMedio, "2,50", locTela.mskcdMotivo, CStr(locMotivo), locTela.mskcdAlmoxarifado)
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Empty(locMensagens.Textos)
                                      Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                                  End Using

                                  ' Typed again, the material is offered only its reversal; declined, the screen is cleared.
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      DigitaMaterial(locTela, locAlmox, locConsumo)
                                      Assert.Single(locMensagens.Textos)
                                      Assert.StartsWith("Já foi feita a implantação de saldo para este material.", locMensagens.Textos(0))
                                      Assert.EndsWith("Deseja Estornar?", locMensagens.Textos(0))
                                      Assert.Equal("", locTela.mskcdMaterial.Text)
                                      Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  End Using

                                  ' Accepted, the reversal is refused while the material has another movement.
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, dtMovimento) VALUES (@p0, @p1, @p2, 1, @p3)",
                                                                          Telas.Proximo("Movimento", "nrLancamento"), locAlmox, locConsumo, Today)
                                  Using locMensagens As New Mensagens(DialogResult.Yes)
                                      DigitaMaterial(locTela, locAlmox, locConsumo)
                                      Assert.True(locTela.sbbButtonBar.Buttons("Estorna").Enabled)
                                      Assert.False(locTela.sbbButtonBar.Buttons("Grava").Enabled)
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Estorna")
                                      Assert.Equal({"Existe movimento para este material. Não é permitido estornar o movimento de saldo."}, locMensagens.Textos)
                                      Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))

                                      ' Without it, the reversal (with its date and justification) undoes the implantation.
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1", locAlmox)
                                      locMensagens.Textos.Clear()
                                      Using New DadosEstorno("Estorno de teste")
                                          Telas.Clica(locTela, "Estorna")
                                      End Using
                                      Assert.Empty(locMensagens.Textos)
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmox)))
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Saldo WHERE cdAlmoxarifado = @p0", locAlmox)))
                                      Assert.Equal(0D, CDec(Telas.Valor("SELECT sldQuantidade FROM Produto WHERE cdMaterial = @p0", locConsumo)))
                                      Assert.Equal("0|" & locConsumo & "|10|25|2.5|Estorno de teste|" & Today.ToString("dd/MM/yyyy"),
                                                   Cadastros.Linhas("SELECT cdOperacao, cdMaterial, sldQuantidade, sldValor, vlCustoMedio, dsJustificativaEstorno, dtEstorno FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0", locAlmox).First())
                                      locTela.Close()
                                  End Using
                              End Sub)
    End Sub

End Class
