' Entrega de Materiais (AF): the recording that frmEntregaMaterialAF's Grava button calls and the
' first commit's controller lacks. Written from what its reversal (subEstorna) undoes and after
' the delivery of clrEntregaMaterial: a Recibo row for the requisition, one Movimento row of
' operation 1 per material delivered (qtdeFornecida leaving stock, under the requisition and the
' receipt), the material leaving its physical locations and lots, the delivery sent to the AF
' integration (funGravaSaidaCMxAF), and the balances recalculated from the movement's date.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modGRAVA
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrEntregaMaterialAF

    ''' <summary>
    ''' Runs every write of one delivery inside a single transaction: any failed step jumps to
    ''' Desfaz and rolls back everything, including the Recibo row and every material already
    ''' processed. The Desfaz path shows no message of its own, so any message on failure has to
    ''' come from the routine that failed.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locDtMovimento As Date
        Dim locNrLanc As Integer
        Dim locQtde As Decimal
        Dim locCusto As Decimal
        Dim locOrgao As Integer

        Try
            If Not ValidaCampos() Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            ' Only the date part is kept, so the movement, cost lookup and recalculation all work
            ' on midnight of the typed day.
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            ' The integration flag is set from the movement's year before the accounting accounts
            ' are validated, so that validation sees the flag for the right year.
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(locDtMovimento)))
            If Not funValidaContasLancamentoContabil(locMaterial, locDtMovimento, False, False) Then Exit Sub
            ' Reads the current row of SnpRequisicao, so a requisition must already be loaded when
            ' Grava is pressed.
            locOrgao = CInt(SnpRequisicao("cdLocalReduzido").Value)

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock name carries the storeroom code (storeroom 3 gives "CTRLMULTIUSUARIO3"). It
            ' is taken before funProximoRecibo draws a number.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz
            ' A receipt number typed by the user is kept; a new one is drawn only for a blank
            ' field, from the storeroom and the movement date formatted dd/mm/yyyy.
            If Trim(txtnrRecibo.Text) = "" Then txtnrRecibo.Text = funProximoRecibo(locAlmoxarifado, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))

            supExecutaParametros("INSERT INTO Recibo (cdAlmoxarifado, nrRecibo, cdLocalReduzido, nrRequisicao, dtMovimento, dtRecibo) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                                 locAlmoxarifado, txtnrRecibo.Text, locOrgao, txtnrRequisicao.Text, locDtMovimento, CDate(mskdtEmissao.FormattedText).Date)

            For locIndice = 1 To UBound6(locMaterial, 1)
                With locMaterial(locIndice)
                    ' Val turns a blank or non-numeric quantity into 0, which the next line skips.
                    locQtde = CDec(Val(.qtdeFornecida))
                    ' Grid rows with no material code or a zero quantity write nothing. A row with
                    ' qtdeFornecida "" is skipped, for example.
                    If CInt(Val(.cdMaterial)) = 0 OrElse locQtde = 0 Then Continue For
                    ' The average cost at the movement date is passed as both cost arguments of
                    ' the new movement.
                    locCusto = funProcuravlCustoMedioSaldoData(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, 0)
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.Requisicao, txtnrRequisicao.Text, CInt(.cdMaterial), locDtMovimento, locCusto, locCusto, 0, locQtde,
                                                   qtdeRequisitada:=CDec(Val(.qtdePedida)), qtdeFornecida:=locQtde, nrRequisicao:=txtnrRequisicao.Text, nrRecibo:=txtnrRecibo.Text,
                                                   dtEmissao:=mskdtEmissao.FormattedText, cdOrgaoReduzido:=locOrgao)
                    ' The tank code is written after the insert; a blank code becomes 0 through
                    ' Val.
                    supExecutaParametros("UPDATE Movimento SET cdTqCombustivel = @p0 WHERE nrLancamento = @p1", CInt(Val(.cdTanqueCombustivel & "")), locNrLanc)
                    ' The new launch number is kept on the grid row.
                    .nrLancamento = locNrLanc

                    ' Location rows are matched to the material by cdMaterial; rows with an empty
                    ' quantity are ignored. This call's outcome is not checked, unlike the lot
                    ' call below.
                    For i As Integer = 1 To UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(i).cdMaterial = CInt(.cdMaterial) AndAlso Trim(locMaterialLocalFisico(i).qtdeMaterial & "") <> "" Then
                            subMovimentaLocalFisico(locAlmoxarifado, CInt(.cdMaterial), CInt(Val(locMaterialLocalFisico(i).cdLocalFisicoReduzido & "")), locDtMovimento, locNrLanc,
                                                    locCusto, CDec(locMaterialLocalFisico(i).qtdeMaterial), False)
                        End If
                    Next
                    For i As Integer = 1 To UBound6(locMaterialVencimento, 1)
                        If locMaterialVencimento(i).cdMaterial = CInt(.cdMaterial) Then
                            If Not funMovimentaLote(locAlmoxarifado, CInt(.cdMaterial), locMaterialVencimento(i).lote, locMaterialVencimento(i).dtValidade, locDtMovimento,
                                                    locNrLanc, CDec(Val(locMaterialVencimento(i).qtdeMaterial & "")), False, Enum_TipoOperacao.Requisicao) Then GoTo Desfaz
                        End If
                    Next
                    ' Recalculation runs per material, after its location and lot exits have been
                    ' written.
                    If Not funRecalcula(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, "Entrega de Materiais - AF") Then GoTo Desfaz

                    ' The delivery goes to the AF integration.
                    If Not supCreateRecordsetParametros("SELECT * FROM Movimento WHERE nrLancamento = @p0", snpMovimento, locNrLanc) Then GoTo Desfaz
                    ' The row is re-read so the integration sees the stored movement, including
                    ' the tank code set above.
                    If Not funGravaSaidaCMxAF(snpMovimento, locQtde, enuTipoMovtoCMAF.Saida) Then GoTo Desfaz
                    snpMovimento.Close()

                    ' The log is written inside the transaction, so a failed log entry also undoes
                    ' the delivery.
                    If Not supLogAtualizacao(mdiPrincipal.mnuEntregaAFcetil, "INC MOVIMENTO ENTREGA DE MATERIAIS AF-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & locQtde & ";nrRequisicao:" & txtnrRequisicao.Text & ";nrRecibo:" & txtnrRecibo.Text & ";nrLancamento:" & locNrLanc) Then GoTo Desfaz
                End With
            Next

            ' Commit happens only after every material has passed every step.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Recibo número " & txtnrRecibo.Text & " gravado.", vbInformation)
            ' The form is cleared only on success. After a rollback it keeps its values, including
            ' a receipt number drawn at the start.
            supLimpaForm(Form)
            Exit Sub
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            ' Exceptions also roll back the open transaction before the translated error is shown.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
