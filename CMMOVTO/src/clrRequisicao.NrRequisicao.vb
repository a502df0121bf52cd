' When the requisition-number field loses focus, the form loads the matching requisition for the
' code in mskcdAlmoxarifado, decides whether it may be edited, and fills the screen and the
' in-memory item arrays from stored movements. The leave handler runs a chain of lookups: the
' requisition with its project, returns and purchase orders that block saving, delivery status,
' the receipt number, and finally the movement lines, which feed locMaterial and, when
' requisitions are not pending, the physical-location and expiry arrays. Shared form flags such as
' locNaoGrava, locBloqueado and locInAplicacaoImediata are set along the way and read when the
' button bar is adjusted at the end. A number with no stored match is rewritten into a number/year
' form and looked up again through a label. The observation field drops quote keystrokes and
' passes focus to the button bar when left.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrRequisicao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Controls are enabled only after the field passes validation, so a rejected value leaves the
    ''' rest of the form locked.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()
        Dim locInAplic As Short
        Dim snpRecibo As DAORecordset

        Try

            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub

            picResto.Enabled = True
            mskcdLocalReduzido.Enabled = True
            trgMaterial.Enabled = True

' Re-entry point for the retry paths below; each jump first closes SnpRequisicao so the next pass
' opens it fresh with the rewritten number.
ConsisteRequisicao:

            If Not String.IsNullOrWhiteSpace(txtnrRequisicao.Text) Then

                ' The LEFT JOIN keeps requisitions that have no project, whose dsProjeto then
                ' comes back empty. CInt throws on a non-numeric code, and the Catch block reports
                ' it.
                If Not supCreateRecordset("SELECT R.*, P.dsProjeto " &
                                   " FROM Requisicao R LEFT JOIN PROJETO P" &
                                   "   ON R.cdProjeto = P.CDPROJETO" &
                                   " WHERE R.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text) &
                                   " AND R.nrRequisicao = " & fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.Texto, True), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, SnpRequisicao) Then
                    supVoltaCampo(txtnrRequisicao) : Exit Sub
                End If

                If Not SnpRequisicao.EOF Then
                    ' An idOrigem of 1 marks a requisition the user may not change here, so the
                    ' form is cleared instead of loaded.
                    If SnpRequisicao.Item("idOrigem").Value = 1 Then
                        supSMsgBox("Alteração não permitida." & VB.vbCr & String.Format("Esta requisição é de responsabilidade do {0} SP.", "GOVBR"), vbExclamation)
                        SnpRequisicao.Close()
                        sbbButtonBar_Limpa()
                        Exit Sub
                    End If

                    ' The movement date must be filled before the permission check, because that
                    ' check uses its year.
                    If String.IsNullOrWhiteSpace(mskdtMovimento.FormattedText) Then
                        supVoltaCampo(mskdtMovimento) : Exit Sub
                    End If

                    ' Permission is checked against the requisition's stored local code and the
                    ' year of the typed movement date; a date in 2024 checks the user's rights for
                    ' 2024.
                    If Not funUsuarioXOrgaoVerificaPermissao(SnpRequisicao.Item("cdLocalReduzido").Value, VB.Year(CDate(mskdtMovimento.FormattedText))) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição!", vbExclamation)
                        SnpRequisicao.Close()
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If

                    ' An "I" requisition is still loaded for viewing, but saving is blocked. The
                    ' flag also widens the movement query below to operations 1 and 2.
                    If SnpRequisicao.Item("inAplicacao").Value = "I" Then
                        supSMsgBox("A Requisição se destina a Aplicação Imediata." & VB.vbCr & _
                                   "A alteração ou exclusão não são permitidas.", vbExclamation)
                        locNaoGrava = True
                        locInAplicacaoImediata = True
                    End If

                    ' Any Movimento row with operation 3 carrying this requisition number blocks
                    ' saving. Embedded double quotes are doubled so the number stays one literal.
                    glbSQL = "SELECT cdAlmoxarifado FROM Movimento WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND cdOperacao = 3"
                    glbSQL = glbSQL & " AND nrRequisicao = """ & Replace(txtnrRequisicao.Text, """", """""") & """"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpxRef) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If

                    If Not snpxRef.EOF Then
                        supSMsgBox("Existe devolução para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation) : locNaoGrava = True
                    End If

                    snpxRef.Close()

                    ' A matching ItemPedido row blocks saving in the same way as a return.
                    glbSQL = "SELECT cdAlmoxarifado FROM ItemPedido WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpxRef) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If

                    If Not snpxRef.EOF Then
                        supSMsgBox("Existe pedido de compra para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation) : locNaoGrava = True
                    End If

                    snpxRef.Close()

                    ' When requisitions are not kept pending, every loaded requisition is marked
                    ' blocked, whatever the later checks find.
                    If Not glbinRequisicaoPendente Then locBloqueado = True


                    ' With the integration flag on, a requisition that
                    ' funSistemaDestinoReciboEntrega does not accept is rejected and the whole
                    ' form is cleared.
                    If glbParInIntegradoAF Then
                        If Not funSistemaDestinoReciboEntrega("CM", txtnrRequisicao.Text, CInt(mskcdAlmoxarifado.Text)) Then
                            supSMsgBox(String.Format("Esta requisição se destina ao Sistema {0}.", "GOVBR AF") & VB.vbCrLf & _
                                       String.Format("Utilize a opção {0}\Digitação da Requisição.", "GOVBR AF"), vbExclamation)
                            SnpRequisicao.Close()
                            supLimpaForm(MyBase.Form)
                            Exit Sub
                        End If
                    End If

                    ' The user is asked to confirm the edit only when nothing above blocked saving
                    ' and pending mode is on without integration; answering No clears the form.
                    If locNaoGrava = 0 Then
                        If Not glfIntegradoCP And glbinRequisicaoPendente Then
                            If supFMsgBox("Requisição já cadastrada. Deseja Alterar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                                SnpRequisicao.Close()
                                supLimpaForm(MyBase.Form)
                                Exit Sub
                            End If
                            sbbButtonBar.Buttons("Grava").Enabled = Not glfIntegradoCP
                        End If
                    End If
                    ' From here the screen holds an existing record, so reversal and printing
                    ' become available.
                    glfInclusao = False
                    sbbButtonBar.Buttons("Estorna").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    mskcdProjeto.Text = SnpRequisicao.Item("cdProjeto").Value
                    mskcdProjeto.Description = SnpRequisicao.Item("dsProjeto").Value

                    mskcdLocalReduzido.Text = SnpRequisicao.Item("cdLocalReduzido").Value 'PREENCHE O LOCAL REDUZIDO
                    ' The description keeps everything after the first space of the returned text:
                    ' for "12 CENTRAL" (length 10, space at 3), Right takes 7 characters,
                    ' "CENTRAL". With no space InStr gives 0 and the whole text is kept.
                    locString = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(SnpRequisicao.Item("dtMovimento").Value), "TODOS")
                    mskcdLocalReduzido.Description = Microsoft.VisualBasic.Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))

                    mskdtMovimento.Text = SnpRequisicao.Item("dtMovimento").Value
                    ' A null observation is shown as an empty box rather than failing the
                    ' assignment.
                    txtObservacao.Text = If(IsNull(SnpRequisicao.Item("dsObservacao")), "", SnpRequisicao.Item("dsObservacao").Value)

                    ' Unless earlier dates are allowed, the stored movement date must still pass
                    ' funVerificaDtMovimento, otherwise the form is cleared.
                    If Not glbDtAnterior Then
                        If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, VB6Methods.CDate6(SnpRequisicao.Item("dtMovimento").Value)) Then

                            supLimpaForm(MyBase.Form)
                            Exit Sub
                        End If
                    End If

                    mskdtEmissao.Text = SnpRequisicao.Item("dtRequisicao").Value

                    ' locInAplic is not set anywhere else in this method, so the receipt filter
                    ' below depends on what this call leaves in it. locEntrega decides the
                    ' read-only case further down.
                    If Not funRequisicaoEntregue(mskcdAlmoxarifado.Text, txtnrRequisicao.Text, locInAplic, locEntrega) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If

                    ''RECUPERA NR RECIBO
                    glbSQL = "select * from recibo"
                    ' The receipt lookup depends on the local code loaded from the requisition
                    ' above. If no receipt row exists, locRecibo keeps the value it already had.
                    glbSQL = glbSQL & " where nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " and cdLocalReduzido = " & mskcdLocalReduzido.Text
                    glbSQL = glbSQL & " and cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpRecibo) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If

                    If Not snpRecibo.EOF Then
                        locRecibo = snpRecibo.Item("nrRecibo").Value
                    End If

                    snpRecibo.Close()

                    ' Item lines are the movements whose nrDocumento equals the requisition
                    ' number, with operation 1, or 1 and 2 for immediate application.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)

                    If locInAplicacaoImediata Then
                        glbSQL = glbSQL & " AND (cdOperacao = 1 or cdOperacao = 2)"
                    Else
                        glbSQL = glbSQL & " AND cdOperacao = 1"
                    End If

                    glbSQL = glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"

                    ' A false locInAplic limits the items to movements whose receipt is a single
                    ' blank.
                    If Not locInAplic Then
                        glbSQL = glbSQL & " AND nrRecibo = ' '"
                    End If

                    ' With immediate delivery ticked, only lines tied to the receipt found above
                    ' are loaded.
                    If chkEntregaImediata.Value = vbChecked Then
                        glbSQL = glbSQL & " AND nrRecibo = '" & Replace(locRecibo, "'", "''") & "'"
                    End If

                    ' Lines with no requested quantity are skipped, so they never appear in the
                    ' grid.
                    glbSQL = glbSQL & " AND qtdeRequisitada > 0"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If

                    ' locIndex2 and locIndex3 are not reset per material, so the location and
                    ' expiry arrays hold the rows of all items one after another, linked back by
                    ' cdMaterial. locMaterial is filled from index 1.
                    Dim locIndex2 As Int16 = 0, locIndex3 As Int16 = 0
                    locIndice = 0

                    While Not snpMovimento.EOF
                        ' A single line that has already been issued is enough to disable saving
                        ' for the whole requisition.
                        If snpMovimento.Item("qtdeSaida").Value > 0 Then
                            sbbButtonBar.Buttons("Grava").Enabled = False
                        End If

                        locIndice += 1
                        ' The array grows by one slot per movement row, so locIndice always points
                        ' at the newly added slot.
                        VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
                        locMaterial(locIndice).cdMaterial = snpMovimento.Item("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento.Item("cdMaterial").Value, 1)
                        locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(snpMovimento.Item("cdMaterial").Value)
                        locMaterial(locIndice).qtdePedida = snpMovimento.Item("qtdeRequisitada").Value
                        locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(snpMovimento.Item("cdMaterial").Value)
                        locMaterial(locIndice).nrLancamento = snpMovimento.Item("nrLancamento").Value

                        ' Physical locations and expiry batches are loaded per item only when
                        ' requisitions are not kept pending.
                        If Not glbinRequisicaoPendente Then
                            ''BUSCAR LOCAL FISICO
                            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento.Item("cdMaterial").Value
                            glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento.Item("nrLancamento").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimentoLocalFisico) Then
                                supVoltaCampo(txtnrRequisicao) : Exit Sub
                            End If
                            While Not snpMovimentoLocalFisico.EOF
                                locIndex2 += 1
                                ' Each location row adds one slot to locMaterialLocalFisico before
                                ' locIndex2 writes into it.
                                ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
                                locMaterialLocalFisico(locIndex2).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                locMaterialLocalFisico(locIndex2).cdMaterial = snpMovimentoLocalFisico.Item("cdMaterial").Value
                                locMaterialLocalFisico(locIndex2).cdLocalFisicoReduzido = snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value
                                locMaterialLocalFisico(locIndex2).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value)
                                locMaterialLocalFisico(locIndex2).qtdeMaterial = snpMovimentoLocalFisico.Item("qtdeSaida").Value
                                ' The current balance for the location is formatted with the
                                ' quantity mask before it is stored.
                                locMaterialLocalFisico(locIndex2).sldQuantidade = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico.Item("cdAlmoxarifado").Value, snpMovimentoLocalFisico.Item("cdMaterial").Value, snpMovimentoLocalFisico.Item("cdLocalFisicoReduzido").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MCR), 0, 0)
                                ' Both qtdeMaterial and qtdeMaterialAnterior start from the stored
                                ' qtdeSaida of the location row.
                                locMaterialLocalFisico(locIndex2).qtdeMaterialAnterior = snpMovimentoLocalFisico.Item("qtdeSaida").Value
                                snpMovimentoLocalFisico.MoveNext()
                            End While

                            snpMovimentoLocalFisico.Close()

                            ''BUSCAR VENCIMENTO
                            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento.Item("cdMaterial").Value
                            glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento.Item("nrLancamento").Value

                            ' On this failure both open recordsets are closed and focus moves to
                            ' the quantity field on tab 0, instead of back to the number field.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimentoVencimento) Then
                                snpMovimento.Close() : SnpRequisicao.Close()
                                supVoltaCampoComSSTab(ocxTab, txtqtdePedida, 0) : Exit Sub
                            End If

                            While Not snpMovimentoVencimento.EOF
                                locIndex3 += 1
                                ' Each expiry row adds one slot to locMaterialVencimento before
                                ' locIndex3 writes into it.
                                ReDim Preserve locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1)
                                locMaterialVencimento(locIndex3).lote = snpMovimentoVencimento.Item("nrLote").Value
                                locMaterialVencimento(locIndex3).dtValidade = snpMovimentoVencimento.Item("dtValidade").Value
                                locMaterialVencimento(locIndex3).qtdeMaterial = snpMovimentoVencimento.Item("qtdeMovimentada").Value
                                locMaterialVencimento(locIndex3).cdMaterial = snpMovimentoVencimento.Item("cdMaterial").Value
                                locMaterialVencimento(locIndex3).cdAlmoxarifado = snpMovimentoVencimento.Item("cdAlmoxarifado").Value
                                locMaterialVencimento(locIndex3).sldMaterial = snpMovimentoVencimento.Item("sldQuantidade").Value
                                snpMovimentoVencimento.MoveNext()
                            End While

                            snpMovimentoVencimento.Close()
                        End If
                        snpMovimento.MoveNext()
                    End While

                    snpMovimento.Close()

                    ' The grid's row count and current row both come from locMaterial's upper
                    ' bound, so the grid sizes itself to the loaded items and points at the last
                    ' one.
                    trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                    trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)

                    ' The -1 comparisons are the Visual Basic value of True. A pending requisition
                    ' that funRequisicaoEntregue reports as delivered becomes print-only, and
                    ' every editing control is locked.
                    If glbinRequisicaoPendente = -1 And locEntrega = -1 Then
                        supSMsgBox("Requisição já foi atendida no todo ou em parte." & VB.vbCr & "Só pode ser impressa.", vbExclamation)
                        sbbButtonBar.Buttons("Imprime").Enabled = True
                        sbbButtonBar.Buttons("Grava").Enabled = False
                        sbbButtonBar.Buttons("Estorna").Enabled = False
                        mskcdMaterial.Enabled = False
                        txtqtdePedida.Enabled = False
                        mskcdAlmoxarifado.Enabled = False
                        mskdtMovimento.Enabled = False
                        txtnrRequisicao.Enabled = False
                        mskdtEmissao.Enabled = False
                        picResto.Enabled = False
                        trgMaterial.Enabled = False
                        trgMaterial.Refresh(0)

                        ' When a receipt exists and immediate delivery is switched on globally,
                        ' the checkbox is shown ticked and cannot be changed.
                        If Not String.IsNullOrWhiteSpace(locRecibo) And glbInEntregaImediata = -1 Then
                            chkEntregaImediata.Value = vbChecked
                            chkEntregaImediata.Enabled = False
                        End If
                        SnpRequisicao.Close()
                        Exit Sub
                    End If
                Else
                    ' No stored requisition matched. Outside general numbering, a positive number
                    ' longer than 10 characters without a slash is rejected.
                    If Not glbinRequisicaoGeral Then
                        If Val(txtnrRequisicao.Text) > 0 Then
                            If VB6Methods.Len6(txtnrRequisicao.Text) > 10 And InStr(txtnrRequisicao.Text, "/") = 0 Then
                                supSMsgBox("Número da requisição fora dos parâmetros.", vbExclamation) : supVoltaCampo(txtnrRequisicao) : Exit Sub
                            End If

                            ' A number without a slash gets the year of the movement date and is
                            ' looked up again: "125" with a 2024 date becomes "125/2024". A
                            ' leading zero is removed the same way: Val("0125/2024") stops at the
                            ' slash, giving "125/2024".
                            If InStr(txtnrRequisicao.Text, "/") = 0 Then
                                txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                                SnpRequisicao.Close()
                                GoTo ConsisteRequisicao
                            ElseIf InStr(txtnrRequisicao.Text, "0") = 1 Then
                                txtnrRequisicao.Text = Val(txtnrRequisicao.Text) & "/" & VB.Right(txtnrRequisicao.Text, 4)
                                SnpRequisicao.Close()
                                GoTo ConsisteRequisicao
                            End If
                        End If
                    Else
                        ' In general numbering, leading zeros are stripped and the lookup repeats:
                        ' "007" becomes "7". An all-zero entry becomes "0" and is cleared, so the
                        ' loop cannot repeat forever.
                        If InStr(txtnrRequisicao.Text, "0") = 1 Then
                            txtnrRequisicao.Text = Val(txtnrRequisicao.Text)
                            If txtnrRequisicao.Text = "0" Then
                                txtnrRequisicao.Clear()
                            Else
                                GoTo ConsisteRequisicao
                            End If
                        End If
                    End If

                    ' A number that is still unmatched must pass the number/year format check
                    ' before it is accepted as a new requisition.
                    If Not funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then
                        supVoltaCampo(txtnrRequisicao) : Exit Sub
                    End If
                End If

                ' Closes the requisition recordset on every path that reached here without
                ' exiting.
                SnpRequisicao.Close()
            End If

            ' Any earlier block on saving also disables reversal.
            If locNaoGrava = True Then
                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Estorna").Enabled = False
            End If
            ' Once accepted, the number field is locked and the item tabs are opened for entry.
            txtnrRequisicao.Enabled = False
            ocxTab.Enabled = True
            txtsldQuantidade.Enabled = False

            ' A blocked movement date still leaves the form filled but disables saving and
            ' reversal.
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText), True) Then
                locBloqueado = True : sbbButtonBar.Buttons("Grava").Enabled = False : sbbButtonBar.Buttons("Estorna").Enabled = False : trgMaterial.Refresh(0)
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception in the chain is shown as a translated message instead of reaching the
            ' caller.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtObservacao_KeyPress(ByRef KeyAscii As Short)
        ' Codes 39 and 34 are the apostrophe and double quote. Setting KeyAscii to 0 discards the
        ' keystroke, so neither character can be typed into the observation.
        If KeyAscii = 39 Or KeyAscii = 34 Then KeyAscii = 0
    End Sub

    Public Sub txtObservacao_Leave()
        Try

            ' Leaving the observation field sends focus to the button bar.
            supVoltaCampo(sbbButtonBar)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
