' Inventário de Almoxarifado: the recording and deletion of an inventory and the entry adjustment
' of one material, which frmInventario (Grava, Exclui) and AcertosMateriais call and the first
' commit's controller lacks. Written from the controller around them: the inventory's load
' (INVENTARIO, InventarioMaterial, MovimentoVencimentoInventario, read back on mskcdInventario's
' leave), the closing that applies the adjustments (AcertosMateriais, with subAcertoBaixar as the
' exit adjustment that subAcertoAcrescentar mirrors).
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary

Partial Public Class clrInventario

    Public Sub sbbButtonBar_Grava()
        Dim locEncerrando As Boolean
        ' Starts as DBNull so that, with the commission field empty, ID_COMISSAO_INVENTARIO is
        ' written as NULL.
        Dim locIdComissao As Object = DBNull.Value

        Try
            ' Each of these guards ends the save before any transaction is opened.
            If Not supCampoPreenchido(mskcdInventario) Then Exit Sub
            If Not supCampoPreenchido(mskdtInicio) Then Exit Sub
            If Not supCampoPreenchido(txtnmResponsavel) Then Exit Sub
            If Not funValidaComissao() Then Exit Sub
            If Not String.IsNullOrEmpty(mskComissao.Text) Then locIdComissao = New Global.CM.Comum.clsComissaoInvetario().RetornaID(mskComissao.Text)

            ' A final date closes the inventory: the adjustments are applied with the reason given.
            locEncerrando = Not String.IsNullOrEmpty(Trim(mskdtFinal.Text))
            If locEncerrando Then
                ' Only a final date earlier than the start date is refused, so equal dates pass.
                ' Focus goes to the final date on tab 2.
                If CDate(mskdtFinal.FormattedText) < CDate(mskdtInicio.FormattedText) Then
                    supSMsgBox("Data final não pode ser anterior à data de início do inventário.", vbExclamation)
                    supVoltaCampoComSSTab(SSTab, mskdtFinal, 2)
                    Exit Sub
                End If
                ' A reason code is required only when the inventory is being closed.
                If Not supCampoPreenchido(mskcdMotivo) Then Exit Sub
            End If

            ' Authorization is checked after validation and before the transaction begins, so a
            ' refusal leaves nothing to roll back.
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock name carries the warehouse code, so warehouse 12 locks CTRLMULTIUSUARIO12
            ' and a blank code gives CTRLMULTIUSUARIO0. If the lock fails, Desfaz rolls back
            ' without showing a message.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & Val(mskcdAlmoxarifado.Text), glbPlataforma) Then GoTo Desfaz

            Dim locInventario As Integer = CInt(Val(mskcdInventario.Text))
            ' The order of this array matches @p0 to @p10 in both the UPDATE and the INSERT, with
            ' cdInventario last, so one array serves both statements. A book or start page that is
            ' blank or 0 is stored as NULL.
            Dim locValores() As Object = {CInt(Val(mskcdAlmoxarifado.Text)), CDate(mskdtInicio.FormattedText).Date, txtnmResponsavel.Text, txtdsObservacao.Text, locIdComissao,
                                          If(locEncerrando, CObj(CDate(mskdtFinal.FormattedText).Date), DBNull.Value), CInt(Val(mskcdMotivo.Text)), txtobsAcerto.Text,
                                          If(Val(msknrLivro.Text) > 0, CObj(CInt(Val(msknrLivro.Text))), DBNull.Value),
                                          If(Val(msknrPaginaInicial.Text) > 0, CObj(CInt(Val(msknrPaginaInicial.Text))), DBNull.Value), locInventario}
            ' The UPDATE runs first. When it returns 0, the inventory is inserted with the same
            ' values.
            If supExecutaParametros("UPDATE Inventario SET cdAlmoxarifado = @p0, dtInicio = @p1, nmResponsavel = @p2, dsObservacao = @p3, ID_COMISSAO_INVENTARIO = @p4, dtFim = @p5," &
                                    " cdMotivo = @p6, dsObservacaoAcerto = @p7, nrLivro = @p8, nrPaginaInicial = @p9 WHERE cdInventario = @p10", locValores) = 0 Then
                supExecutaParametros("INSERT INTO Inventario (cdAlmoxarifado, dtInicio, nmResponsavel, dsObservacao, ID_COMISSAO_INVENTARIO, dtFim, cdMotivo, dsObservacaoAcerto," &
                                     " nrLivro, nrPaginaInicial, cdInventario) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", locValores)
            End If

            ' The counted materials and their lots, as the grid holds them.
            supExecutaParametros("DELETE FROM InventarioMaterial WHERE cdInventario = @p0", locInventario)
            ' Index 0 is skipped, as in the grid. Rows blanked by deletion have cdMaterial 0 and
            ' are not written. Blank codes become 0 through Val, and a blank cost is stored as 0.
            For i As Integer = 1 To VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                With locInventarioMaterial(i)
                    If .cdMaterial = 0 Then Continue For
                    supExecutaParametros("INSERT INTO InventarioMaterial (cdInventario, cdAlmoxarifado, cdMaterial, cdLocalFisico, cdOperacao, qtdeMaterial, cdLocalFisicoNovo," &
                                         " qtdeOperacao, vlCustoMedio, cdAlmoxarifadoNovo) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                                         locInventario, CInt(.cdAlmoxarifado), .cdMaterial, CInt(Val(.cdLocalFisico)), CInt(Val(.cdOperacao)), CDec(Val(.qtdeMaterial)),
                                         CInt(Val(.cdLocalFisicoNovo)), CDec(Val(.qtdeOperacao)), If(Trim(.vlCustoMedio & "") = "", 0D, CDec(.vlCustoMedio)), CInt(.cdAlmoxarifadoNovo))
                End With
            Next
            ' The lots are deleted and reinserted in the same way. Dates that IsDate rejects are
            ' stored as NULL.
            supExecutaParametros("DELETE FROM MovimentoVencimentoInventario WHERE cdInventario = @p0", locInventario)
            For i As Integer = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                With locMaterialVencimento(i)
                    If .cdMaterial = 0 Then Continue For
                    supExecutaParametros("INSERT INTO MovimentoVencimentoInventario (cdInventario, cdAlmoxarifado, cdMaterial, cdLocalFisico, nrLote, dtValidade, DATA_FABRICACAO, sldQuantidade)" &
                                         " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                                         locInventario, CInt(.cdAlmoxarifado), CInt(.cdMaterial), CInt(Val(.cdLocalFisico & "")), .lote & "",
                                         If(IsDate(.dtValidade), CObj(CDate(.dtValidade)), DBNull.Value), If(IsDate(.dtFabricacao), CObj(CDate(.dtFabricacao)), DBNull.Value), CDec(Val(.qtdeMaterial & "")))
                End With
            Next

            If locEncerrando Then
                ' Resetting this to 0 makes the first adjustment in AcertosMateriais fetch a fresh
                ' authorization number. Later adjustments count up from it.
                locnrAutorizacaoGeral = 0
                ' A result of 0 from AcertosMateriais rolls back everything, including the
                ' Inventario and InventarioMaterial writes above.
                If AcertosMateriais() = 0 Then GoTo Desfaz
            End If

            ' The log entry is tagged ENC when closing and ALT otherwise. If the log cannot be
            ' written, the whole save is undone.
            If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, If(locEncerrando, "ENC", "ALT") & " INVENTARIO-cdInventario:" & locInventario &
                                     ";cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then GoTo Desfaz

            supCommitTrans()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' The form is cleared only after a successful commit.
            supLimpaForm(Me.Form)
            Exit Sub
' Desfaz is reached only by GoTo inside the Try. It rolls back and restores the cursor without a
' message.
Desfaz:
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>An inventory not yet closed is deleted with its counted materials and lots.</summary>
    Public Sub sbbButtonBar_Exclui()
        ' The inventory number is read before the Try. A blank field gives 0 through Val.
        Dim locInventario As Integer = CInt(Val(mskcdInventario.Text))
        Try
            ' A closed inventory is never deleted, and the method returns without a message.
            If glfEncerrado Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub
            If Not supConfirmaExclusao() Then Exit Sub
            supBeginTrans()
            ' The lots and materials are deleted before their Inventario row, all inside one
            ' transaction.
            supExecutaParametros("DELETE FROM MovimentoVencimentoInventario WHERE cdInventario = @p0", locInventario)
            supExecutaParametros("DELETE FROM InventarioMaterial WHERE cdInventario = @p0", locInventario)
            supExecutaParametros("DELETE FROM Inventario WHERE cdInventario = @p0", locInventario)
            ' If the log fails, the deletes are rolled back and the method returns without a
            ' message.
            If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "EXC INVENTARIO-cdInventario:" & locInventario & ";cdAlmoxarifado:" & mskcdAlmoxarifado.Text) Then
                supRollback()
                Exit Sub
            End If
            supCommitTrans()
            supLimpaForm(Me.Form)
        Catch ex As Exception
            supRollback()
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Entry adjustment (operation 8) of one material at one physical location on the inventory's
    ''' final date, valued at the cost the count gives: the movement, its location and lots, then
    ''' the balances recalculated from that date. Returns -1 when everything was written.
    ''' </summary>
    Private Function subAcertoAcrescentar(ByVal pcdAlmoxarifado As Integer, ByVal pcdMaterial As Integer, ByVal pcdLocalFisico As Integer,
                                          ByVal pQtdeOperacao As Decimal, ByVal pcdOperacao As Integer, ByVal pvlCustoMedio As Decimal,
                                          ByVal pqtdeMaterial As Decimal) As Short
        Dim locNrLancamento As Integer
        Dim locDtMovimento As Date = CDate(mskdtFinal.FormattedText).Date
        Dim locVencimento As [AS].Comum.clsMaterialVencimento

        ' The result starts at 0, so each early Exit Function reports failure. Only the final line
        ' sets -1.
        subAcertoAcrescentar = 0

        ' The first call after the reset asks funProximoAcerto2 for the next number for this
        ' warehouse and final date. Later calls add 1 to the stored value, so three materials get
        ' n, n+1 and n+2.
        If locnrAutorizacaoGeral = 0 Then
            locNrAutorizacao = funProximoAcerto2(CShort(pcdAlmoxarifado), VB6Methods.Format6(mskdtFinal.FormattedText, "dd/mm/yyyy", 0, 0))
            locnrAutorizacaoGeral = Val(locNrAutorizacao)
        Else
            locnrAutorizacaoGeral += 1
            locNrAutorizacao = locnrAutorizacaoGeral
        End If
        ' When glbinAcertoGeral is 0, the year of the final date is appended, so number 15 becomes
        ' "15/" followed by that four-digit year.
        If glbinAcertoGeral = 0 Then locNrAutorizacao &= "/" & VB6Methods.Format6(mskdtFinal.FormattedText, "yyyy", 0, 0)

        ' The movement number returned here links the location, lot and lot-location records
        ' written below.
        locNrLancamento = funInsereMovimento(pcdAlmoxarifado, Enum_TipoOperacao.EntradaInventario, locNrAutorizacao, pcdMaterial, locDtMovimento, pvlCustoMedio, pvlCustoMedio, pQtdeOperacao, 0D,
                                            cdMotivo:=CInt(Val(mskcdMotivo.Text)), vlPrecoUnitario:=pvlCustoMedio)

        ' The quantity at its physical location.
        subMovimentaLocalFisico(pcdAlmoxarifado, pcdMaterial, pcdLocalFisico, locDtMovimento, locNrLancamento, pvlCustoMedio, pQtdeOperacao, True)

        ' The lots counted for this material at this location.
        If funProcurainVencimento(pcdMaterial) Then
            ' The class field glfContador is reused as the counter, so it is changed for any code
            ' that reads it afterwards.
            For glfContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                ' Only lots counted for this material at this same physical location are applied.
                If locMaterialVencimento(glfContador).cdMaterial = pcdMaterial And locMaterialVencimento(glfContador).cdLocalFisico = pcdLocalFisico Then
                    locVencimento = New [AS].Comum.clsMaterialVencimento
                    ' If a lot cannot be initialized, the function stops with the result still 0.
                    ' The earlier writes stay inside the caller's transaction.
                    If Not locVencimento.Inicializa(CShort(pcdAlmoxarifado), pcdMaterial, locMaterialVencimento(glfContador).lote) Then Exit Function
                    locVencimento.dtValidade = VB6Methods.CDate6(locMaterialVencimento(glfContador).dtValidade)
                    ' The fabrication date is set only when ID is not positive. Otherwise the
                    ' loaded value is kept.
                    If IsDate(locMaterialVencimento(glfContador).dtFabricacao) And locVencimento.ID <= 0 Then locVencimento.DATA_FABRICACAO = locMaterialVencimento(glfContador).dtFabricacao
                    ' The counted quantity is added to the lot balance. A balance of 3 and a count
                    ' of 5 give 8, which is stored as sldQuantidade, while 5 goes into
                    ' qtdeMovimentada.
                    locVencimento.sldQuantidade += CDec(locMaterialVencimento(glfContador).qtdeMaterial)
                    If Not locVencimento.Grava Then Exit Function
                    supExecutaParametros("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade, nrLancamento, dtMovimento, qtdeMovimentada, cdOperacao)" &
                                         " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, 8)",
                                         pcdAlmoxarifado, pcdMaterial, locMaterialVencimento(glfContador).lote, VB6Methods.CDate6(locMaterialVencimento(glfContador).dtValidade),
                                         locVencimento.sldQuantidade, locNrLancamento, locDtMovimento, CDec(locMaterialVencimento(glfContador).qtdeMaterial))
                End If
            Next glfContador
        End If

        Dim dados As typMovimentoLoteLocal
        ' inAlteracao follows whether the delete button is enabled.
        dados.inAlteracao = sbbButtonBar.Buttons("Exclui").Enabled
        dados.cdAlmoxarifado = pcdAlmoxarifado
        dados.cdMaterial = pcdMaterial
        dados.nrLancamento = locNrLancamento
        dados.dtMovimento = mskdtFinal.FormattedText
        dados.cdOperacao = CShort(pcdOperacao)
        If Not funGravaMovimentoLoteLocal(dados, locLoteLocal) Then Exit Function

        ' Balances for the material are recalculated from the final date onward. A failure here
        ' returns 0.
        If Not funRecalcula(pcdAlmoxarifado, pcdMaterial, locDtMovimento, "Inventário") Then Exit Function

        subAcertoAcrescentar = -1
    End Function

End Class
