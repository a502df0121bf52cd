Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Requisições\Entrega de Materiais (frmEntregaMaterial) and GOVBR AF\Entrega de Materiais
''' (frmEntregaMaterialAF): with pending requisitions (the parameter as Parâmetros Gerais sets it), a
''' requisition typed in its requisition screen takes nothing from the stock; the delivery of part
''' of it records the receipt (Recibo) and the movements of operation 1 that take the quantities
''' out of the balances.
''' </summary>
Public Class EntregaMaterialTests

    ''' <summary>
    ''' Opens the delivery screen (of the AF integration when parAF) and types the header: storeroom,
    ''' today's date, the requisition and the receipt number given (or none); leaves it at the issue date.
    ''' </summary>
    Friend Shared Function AbreEntrega(parAF As Boolean, parAlmox As Integer, parRequisicao As String, parRecibo As String) As Object
        Dim locTela As Object = Telas.Abre(If(parAF, "mnuEntregaAFcetil", "mnuEntrega"))
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           locTela.txtnrRequisicao, parRequisicao, locTela.txtnrRecibo, parRecibo, locTela.mskdtEmissao)
        Return locTela
    End Function

    ''' <summary>
    ''' Types the delivery of the quantities given for the requisition's materials and records it;
    ''' returns the screen's messages (and adds the item grid's lines, as shown before recording, to parGrade).
    ''' The receipt number is the one typed (parRecibo), or none.
    ''' </summary>
    Friend Shared Function Entrega(parAF As Boolean, parAlmox As Integer, parRequisicao As String, parMateriais As Integer(), parQuantidades As Integer(),
                                   Optional parGrade As List(Of String) = Nothing, Optional parRecibo As String = "") As List(Of String)
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = AbreEntrega(parAF, parAlmox, parRequisicao, parRecibo)
            Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial)
            For i As Integer = 0 To parMateriais.Length - 1
                Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(parMateriais(i)), locTela.txtqtdeFornecida, CStr(parQuantidades(i)),
                                   If(parAF, locTela.trgMaterial, locTela.chkZerarSaldoRemanescente))
            Next
            If parGrade IsNot Nothing Then parGrade.AddRange(Telas.Celulas(Telas.Grade(locTela, "trgMaterial", False)))
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    <Fact>
    Public Sub DeliversPartOfARequisitionTypedInTheRequisitionScreen()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {3, 4})
                                  ' A pending requisition leaves the balances as they were.
                                  Assert.Equal({"10", "10"}, Cadastros.Linhas("SELECT sldQuantidade FROM Saldo WHERE cdAlmoxarifado = @p0", locAlmox))

                                  Dim locGrade As New List(Of String)
                                  Dim locTexto As String = Entrega(False, locAlmox, locRequisicao, locMateriais, {2, 4}, locGrade).Single()
                                  ' Each line (in the order the requisition's movements come, unsorted): code, name, unit, quantity delivered, controls, quantity cancelled.
                                  Assert.Equivalent({locMateriais(0) & "|Material de teste " & locMateriais(0) & "|Unidade de teste|2,0000|Nenhum|0,0000",
                                                     locMateriais(1) & "|Material de teste " & locMateriais(1) & "|Unidade de teste|4,0000|Nenhum|0,0000"}, locGrade, True)
                                  Assert.StartsWith("Recibo de Entrega gravado sob número ", locTexto)
                                  Dim locRecibo As String = locTexto.Substring("Recibo de Entrega gravado sob número ".Length).TrimEnd("."c)
                                  Assert.Equal(locRequisicao, Telas.Valor("SELECT nrRequisicao FROM Recibo WHERE cdAlmoxarifado = @p0 AND nrRecibo = @p1", locAlmox, locRecibo))
                                  Assert.Equal({locMateriais(0) & "|2|8", locMateriais(1) & "|4|6"},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeFornecida, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrRecibo = @p1 ORDER BY cdMaterial", locAlmox, locRecibo))
                                  Assert.Equal({locMateriais(0) & "|8|20|2.5", locMateriais(1) & "|6|15|2.5"}, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    ''' <summary>The AF screens: the requisition typed in Digitação da Requisição (AF) is the AF system's and its delivery screen takes it.</summary>
    <Fact>
    Public Sub DeliversARequisitionOfTheAFSystem()
        RequisicaoTests.ComRequisicaoAF(True, Sub(locAlmox, locMateriais, locOrgao, locRequisicao)
                                                  Dim locMensagens = Entrega(True, locAlmox, locRequisicao, locMateriais, {2, 4})
                                                  Dim locRecibo As String = CStr(Telas.Valor("SELECT nrRecibo FROM Recibo WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmox, locRequisicao))
                                                  Assert.Contains("Recibo número " & locRecibo & " gravado.", locMensagens)
                                                  Assert.Equal({locMateriais(0) & "|2|8", locMateriais(1) & "|4|6"},
                                                               Cadastros.Linhas("SELECT cdMaterial, qtdeFornecida, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrRecibo = @p1 ORDER BY cdMaterial", locAlmox, locRecibo))
                                                  Assert.Equal({locMateriais(0) & "|8|20|2.5", locMateriais(1) & "|6|15|2.5"}, Cadastros.Saldos(locAlmox))
                                              End Sub)
    End Sub

    ''' <summary>
    ''' A short delivery counts its requisition once as pending for the material left short
    ''' (Saldo.qtdeRequisicaoPendente), and none for a material delivered in full; a later delivery
    ''' in full of another requisition leaves the count as it was.
    ''' </summary>
    <Fact>
    Public Sub CountsAShortDeliveryOnceAsPending()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {3, 4})
                                  Dim locPendentes As Func(Of List(Of String)) = Function() Cadastros.Linhas("SELECT cdMaterial, qtdeRequisicaoPendente FROM Saldo WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locAlmox)

                                  Assert.StartsWith("Recibo de Entrega gravado sob número ", Entrega(False, locAlmox, locRequisicao, locMateriais, {2, 4}).Single())
                                  Assert.Equal({locMateriais(0) & "|1", locMateriais(1) & "|0"}, locPendentes())
                                  locRequisicao = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {1, 1})
                                  Assert.StartsWith("Recibo de Entrega gravado sob número ", Entrega(False, locAlmox, locRequisicao, locMateriais, {1, 1}).Single())
                                  Assert.Equal({locMateriais(0) & "|1", locMateriais(1) & "|0"}, locPendentes())
                              End Sub)
    End Sub

    ''' <summary>The AF delivery screen takes a receipt number typed without its year (numbering by year) as that number of the movement's year.</summary>
    <Fact>
    Public Sub AFDeliveryTakesAReceiptNumberTypedWithoutItsYear()
        RequisicaoTests.ComRequisicaoAF(True, Sub(locAlmox, locMateriais, locOrgao, locRequisicao)
                                                  Dim locRecibo As String = "7/" & Today.Year
                                                  Assert.Contains("Recibo número " & locRecibo & " gravado.", Entrega(True, locAlmox, locRequisicao, locMateriais, {2, 4}, Nothing, "7"))
                                                  Assert.Equal({locMateriais(0) & "|2", locMateriais(1) & "|4"},
                                                               Cadastros.Linhas("SELECT cdMaterial, qtdeFornecida FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrRecibo = @p1 ORDER BY cdMaterial", locAlmox, locRecibo))
                                              End Sub)
    End Sub

    ''' <summary>Reversing an AF receipt stamps its justification on its own archived movements (MovimentoEstorno), not on those of the requisition's receipt reversed before.</summary>
    <Fact>
    Public Sub AFReversalOfASecondReceiptKeepsTheFirstReversalsJustification()
        RequisicaoTests.ComRequisicaoAF(True, Sub(locAlmox, locMateriais, locOrgao, locRequisicao)
                                                  Entrega(True, locAlmox, locRequisicao, locMateriais, {1, 1}, Nothing, "1")
                                                  Entrega(True, locAlmox, locRequisicao, locMateriais, {1, 1}, Nothing, "2")

                                                  For Each locRecibo In {"1", "2"}
                                                      Using locMensagens As New Mensagens(DialogResult.Yes)
                                                          Dim locTela As Object = AbreEntrega(True, locAlmox, locRequisicao, locRecibo & "/" & Today.Year)
                                                          Using New DadosEstorno("Estorno do recibo " & locRecibo)
                                                              Telas.Clica(locTela, "Estorna")
                                                          End Using
                                                          locTela.Close()
                                                      End Using
                                                  Next
                                                  Assert.Equal({"1/" & Today.Year & "|Estorno do recibo 1", "2/" & Today.Year & "|Estorno do recibo 2"},
                                                               Cadastros.Linhas("SELECT DISTINCT nrRecibo, dsJustificativaEstorno FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0 ORDER BY nrRecibo", locAlmox))
                                              End Sub)
    End Sub

End Class
