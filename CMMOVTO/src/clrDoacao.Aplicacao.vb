' Entrada por Doação with immediate application: GravaAplicacaoImediata, which the recording of
' the donation (clrDoacao.Grava) calls after filling glbMaterial and numbering the requisition and
' the receipt, missing in the first commit. Written from what the donation's reversal
' (clrDoacao.Estorno) undoes: a Requisicao with inAplicacao "I", per material one row of operation 1
' (the requisition, supplied) and one of operation 2 (the delivery), both carrying the donation
' note and inAplicacaoImediata, and the Recibo of the delivery.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrDoacao

    ''' <summary>
    ''' Writes one Requisicao header and one Recibo, then two movements per filled material; it
    ''' returns True only after every material is written and logged, and False on the first failed
    ''' log or on any exception.
    ''' </summary>
    Private Function GravaAplicacaoImediata(ByVal parNrRequisicao As String) As Boolean
        Dim locAlmoxarifado As Short = CShort(mskcdAlmoxarifado.Text)
        Dim locFornecedor As Integer = CInt(mskcdFornecedor.Text)
        ' A blank series is stored as a single space, the same substitution the reversal uses when
        ' it matches nrSerie.
        Dim locSerie As String = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)
        ' The time part is dropped, so both dates written from @p4 hold only the date.
        Dim locDtMovimento As Date = CDate(mskdtMovimento.FormattedText).Date
        ' Val turns a blank or non-numeric code into 0 instead of throwing.
        Dim locOrgao As Integer = CInt(Val(mskcdLocalReduzido.Text))
        Dim locNrLanc As Integer
        Dim locQtde, locCusto As Decimal

        Try
            ' @p4 is passed once and fills both dtMovimento and dtRequisicao; inAplicacao 'I' is
            ' the value the reversal's Requisicao delete matches.
            supExecutaParametros("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, inAplicacao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, idOrigem, dsObservacao)" &
                                 " VALUES (@p0, @p1, 'I', @p2, @p3, @p4, @p4, 0, ' ')", locAlmoxarifado, parNrRequisicao, locOrgao, CInt(Val(mskcdProjeto.Text)), locDtMovimento)
            supExecutaParametros("INSERT INTO Recibo (cdAlmoxarifado, nrRecibo, cdLocalReduzido, nrRequisicao, dtMovimento, dtRecibo) VALUES (@p0, @p1, @p2, @p3, @p4, @p4)",
                                 locAlmoxarifado, txtnrRecibo.Text, locOrgao, parNrRequisicao, locDtMovimento)
            For i As Integer = 1 To UBound6(glbMaterial, 1)
                With glbMaterial(i)
                    ' Appending "" turns a Nothing field into an empty string, which Val reads as
                    ' 0.
                    locQtde = CDec(Val(.qtdeFornecida & ""))
                    ' Slots with material 0 or supplied quantity 0 get no movements. Example: a
                    ' blank qtdeFornecida gives 0 and the slot is skipped.
                    If CInt(Val(.cdMaterial & "")) = 0 OrElse locQtde = 0 Then Continue For
                    locCusto = CDec(Val(.vlCustoMedio & ""))
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.Requisicao, parNrRequisicao, CInt(.cdMaterial), locDtMovimento, locCusto, 0D, 0D, 0D, cdFornecedor:=locFornecedor,
                                                   qtdeRequisitada:=CDec(Val(.qtdePedida & "")), qtdeFornecida:=locQtde, nrNota:=msknrNota.Text, nrSerie:=locSerie,
                                                   dtEmissao:=locDtMovimento, cdOrgaoReduzido:=locOrgao, inAplicacaoImediata:=-1)
                    ' Where the first row passes 0, this row passes locCusto and locQtde, and only
                    ' this row carries the unit price, nrRequisicao and nrRecibo.
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.RequisicaoImediato, parNrRequisicao, CInt(.cdMaterial), locDtMovimento, locCusto, locCusto, 0D, locQtde,
                                                   cdFornecedor:=locFornecedor, qtdeRequisitada:=CDec(Val(.qtdePedida & "")), qtdeFornecida:=locQtde,
                                                   vlPrecoUnitario:=CDec(Val(.vlPrecoUnitario & "")), nrNota:=msknrNota.Text, nrSerie:=locSerie, nrRequisicao:=parNrRequisicao,
                                                   nrRecibo:=txtnrRecibo.Text, dtEmissao:=locDtMovimento, cdOrgaoReduzido:=locOrgao, inAplicacaoImediata:=-1)
                    ' locNrLanc holds this second movement's number, because the first call's
                    ' result was overwritten; a failed log returns False without showing a
                    ' message.
                    If Not supLogAtualizacao(mdiPrincipal.mnuDoacao, "INC MOVIMENTO APLICAÇÃO IMEDIATA-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & locQtde & ";nrRequisicao:" & parNrRequisicao & ";nrRecibo:" & txtnrRecibo.Text & ";nrLancamento:" & locNrLanc) Then Return False
                End With
            Next
            Return True
        Catch ex As Exception
            ' The error is shown here, so the caller only receives False.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Return False
        End Try
    End Function

End Class
