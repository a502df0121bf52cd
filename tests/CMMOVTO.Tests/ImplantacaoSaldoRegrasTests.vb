Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules Implantação do Saldo rests on (clrSaldo): only a consumption material takes an opening
''' balance; a zero quantity with a cost, or a zero cost with a quantity, is refused; a material that
''' already has its implantation is offered only its reversal, and the reversal is refused while
''' the material has other movements.
''' </summary>
Public Class ImplantacaoSaldoRegrasTests

    Private Shared Function Valor(parSQL As String, ParamArray parValores() As Object) As Object
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Dim locValor As Object = If(locRs.EOF, Nothing, locRs(0).Value)
        locRs.Close()
        Return locValor
    End Function

    Private Shared Function Proximo(parTabela As String, parCampo As String) As Integer
        Return CInt(Valor("SELECT COALESCE(MAX(" & parCampo & "), 0) + 1 FROM " & parTabela))
    End Function

    ''' <summary>Types text into a field and leaves it, as the user does with Tab.</summary>
    Private Shared Sub Digita(parTela As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parTela.ActiveControl = parCampo
        parCampo.Text = parTexto
        parTela.ActiveControl = parProximo
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Clicks a button of the bar; as with the mouse, the bar takes the focus from the field first.</summary>
    Private Shared Sub Clica(parTela As Torravo.CM.frmSaldo, parBotao As String)
        parTela.ActiveControl = parTela.sbbButtonBar
        Programa.ProcessaEventos()
        parTela.sbbButtonBar.Buttons(parBotao).PerformClick()
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Types the storeroom, the date and the material (their Leave validates them).</summary>
    Private Shared Sub DigitaMaterial(parTela As Torravo.CM.frmSaldo, parAlmox As Integer, parMaterial As Integer)
        Digita(parTela, parTela.mskcdAlmoxarifado, CStr(parAlmox), parTela.mskdtMovimento)
        Digita(parTela, parTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), parTela.mskcdMaterial)
        Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtqtdeMaterial)
    End Sub

    <Fact>
    Public Sub RefusesWhatTheOpeningBalanceMayNotTake()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' A storeroom of the test with its movement date, a consumption material and a
                             ' permanent one (tpMaterial 2), a reason.
                             Dim locAlmox As Integer = Proximo("Almoxarifado", "cdAlmoxarifado")
                             Dim locUnidade As Integer = Proximo("UnidadeMedida", "cdUnidadeMedida")
                             Dim locMotivo As Integer = Proximo("Motivo", "cdMotivo")
                             Dim locConsumo As Integer = Proximo("Produto", "cdMaterial")
                             Dim locPermanente As Integer = locConsumo + 1
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, inTransferencia) VALUES (@p0, @p1, 0)", locAlmox, "Almoxarifado de teste " & locAlmox)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", SULibrary.modSULIB.glbCdUsuario, locAlmox)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1)", locAlmox, Today)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Unidade de teste', 'UT')", locUnidade)
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Implantação de teste')", locMotivo)
                             For Each locMaterial In {locConsumo, locPermanente}
                                 SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida, inControleLocalFisico, inControleVencimento, cdLocalFisico, inBloqueio, inEstocavel)" &
                                                                         " VALUES (@p0, @p1, @p1, @p2, @p3, 0, 0, 0, 0, -1)", locMaterial, "Material de teste " & locMaterial, If(locMaterial = locConsumo, 1, 2), locUnidade)
                             Next
                             Try
                                 Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                 locMdi.mnuImplantaSaldo.PerformClick()
                                 Programa.ProcessaEventos()
                                 Dim locTela = Torravo.CM.My.MyProject.Forms.frmSaldo
                                 locTela.Refresh()
                                 Programa.ProcessaEventos()

                                 Using locMensagens As New Mensagens()
                                     ' Only a consumption material takes an opening balance.
                                     DigitaMaterial(locTela, locAlmox, locPermanente)
                                     Assert.Equal({"O material não é de consumo."}, locMensagens.Textos)
                                     Assert.False(locTela.sbbButtonBar.Buttons("Grava").Enabled)

                                     ' A cost with a zero quantity is refused, on leaving the field and on Grava.
                                     locMensagens.Textos.Clear()
                                     Digita(locTela, locTela.mskcdMaterial, CStr(locConsumo), locTela.txtqtdeMaterial)
                                     Digita(locTela, locTela.txtqtdeMaterial, "0", locTela.txtvlCustoMedio)
                                     Digita(locTela, locTela.txtvlCustoMedio, "2,50", locTela.sbbButtonBar)
                                     Assert.Equal({"Quantidade não pode ser zerada."}, locMensagens.Textos)
                                     locMensagens.Textos.Clear()
                                     Clica(locTela, "Grava")
                                     Assert.Equal({"Quantidade não pode ser zerada."}, locMensagens.Textos)

                                     ' A quantity with a zero cost is refused as well.
                                     locMensagens.Textos.Clear()
                                     Digita(locTela, locTela.txtqtdeMaterial, "10", locTela.txtvlCustoMedio)
                                     Digita(locTela, locTela.txtvlCustoMedio, "0", locTela.sbbButtonBar)
                                     Assert.Equal({"Valor do custo unitário não pode ser zerado."}, locMensagens.Textos)
                                     Clica(locTela, "Grava")
                                     Assert.All(locMensagens.Textos, Sub(t) Assert.Equal("Valor do custo unitário não pode ser zerado.", t))
                                     Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmox)))

                                     ' With both, the balance is implanted.
                                     locMensagens.Textos.Clear()
                                     Digita(locTela, locTela.txtvlCustoMedio, "2,50", locTela.mskcdMotivo)
                                     Digita(locTela, locTela.mskcdMotivo, CStr(locMotivo), locTela.mskcdAlmoxarifado)
                                     Clica(locTela, "Grava")
                                     Assert.Empty(locMensagens.Textos)
                                     Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                                 End Using

                                 ' Typed again, the material is offered only its reversal; declined, the screen is cleared.
                                 Using locMensagens As New Mensagens(DialogResult.No)
                                     DigitaMaterial(locTela, locAlmox, locConsumo)
                                     Assert.Single(locMensagens.Textos)
                                     Assert.StartsWith("Já foi feita a implantação de saldo para este material.", locMensagens.Textos(0))
                                     Assert.EndsWith("Deseja Estornar?", locMensagens.Textos(0))
                                     Assert.Equal("", locTela.mskcdMaterial.Text)
                                     Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmox)))
                                 End Using

                                 ' Accepted, the reversal is refused while the material has another movement.
                                 SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, dtMovimento) VALUES (@p0, @p1, @p2, 1, @p3)",
                                                                         Proximo("Movimento", "nrLancamento"), locAlmox, locConsumo, Today)
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     DigitaMaterial(locTela, locAlmox, locConsumo)
                                     Assert.True(locTela.sbbButtonBar.Buttons("Estorna").Enabled)
                                     Assert.False(locTela.sbbButtonBar.Buttons("Grava").Enabled)
                                     locMensagens.Textos.Clear()
                                     Clica(locTela, "Estorna")
                                     Assert.Equal({"Existe movimento para este material. Não é permitido estornar o movimento de saldo."}, locMensagens.Textos)
                                     Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 0", locAlmox)))
                                     locTela.Close()
                                 End Using
                             Finally
                                 For Each locTabela In {"Movimento", "Saldo", "MovimentoLocalFisico", "SaldoLocalFisico", "SaldoMensal", "DataMovimento", "PermissaoAlmoxarifado", "Almoxarifado"}
                                     SULibrary.modSUSQL.supExecutaParametros("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado = @p0", locAlmox)
                                 Next
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Produto WHERE cdMaterial IN (@p0, @p1)", locConsumo, locPermanente)
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locUnidade)
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Motivo WHERE cdMotivo = @p0", locMotivo)
                             End Try
                         End Sub)
    End Sub

End Class
