Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Transferências\Solicitação de Transferência (frmSolicitaTransferencia,
''' clrSolicitaTransferencia): a storeroom asks another for two materials typed into the grid; the
''' request is recorded as movements of operation 14 of the requesting storeroom.
''' </summary>
Public Class SolicitacaoTransferenciaTests

    <Fact>
    Public Sub RecordsARequestForTwoMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locSolicitante As Integer = locCadastros.Almoxarifado()
                                 Dim locSolicitado As Integer = locCadastros.Almoxarifado()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                 For Each locMaterial In locMateriais
                                     locCadastros.Saldo(locSolicitado, locMaterial, 10D, 2.5D)
                                 Next

                                 Using locMensagens As New Mensagens(DialogResult.No)
                                     Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                     locMdi.mnuSolicitaTransf.PerformClick()
                                     Programa.ProcessaEventos()
                                     Dim locTela = Torravo.CM.My.MyProject.Forms.frmSolicitaTransferencia
                                     locTela.Refresh()
                                     Programa.ProcessaEventos()
                                     Cadastros.Digita(locTela, locTela.mskSolicitante, CStr(locSolicitante), locTela.mskDtSolicitacao)
                                     Cadastros.Digita(locTela, locTela.mskDtSolicitacao, Today.ToString("dd/MM/yyyy"), locTela.mskNrSolicitacao)
                                     Cadastros.Digita(locTela, locTela.mskNrSolicitacao, "", locTela.mskSolicitado)
                                     Cadastros.Digita(locTela, locTela.mskSolicitado, CStr(locSolicitado), locTela.trgMaterial)
                                     Dim locGrade = Cadastros.Grade(locTela, locTela.trgMaterial)
                                     For i As Integer = 1 To 2
                                         Cadastros.Tecla(locGrade, Keys.Insert)
                                         Cadastros.DigitaCelula(locGrade, i, 1, CStr(locMateriais(i - 1)))
                                         Cadastros.DigitaCelula(locGrade, i, 4, CStr(i + 2))
                                     Next
                                     Cadastros.Clica(locTela, locTela.sbbButtonBar, "Grava")
                                     Dim locNumero As String = "1/" & Today.Year
                                     Assert.Equal({"Solicitação de transferência gravada sob número " & locNumero, "Deseja imprimir a Solicitação de Transferência?"}, locMensagens.Textos)
                                     locTela.Close()

                                     Assert.Equal({locMateriais(0) & "|" & locNumero & "|3|" & locSolicitado, locMateriais(1) & "|" & locNumero & "|4|" & locSolicitado},
                                                  Cadastros.Linhas("SELECT cdMaterial, nrDocumento, qtdeRequisitada, cdAlmoxarifadoDestino FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 14 ORDER BY cdMaterial", locSolicitante))
                                 End Using
                             End Using
                         End Sub)
    End Sub

End Class
