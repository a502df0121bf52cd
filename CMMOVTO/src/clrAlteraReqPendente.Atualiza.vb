' Recording of the pending quantities changed in Alteração de Requisição Pendente, which
' cmdGrava_Click calls and the first commit's controller lacks (ExcluiRequisicao, the other branch,
' still carries its error labels). The requested quantity of each item becomes what was delivered
' plus what stays pending; the quota gets back what is no longer pending.
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCOTAS
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrAlteraReqPendente

    Private Sub AtualizaRequisicao()
        Dim locRequisicao As typRequisicoesSelecionadas = locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex)
        Dim locLiberado As Decimal

        Try
            If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Grava") Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()

            For locIndice = 1 To UBound6(locItensRequisicao, 1)
                With locItensRequisicao(locIndice)
                    locLiberado = .qtPedida - .qtFornecida - .qtPendente
                    If locLiberado = 0 Then Continue For

                    ' The quantity no longer pending goes back to the quota ("E"), as the deletion does.
                    pCota.tpOperacao = "E"
                    pCota.pAno = If(glbInControlaOrgaoAno, CShort(Right(locRequisicao.dtMovimento, 4)), 0S)
                    pCota.pMes = Format6(Month(CDate(locRequisicao.dtMovimento)), "00", 0, 0)
                    pCota.pcdLocalReduzido = Val(locLocalReduzido)
                    pCota.pcdMaterial = .cdMaterial
                    pCota.pqtdePedida = locLiberado
                    If Not funControleCotas(pCota, tmpControle) Then
                        supRollback()
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                    supExecutaParametros("UPDATE Movimento SET qtdeRequisitada = @p0 WHERE cdAlmoxarifado = @p1 AND (cdOperacao = 1 OR cdOperacao = 2)" &
                                         " AND nrDocumento = @p2 AND cdMaterial = @p3",
                                         .qtFornecida + .qtPendente, CInt(Val(mskcdAlmoxarifado.Text)), locRequisicao.nrRequisicao, .cdMaterial)

                    If Not supLogAtualizacao(mdiPrincipal.mnuAltReqPen, "ALT MOVIMENTO REQUISIÇÃO-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";Requisição: " & locRequisicao.nrRequisicao &
                                             ";cdMaterial:" & .cdMaterial & ";qtdePendente:" & .qtPendente) Then
                        supRollback()
                        Exit Sub
                    End If
                End With
            Next

            supCommitTrans()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Form)
        Catch ex As Exception
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
