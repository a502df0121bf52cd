Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Requisições\Requisição de Materiais de Consumo (frmRequisicao, clrRequisicao): two materials of
''' a storeroom typed in for an órgão and a project are requested; without pending requisitions
''' (the parameter's default) the requisition is delivered at once: its movements of operation 1
''' take the quantities out of the balances.
''' </summary>
Public Class RequisicaoTests

    <Fact>
    Public Sub RecordsARequisitionOfTwoMaterials()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                 Dim locOrgao As Integer = locCadastros.Orgao()
                                 Dim locProjeto As Integer = locCadastros.Projeto()
                                 For Each locMaterial In locMateriais
                                     locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                 Next

                                 Using locMensagens As New Mensagens(DialogResult.No)
                                     Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                     locMdi.mnuDReqMaterial.PerformClick()
                                     Programa.ProcessaEventos()
                                     Dim locTela = Torravo.CM.My.MyProject.Forms.frmRequisicao
                                     locTela.Refresh()
                                     Programa.ProcessaEventos()
                                     Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox), locTela.mskdtMovimento)
                                     Cadastros.Digita(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.txtnrRequisicao)
                                     Cadastros.Digita(locTela, locTela.txtnrRequisicao, "", locTela.mskdtEmissao)
                                     Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdLocalReduzido)
                                     Cadastros.Digita(locTela, locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdProjeto)
                                     Cadastros.Digita(locTela, locTela.mskcdProjeto, CStr(locProjeto), locTela.mskcdMaterial)
                                     For i As Integer = 0 To 1
                                         Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMateriais(i)), locTela.txtqtdePedida)
                                         Cadastros.Digita(locTela, locTela.txtqtdePedida, CStr(3 + i), locTela.mskcdMaterial)
                                     Next
                                     Cadastros.Clica(locTela, locTela.sbbButtonBar, "Grava")
                                     Dim locNumero As String = "1/" & Today.Year
                                     Assert.Equal({"Requisição cadastrada sob número " & locNumero & "."}, locMensagens.Textos)
                                     locTela.Close()

                                     Assert.Equal(locOrgao & "|" & locProjeto & "|E", Cadastros.Linhas("SELECT cdLocalReduzido, cdProjeto, inAplicacao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmox, locNumero).Single())
                                     Assert.Equal({locMateriais(0) & "|3|3|3|7", locMateriais(1) & "|4|4|4|6"},
                                                  Cadastros.Linhas("SELECT cdMaterial, qtdeRequisitada, qtdeFornecida, qtdeSaida, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial", locAlmox, locNumero))
                                     Assert.Equal({locMateriais(0) & "|7|17.5", locMateriais(1) & "|6|15"},
                                                  Cadastros.Linhas("SELECT cdMaterial, sldQuantidade, sldValor FROM Saldo WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locAlmox))
                                 End Using
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' Requisições of goods (Bens Patrimoniais) and of works and services (Obras e Serviços): not a
    ''' storeroom's; recorded with their movements of operation 10 (goods) or 11 (works).
    ''' </summary>
    <Theory>
    <InlineData(2, "B", 10)>
    <InlineData(3, "O", 11)>
    Public Sub RecordsARequisitionOfGoodsOrWorks(parTipo As Integer, parAplicacao As String, parOperacao As Integer)
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locCadastros As New Cadastros()
                                 Dim locUnidade As Integer = locCadastros.Unidade()
                                 Dim locMateriais = {locCadastros.Material(locUnidade, parTipo), locCadastros.Material(locUnidade, parTipo)}
                                 Dim locOrgao As Integer = locCadastros.Orgao()
                                 Dim locProjeto As Integer = locCadastros.Projeto()
                                 Dim locNumero As String = Nothing
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.No)
                                         Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                         Dim locTela As Object
                                         If parTipo = 2 Then
                                             locMdi.mnuDReqBens.PerformClick()
                                             locTela = Torravo.CM.My.MyProject.Forms.frmRequisicaoBens
                                         Else
                                             locMdi.mnuDReqObras.PerformClick()
                                             locTela = Torravo.CM.My.MyProject.Forms.frmRequisicaoObras
                                         End If
                                         Programa.ProcessaEventos()
                                         locTela.Refresh()
                                         Programa.ProcessaEventos()
                                         Cadastros.Digita(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.txtnrRequisicao)
                                         Cadastros.Digita(locTela, locTela.txtnrRequisicao, "", locTela.mskdtEmissao)
                                         Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdLocalReduzido)
                                         Cadastros.Digita(locTela, locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdProjeto)
                                         Cadastros.Digita(locTela, locTela.mskcdProjeto, CStr(locProjeto), locTela.mskcdProduto)
                                         For i As Integer = 0 To 1
                                             Cadastros.Digita(locTela, locTela.mskcdProduto, CStr(locMateriais(i)), locTela.txtqtdePedida)
                                             Cadastros.Digita(locTela, locTela.txtqtdePedida, CStr(3 + i), locTela.mskcdProduto)
                                         Next
                                         Cadastros.Clica(locTela, locTela.sbbButtonBar, "Grava")
                                         Dim locTexto As String = locMensagens.Textos.Single()
                                         Assert.StartsWith("Requisição gravada sob número ", locTexto)
                                         locNumero = locTexto.Substring("Requisição gravada sob número ".Length).TrimEnd("."c)
                                         locTela.Close()
                                     End Using

                                     Assert.Equal(locOrgao & "|" & locProjeto, Cadastros.Linhas("SELECT cdLocalReduzido, cdProjeto FROM Requisicao WHERE nrRequisicao = @p0 AND inAplicacao = @p1", locNumero, parAplicacao).Single())
                                     Assert.Equal({locMateriais(0) & "|" & parOperacao & "|3|" & locOrgao, locMateriais(1) & "|" & parOperacao & "|4|" & locOrgao},
                                                  Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeRequisitada, cdOrgaoReduzido FROM Movimento WHERE nrDocumento = @p0 AND cdMaterial IN (@p1, @p2) ORDER BY cdMaterial", locNumero, locMateriais(0), locMateriais(1)))
                                 Finally
                                     If locNumero IsNot Nothing Then SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Requisicao WHERE nrRequisicao = @p0 AND inAplicacao = @p1", locNumero, parAplicacao)
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
