' Devolução de Requisição: the recording (Grava) and the reversal (Estorna, through the button
' bar's other events) that frmDevolucaoRequisicao calls and the first commit's controller lacks.
' Written from the controller around them: a return is a set of Movimento rows of operation 3
' under the return's number (read back by txtnrDevolucao_Leave), one per material of the grid,
' that bring the quantity back into stock at the cost it left with; the requisition's rows
' (operations 1 and 2) keep what came back in qtdeDevolvida; the physical locations and lots
' typed for each material go with it; balances are recalculated from the movement's date.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports SULibrary
Imports SULibrary.modSUSQL
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrDevolucaoRequisicao

    ''' <summary>
    ''' All writes sit in one transaction that Desfaz or the Catch rolls back. Each material is
    ''' inserted, added to the requisition's qtdeDevolvida, given its locations and lots,
    ''' recalculated and logged before the next one.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locDtMovimento As Date
        Dim locRequisicao As String
        Dim locRecibo As String = " "
        Dim locCusto As Decimal
        Dim rs As DAORecordset = Nothing

        Try
            If Not ValidaCampos() Then Exit Sub
            ' Rows start at index 1, so an upper bound of 0 means nothing was typed.
            If UBound6(locMaterial, 1) = 0 Then
                supSMsgBox("Nenhum material informado para a devolução.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            ' The accounting accounts of the materials are checked before authorization and before
            ' any write, so a failure here needs no rollback.
            If Not funValidaContasLancamentoContabil(locMaterial, False, False, False) Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            ' When glbinRequisicaoPendente is -1, the typed number is a receipt and the
            ' requisition number comes from snpRecibo's current row. For example, "15" becomes
            ' locRecibo and the requisition is read from snpRecibo. Otherwise the typed number is
            ' the requisition and locRecibo stays " ".
            If glbinRequisicaoPendente = -1 Then
                locRecibo = txtNumero.Text
                locRequisicao = CStr(snpRecibo("nrRequisicao").Value)
            Else
                locRequisicao = txtNumero.Text
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz
            ' An existing number is kept. An empty field draws the next return number for the
            ' almoxarifado and the movement's date.
            If Trim(txtnrDevolucao.Text) = "" Then txtnrDevolucao.Text = funProximaDevRequisicao2(locAlmoxarifado, locDtMovimento)

            For locIndice = 1 To UBound6(locMaterial, 1)
                With locMaterial(locIndice)
                    ' Rows without a material or with a returned quantity of 0 (Val of empty text
                    ' included) are skipped.
                    If CInt(Val(.cdMaterial)) = 0 OrElse CDec(Val(.qtdeDevolvida)) = 0 Then Continue For

                    ' The material returns at the cost it left with on the requisition.
                    locCusto = 0
                    ' With ORDER BY nrLancamento DESC, the first row is the material's latest
                    ' operation 1 or 2 row on the requisition. If the query cannot be opened, the
                    ' cost stays 0 and the save goes on.
                    If supCreateRecordsetParametros("SELECT vlCustoMedio FROM Movimento WHERE cdAlmoxarifado = @p0 AND (cdOperacao = 1 OR cdOperacao = 2) AND nrDocumento = @p1 AND cdMaterial = @p2" &
                                                    " ORDER BY nrLancamento DESC", rs, locAlmoxarifado, locRequisicao, CInt(.cdMaterial)) Then
                        If Not rs.EOF Then locCusto = CDec(rs("vlCustoMedio").Value)
                        rs.Close()
                    End If

                    ' The quantity arguments are (quantity, 0), the reverse of the note return's
                    ' (0, quantity).
                    locnrLancamento = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.DevolucaoRequisicao, txtnrDevolucao.Text, CInt(.cdMaterial), locDtMovimento, locCusto, locCusto, CDec(.qtdeDevolvida), 0D,
                                                         cdMotivo:=CInt(Val(mskcdMotivo.Text)), qtdeDevolvida:=CDec(.qtdeDevolvida), nrRequisicao:=locRequisicao, nrRecibo:=locRecibo,
                                                         dtEmissao:=mskdtEmissao.FormattedText, cdOrgaoReduzido:=CInt(Val(mskcdLocalReduzido.Text)))

                    ' Only the latest requisition row of the material (MAX of nrLancamento) gets
                    ' the quantity. COALESCE counts NULL as 0: a NULL row given 2 and then 3 ends
                    ' at 5. The reversal subtracts from the same row.
                    supExecutaParametros("UPDATE Movimento SET qtdeDevolvida = COALESCE(qtdeDevolvida, 0) + @p0 WHERE nrLancamento = (SELECT MAX(nrLancamento) FROM Movimento" &
                                         " WHERE cdAlmoxarifado = @p1 AND (cdOperacao = 1 OR cdOperacao = 2) AND nrDocumento = @p2 AND cdMaterial = @p3)",
                                         CDec(.qtdeDevolvida), locAlmoxarifado, locRequisicao, CInt(.cdMaterial))

                    ' Locations and lots are tied to the new lancamento and valued at the same
                    ' cost. A False rolls back the return.
                    If Not funGravaLocaisLotes(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, locnrLancamento, locCusto) Then GoTo Desfaz

                    If Not funRecalcula(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, "Devolução de Requisição") Then GoTo Desfaz

                    If Not supLogAtualizacao(mdiPrincipal.mnuDevRequisicao, "INC MOVIMENTO DEVOLUÇÃO DE REQUISIÇÃO-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & .qtdeDevolvida & ";nrDocumento:" & txtnrDevolucao.Text & ";nrLancamento:" & locnrLancamento) Then GoTo Desfaz
                End With
            Next

            ' The commit happens only after every material succeeded. The message is shown before
            ' the form is cleared.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Devolução número " & txtnrDevolucao.Text & " gravada.", vbInformation)
            supLimpaForm(Form)
            Exit Sub
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only "Estorna" is handled here; any other event name does nothing.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        If parEvento = "Estorna" Then subEstornaDevolucaoRequisicao()
    End Sub

    ''' <summary>
    ''' Undoes a return: its rows of operation 3 (with their locations and lots) leave, the
    ''' requisition's qtdeDevolvida gives the quantity back, and balances are recalculated.
    ''' </summary>
    Private Sub subEstornaDevolucaoRequisicao()
        Dim locAlmoxarifado As Short = CShort(mskcdAlmoxarifado.Text)
        Dim rs As DAORecordset = Nothing
        ' Each entry holds nrLancamento, cdMaterial, qtdeDevolvida, nrRequisicao and dtMovimento,
        ' matching locLinha(0) to locLinha(4).
        Dim locLinhas As New List(Of Object())

        Try
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub
            If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz

            ' Rows are matched by almoxarifado, operation 3 and return number only; no supplier
            ' takes part.
            If Not supCreateRecordsetParametros("SELECT nrLancamento, cdMaterial, qtdeDevolvida, nrRequisicao, dtMovimento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 3 AND nrDocumento = @p1",
                                                rs, locAlmoxarifado, txtnrDevolucao.Text) Then GoTo Desfaz
            While Not rs.EOF
                ' Appending "" turns a Null nrRequisicao into an empty string before CStr.
                locLinhas.Add(New Object() {CInt(rs("nrLancamento").Value), CInt(rs("cdMaterial").Value), CDec(rs("qtdeDevolvida").Value), CStr(rs("nrRequisicao").Value & ""), CDate(rs("dtMovimento").Value)})
                rs.MoveNext()
            End While
            rs.Close()

            For Each locLinha In locLinhas
                If Not funGravaMovimentoEstorno(CInt(locLinha(0))) Then GoTo Desfaz
                ' The quantity is taken off the same latest requisition row that Grava added to.
                ' For example, 5 minus a reversed row of 3 leaves 2. Trim removes padding from the
                ' stored requisition number.
                supExecutaParametros("UPDATE Movimento SET qtdeDevolvida = qtdeDevolvida - @p0 WHERE nrLancamento = (SELECT MAX(nrLancamento) FROM Movimento" &
                                     " WHERE cdAlmoxarifado = @p1 AND (cdOperacao = 1 OR cdOperacao = 2) AND nrDocumento = @p2 AND cdMaterial = @p3)",
                                     locLinha(2), locAlmoxarifado, Trim(CStr(locLinha(3))), locLinha(1))
                ' The last argument is True here, where the note reversal passes False.
                If Not funEstornaLotesLocais(locAlmoxarifado, CInt(locLinha(1)), CInt(locLinha(0)), True) Then GoTo Desfaz
                ' The DELETE comes after the copy and the lot and location reversal, which still
                ' need the row.
                supExecutaParametros("DELETE FROM Movimento WHERE nrLancamento = @p0", locLinha(0))
                ' The recalculation starts from each row's stored date.
                If Not funRecalcula(locAlmoxarifado, CInt(locLinha(1)), CDate(locLinha(4)), "Estorno da Devolução de Requisição") Then GoTo Desfaz
                If Not supLogAtualizacao(mdiPrincipal.mnuDevRequisicao, "EXC MOVIMENTO DEVOLUÇÃO DE REQUISIÇÃO-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & locLinha(1) &
                                         ";nrDocumento:" & txtnrDevolucao.Text & ";nrLancamento:" & locLinha(0) & ";Justificativa:" & glbJustificativaEstorno) Then GoTo Desfaz
            Next

            ' If no rows match, the loop is skipped and the transaction still commits.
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
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The physical locations (locMaterialLocalFisico) and lots (locMaterialVencimento,
    ''' locLoteLocal) typed for the material go in with the returned quantity.
    ''' </summary>
    Private Function funGravaLocaisLotes(parAlmoxarifado As Short, parMaterial As Integer, parDtMovimento As Date, parNrLancamento As Integer, parCusto As Decimal) As Boolean
        Dim rs As DAORecordset = Nothing
        Dim locQtde As Decimal

        ' Locations of other materials, locations with code 0 or empty, empty quantities, and
        ' quantities of 0 or less are skipped. Each remaining one moves in with True.
        For i As Integer = 1 To UBound6(locMaterialLocalFisico, 1)
            With locMaterialLocalFisico(i)
                If .cdMaterial <> parMaterial OrElse Val(.cdLocalFisicoReduzido & "") = 0 OrElse Trim(.qtdeMaterial & "") = "" Then Continue For
                locQtde = CDec(.qtdeMaterial)
                If locQtde <= 0 Then Continue For
                subMovimentaLocalFisico(parAlmoxarifado, parMaterial, CInt(Val(.cdLocalFisicoReduzido)), parDtMovimento, parNrLancamento, parCusto, locQtde, True)
            End With
        Next

        ' Lot rows of other materials or with an empty lot are skipped. A lot that cannot be
        ' initialised or saved returns False, and Grava then rolls back the moves already made.
        For i As Integer = 1 To UBound6(locMaterialVencimento, 1)
            If locMaterialVencimento(i).cdMaterial <> parMaterial OrElse Trim(locMaterialVencimento(i).lote & "") = "" Then Continue For
            locQtde = CDec(locMaterialVencimento(i).qtdeMaterial)
            Dim locVencimento As New [AS].Comum.clsMaterialVencimento
            If Not locVencimento.Inicializa(parAlmoxarifado, parMaterial, locMaterialVencimento(i).lote) Then Return False
            locVencimento.dtValidade = CDate6(locMaterialVencimento(i).dtValidade)
            ' The returned quantity is added to the lot's balance, and the typed validity date
            ' replaces the stored one. For example, a balance of 10 plus 4 returned is saved as
            ' 14.
            locVencimento.sldQuantidade += locQtde
            If Not locVencimento.Grava Then Return False
            ' @p4 appears twice, so sldQuantidade and qtdeMovimentada in the history row both hold
            ' the returned quantity (4 in the example). Operation 3 is written as a literal.
            supExecutaParametros("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade, nrLancamento, dtMovimento, qtdeMovimentada, cdOperacao)" &
                                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p4, 3)",
                                 parAlmoxarifado, parMaterial, locMaterialVencimento(i).lote, CDate6(locMaterialVencimento(i).dtValidade), locQtde, parNrLancamento, parDtMovimento)
        Next

        ' The lot-and-location pairs in locLoteLocal go in last, tied to this lancamento, with the
        ' date as dd/mm/yyyy text. Their result becomes the function's result.
        Dim dados As typMovimentoLoteLocal
        dados.inAlteracao = False
        dados.cdAlmoxarifado = parAlmoxarifado
        dados.cdMaterial = parMaterial
        dados.nrLancamento = parNrLancamento
        dados.dtMovimento = Format6(parDtMovimento, "dd/mm/yyyy", 0, 0)
        dados.cdOperacao = Enum_TipoOperacao.DevolucaoRequisicao
        Return funGravaMovimentoLoteLocal(dados, locLoteLocal)
    End Function

End Class
