Imports Xunit

''' <summary>
''' Movimentações\Inventário de Almoxarifado (frmInventario, clrInventario): an inventory opened on a
''' storeroom lists its materials; the counts typed in as adjustments are applied when the inventory
''' is closed with its final date and reason.
''' </summary>
Public Class InventarioTests

    ''' <summary>Opens the screen and types the inventory's opening: number, storeroom, start date, person in charge; then shows the Movimentação tab.</summary>
    Private Shared Function AbreInventario(parInventario As Integer, parAlmox As Integer) As Torravo.CM.frmInventario
        Torravo.CM.My.MyProject.Forms.mdiPrincipal.mnuInventarioAlmoxarifado.PerformClick()
        Programa.ProcessaEventos()
        Dim locTela = Torravo.CM.My.MyProject.Forms.frmInventario
        locTela.Refresh()
        Programa.ProcessaEventos()
        Cadastros.Digita(locTela, locTela.mskcdInventario, CStr(parInventario), locTela.mskcdAlmoxarifado)
        Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtInicio)
        Cadastros.Digita(locTela, locTela.mskdtInicio, Today.ToString("dd/MM/yyyy"), locTela.txtnmResponsavel)
        Cadastros.Digita(locTela, locTela.txtnmResponsavel, "Responsável de teste", locTela.txtdsObservacao)
        locTela.SSTab.SelectedIndex = 1
        Programa.ProcessaEventos()
        Return locTela
    End Function

    ''' <summary>Types a material, picks the operation (1 Acerto Acrescentar, 2 Acerto Baixar) and types its quantity.</summary>
    Private Shared Sub Acerto(parTela As Torravo.CM.frmInventario, parMaterial As Integer, parOperacao As Integer, parQtde As String)
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.cboOperacao)
        parTela.cboOperacao.SelectedIndex = parOperacao
        Programa.ProcessaEventos()
        parTela.ActiveControl = parTela.txtqtdeMaterialOperacao
        Programa.ProcessaEventos()
        Cadastros.Digita(parTela, parTela.txtqtdeMaterialOperacao, parQtde, parTela.trgInventarioMaterial)
    End Sub

    <Fact>
    Public Sub ClosingTheInventoryRecordsTheAdjustmentsOfTwoMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                                 Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                                 locCadastros.Saldo(locAlmox, locMaterial1, 10, 2.5D)
                                 locCadastros.Saldo(locAlmox, locMaterial2, 4, 1.25D)
                                 Dim locMotivo As Integer = locCadastros.Motivo()
                                 Dim locInventario As Integer = Cadastros.Proximo("Inventario", "cdInventario")
                                 Try
                                     Using locMensagens As New Mensagens()
                                         ' Three more of the first found, one less of the second; closed today.
                                         Dim locTela = AbreInventario(locInventario, locAlmox)
                                         Acerto(locTela, locMaterial1, 1, "3")
                                         locTela.cmdLimpa.PerformClick()
                                         Acerto(locTela, locMaterial2, 2, "1")
                                         locTela.SSTab.SelectedIndex = 2
                                         Programa.ProcessaEventos()
                                         Cadastros.Digita(locTela, locTela.mskdtFinal, Today.ToString("dd/MM/yyyy"), locTela.mskcdMotivo)
                                         Cadastros.Digita(locTela, locTela.mskcdMotivo, CStr(locMotivo), locTela.txtobsAcerto)
                                         Assert.Empty(locMensagens.Textos)
                                         Cadastros.Clica(locTela, locTela.sbbButtonBar, "Grava")
                                         locTela.Close()
                                     End Using

                                     ' An entry adjustment (8) and an exit adjustment (9), each at the average cost.
                                     Assert.Equal({locMaterial1 & "|8|3|0|2.5", locMaterial2 & "|9|0|1|1.25"},
                                                  Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeEntrada, qtdeSaida, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locAlmox))
                                     Assert.Equal({locMaterial1 & "|13|32.5|2.5", locMaterial2 & "|3|3.75|1.25"},
                                                  Cadastros.Linhas("SELECT cdMaterial, sldQuantidade, sldValor, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locAlmox))
                                     Assert.NotNull(Cadastros.Valor("SELECT dtFim FROM Inventario WHERE cdInventario = @p0", locInventario))
                                 Finally
                                     SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Inventario WHERE cdInventario = @p0", locInventario)
                                 End Try
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownMaterialAZeroQuantityAndMoreThanTheBalance()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                 locCadastros.Saldo(locAlmox, locMaterial, 4, 1.25D)
                                 Dim locInventario As Integer = Cadastros.Proximo("Inventario", "cdInventario")
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = AbreInventario(locInventario, locAlmox)
                                     Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial + 1), locTela.mskcdLocalFisicoAtual)
                                     Assert.Equal("Material não cadastrado ou não é Material de Consumo.", locMensagens.Textos.First())

                                     locMensagens.Textos.Clear()
                                     Acerto(locTela, locMaterial, 2, "0")
                                     Assert.Equal({"O campo ""Quantidade à Baixar:"" deve ser preenchido com um valor numérico diferente de zero."}, locMensagens.Textos)

                                     locMensagens.Textos.Clear()
                                     Cadastros.Digita(locTela, locTela.txtqtdeMaterialOperacao, "5", locTela.trgInventarioMaterial)
                                     Assert.Equal({"Quantidade não pode ser maior que a quantidade atual."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 Assert.Equal(0, CInt(Cadastros.Valor("SELECT COUNT(*) FROM Inventario WHERE cdInventario = @p0", locInventario)))
                             End Using
                         End Sub)
    End Sub

End Class
