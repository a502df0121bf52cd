Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Requisições\Devolução da Entrega de Materiais (FrmDevolucaoRequisicao): part of a requisition
''' delivered at once (typed in the requisition screen, without pending requisitions) comes back
''' to the storeroom: movements of operation 3 and the balances they give back.
''' </summary>
Public Class DevolucaoRequisicaoTests

    ''' <summary>Types the return of the quantities given for the requisition (or receipt) number; returns the screen's messages.</summary>
    Friend Shared Function Devolve(parAlmox As Integer, parMotivo As Integer, parNumero As String, parMateriais As Integer(), parQuantidades As Integer()) As List(Of String)
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = DirectCast(Telas.Abre("mnuDevRequisicao"), Torravo.CM.FrmDevolucaoRequisicao)
            Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                               locTela.txtnrDevolucao, "", locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMotivo, CStr(parMotivo),
                               locTela.txtNumero, parNumero, locTela.mskcdMaterial)
            For i As Integer = 0 To parMateriais.Length - 1
                Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(parMateriais(i)), locTela.txtqtdeDevolvida, CStr(parQuantidades(i)), locTela.mskcdMaterial)
            Next
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    <Fact>
    Public Sub ReturnsPartOfADeliveredRequisition()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {3, 4})

                                  Dim locTexto As String = Devolve(locAlmox, locCadastros.Motivo(), locRequisicao, locMateriais, {1, 2}).Single()
                                  Assert.Matches("^Devolução número \S+ gravada\.$", locTexto)
                                  Assert.Equal({locMateriais(0) & "|" & locRequisicao & "|1|8", locMateriais(1) & "|" & locRequisicao & "|2|8"},
                                               Cadastros.Linhas("SELECT cdMaterial, nrRequisicao, qtdeEntrada, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 3 ORDER BY cdMaterial", locAlmox))
                                  Assert.Equal({locMateriais(0) & "|8|20|2.5", locMateriais(1) & "|8|20|2.5"}, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

End Class
