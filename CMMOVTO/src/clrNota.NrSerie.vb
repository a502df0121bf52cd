' Reloads a purchase note into the entry form when the user leaves the series field, once series,
' note number, supplier and movement date are filled. If no note matches, it normalizes the note
' number and searches again; otherwise it loads the header, the entry movements (operation 7) with
' their physical-location and lot/expiry rows, any immediate-application requisitions (operation
' 2), the items, the delivered order items and the process data into class fields and grids. It
' writes to the database in two places, each inside its own transaction: aligning the stored
' emission date with the selected NF-e, and linking the note to that NF-e. The loc* arrays grow by
' appending past their current upper bound. snpMovimento, snpMovimentoVencimento and the glf*
' flags are class fields read by later grid and save routines.
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports CM.Comum.modCMLIB
Imports VBLibrary
Imports VisualBasic6_Support
Imports Torravo.CM.Classes.SubSistemas

Partial Public Class clrNota
    Inherits SUControlador

#Region " ------------------ Código Controlador  ------------------"

#Region " Rotinas "
    ''' <summary>
    ''' Runs when focus leaves txtnrSerie. Every early Exit Sub still passes through Finally, which
    ''' closes snpMovNota if it is set and restores the mouse pointer.
    ''' </summary>
    Public Sub txtnrSerie_Leave()
        ' Running counters for appended location and expiry rows. Both start at zero, so the first
        ' row written goes to index 1.
        Dim IndiceLocalFisico As Short, IndiceVencimento As Short
        Dim snpMovNota As DAORecordset = Nothing
        Dim snpObjetoMovimento As DAORecordset = Nothing
        Dim snpItemNota As DAORecordset = Nothing
        Dim snpMovimentoLocalFisico As DAORecordset = Nothing

        Try

            ' Nothing is loaded until the series is valid and the three key fields are filled,
            ' because together they identify the note in every query below.
            If Not supValidaCampo(txtnrSerie) Then Exit Sub
            If Not supCampoPreenchido(msknrNota) Then Exit Sub
            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            ' Save is enabled up front for a new note; the found-note path disables it again.
            sbbButtonBar.Buttons.Item("Grava").Enabled = True

            Screen6.MousePointer = vbHourglass

' The retry at most repeats once, because the second pass sees a note number that already equals
' its own numeric text.
Start:
            ' snpMovNota is filled through this call; a failed validation leaves without loading
            ' anything.
            If Not ValidaNrSerie(True, snpMovNota) Then Exit Sub

            ' When no note matches, the number is normalized and the lookup retried. For example,
            ' '00123' parses to 123, whose text '123' differs, so the field becomes '123' and the
            ' search runs again. Text that does not parse becomes '0'.
            If snpMovNota.EOF Then
                Dim Nota As Long = 0
                Long.TryParse(msknrNota.Text, Nota)
                If Nota.ToString <> msknrNota.Text Then
                    msknrNota.Text = Nota.ToString
                    ' Closed and cleared before the retry, so the new lookup starts without a
                    ' recordset and Finally does not close this one again.
                    snpMovNota.Close()
                    snpMovNota = Nothing
                    GoTo Start
                End If
            End If

            ' From here on, the note already exists and is loaded for viewing, reversal or change.
            If Not snpMovNota.EOF Then

                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                ' Declining clears the form and leaves; Finally closes the note recordset.
                If supFMsgBox("Nota já digitada para este fornecedor. Deseja Visualizar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                    supLimpaForm(Form)
                    Exit Sub
                End If
                If glfIntegradoCP Then
                    ' A null liquidated value is shown as 0.00.
                    mskVlTotalLiquidado.Text = Format6(If(modRotinas.IsNull(snpMovNota.Item("vlLiquidado")), 0, snpMovNota.Item("vlLiquidado").Value), "0.00", 0, 0)
                End If
                ' Marks that a stored note was loaded; the date-block check at the end uses this
                ' to decide whether Anexos stays enabled.
                glfCarregouNota = True
                ' Donation notes cannot be changed here. Both key fields are re-enabled, focus
                ' returns to the button bar and the form is cleared.
                If snpMovNota.Item("inDoacao").Value = True Then
                    sbbButtonBar.Buttons.Item("Grava").Enabled = False
                    supSMsgBox("Os dados informados para esta nota referem-se a uma nota de doação!" & Chr(13) & "Alteração não permitida.", vbExclamation)
                    msknrNota.Enabled = True
                    txtnrSerie.Enabled = True
                    supVoltaCampo(sbbButtonBar)
                    supLimpaForm(Form)
                    Exit Sub
                End If
                mskdtEmissao.Enabled = True
                sbbButtonBar.Buttons.Item("Estorna").Enabled = True
                sbbButtonBar.Buttons.Item("Anexos").Enabled = True
                sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                ' The stored movement date replaces the typed one, so the date-block check at the
                ' end runs against the note's own date.
                mskdtMovimento.Text = snpMovNota.Item("dtMovimento").Value
                ' With an NF-e selected (glfPkNFe above zero) and an emission date already on the
                ' form, the stored emission date is compared with the form's. Otherwise the stored
                ' date is simply shown.
                If glfPkNFe > 0 And mskdtEmissao.Text <> Nothing Then
                    ' DateDiff6 is used as a Boolean: any nonzero day difference counts as a
                    ' mismatch, for example -1 when the form date is a day earlier. Zero falls to
                    ' the Else and just shows the stored date.
                    If DateDiff6("d", mskdtEmissao.FormattedText, snpMovNota.Item("dtEmissao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) Then
                        ' The form's emission date is accepted only if it is on or before the
                        ' movement date. Emission 3 days before movement gives 3 and updates;
                        ' emission after movement gives a negative number and shows the
                        ' divergence.
                        If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                            ' NOTAFISCAL and MOVIMENTO are updated in one transaction, and a
                            ' failure in either rolls both back. Loading continues either way.
                            supBeginTrans()
                            glbSQL = "UPDATE NOTAFISCAL SET DTEMISSAO = " & "'" & Format6(mskdtEmissao.Text, "YYYY-MM-DD", 0, 0) & "'"
                            glbSQL &= " WHERE FK_NFE = " & glfPkNFe
                            glbSQL &= " AND CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
                            If Not supCreateRecordset(glbSQL, 512, glbDataBase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                                supRollback()
                            Else
                                glbSQL = "UPDATE MOVIMENTO SET DTEMISSAO = " & "'" & Format6(mskdtEmissao.Text, "YYYY-MM-DD", 0, 0) & "'"
                                glbSQL &= " WHERE CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
                                glbSQL &= " AND CDFORNECEDOR = " & mskcdFornecedor.Text
                                glbSQL &= " AND NRNOTA = " & "'" & Replace(msknrNota.Text, "'", "''") & "'"
                                glbSQL &= " AND NRSERIE = " & "'" & Replace(txtnrSerie.Text, "'", "''") & "'"
                                If Not supCreateRecordset(glbSQL, 512, glbDataBase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                                    supRollback()
                                Else
                                    supCommitTrans()
                                End If
                            End If
                        Else
                            ' An emission date later than the movement date cannot be linked: the
                            ' message shows both dates and the form is cleared.
                            supSMsgBox("Existe divergência entre a Data de Emissão da NF-e (" & Me.mskdtEmissao.FormattedText & String.Format(") e a Data de Emissão gravada no {0} (", "GOVBR CM") & snpMovNota.Item("dtEmissao").Value & "), não sendo permitido a vinculação da NF-e a esta Nota de Compra.", vbExclamation)
                            supLimpaForm(Form)
                            Exit Sub
                        End If
                    Else
                        mskdtEmissao.Text = snpMovNota.Item("dtEmissao").Value
                    End If
                Else
                    mskdtEmissao.Text = snpMovNota.Item("dtEmissao").Value
                End If

                txtvlDesconto.Text = snpMovNota.Item("vlDesconto").Value
                txtvlIPI.Text = snpMovNota.Item("vlIPI").Value
                txtvlFrete.Text = snpMovNota.Item("vlFrete").Value
                txtvlDespesa.Text = snpMovNota.Item("vlDespesa").Value
                txtvlTotalNota.Text = snpMovNota.Item("vlTotalNota").Value
                txtvlBaseDesconto.Text = snpMovNota.Item("vlBaseDesconto").Value
                txtvlBaseIPI.Text = snpMovNota.Item("vlBaseIPI").Value
                mskcdCFOP.Text = snpMovNota.Item("cdCFOP").Value
                ' A CFOP of zero is treated as not informed, and the field is left empty.
                If Val(mskcdCFOP.Text) = 0 Then
                    mskcdCFOP.Clear()
                End If
                txtVlArredondamentoNota.Text = snpMovNota.Item("vlarredondamentonota").Value
                mskNrOrdem.Text = snpMovNota.Item("nrOrdemNota").Value
                ' The order number of a stored note is shown read-only.
                mskNrOrdem.Enabled = False
                ' An NF-e number of zero means none is stored, so the field is left unchanged.
                If snpMovNota.Item("NR_NFE").Value <> 0 Then
                    mskNrNFe.Text = snpMovNota.Item("NR_NFE").Value
                End If
                chkConferenciaNota.Enabled = False
                ' Only the first item row sets the conference checkbox: -1 is the stored true
                ' value, and anything else unchecks it.
                glbSQL = "SELECT InNecessitaConferencia FROM ItemNota "
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND NrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
                ' An empty series is searched as a single space, the same convention used by every
                ' item and movement query in this method.
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpItemNota) Then
                    supVoltaCampo(txtnrSerie)
                    Screen6.MousePointer = vbNormal
                    Exit Sub
                End If
                If Not snpItemNota.EOF Then
                    If snpItemNota.Item("InNecessitaConferencia").Value = -1 Then
                        chkConferenciaNota.Value = 1
                    Else
                        chkConferenciaNota.Value = 0
                    End If
                End If
                ' The note's entry movements (operation 7) go into the class field snpMovimento,
                ' which the item fallback further down reads again.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL &= " AND cdOperacao = 7 "
                glbSQL &= " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL &= " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpMovimento) Then
                    supVoltaCampo(txtnrSerie)
                    Screen6.MousePointer = vbNormal
                    Exit Sub
                End If
                ' Only the first movement row is checked. Its launch number is kept, and if it is
                ' immediate application, the location and expiry loading is skipped and the note
                ' can only be reversed.
                If Not snpMovimento.EOF Then
                    locnrLancamento = snpMovimento.Item("nrLancamento").Value
                    If snpMovimento.Item("inAplicacaoImediata").Value = True Then
                        locAplicacao = True
                        supSMsgBox("Nota Fiscal se destina a aplicação imediata." & Chr(13) & "A alteração não é permitida, somente seu estorno.", vbExclamation)
                        sbbButtonBar.Buttons.Item("Grava").Enabled = False
                        GoTo FimLoopLocal
                    End If
                End If
' Walks every movement row with GoTo, appending that material's physical-location rows and then
' its lot/expiry rows to the class arrays. It ends with snpMovimento at EOF.
Loop_:
                If Not snpMovimento.EOF Then
                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento.Item("cdMaterial").Value
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento.Item("nrLancamento").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpMovimentoLocalFisico) Then
                        supVoltaCampo(txtnrSerie)
                        Screen6.MousePointer = vbNormal
                        Exit Sub
                    End If
                    Do While Not snpMovimentoLocalFisico.EOF
                        IndiceLocalFisico = IndiceLocalFisico + 1
                        ' Each row grows the array by one. The counter matches the new last index
                        ' only when the array started with upper bound 0.
                        ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
                        locMaterialLocalFisico(IndiceLocalFisico).cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
                        locMaterialLocalFisico(IndiceLocalFisico).cdMaterial = snpMovimentoLocalFisico.Item("cdMaterial").Value
                        locMaterialLocalFisico(IndiceLocalFisico).cdLocalFisicoReduzido = snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value
                        locMaterialLocalFisico(IndiceLocalFisico).dsLocalFisico = modXLIB.funProcuraDsLocalFisico(snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value)
                        locMaterialLocalFisico(IndiceLocalFisico).qtdeMaterial = snpMovimentoLocalFisico.Item("qtdeEntrada").Value
                        locMaterialLocalFisico(IndiceLocalFisico).sldQuantidade = snpMovimentoLocalFisico.Item("sldQuantidade").Value
                        ' qtdeMaterialAnterior starts equal to qtdeMaterial, recording the stored
                        ' entry quantity beside the editable one.
                        locMaterialLocalFisico(IndiceLocalFisico).qtdeMaterialAnterior = snpMovimentoLocalFisico.Item("qtdeEntrada").Value
                        ' The returned quantity is looked up with the note key taken from the
                        ' form, plus the row's material.
                        locMaterialLocalFisico(IndiceLocalFisico).qtdeDevolvida = funBuscaQtdDevoldidaMaterialNF(CShort(Me.mskcdAlmoxarifado.Text), Me.msknrNota.Text, Me.txtnrSerie.Text, CInt(mskcdFornecedor.Text), snpMovimentoLocalFisico.Item("cdMaterial").Value)
                        snpMovimentoLocalFisico.MoveNext()
                    Loop
                    snpMovimentoLocalFisico.Close()

                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento.Item("cdMaterial").Value
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento.Item("nrLancamento").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpMovimentoVencimento) Then
                        supVoltaCampo(txtnrSerie)
                        Screen6.MousePointer = vbNormal
                        Exit Sub
                    End If
                    Do While Not snpMovimentoVencimento.EOF

                        IndiceVencimento = IndiceVencimento + 1
                        ' Same growth rule as the location array: one slot per expiry row,
                        ' addressed by the counter.
                        ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)
                        locMaterialVencimento(IndiceVencimento).lote = snpMovimentoVencimento.Item("nrLote").Value
                        locMaterialVencimento(IndiceVencimento).dtValidade = snpMovimentoVencimento.Item("dtValidade").Value
                        locMaterialVencimento(IndiceVencimento).qtdeMaterial = snpMovimentoVencimento.Item("qtdeMovimentada").Value
                        locMaterialVencimento(IndiceVencimento).cdMaterial = CInt(snpMovimentoVencimento.Item("cdMaterial").Value)
                        locMaterialVencimento(IndiceVencimento).cdAlmoxarifado = snpMovimentoVencimento.Item("cdAlmoxarifado").Value
                        locMaterialVencimento(IndiceVencimento).sldMaterial = snpMovimentoVencimento.Item("sldQuantidade").Value
                        snpMovimentoVencimento.MoveNext()
                    Loop
                    snpMovimentoVencimento.Close()
                    snpMovimento.MoveNext()
                    GoTo Loop_
                End If

' Reached either after the movement loop or directly when the first movement is immediate
' application.
FimLoopLocal:
                ' locAplicacao is a class field; this method only sets it to True, in the check
                ' above.
                If locAplicacao = True Then

                    chkAplicacaoImediata.Value = 1
                    mskNrAutorizacao.Enabled = False
                    txtnrPedido.Enabled = False
                    trgPedido.Enabled = False

                    ' Finds the distinct issue movements (operation 2) made under this note, with
                    ' each requisition's project and local and, through the left join, any order
                    ' that refers to that requisition.
                    glbSQL = "SELECT DISTINCT Movimento.nrNota, Movimento.nrSerie, "
                    glbSQL = glbSQL & " Movimento.nrDocumento, Movimento.nrRecibo, "
                    glbSQL = glbSQL & " Movimento.dtEmissao, Requisicao.cdProjeto, "
                    glbSQL = glbSQL & " Requisicao.cdLocalReduzido, ItemPedido.nrPedido, "
                    glbSQL = glbSQL & " ItemPedido.nrRequisicao "
                    glbSQL = glbSQL & " FROM (Movimento INNER JOIN Requisicao "
                    glbSQL = glbSQL & " ON ((Movimento.nrDocumento = Requisicao.NrRequisicao) "
                    glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado))) "
                    glbSQL = glbSQL & " LEFT JOIN ItemPedido "
                    glbSQL = glbSQL & " ON ((Movimento.cdAlmoxarifado = ItemPedido.cdAlmoxarifado) "
                    glbSQL = glbSQL & " AND (Movimento.nrDocumento = ItemPedido.nrRequisicao) ) "
                    glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND Movimento.cdOperacao = 2 "
                    glbSQL = glbSQL & " AND Movimento.nrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
                    glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                    glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & Me.mskcdFornecedor.Text
                    If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpObjetoMovimento) Then
                        supVoltaCampo(txtnrSerie)
                        Screen6.MousePointer = vbNormal
                        Exit Sub
                    End If

                    ' Looks for any row whose requisition is linked to an order. On the first
                    ' match, MoveLast followed by MoveNext reaches EOF and ends the scan;
                    ' MoveFirst then rewinds for the filling below.
                    locTemPedidoComRequisicao = False
                    Do While Not snpObjetoMovimento.EOF
                        If Not modRotinas.IsNull(snpObjetoMovimento.Item("nrRequisicao")) Then
                            locTemPedidoComRequisicao = True
                            snpObjetoMovimento.MoveLast(0)
                        End If
                        snpObjetoMovimento.MoveNext()
                    Loop
                    snpObjetoMovimento.MoveFirst()

                    ' Without order-linked requisitions, only the first row is shown in the single
                    ' requisition fields. The receipt number is filled only when pending
                    ' requisitions are enabled.
                    If Not locTemPedidoComRequisicao And Not snpObjetoMovimento.EOF Then
                        txtnrRequisicao.Text = snpObjetoMovimento.Item("nrDocumento").Value
                        If glbinRequisicaoPendente <> 0 Then
                            txtnrRecibo.Text = snpObjetoMovimento.Item("nrRecibo").Value
                        End If
                        mskcdProjeto.Text = snpObjetoMovimento.Item("cdProjeto").Value
                        mskcdLocalReduzido.Text = snpObjetoMovimento.Item("cdLocalReduzido").Value
                    Else

                        ' Otherwise each row becomes one grid entry from index 1, using the issue
                        ' date as both requisition and receipt date and a single space for a
                        ' missing order. This branch also runs when the query returned no rows,
                        ' and then the array is left untouched.
                        locIndice = 1
                        Do While Not snpObjetoMovimento.EOF
                            ReDim Preserve locAplicacaoImediata(locIndice)
                            locAplicacaoImediata(locIndice).dtRequisicao = snpObjetoMovimento.Item("dtEmissao").Value
                            locAplicacaoImediata(locIndice).dtRecibo = snpObjetoMovimento.Item("dtEmissao").Value
                            locAplicacaoImediata(locIndice).nrRequisicao = snpObjetoMovimento.Item("nrDocumento").Value
                            locAplicacaoImediata(locIndice).nrRecibo = snpObjetoMovimento.Item("nrRecibo").Value
                            locAplicacaoImediata(locIndice).nrPedido = If(modRotinas.IsNull(snpObjetoMovimento.Item("nrPedido")), " ", snpObjetoMovimento.Item("nrPedido").Value)
                            locAplicacaoImediata(locIndice).cdProjeto = snpObjetoMovimento.Item("cdProjeto").Value
                            locAplicacaoImediata(locIndice).dsProjeto = funProcuraDsProjeto(locAplicacaoImediata(locIndice).cdProjeto)
                            locAplicacaoImediata(locIndice).cdLocalReduzido = snpObjetoMovimento.Item("cdLocalReduzido").Value
                            ' glbSQL is reused as scratch text. The lookup result loses its first
                            ' character and then everything up to the first space. For example,
                            ' '#12 Sala A' becomes '12 Sala A'; InStr finds the space at 3, and
                            ' Right keeps the last 9 - 3 = 6 characters, 'Sala A'.
                            glbSQL = Mid(modXLIB.funProcuraLocalizacao_CM(locAplicacaoImediata(locIndice).cdLocalReduzido, glbdtAnoCorrente, "TODOS"), 2)
                            locAplicacaoImediata(locIndice).dsLocal = Right(glbSQL, Len6(glbSQL) - InStr(glbSQL, " "))
                            snpObjetoMovimento.MoveNext()
                            locIndice += 1
                        Loop
                    End If
                    snpObjetoMovimento.Close()
                    ' The grid row count is the array's upper bound, because entries start at
                    ' index 1.
                    trgAplicacaoImediata.Rows = UBound6(locAplicacaoImediata, 1)
                    trgAplicacaoImediata.Refresh(0)
                    ' The order-linked layout is applied only when such requisitions were found.
                    If locTemPedidoComRequisicao Then
                        subLocConfiguraAplicacaoImediata()
                    End If
                End If

                ' Loads the commitment data for this note before the item loop, which reads it to
                ' get each item's commitment description.
                subEmpCarregaMatriz(locEmpenhoMaterial, mskcdAlmoxarifado.Text, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text)

                ' The first ItemNota recordset was opened only for the conference flag; it is
                ' replaced here by a full item query.
                snpItemNota.Close()
                glbSQL = "SELECT * FROM ItemNota WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                glbSQL = glbSQL & " AND nrNota = " & "'" & Replace(msknrNota.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpItemNota) Then
                    supVoltaCampo(txtnrSerie)
                    Screen6.MousePointer = vbNormal
                    Exit Sub
                End If

                ' Items come from ItemNota when it has rows; otherwise they are rebuilt from the
                ' entry movements.
                If Not snpItemNota.EOF Then
                    locIndice = 0
                    IndiceLocalFisico = 0
                    Do While Not snpItemNota.EOF
                        locIndice = locIndice + 1
                        ' locMaterial grows by one per item while locIndice counts from 1, so
                        ' entry n is item n when the array begins with upper bound 0.
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                        locMaterial(locIndice).nrEmpenho = modLIBEMP.funEmpRetornaDescricaoEmpenho(snpItemNota.Item("cdMaterial").Value, snpItemNota.Item("qtdeMaterial").Value, locEmpenhoMaterial)

                        locMaterial(locIndice).cdMaterial = snpItemNota.Item("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpItemNota.Item("cdMaterial").Value, 0)
                        locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpItemNota.Item("cdMaterial").Value)
                        If Not modRotinas.IsNull(snpItemNota.Item("cdfabricante")) Then
                            locMaterial(locIndice).cdfabricante = snpItemNota.Item("cdfabricante").Value
                            locMaterial(locIndice).nmFabricante = funProcuraNmFabricante(snpItemNota.Item("cdfabricante").Value)
                        End If
                        locMaterial(locIndice).qtdeMaterial = snpItemNota.Item("qtdeMaterial").Value
                        ' qtdeMaterialGravada keeps the stored quantity beside the editable one. A
                        ' null IPI percentage becomes an empty string, and the discount flag
                        ' becomes S or N.
                        locMaterial(locIndice).qtdeMaterialGravada = snpItemNota.Item("qtdeMaterial").Value
                        locMaterial(locIndice).vlPrecoUnitario = snpItemNota.Item("vlPrecoUnitario").Value
                        locMaterial(locIndice).perIPI = If(modRotinas.IsNull(snpItemNota.Item("perIPI")), "", snpItemNota.Item("perIPI").Value)
                        locMaterial(locIndice).inDesconto.Value = If(snpItemNota.Item("inIncideDesconto").Value = True, "S", "N")
                        locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(locMaterial(locIndice).cdMaterial)
                        snpItemNota.MoveNext()
                    Loop
                    ' The grid shows every entry and is positioned on the last one; totals are
                    ' then recomputed from locMaterial.
                    trgMaterial.Rows = UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                    subRecalculaTotalProduto()

                Else
                    locIndice = 0
                    IndiceLocalFisico = 0
                    ' snpMovimento is at EOF after the movement loop, or on its first row if that
                    ' loop was skipped. It is therefore rewound unless the recordset is empty,
                    ' which leaves it at BOF.
                    If Not snpMovimento.BOF Then snpMovimento.MoveFirst()
                    Do While Not snpMovimento.EOF
                        locIndice = locIndice + 1
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

                        locMaterial(locIndice).cdMaterial = snpMovimento.Item("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento.Item("cdMaterial").Value, 1)
                        locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpMovimento.Item("cdMaterial").Value)
                        If Not snpItemNota.EOF AndAlso Not modRotinas.IsNull(snpItemNota.Item("cdfabricante")) Then
                            locMaterial(locIndice).cdfabricante = snpItemNota.Item("cdfabricante").Value
                            locMaterial(locIndice).nmFabricante = funProcuraNmFabricante(snpItemNota.Item("cdfabricante").Value)
                        End If
                        ' Quantities and prices come from the movement row, using qtdeComprada for
                        ' both the editable and the stored quantity.
                        locMaterial(locIndice).qtdeMaterial = snpMovimento.Item("qtdeComprada").Value
                        locMaterial(locIndice).qtdeMaterialGravada = snpMovimento.Item("qtdeComprada").Value
                        locMaterial(locIndice).vlPrecoUnitario = snpMovimento.Item("vlPrecoUnitario").Value
                        locMaterial(locIndice).perIPI = snpMovimento.Item("perIPI").Value
                        locMaterial(locIndice).inDesconto.Value = If(snpMovimento.Item("inIncideDesconto").Value = True, "S", "N")
                        locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(locMaterial(locIndice).cdMaterial)

                        ' Location rows are loaded again per movement here. The returned quantity
                        ' is looked up with the document, series and supplier stored on each
                        ' location row rather than the form's fields.
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento.Item("cdMaterial").Value
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento.Item("nrLancamento").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Consulta, glbPlataforma, snpMovimentoLocalFisico) Then
                            supVoltaCampo(txtnrSerie)
                            Screen6.MousePointer = vbNormal
                            Exit Sub
                        End If
                        Do While Not snpMovimentoLocalFisico.EOF

                            IndiceLocalFisico = IndiceLocalFisico + 1
                            ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
                            locMaterialLocalFisico(IndiceLocalFisico).cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
                            locMaterialLocalFisico(IndiceLocalFisico).cdMaterial = snpMovimentoLocalFisico.Item("cdMaterial").Value
                            locMaterialLocalFisico(IndiceLocalFisico).cdLocalFisicoReduzido = snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value
                            locMaterialLocalFisico(IndiceLocalFisico).dsLocalFisico = modXLIB.funProcuraDsLocalFisico(snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value)
                            locMaterialLocalFisico(IndiceLocalFisico).qtdeMaterial = snpMovimentoLocalFisico.Item("qtdeEntrada").Value
                            locMaterialLocalFisico(IndiceLocalFisico).sldQuantidade = snpMovimentoLocalFisico.Item("sldQuantidade").Value
                            locMaterialLocalFisico(IndiceLocalFisico).qtdeMaterialAnterior = snpMovimentoLocalFisico.Item("qtdeEntrada").Value
                            locMaterialLocalFisico(IndiceLocalFisico).qtdeDevolvida = funBuscaQtdDevoldidaMaterialNF(CShort(Me.mskcdAlmoxarifado.Text), snpMovimentoLocalFisico.Item("nrDocumento").Value, snpMovimentoLocalFisico.Item("nrSerie").Value, CInt(snpMovimentoLocalFisico.Item("cdFornecedor").Value), snpMovimentoLocalFisico.Item("cdMaterial").Value)
                            snpMovimentoLocalFisico.MoveNext()
                        Loop
                        snpMovimentoLocalFisico.Close()

                        snpMovimento.MoveNext()
                    Loop
                    trgMaterial.Rows = UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                    subRecalculaTotalProduto()

                End If

                ' Closes the full item recordset before loading the contract data.
                snpItemNota.Close()

                ' Delivered items of order-type contracts for this note. If the first entry has no
                ' order number, the grid switches to the contractual-instrument layout and the
                ' order field is locked.
                locPedido = clsItemEntregueService.RetornaListaItensEntregues(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, enuTpInstrumentoContratual.Pedido)
                If locPedido.Count > 0 AndAlso locPedido.Item(0).nrPedido = "" Then
                    ConfiguraGridInstrumentoContratual()
                    glfEntradaNota = True
                    txtnrPedido.Enabled = False
                End If
                ' The order grid is sized to the list, even when the list is empty.
                trgPedido.Rows = locPedido.Count
                trgPedido.RowIndex = locPedido.Count
                trgPedido.Refresh(0)
                chkCarregaItens.Value = False
                glfQuestionaMaterial = False
                ' A failed process load leaves the method; Finally still closes the note
                ' recordset.
                If Not funProcesso(2, locProcesso, CInt(mskcdAlmoxarifado.Text), CInt(mskcdFornecedor.Text), msknrNota.Text, txtnrSerie.Text) Then Exit Sub

                ' When an NF-e number is on the form but the stored note has no NF-e link (FK_NFE2
                ' = 0), the user may link them; the default button is No.
                If mskNrNFe.Text <> "" AndAlso snpMovNota.Item("FK_NFE2").Value = 0 Then
                    If supFMsgBox("A Nota Fiscal número " & msknrNota.Text & " série " & txtnrSerie.Text & String.Format(" já se encontra cadastrada no {0}, porém a mesma não está vinculada com o Número da NF-e informado.", "GOVBR CM") & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Deseja Vincular?", vbYesNo + vbQuestion + vbDefaultButton2, 0) = vbYes Then
                        ' Three steps share one transaction: link the note and set its emission
                        ' date; mark the NF-e with situation 7, stamped with the user and the
                        ' server's date (style 110, mm-dd-yyyy) and time (style 108, hh:mi:ss);
                        ' then delete its critique rows. Any failure rolls back and leaves.
                        supBeginTrans()
                        glbSQL = "UPDATE NOTAFISCAL SET FK_NFE = " & glfPkNFe
                        glbSQL &= ", dtEmissao = " & "'" & Format6(mskdtEmissao.Text, "yyyy-mm-dd", 0, 0) & "'"
                        glbSQL &= " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL &= " AND CDFORNECEDOR = " & mskcdFornecedor.Text
                        glbSQL &= " AND NRNOTA = " & "'" & Replace(msknrNota.Text, "'", "''") & "'"
                        glbSQL &= " AND NRSERIE = " & "'" & Replace(txtnrSerie.Text, "'", "''") & "'"
                        If Not supCreateRecordset(glbSQL, 512, glbDataBase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                            supRollback()
                            Exit Sub
                        End If
                        glbSQL = "UPDATE NFE SET FK_NFE_NFSE_SITUACAO = " & 7
                        glbSQL &= ", CD_USUARIO_PROCESSAMENTO = " & glbCdUsuario
                        glbSQL &= ", DT_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(10),GETDATE(),110)) "
                        glbSQL &= ", HR_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(8),GETDATE(),108)) "
                        glbSQL &= " WHERE PKID = " & glfPkNFe
                        If Not supCreateRecordset(glbSQL, 512, glbDataBase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                            supRollback()
                            Exit Sub
                        End If
                        glbSQL = "Delete from NFe_Critica Where NFe_Critica.FK_NFe = " & glfPkNFe
                        If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                            supRollback()
                            Exit Sub
                        Else
                            supCommitTrans()
                        End If
                    Else
                        ' Declining clears the typed NF-e number.
                        mskNrNFe.Clear()
                    End If
                End If
                ' Set to Nothing after closing, so Finally does not close it a second time.
                snpMovNota.Close()
                snpMovNota = Nothing
            End If

            ' Reached for both new and loaded notes: the tabs are opened and the series field is
            ' locked.
            SSTabNota.Enabled = True
            txtnrSerie.Enabled = False

            ' If the movement date falls in a blocked period, saving and reversal are disabled,
            ' and attachments stay available only for a loaded note.
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText), True) Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                sbbButtonBar.Buttons.Item("Estorna").Enabled = False
                sbbButtonBar.Buttons.Item("Anexos").Enabled = glfCarregouNota
                trgPedido.Refresh(0)
            End If

            ' When the CFOP field is hidden, focus moves to the emission date instead.
            If mskcdCFOP.Visible = True Then
            Else
                supVoltaCampo(mskdtEmissao)
                Exit Sub
            End If

        Catch Exc As Exception
            ' Any exception is shown to the user as a translated error message.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            If snpMovNota IsNot Nothing Then snpMovNota.Close()
            Screen6.MousePointer = vbNormal
        End Try
    End Sub
#End Region

#End Region

End Class
