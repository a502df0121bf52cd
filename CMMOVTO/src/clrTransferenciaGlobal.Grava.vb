' Transferência de Almoxarifado Global: the recording that frmTransferenciaGlobal's Grava button
' calls and the first commit's controller lacks. Written from what the controller gathers
' (mskcdClasseReduzido_Leave: every material of the class with its whole balance, lots and
' physical locations) and what its reversal (funEstornaTransferencia) undoes — the operations 5
' (origin) and 6 (destination) under one document — after the transfer of clrTransferencia,
' whose writer modCMMOVTO.funGravaTransferencia does the movement itself. The physical locations
' keep their codes in the destination storeroom.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modRECALC
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrTransferenciaGlobal

    ''' <summary>
    ''' Runs in two transactions. The first is short and reserves launch numbers. The second locks
    ''' the origin and destination control tables and the origin materials, records both sides
    ''' through funGravaTransferencia, writes the log and commits. A failure after the reservation
    ''' rolls back only the second transaction, because the reservation was already committed.
    ''' </summary>
    Sub sbbButtonBar_Grava()
        Dim locOrigem, locDestino As Short
        Dim locNumeroGerado As Boolean
        Dim locNrDocumento As String
        Dim locMateriais As String = ""
        Dim locPendentes As Integer
        Dim locCont As Double
        Dim rs As DAORecordset = Nothing
        Dim locEntrada() As typMaterialLocalFisico

        Try
            If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
            If Not ValidaCampos() Then Exit Sub
            ' The arrays are 1-based and slot 0 is never used, so an upper bound of 0 means no
            ' material was loaded for the class.
            If UBound6(locMaterial, 1) = 0 Then
                supSMsgBox("Não há materiais com saldo nesta classe.", vbExclamation)
                Exit Sub
            End If
            ' locIndice is the class-wide counter. Each material must pass funVerificaMaterial,
            ' and the first one that fails cancels the whole recording.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locOrigem = CShort(mskcdAlmoxarifado.Text)
            locDestino = CShort(mskcdAlmoxarifadoDestino.Text)
            locNrDocumento = Trim(txtnrDocumento.Text)
            ' An empty document number is remembered here. After a successful save the user is
            ' told whatever number locNrDocumento holds, and that value is written back to the
            ' field.
            locNumeroGerado = (locNrDocumento = "")
            If Not modCMMOVTO.funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, CDate(mskdtMovimento.Text), locOrigem, locDestino, locNrDocumento, locMaterial, False, False) Then Exit Sub

            ' The same physical locations receive the material in the destination storeroom.
            locEntrada = New typMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)) {}
            For i As Integer = 1 To UBound6(locMaterialLocalFisico, 1)
                locEntrada(i) = locMaterialLocalFisico(i)
                locEntrada(i).cdAlmoxarifado = CStr(locDestino)
            Next

            ' Launch numbers reserved: two per material, one more where the destination has no balance.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If CDec(locMaterial(locIndice).qtdeMaterial) > 0 Then
                    If Not supCreateRecordsetParametros("SELECT cdMaterial FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", rs, locDestino, CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
                    locPendentes += If(rs.EOF, 3, 2)
                    rs.Close()
                End If
            Next
            ' The returned locCont goes to funGravaTransferencia. Because this transaction is
            ' committed on its own, the later supRollback does not undo it.
            supBeginTrans()
            locCont = funAtualizanrLancamento(locPendentes)
            supCommitTrans()

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The locks are taken origin first, then destination, the same order
            ' funEstornaTransferencia uses.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locOrigem, glbPlataforma) Then GoTo Desfaz
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locDestino, glbPlataforma) Then GoTo Desfaz
            For locIndice = 1 To UBound6(locMaterial, 1)
                ' Builds a list such as "12, 15, 40" for funBloqueioWith, which is applied here to
                ' the origin storeroom only.
                locMateriais &= If(locIndice > 1, ", ", "") & locMaterial(locIndice).cdMaterial
            Next
            If Not funBloqueioWith(locOrigem, locMateriais, False) Then GoTo Desfaz

            ' On False, glfMensagem may hold the reason, and it is shown only when it is not
            ' empty.
            If Not modCMMOVTO.funGravaTransferencia(locOrigem, locDestino, mskdtMovimento.FormattedText, mskdtEmissao.FormattedText, locNrDocumento,
                                                    locMaterial, locMaterialVencimento, locMaterialLocalFisico, locEntrada, locTranLocalFisico,
                                                    False, 9999, locCont, "", 0, glfMensagem, "", glfEngrenagemCM, 0) Then
                supRollback()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                If glfMensagem <> "" Then supSMsgBox(glfMensagem, vbExclamation)
                Exit Sub
            End If
            ' The log entry is written inside the transaction, so a failed log write undoes the
            ' whole transfer.
            If Not supLogAtualizacao(mdiPrincipal.mnuTransfereGlobal, "INC MOVIMENTO TRANSFERÊNCIA GLOBAL-cdAlmoxarifado:" & locOrigem & ";cdAlmoxarifadoDestino:" & locDestino &
                                     ";cdClasseReduzido:" & mskcdClasseReduzido.Text & ";nrDocumento:" & locNrDocumento) Then GoTo Desfaz

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            txtnrDocumento.Text = locNrDocumento
            If locNumeroGerado Then supSMsgBox("Transferência gravada sob número " & locNrDocumento & ".", vbInformation)
            If glbinImprimeTransferencia = TipoImpressaoMovimento.enuRelatorio Then
                If supFMsgBox("Deseja imprimir a Transferência?", vbYesNo + vbQuestion, 0) = vbYes Then sbbButtonBar_Imprime()
            End If
            supLimpaForm(Me.Form)
            Exit Sub
' Reached by GoTo when a lock or the log write fails. It rolls back without showing a message.
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
