' Devolução de Nota (return of bought material to the supplier): the recording that
' frmDevolucaoNota's Grava button calls, the reversal its Estorna button reaches through
' sbbButtonBar_OutrosEventos (subEstornaDevolucao) and funNotaConferida, which ValidaNrSerie asks;
' the first commit's controller lacks them. Written from the controller around them: a return is
' one Movimento row of operation 4 per material of the grid under the return's number, with the
' note it returns (nrNota/nrSerie), the supplier, the quantity (qtdeDevolvida, leaving stock) and
' its unit cost (vlCustoItem), and its physical locations (read back by txtnrDevolucao_Leave).
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary

Partial Public Class clrDevolucaoNota

    ''' <summary>
    ''' Every write below runs inside one transaction. Any step that returns False jumps to Desfaz,
    ''' and any exception reaches the Catch. Both call supRollback, so a failure partway through
    ''' leaves none of the return's rows, location or lot moves, or recalculations behind.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locDtMovimento As Date
        Dim locNrLanc As Integer
        Dim locQtde As Decimal
        Dim locValor As Decimal

        Try
            If Not ValidaCampos() Then Exit Sub
            ' The material loop reads locMaterial from index 1, so an upper bound of 0 means the
            ' grid holds no material.
            If UBound(locMaterial) = 0 Then
                supSMsgBox("Nenhum material informado para a devolução.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            ' The engine is created on first use and kept in glfEngrenagemCM. If funNBCaspAtivo
            ' reports True for the movement's year, funPreContabilizacao(False) must also succeed.
            ' Nothing has been written yet, so exiting here needs no rollback.
            If glfEngrenagemCM Is Nothing Then glfEngrenagemCM = New clsEngrenagemCM
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(locDtMovimento))
            If glfIntegradoCP AndAlso Not funPreContabilizacao(False) Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock is taken inside the transaction and before the number is drawn, so
            ' numbering and every balance change below happen under it. For example, almoxarifado
            ' 3 locks the name CTRLMULTIUSUARIO3.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz
            ' A number already in the field, such as one read back by txtnrDevolucao_Leave, is
            ' kept and the new rows go under it. Only an empty field draws the next number for
            ' this almoxarifado, operation and year.
            If Trim(txtnrDevolucao.Text) = "" Then txtnrDevolucao.Text = funProximoNumeroDocumento(locAlmoxarifado, Enum_TipoOperacao.DevolucaoNota, Year(locDtMovimento))

            For locIndice = 1 To UBound(locMaterial)
                With locMaterial(locIndice)
                    locQtde = CDec(Val(.qtdeMaterial))
                    ' Val turns empty or non-numeric text into 0, so grid rows without a material
                    ' code or a quantity are skipped silently.
                    If CInt(Val(.cdMaterial)) = 0 OrElse locQtde = 0 Then Continue For
                    locValor = TryParseDecimal(.vlCustoItem)
                    ' The two quantity arguments are 0 and locQtde. The requisition return passes
                    ' them the other way round (quantity, 0) to bring stock back in.
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.DevolucaoNota, txtnrDevolucao.Text, CInt(.cdMaterial), locDtMovimento, locValor, locValor, 0, locQtde,
                                                   cdMotivo:=CInt(Val(mskcdMotivo.Text)), cdFornecedor:=CInt(Val(mskcdFornecedor.Text)), qtdeDevolvida:=locQtde,
                                                   nrNota:= .nrDocumento, nrSerie:= .nrSerie, dtEmissao:=mskdtEmissao.FormattedText,
                                                   inAplicacaoImediata:=CInt(Val(.inAplicacao & "")))
                    ' After the loop, locnrLancamento holds only the last material's lancamento.
                    locnrLancamento = locNrLanc

                    ' Each typed location of this material that has a quantity is moved at the
                    ' item's cost under the new lancamento. The last argument is False here, where
                    ' the requisition return passes True.
                    For i As Integer = 1 To UBound(locMaterialLocalFisico)
                        If locMaterialLocalFisico(i).cdMaterial = CInt(.cdMaterial) AndAlso Trim(locMaterialLocalFisico(i).qtdeMaterial & "") <> "" Then
                            subMovimentaLocalFisico(locAlmoxarifado, CInt(.cdMaterial), CInt(Val(locMaterialLocalFisico(i).cdLocalFisicoReduzido & "")), locDtMovimento, locNrLanc,
                                                    locValor, CDec(locMaterialLocalFisico(i).qtdeMaterial), False)
                        End If
                    Next
                    For i As Integer = 1 To UBound(locMaterialVencimento)
                        If locMaterialVencimento(i).cdMaterial = CInt(.cdMaterial) Then
                            ' A lot that funMovimentaLote rejects rolls back the whole return. The
                            ' location moves above are Sub calls and report no result.
                            If Not funMovimentaLote(locAlmoxarifado, CInt(.cdMaterial), locMaterialVencimento(i).lote, locMaterialVencimento(i).dtValidade, locDtMovimento,
                                                    locNrLanc, CDec(Val(locMaterialVencimento(i).qtdeMaterial & "")), False, Enum_TipoOperacao.DevolucaoNota) Then GoTo Desfaz
                        End If
                    Next

                    ' Balances are recalculated per material from the movement's date, inside the
                    ' transaction, so a failed recalculation also undoes that material's rows.
                    If Not funRecalcula(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, "Devolução de Nota") Then GoTo Desfaz
                    If Not supLogAtualizacao(mdiPrincipal.mnuDevNota, "INC MOVIMENTO DEVOLUÇÃO DE NOTA-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & locQtde & ";nrDocumento:" & txtnrDevolucao.Text & ";nrNota:" & .nrDocumento & ";nrLancamento:" & locNrLanc) Then GoTo Desfaz
                End With
            Next

            ' What the note delivered against its orders goes down by what came back (LC).
            If glbinIntegradoLC <> 0 AndAlso funIntLicitacaoNota() = 0 Then GoTo Desfaz

            ' The commit comes only after every material and the LC step succeed. The message is
            ' shown before supLimpaForm, so it still carries the number just recorded.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Devolução número " & txtnrDevolucao.Text & " gravada.", vbInformation)
            supLimpaForm(Form)
            Exit Sub
' Desfaz is reached only by GoTo. It rolls back without a message of its own and leaves the form
' as typed.
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes a return: its rows of operation 4 (with their locations and lots) are kept in
    ''' MovimentoEstorno and removed, and the balances are recalculated.
    ''' </summary>
    Private Sub subEstornaDevolucao()
        Dim locAlmoxarifado As Short = CShort(mskcdAlmoxarifado.Text)
        Dim rs As DAORecordset = Nothing
        ' Each entry holds nrLancamento, cdMaterial, qtdeDevolvida and dtMovimento in that order,
        ' which is how locLinha(0) to locLinha(3) are read in the loop.
        Dim locLinhas As New List(Of Object())

        Try
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub
            ' The pre-accounting check below uses glbDtEstorno's year rather than the movement's.
            ' The log uses glbJustificativaEstorno. Both are read only after this call returns
            ' True.
            If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub
            If glfEngrenagemCM Is Nothing Then glfEngrenagemCM = New clsEngrenagemCM
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate(glbDtEstorno)))
            If glfIntegradoCP AndAlso Not funPreContabilizacao(True) Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz
            ' Rows are matched by almoxarifado, operation 4, return number and supplier. A return
            ' with the same number under another supplier is left untouched.
            If Not supCreateRecordsetParametros("SELECT nrLancamento, cdMaterial, qtdeDevolvida, dtMovimento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 4 AND nrDocumento = @p1 AND cdFornecedor = @p2",
                                                rs, locAlmoxarifado, txtnrDevolucao.Text, CInt(Val(mskcdFornecedor.Text))) Then GoTo Desfaz
            ' All rows are read and the recordset closed before any write, so no delete runs while
            ' the reader is open on Movimento.
            While Not rs.EOF
                locLinhas.Add(New Object() {CInt(rs("nrLancamento").Value), CInt(rs("cdMaterial").Value), rs("qtdeDevolvida").Value, CDate(rs("dtMovimento").Value)})
                rs.MoveNext()
            End While
            rs.Close()

            For Each locLinha In locLinhas
                ' For each row, the copy to MovimentoEstorno and the undoing of its lots and
                ' locations happen while the row still exists. The DELETE comes after them.
                If Not funGravaMovimentoEstorno(CInt(locLinha(0))) Then GoTo Desfaz
                If Not funEstornaLotesLocais(locAlmoxarifado, CInt(locLinha(1)), CInt(locLinha(0)), False) Then GoTo Desfaz
                supExecutaParametros("DELETE FROM Movimento WHERE nrLancamento = @p0", locLinha(0))
                ' Each row is recalculated from its own stored dtMovimento, not from the date on
                ' screen.
                If Not funRecalcula(locAlmoxarifado, CInt(locLinha(1)), CDate(locLinha(3)), "Estorno da Devolução de Nota") Then GoTo Desfaz
                If Not supLogAtualizacao(mdiPrincipal.mnuDevNota, "EXC MOVIMENTO DEVOLUÇÃO DE NOTA-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & locLinha(1) &
                                         ";QtdeOperacao:" & locLinha(2) & ";nrDocumento:" & txtnrDevolucao.Text & ";Justificativa:" & glbJustificativaEstorno) Then GoTo Desfaz
            Next

            ' This is the counterpart of Grava's funIntLicitacaoNota. A result of 0 rolls back the
            ' whole reversal.
            If glbinIntegradoLC <> 0 AndAlso funIntLicitacaoExcluiNota() = 0 Then GoTo Desfaz

            ' If no rows match, the loop does nothing and the empty transaction still commits and
            ' clears the form.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Form)
            Exit Sub
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A note is checked (conferida) once none of its items still needs the check
    ''' (ItemNota.InNecessitaConferencia = -1, set to 0 by the Conferência screen).
    ''' </summary>
    Private Function funNotaConferida(ByVal parcdFornecedor As Integer, ByVal parNrNota As String, ByVal parNrSerie As String, ByVal parcdAlmoxarifado As Integer) As Boolean
        Dim rs As DAORecordset = Nothing
        ' An empty or Nothing serie is sent as a single space. If the query cannot be opened, the
        ' result is False, the same as for a note with an item still to check.
        If Not supCreateRecordsetParametros("SELECT nrNota FROM ItemNota WHERE cdAlmoxarifado = @p0 AND cdFornecedor = @p1 AND nrNota = @p2 AND nrSerie = @p3 AND InNecessitaConferencia = -1",
                                            rs, parcdAlmoxarifado, parcdFornecedor, parNrNota, If(String.IsNullOrEmpty(parNrSerie), " ", parNrSerie)) Then Return False
        ' EOF means no item is flagged -1, so a note with no ItemNota rows at all also counts as
        ' checked.
        funNotaConferida = rs.EOF
        rs.Close()
    End Function

End Class
