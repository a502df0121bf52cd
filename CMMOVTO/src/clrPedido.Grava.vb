' Pedido de Compra de Material de Consumo: the recording that frmPedido's Grava button calls and
' the first commit's controller lacks. Written after its sibling clrPedidoBens.sbbButtonBar_Grava
' and from this controller's own deletion (sbbButtonBar_Exclui): an order of consumption
' material is a Pedido row of the storeroom with inAplicacao "C" and its ItemPedido rows, with the
' price research of the LC integration (funIntLicitacaoPesquisa) kept in step.
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrPedido

    ''' <summary>
    ''' Saves the order in one transaction: it validates first, then locks, draws a number when the
    ''' field is blank, syncs the price survey, writes Pedido, logs, replaces the items and commits.
    ''' Every failure after supBeginTrans rolls back, either through Desfaz or the Catch.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locNovo As Boolean
        Dim locAlmoxarifado As Integer

        Try
            If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
            If Not ValidaCampos() Then Exit Sub
            ' Items are read from index 1, so an upper bound of 0 leaves nothing to save.
            If UBound6(locMaterial, 1) = 0 Then
                supSMsgBox("Produto não digitado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            For locIndice = 1 To UBound6(locMaterial, 1)
                ' A single material failing funVerificaMaterial stops the save before any
                ' transaction starts.
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            ' Val reads leading digits only, so a blank warehouse field gives 0.
            locAlmoxarifado = CInt(Val(mskcdAlmoxarifado.Text))
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock is taken inside the transaction and before funProximoPedido2, so the new
            ' number is drawn while the lock is held.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then GoTo Desfaz

            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                locNovo = True
                txtnrPedido.Text = funProximoPedido2(locAlmoxarifado, Format6(mskdtEmissao.FormattedText, "dd/mm/yyyy", 0, 0))
                ' With glbinPedidoGeral 0, number 37 becomes "37/" followed by the emission year.
                If glbinPedidoGeral = 0 Then txtnrPedido.Text &= "/" & Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
            End If

            ' The survey is written before the Pedido row, whose INSERT stores locNrPesquisa; a
            ' refusal there rolls back through Desfaz.
            If Not funIntLicitacaoPesquisa() Then GoTo Desfaz

            ' When the UPDATE returns 0, no order of kind "C" exists under this number, so the
            ' INSERT runs. A blank prazo or garantia is stored as one space, and the process
            ' fields start at 0.
            If supExecutaParametros("UPDATE Pedido SET dtPedido = @p0, inAplicacao = 'C', dsPrazo = @p1, dsGarantia = @p2 WHERE cdAlmoxarifado = @p3 AND nrPedido = @p4 AND inAplicacao = 'C'",
                                    CDate(mskdtEmissao.FormattedText).Date, If(Trim(txtDsPrazo.Text) = "", " ", txtDsPrazo.Text), If(Trim(txtDsGarantia.Text) = "", " ", txtDsGarantia.Text),
                                    locAlmoxarifado, txtnrPedido.Text) = 0 Then
                supExecutaParametros("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, nrPesquisa, dtAnoPesquisa, nrProcesso, dtAnoProcesso, cdTipoProcesso, dtPedido, inAplicacao, dsPrazo, dsGarantia)" &
                                     " VALUES (@p0, @p1, @p2, @p3, 0, 0, 0, @p4, 'C', @p5, @p6)",
                                     locAlmoxarifado, txtnrPedido.Text, locNrPesquisa, Year(CDate(mskdtEmissao.FormattedText)), CDate(mskdtEmissao.FormattedText).Date,
                                     If(Trim(txtDsPrazo.Text) = "", " ", txtDsPrazo.Text), If(Trim(txtDsGarantia.Text) = "", " ", txtDsGarantia.Text))
            End If
            ' The INC prefix is used only when the number was generated above.
            If Not supLogAtualizacao(mdiPrincipal.mnuPedMaterial, If(locNovo, "INC ", "ALT ") & "Pedido - Material de Consumo cdAlmoxarifado:" & locAlmoxarifado & "; nrPedido: " & txtnrPedido.Text) Then GoTo Desfaz

            ' Items are replaced wholesale, so each save resets qtdeRecebida to 0 and dtCompra to
            ' Null; a blank requisition is stored as one space and a blank órgão as 0.
            supExecutaParametros("DELETE FROM ItemPedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1", locAlmoxarifado, txtnrPedido.Text)
            For locIndice = 1 To UBound6(locMaterial, 1)
                With locMaterial(locIndice)
                    supExecutaParametros("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, nrRequisicao, cdMaterial, qtdePedida, qtdeRecebida, dtCompra, cdLocalReduzido)" &
                                         " VALUES (@p0, @p1, @p2, @p3, @p4, 0, NULL, @p5)",
                                         locAlmoxarifado, txtnrPedido.Text, If(String.IsNullOrEmpty(.nrDocumento), " ", .nrDocumento), CInt(.cdMaterial), CDec(.qtdePedida), CInt(Val(.cdLocalReduzido & "")))
                End With
            Next

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            If locNovo Then supSMsgBox("Pedido gravado sob número " & txtnrPedido.Text & ".", vbInformation)
            If glbinImprimePedido = TipoImpressaoMovimento.Fomulario Or glbinImprimePedido = TipoImpressaoMovimento.Laser Then
                If supFMsgBox("Deseja imprimir o Pedido? ", vbYesNo + vbQuestion, 0) = vbYes Then
                    ' Imprime is enabled before the call, because the print routine is reached
                    ' from the button bar.
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar_Imprime()
                End If
            End If
            ' After success the form is cleared.
            supLimpaForm(Me.Form)
            Exit Sub
Desfaz:
            ' Reached when the lock, the survey or the log fails; the form keeps its contents.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
