' Cancelamento do Recebimento da Transferência: MontaContabilizacao, which Estorna calls when the
' origin and the transit storeroom belong to different UGs, missing in the first commit. Written
' after the reversal of funEstornaTransferencia (clrTransferenciaGlobal): each movement of the
' cancellation being reversed — the send (operation 5) at the transit storeroom and the receipt
' (operation 6) at the origin, under the cancellation's document — gets its accounting entry in
' the engine: an adjustment when the movement is of an earlier year, the reversal of its own
' entry when the accounting has it, otherwise an inventory adjustment (operation + 3).
' ExecutaContabilizacao posts them afterwards.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports VBLibrary

Partial Public Class clsCancelTransfRepository

    Private Shared Sub MontaContabilizacao(objTransf As clsCancelTransfCabecalhoObject,
                                           dataEstorno As DateTime,
                                           arrayMateriais() As typMaterialRequisicao,
                                           almoxRece As Short,
                                           cmEngreg As clsEngrenagemCM)

        Dim anoAnterior As Boolean = objTransf.DataMovimento.Year < dataEstorno.Year
        Dim rs As DAORecordset = Nothing

        cmEngreg.InicializaLancamentos()
        For Each operacao In {enuOperacao.TransferenciaEnvio, enuOperacao.TransferenciaRecebimento}
            Dim almox As Short = If(operacao = enuOperacao.TransferenciaEnvio, almoxRece, objTransf.CodigoAlmoxarifadoOrigem)
            Dim ug = funProcuraUGAlmoxarifado(almox, "")
            Dim sentido As String = If(operacao = enuOperacao.TransferenciaEnvio, "Saída", "Entrada")
            TrataBoolEx(supCreateRecordsetParametros("SELECT cdMaterial, nrLancamento, nrLancamentoContabil, qtdeTransferida, vlCustoMedio, vlCustoItem, vlCustoMedioContabilizado" &
                                                     " FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = @p1 AND nrDocumento = @p2",
                                                     rs, almox, CShort(operacao), objTransf.NumeroDocumento))
            While Not rs.EOF
                Dim classificacao = funProcuraClassificacaoMaterial(rs("cdMaterial").Value)
                Dim quantidade As Decimal = CDec(Val(rs("qtdeTransferida").Value & ""))
                Dim custo As Decimal = CDec(Val(rs("vlCustoMedio").Value & ""))
                If custo = 0 Then custo = CDec(Val(rs("vlCustoItem").Value & ""))
                Dim historico As String = "Cancelamento do Recebimento da Transferência (" & sentido & ") - CM (Estorno)" & vbCrLf &
                                          "Número do Documento: " & objTransf.NumeroDocumento
                If anoAnterior Then
                    cmEngreg.InsereLancamento(CInt(operacao), almox, classificacao, Math.Round(custo * quantidade, 2), dataEstorno, ug,
                                              "Ajuste de Inventário referente a " & historico, "0", rs("nrLancamento").Value, 0, enumTipoExecucao_DLL.Normal, 1)
                Else
                    Dim nrLancamentoCP As Long = cmEngreg.funProcuraNrLancamentoCP(rs("nrLancamentoContabil").Value)
                    If nrLancamentoCP <> 0 Then
                        cmEngreg.InsereLancamento(CInt(operacao), almox, classificacao, Math.Round(CDec(Val(rs("vlCustoMedioContabilizado").Value & "")) * quantidade, 2), dataEstorno, ug,
                                                  historico, "0", rs("nrLancamento").Value, nrLancamentoCP, enumTipoExecucao_DLL.Normal, 0)
                    Else
                        cmEngreg.InsereLancamento(CInt(operacao) + 3, almox, classificacao, Math.Round(custo * quantidade, 2), dataEstorno, ug,
                                                  "Acerto de Inventário referente a " & historico, "0", rs("nrLancamento").Value, 0, enumTipoExecucao_DLL.Normal, 0)
                    End If
                End If
                subPreencheNumeroLancamentoMaterial(arrayMateriais, rs("cdMaterial").Value, rs("nrLancamento").Value)
                rs.MoveNext()
            End While
            rs.Close()
        Next

    End Sub

End Class
