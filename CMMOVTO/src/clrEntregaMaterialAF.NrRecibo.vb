Imports VB = Microsoft.VisualBasic
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports Torravo.Financeiro
Imports SUControls
Imports VBLibrary
Imports System.Text

Partial Public Class clrEntregaMaterialAF
    Inherits SUControlador

    ''' <summary>
    ''' Decides whether the typed receipt can be used. For an existing receipt it must belong to
    ''' this requisition, with no operation 2 or 3 movements, and its stored date must be accepted.
    ''' For a new receipt the requisition must still have pending quantity and the number must pass
    ''' the numbering check. An empty field gives False with no message. With parSaidaCampo True and
    ''' a valid result, snpRecibo (and, for a new receipt, snpxRef) stay open for txtnrRecibo_Leave
    ''' to read and close.
    ''' </summary>
    Private Function ValidaNrRecibo(ByVal parSaidaCampo As Boolean) As Boolean

        Dim stbSql As New StringBuilder
        Dim blnReciboValido As Boolean = False

        ' False is the default, so every Exit Function below reports failure.
        ValidaNrRecibo = False

        With Me

            Try

                If supCampoPreenchido(.txtnrRecibo) Then

                    stbSql.Clear()

                    stbSql.AppendLine("SELECT nrRequisicao")
                    stbSql.AppendLine("     , dtMovimento")
                    stbSql.AppendLine("     , dtRecibo")
                    stbSql.AppendLine("  FROM Recibo")
                    stbSql.AppendLine(" WHERE cdAlmoxarifado = {0}", .mskcdAlmoxarifado.Text)
                    stbSql.AppendLine("   AND nrRecibo = {0}", fugAjustaCampoSQL(.txtnrRecibo.Text, enuContainerDataType.tdString, False))

                    If Not supCreateRecordset(stbSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Upd, glbPlataforma, snpRecibo) Then

                        Call supVoltaCampo(.txtnrRecibo)

                        Exit Function

                    End If

                    Try

                        If Not snpRecibo.EOF Then

                            ' A receipt already tied to another requisition is refused and the
                            ' form is cleared.
                            If snpRecibo("nrRequisicao").Value <> .txtnrRequisicao.Text Then

                                Call supSMsgBox("O Recibo de Entrega não é desta requisição. " & Chr(13) & "O Recibo refere-se à requisição " & snpRecibo("nrRequisicao").Value, vbExclamation + vbOKOnly)

                                Call supLimpaForm(.Form)

                                Exit Function

                            End If

                            stbSql.Clear()

                            stbSql.AppendLine("SELECT *")
                            stbSql.AppendLine("  FROM Movimento")
                            stbSql.AppendLine(" WHERE cdAlmoxarifado = {0}", .mskcdAlmoxarifado.Text)
                            ' A movement of operation 2 under this requisition (nrDocumento) and
                            ' receipt blocks any change to the receipt.
                            stbSql.AppendLine("   AND cdOperacao = 2")
                            stbSql.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(.txtnrRequisicao.Text, enuContainerDataType.tdString, False))
                            stbSql.AppendLine("   AND nrRecibo = {0}", fugAjustaCampoSQL(.txtnrRecibo.Text, enuContainerDataType.tdString, False))

                            If Not supCreateRecordset(stbSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Upd, glbPlataforma, snpMovimento) Then

                                Call supVoltaCampo(.txtnrRecibo)

                                Exit Function

                            End If

                            If Not snpMovimento.EOF Then

                                Call supSMsgBox("O Recibo de Entrega se destina a Aplicação Imediata." & Chr(13) & "A alteração ou exclusão não são permitidas !", vbExclamation + vbOKOnly)

                                snpMovimento.Close()

                                Call supLimpaForm(.Form)

                                Exit Function

                            End If

                            stbSql.Clear()

                            stbSql.AppendLine("SELECT *")
                            stbSql.AppendLine("  FROM Movimento")
                            stbSql.AppendLine(" WHERE cdAlmoxarifado = {0}", .mskcdAlmoxarifado.Text)
                            ' Operation 3 is matched on nrRequisicao rather than nrDocumento; any
                            ' row means a return exists for this receipt.
                            stbSql.AppendLine("   AND cdOperacao = 3")
                            stbSql.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(.txtnrRequisicao.Text, enuContainerDataType.tdString, False))
                            stbSql.AppendLine("   AND nrRecibo = {0}", fugAjustaCampoSQL(.txtnrRecibo.Text, enuContainerDataType.tdString, False))

                            If Not supCreateRecordset(stbSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Upd, glbPlataforma, snpxRef) Then

                                Call supVoltaCampo(.txtnrRecibo)

                                Exit Function

                            End If


                            If Not snpxRef.EOF Then

                                Call supSMsgBox("Existe devolução para este Recibo de Entrega. Alteração não permitida !", vbExclamation + vbOKOnly)

                                snpxRef.Close()

                                Call supLimpaForm(.Form)

                                Exit Function

                            End If

                            snpxRef.Close()

                            ' Either the glbDtAnterior test passes, or funVerificaDtMovimento
                            ' accepts the receipt's stored movement date. Otherwise the form is
                            ' cleared and False is returned.
                            If (Not glbDtAnterior) = 0 OrElse funVerificaDtMovimento(CType(.mskcdAlmoxarifado.Text, Short), CDate6(snpRecibo("dtMovimento").Value)) Then

                                blnReciboValido = True

                                ' Exit Try leaves the inner Try through its Finally and continues
                                ' to the block-date check below.
                                Exit Try

                            End If

                            Call supLimpaForm(.Form)

                            Exit Function

                        Else

                            stbSql.Clear()

                            ' For a new receipt, quantities are summed per material over
                            ' operations 1 and 2. HAVING keeps only materials with requested
                            ' greater than supplied, so any row means something is still pending.
                            ' Requested 10 and supplied 4 gives a row; requested 10 and supplied
                            ' 10 gives none.
                            stbSql.AppendLine("SELECT SUM(Movimento.qtdeFornecida) AS Fornecido")
                            stbSql.AppendLine("     , SUM(Movimento.qtdeRequisitada) AS Requisitado")
                            stbSql.AppendLine("  FROM Movimento")
                            stbSql.AppendLine(" WHERE (cdOperacao = 1 OR cdOperacao = 2)")
                            stbSql.AppendLine("   AND cdAlmoxarifado = {0}", .mskcdAlmoxarifado.Text)
                            stbSql.AppendLine("   AND nrDocumento= {0}", fugAjustaCampoSQL(.txtnrRequisicao.Text, enuContainerDataType.tdString, False))
                            stbSql.AppendLine(" GROUP BY cdMaterial")
                            stbSql.AppendLine(" HAVING SUM(Movimento.qtdeRequisitada) > SUM(Movimento.qtdeFornecida)")

                            If Not supCreateRecordset(stbSql.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Upd, glbPlataforma, snpxRef) Then

                                Exit Function

                            End If

                            If snpxRef.EOF Then

                                Call supSMsgBox("Esta requisição foi já totalmente atendida." & Chr(13) & "Não é permitido realizar novas entregas!", vbExclamation + vbOKOnly)

                                snpxRef.Close()

                                Call supLimpaForm(.Form)

                                Exit Function

                            End If

                            ' The number format is checked according to glbinReciboGeral.
                            If Not funConsisteCampoNumeracaoAno(.txtnrRecibo.Text, glbinReciboGeral) Then

                                Call supVoltaCampo(.txtnrRecibo)

                                Exit Function

                            End If

                            blnReciboValido = True

                            ' On a field exit snpxRef stays open, because txtnrRecibo_Leave reads
                            ' it to preload pending items.
                            If Not parSaidaCampo Then

                                snpxRef.Close()

                            End If

                        End If
                    Finally

                        ' snpRecibo is closed here unless this is a field exit with a valid
                        ' receipt; in that case the caller uses snpRecibo.EOF to tell an existing
                        ' receipt from a new one.
                        If Not parSaidaCampo OrElse Not blnReciboValido Then

                            snpRecibo.Close()

                        End If

                    End Try


                    ' This check uses the date on the form, not the receipt's stored date. A
                    ' blocked date sets locBloqueado and disables Grava and Estorna. On a field
                    ' exit the function still returns True, so the receipt can still be loaded.
                    If Not funVerificaDtBloqueio(.mskcdAlmoxarifado.Text, CDate6(.mskdtMovimento.FormattedText), True) Then

                        locBloqueado = -1

                        .sbbButtonBar.Buttons("Grava").Enabled = False
                        .sbbButtonBar.Buttons("Estorna").Enabled = False

                        .trgMaterial.Refresh(0)

                        If Not parSaidaCampo Then

                            Exit Function

                        End If

                    End If

                Else

                    ' An empty receipt field returns False quietly.
                    Exit Function

                End If

                ValidaNrRecibo = True

            Catch ex As Exception

                ' Any exception leaves the result False after showing the translated error.
                Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

            End Try

        End With

    End Function
    ''' <summary>
    ''' On leaving the receipt field, once storeroom and requisition are filled, it completes the
    ''' number, validates it and then follows one of two paths. An existing receipt's delivered
    ''' items are loaded for viewing and reversal. A new receipt can be preloaded with the
    ''' requisition's pending quantities. It closes the recordsets that ValidaNrRecibo left open.
    ''' </summary>
    Public Sub txtnrRecibo_Leave()

        With Me

            Try

                If Not supValidaCampo(.txtnrRecibo) Then

                    Exit Sub

                End If

                If Not supCampoPreenchido(.mskcdAlmoxarifado) Then

                    Exit Sub

                End If

                If Not supCampoPreenchido(.txtnrRequisicao) Then

                    Exit Sub

                End If

                ' Without general numbering, a positive number typed without a slash gets "/" plus
                ' the four-digit year of mskdtMovimento, so "15" becomes "15/" plus that year.
                ' Text for which Val gives 0 is left unchanged.
                If Not glbinReciboGeral Then
                    If Val(.txtnrRecibo.Text) > 0 Then
                        If InStr(.txtnrRecibo.Text, "/") = 0 Then
                            .txtnrRecibo.Text = .txtnrRecibo.Text + "/" + Format6(.mskdtMovimento.FormattedText, "yyyy", 0, 0)
                        End If
                    End If
                End If

                If Not ValidaNrRecibo(True) Then

                    Exit Sub

                End If
                Dim rsMovimentoAux As DAORecordset
                Dim intIndice As Short
                Dim blnReciboCadastrado As Boolean = False

                .picResto.Enabled = True

                .txtqtdeEntregar.Enabled = False

                ' A record on snpRecibo means the receipt already exists, so it is shown
                ' read-only.
                If Not snpRecibo.EOF Then

                    blnReciboCadastrado = True

                    Call supSMsgBox("Recibo de Entrega já cadastrado. Não pode ser Alterado!", vbExclamation + vbOKOnly)

                    .mskdtMovimento.Text = snpRecibo("dtMovimento").Value
                    .mskdtEmissao.Text = snpRecibo("dtRecibo").Value

                    glbSQL = "SELECT *" & _
                             " FROM Movimento" & _
                             " WHERE cdAlmoxarifado = " & .mskcdAlmoxarifado.Text

                    ' Only operation 1 movements for this requisition and receipt are loaded,
                    ' matching what Grava writes.
                    glbSQL = glbSQL & " AND cdOperacao = 1 "

                    glbSQL = glbSQL & " AND nrDocumento = " & fugAjustaCampoSQL(.txtnrRequisicao.Text, enuContainerDataType.tdString, False)
                    glbSQL = glbSQL & " AND nrRecibo = " & fugAjustaCampoSQL(.txtnrRecibo.Text, enuContainerDataType.tdString, False)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimento) Then

                        Exit Sub

                    End If
                    ' Items are written at locIndice and intIndice while the arrays grow from
                    ' their current upper bound. The two only line up when locMaterial and
                    ' locMaterialLocalFisico start empty.
                    locIndice = 0

                    intIndice = 0

                    Do While Not snpMovimento.EOF

                        ' Only movements with a positive delivered quantity become grid rows. The
                        ' location rows below are still read for every movement row.
                        If snpMovimento("qtdeFornecida").Value > 0 Then

                            locIndice += 1

                            Call RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

                            locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, 1)
                            locMaterial(locIndice).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(.mskcdAlmoxarifado.Text, snpMovimento("cdMaterial").Value, .txtnrRequisicao.Text))
                            locMaterial(locIndice).qtdeFornecida = snpMovimento("qtdeFornecida").Value
                            locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeFornecida").Value
                            locMaterial(locIndice).cdTanqueCombustivel = snpMovimento("CdTqCombustivel").Value

                            locMaterial(locIndice).inControleLocalFisico = funProcurainLocalFisico(snpMovimento("cdMaterial").Value)
                            locMaterial(locIndice).inControleVencimento = funProcurainVencimento(snpMovimento("cdMaterial").Value)

                        End If

                        ' When glbinRequisicaoPendente is set, no physical location rows are
                        ' loaded for the receipt.
                        If Not glbinRequisicaoPendente Then

                            glbSQL = "SELECT *" & _
                                     " FROM MovimentoLocalFisico" & _
                                     " WHERE cdALmoxarifado = " & .mskcdAlmoxarifado.Text

                            glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                            glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimentoLocalFisico) Then

                                Exit Sub

                            End If


                            Do While Not snpMovimentoLocalFisico.EOF

                                intIndice = intIndice + 1

                                ReDim Preserve locMaterialLocalFisico(0 To UBound6(locMaterialLocalFisico, 1) + 1)

                                locMaterialLocalFisico(intIndice).cdAlmoxarifado = .mskcdAlmoxarifado.Text
                                locMaterialLocalFisico(intIndice).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                                locMaterialLocalFisico(intIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                locMaterialLocalFisico(intIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                ' The stored exit quantity fills both qtdeMaterial and
                                ' qtdeMaterialAnterior. sldQuantidade is the location's current
                                ' balance, formatted with the quantity mask.
                                locMaterialLocalFisico(intIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                locMaterialLocalFisico(intIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico("cdAlmoxarifado").Value, _
                                                                                                                  snpMovimentoLocalFisico("cdMaterial").Value, _
                                                                                                                  snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmQuantidade), 0, 0)
                                locMaterialLocalFisico(intIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

                                Call snpMovimentoLocalFisico.MoveNext()

                            Loop

                            snpMovimentoLocalFisico.Close()

                        End If

                        snpMovimento.MoveNext()

                    Loop

                    ' The grid shows one row per loaded material and is positioned on the last
                    ' one.
                    .trgMaterial.Rows = UBound6(locMaterial, 1)
                    .trgMaterial.RowIndex = UBound6(locMaterial, 1)

                    .trgMaterial.Refresh(0)

                Else

                    ' Here snpxRef still holds the pending materials found by ValidaNrRecibo.
                    ' Items are preloaded only when chkCarregaItens is checked.
                    If Not snpxRef.EOF Then

                        If .chkCarregaItens.Value = 1 Then

                            ' qtdeRestante is qtdeRequisitada minus all qtdeFornecida for the same
                            ' storeroom and material under this requisition; IIF turns a null sum
                            ' into 0. Requested 10 with 4 delivered gives 6, and with nothing
                            ' delivered gives 10. Only rows with a positive remainder are
                            ' returned.
                            glbSQL = "SELECT cdMaterial, qtdeRequisitada - (SELECT IIF(SUM(qtdeFornecida) IS NULL, 0 ,SUM(qtdeFornecida)) FROM Movimento M"
                            glbSQL = glbSQL & " Where M.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                            glbSQL = glbSQL & " AND M.cdMaterial = Movimento.cdMaterial"
                            glbSQL = glbSQL & " AND M.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " ) as qtdeRestante, CdTqCombustivel FROM Movimento"
                            glbSQL = glbSQL & " Where cdAlmoxarifado = " & .mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND qtdeRequisitada - (SELECT IIF(SUM(qtdeFornecida) IS NULL, 0 ,SUM(qtdeFornecida)) FROM Movimento M"
                            glbSQL = glbSQL & " Where M.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                            glbSQL = glbSQL & " AND M.cdMaterial = Movimento.cdMaterial"
                            glbSQL = glbSQL & " AND M.nrRequisicao = Movimento.nrDocumento"
                            glbSQL = glbSQL & " ) > 0"
                            glbSQL = glbSQL & " AND Movimento.nrDocumento = " & fugAjustaCampoSQL(.txtnrRequisicao.Text, enuContainerDataType.tdString, False)
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rsMovimentoAux) Then

                                Call supVoltaCampo(.txtnrRecibo)

                                Exit Sub

                            End If

                            Do While Not rsMovimentoAux.EOF

                                Call RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                                locMaterial(UBound6(locMaterial, 1)).cdMaterial = rsMovimentoAux("cdMaterial").Value
                                locMaterial(UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(rsMovimentoAux("cdMaterial").Value, 1)
                                locMaterial(UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(rsMovimentoAux("cdMaterial").Value)
                                locMaterial(UBound6(locMaterial, 1)).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(.mskcdAlmoxarifado.Text, rsMovimentoAux("cdMaterial").Value, .txtnrRequisicao.Text))
                                ' The whole remainder becomes both the quantity to deliver and the
                                ' recorded quantity, so Grava delivers everything pending unless
                                ' the user edits it.
                                locMaterial(UBound6(locMaterial, 1)).qtdeFornecida = rsMovimentoAux("qtdeRestante").Value
                                locMaterial(UBound6(locMaterial, 1)).qtdeMaterialGravada = rsMovimentoAux("qtdeRestante").Value

                                locMaterial(UBound6(locMaterial, 1)).inControleLocalFisico = funProcurainLocalFisico(rsMovimentoAux("cdMaterial").Value)
                                locMaterial(UBound6(locMaterial, 1)).inControleVencimento = funProcurainVencimento(rsMovimentoAux("cdMaterial").Value)
                                locMaterial(UBound6(locMaterial, 1)).cdTanqueCombustivel = rsMovimentoAux("CdTqCombustivel").Value
                                ' A material without location control gets one location row at its
                                ' default reduced location, holding the whole remainder. Grava's
                                ' location loop then finds it by cdMaterial.
                                If Not locMaterial(UBound6(locMaterial, 1)).inControleLocalFisico Then
                                    ReDim Preserve locMaterialLocalFisico(0 To UBound6(locMaterialLocalFisico, 1) + 1)

                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = .mskcdAlmoxarifado.Text
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = rsMovimentoAux("cdMaterial").Value
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(rsMovimentoAux("cdMaterial").Value)))
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = rsMovimentoAux("qtdeRestante").Value
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(.mskcdAlmoxarifado.Text, rsMovimentoAux("cdMaterial").Value, locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmQuantidade), 0, 0)
                                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = rsMovimentoAux("qtdeRestante").Value
                                End If
                                rsMovimentoAux.MoveNext()
                            Loop

                            rsMovimentoAux.Close()

                            .trgMaterial.Rows = UBound6(locMaterial, 1)
                            .trgMaterial.Refresh(0)

                            ' Grava is enabled only here, after items have been preloaded.
                            .sbbButtonBar.Buttons("Grava").Enabled = True

                        End If

                    End If

                    snpxRef.Close()

                End If
                ' Both paths end by closing the receipt recordset left open by
                ' ValidaNrRecibo(True).
                snpRecibo.Close()
                '------------------------------------------------------
                'vefiica a parametrizacao de integracao com o Contas a
                'Pagar para o ano de referencia da Nota da Baixa
                '------------------------------------------------------
                glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate(.mskdtMovimento.Text)))

                ' After a successful exit the receipt number and the preload option are locked, so
                ' the loaded items stay tied to this number.
                .txtnrRecibo.Enabled = False

                .chkCarregaItens.Enabled = False

                ' An existing receipt can only be reversed or printed: editing fields and Grava
                ' are disabled, and focus moves to the button bar.
                If blnReciboCadastrado Then

                    .txtqtdeFornecida.Enabled = False
                    .mskcdMaterial.Enabled = False
                    .mskdtEmissao.Enabled = False
                    .mskdtMovimento.Enabled = False

                    .sbbButtonBar.Buttons("Grava").Enabled = False

                    .sbbButtonBar.Buttons("Estorna").Enabled = True
                    .sbbButtonBar.Buttons("Imprime").Enabled = True

                    .picResto.Enabled = False
                    .sbbButtonBar.Buttons("Imprime").Enabled = True

                    .trgMaterial.Enabled = True

                    Call supVoltaCampo(.sbbButtonBar)

                End If

            Catch ex As Exception

                Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

            End Try

        End With

    End Sub

End Class
