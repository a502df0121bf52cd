' Handles the operation step of an inventory screen. The user picks an operation for a material,
' and the code checks that choice against stock, lot and earlier-operation rules. The same part of
' the class also handles the buttons that clear the entry, undo an adjustment, record the book and
' page for the term, and pick a warehouse. cboOperacao_Click prepares the screen and, outside the
' desktop environment, calls cboOperacao_Leave directly. cboOperacao_Leave runs the validation
' chain and stores the choice in loccdOperacao as the list index plus one. The pending entries
' live in the class arrays locInventarioMaterial and locMaterialVencimento, which
' cmdExcluiAcerto_Click edits before resetting the fields through cmdLimpa_Click.
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports [AS].Comum


Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Operation list. Its ListIndex selects every rule in cboOperacao_Leave, and ListIndex + 1 is
    ''' kept in loccdOperacao.
    ''' </summary>
    Public WithEvents cboOperacao As ISUComboBox
    Public WithEvents cmdConfiguraTermo As ISUCommandButton
    Public WithEvents cmdImprimeOK As ISUCommandButton
    Public WithEvents lblOperacao As ISULabel
    Public WithEvents cmdLimpa As ISUCommandButton
    ''' <summary>
    ''' While this button is visible, cboOperacao_Leave stops before handling list index 4.
    ''' cmdLimpa_Click hides it again.
    ''' </summary>
    Public WithEvents cmdExcluiAcerto As ISUCommandButton

    ''' <summary>
    ''' Lays out the warehouse-transfer and adjustment panels in place of the physical-location
    ''' transfer panel, then moves the grid below them.
    ''' </summary>
    Private Sub subMontaTelaTransferenciaAlmoxarifado()

        Try

            ' subFazSeForTipo runs the lambda only when the control is of the given type, so
            ' positions are set only for real picture boxes and grids.
            subFazSeForTipo(Of SUPictureBox)(picTransferenciaAlmox, _
                Sub(x)

                    x.Left = 80
                    x.Top = 1770
                    x.BorderStyle = 0

                End Sub)

            subFazSeForTipo(Of SUPictureBox)(picAcerto, _
                Sub(x)

                    x.Left = 80
                    x.Top = 2110
                    x.BorderStyle = 0

                End Sub)

            subFazSeForTipo(Of SUGrid)(trgInventarioMaterial, _
                Sub(x)

                    x.Top = 2470
                    x.height = 1320

                End Sub)


            picTransferenciaAlmox.Visible = True
            picTransferenciaAlmox.Enabled = True
            picAcerto.Visible = True
            picAcerto.Enabled = True
            ' The quantity field is reused by several operations, so its caption is changed to fit
            ' the transfer.
            txtqtdeMaterialOperacao.Caption = "Quantidade à Transferir:"
            ' Hides the other transfer panel so that only one transfer panel is active at a time.
            picTransferencia.Visible = False
            picTransferencia.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the screen for the chosen operation and decides whether the average cost can be
    ''' edited. Outside the desktop it also runs the Leave validation at once, because the field may
    ''' not lose focus in the usual way there.
    ''' </summary>
    Public Sub cboOperacao_Click()

        Try

            ' Outside the desktop a material code is required before anything else.
            ' supCampoPreenchido reports the empty field.
            If supAmbienteDesktop() = False Then
                If supCampoPreenchido(mskcdMaterial) = False Then
                    Exit Sub
                End If
            End If

            ' With no operation, material or physical location chosen, there is nothing to set up
            ' yet, so the method exits quietly.
            If cboOperacao.ListIndex = -1 Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdLocalFisicoAtual.Text) Then
                Exit Sub
            End If

            ' Allows the list index 4 branch of cboOperacao_Leave to run. That branch exits at
            ' once while this flag is False.
            glbVerificaFoco = True

            subMontaTela()

            ' Only for Inclusion (index 0) with no quantity typed yet is the average cost loaded
            ' from the stock balance, with four decimals, for example 12.5 shows as 12.5000.
            If Val(txtqtdeMaterialOperacao.Text) = 0 Then
                If cboOperacao.ListIndex = 0 Then
                    txtvlCustoMedio.Text = VB6Methods.Format6(funProcuravlCustoMedioSaldo(CShort(mskcdAlmox.Text), CInt(mskcdMaterial.Text)), "0.0000", 0, 0)
                End If
            End If

            ' An existing positive cost is locked. An empty, zero or negative cost stays editable
            ' so the user can supply one.
            If Trim(txtvlCustoMedio.Text) <> "" Then
                If txtvlCustoMedio.Text > 0 Then
                    txtvlCustoMedio.Enabled = False
                Else
                    txtvlCustoMedio.Enabled = True
                End If
            Else
                txtvlCustoMedio.Enabled = True
            End If

            If supAmbienteDesktop() = False Then
                cboOperacao_Leave()
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the chosen operation in a fixed order. At the first failed rule it shows a
    ''' message, returns focus to the offending field and leaves without setting loccdOperacao. When
    ''' every rule passes, it records the operation code and adjusts the screen for it.
    ''' </summary>
    Public Sub cboOperacao_Leave()

        Dim rsSaldo As DAORecordset
        Dim rsMaterialVencimento As DAORecordset
        Dim oCMaterial As New [AS].Comum.clsMaterial
        Dim locSomaLote As Decimal
        Dim llRetorno As Int32

        Try

            If supValidaCampo(cboOperacao) = False Then
                Exit Sub
            End If
            ' Leaving the list by clicking the Clear button skips validation, except for index 4,
            ' so the screen can be reset without error messages.
            If cboOperacao.ListIndex <> 4 Then
                If Me.Form.ActiveControl6 Is cmdLimpa Then
                    Exit Sub
                End If
            End If

            ' There is no Exit Sub here: with no selection, focus returns to the list and the
            ' remaining checks still run.
            If cboOperacao.ListIndex = -1 Then
                Call supVoltaCampo(cboOperacao)
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' When the physical location is editable it must be filled. The selection is cleared
            ' so that the operation is chosen again afterwards.
            If mskcdLocalFisicoAtual.Enabled = True Then
                If supCampoPreenchido(mskcdLocalFisicoAtual) = False Then
                    Call supVoltaCampo(mskcdLocalFisicoAtual)
                    cboOperacao.ListIndex = -1
                    Exit Sub
                End If
            End If

            ' Loads the material flags used below (stockable, expiry control, location control).
            ' Failure sends the user back to the material code.
            If oCMaterial.Inicializa(CInt(mskcdMaterial.Text), enuTpMaterial.estocavel) = False Then
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Indexes 1 to 4 are refused while the current stock is negative. Index 0 and any
            ' higher index are not blocked here.
            If (cboOperacao.ListIndex = 1 Or cboOperacao.ListIndex = 2 Or _
                cboOperacao.ListIndex = 3 Or cboOperacao.ListIndex = 4) AndAlso CDec(txtqtdeMaterialAtual.Text) < 0 Then
                supSMsgBox("Operação não permitida. O Estoque atual do material está negativo. Utilize a operação Alterar Saldo para ajustar o estoque.", vbExclamation)
                Call supVoltaCampo(cboOperacao)
                Exit Sub
            End If

            ' For indexes 1 and 2 on expiry-controlled materials, the balance in Saldo must equal
            ' the sum over MaterialVencimento. For example, 100 against lots of 60 + 30 = 90 is
            ' refused. The check is skipped when either query returns no row or a null value.
            If cboOperacao.ListIndex = 1 Or cboOperacao.ListIndex = 2 Then
                If oCMaterial.inControleVencimento Then
                    '-- Efetua consitência do saldo inicial com o saldo dos Lotes.
                    glbSQL = "select sldQuantidade "
                    glbSQL = glbSQL & " from Saldo "
                    glbSQL = glbSQL & " where cdAlmoxarifado = " & CLng(Val(mskcdAlmox.Text))
                    glbSQL = glbSQL & "   and cdMaterial = " & CLng(Val(mskcdMaterial.Text))
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuRSODBC, glbPlataforma, rsSaldo) Then
                        Exit Sub
                    End If
                    If rsSaldo.EOF = False Then

                        If IsNull(rsSaldo!sldQuantidade) = False Then

                            glbSQL = "select sum(sldQuantidade) as sldQuantidade "
                            glbSQL = glbSQL & " from MaterialVencimento "
                            glbSQL = glbSQL & " where cdAlmoxarifado = " & CLng(Val(mskcdAlmox.Text))
                            glbSQL = glbSQL & "   and cdMaterial = " & CLng(Val(mskcdMaterial.Text))
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuRSODBC, glbPlataforma, rsMaterialVencimento) Then
                                Exit Sub
                            End If

                            If rsMaterialVencimento.EOF = False Then
                                If IsNull(rsMaterialVencimento!sldQuantidade) = False Then
                                    If CDec(rsSaldo!sldQuantidade.Value) <> CDec(rsMaterialVencimento!sldQuantidade.Value) Then
                                        supSMsgBox("Existe divergência de saldo entre o Material e os Lotes. Para realizar o Inventário de Almoxarifado deverá ser utilizado as operações Alterar Saldo entre Lotes ou Alterar Saldo.", vbExclamation)
                                        rsMaterialVencimento.Close()
                                        rsSaldo.Close()
                                        Call supVoltaCampo(cboOperacao)
                                        Exit Sub
                                    End If
                                End If
                            End If
                            rsMaterialVencimento.Close()
                        End If
                    End If
                    rsSaldo.Close()
                End If
            End If

            ' Looks up an earlier operation recorded for this warehouse, material and location.
            ' Going by the messages, 2 is treated as an earlier acréscimo and 3 as an earlier
            ' baixa, so the opposite movement and a new inclusion are both refused.
            llRetorno = funBuscaOperacaoArray(CInt(mskcdAlmox.Text), CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoAtual.Text))
            If llRetorno = 2 Then
                If cboOperacao.ListIndex = 0 Then
                    Call supSMsgBox("Não é permitido fazer Inclusão em um Material já existente.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                ElseIf cboOperacao.ListIndex = 2 Then
                    Call supSMsgBox("Não é permitido fazer uma Baixa após ter sido feito um Acrescimo.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
            ElseIf llRetorno = 3 Then
                If cboOperacao.ListIndex = 0 Then
                    Call supSMsgBox("Não é permitido fazer Inclusão em um Material já existente.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                ElseIf cboOperacao.ListIndex = 1 Then
                    Call supSMsgBox("Não é permitido fazer um Acrescimo após ter sido feita uma Baixa.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
            End If

            ' Inclusion needs a stockable material that is not in the in-memory list yet. Every
            ' other operation needs the material to be in that list already.
            If cboOperacao.ListIndex = 0 Then
                If Not oCMaterial.inEstocavel Then
                    Call supSMsgBox("Material não é estocável, não pode ser incluído.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
                If funExistenaArray(CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoAtual.Text)) Then
                    Call supSMsgBox("Material já existe, não pode ser incluído.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
            Else
                If Not funExistenaArray(CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoAtual.Text)) Then
                    supSMsgBox("Este material não possui movimentação no almoxarifado " & mskcdAlmoxarifado.Text & ", não sendo possível realizar a operação de '" & cboOperacao.Text & "'." & vbNewLine & vbNewLine & "Sugestão: Utilize a operação 'Incluir Material'.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
            End If

            ' Prefixing "0" turns an empty field into "0", so a blank cost counts as zero, while
            ' "12,5" becomes "012,5", which is 12.5. A zero cost is refused only when
            ' glbTotalMaterial is not zero.
            If CDec("0" & txtvlCustoMedio.Text) = 0 And _
               glbTotalMaterial <> 0 Then
                supSMsgBox("Não é possível efetuar a operação, pois o material não tem custo médio mas possui saldo em estoque.", vbExclamation)
                supVoltaCampo(cboOperacao)
                Exit Sub
            End If

            ' Index 3 works only for materials that control physical location and do not also
            ' control expiry.
            If cboOperacao.ListIndex = 3 Then
                If Not oCMaterial.inControleLocalFisico Then
                    supSMsgBox("Este Material não controla local físico.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
                If oCMaterial.inControleLocalFisico And oCMaterial.inControleVencimento Then
                    supSMsgBox("Esta funcionalidade não está preparada para realizar a transferência de Local Físico para materiais que possuam controle de Local Físico e controle de Vencimento.", vbExclamation)
                    Call supVoltaCampo(cboOperacao)
                    Exit Sub
                End If
            End If

            ' Index 4 redistributes the balance among lots. subCarregaVencimento is expected to
            ' set glbAlteraLote to True when lot data was confirmed.
            If cboOperacao.ListIndex = 4 Then

                If cmdExcluiAcerto.Visible Then
                    Exit Sub
                End If

                If cboOperacao.ListIndex = -1 Then
                    Exit Sub
                End If

                If glbVerificaFoco = False Then Exit Sub

                glbAlteraLote = False

                ' With zero stock there is nothing to redistribute, so focus returns to the list
                ' on tab 1 of SSTab.
                If CDec(txtqtdeMaterialAtual.Text) = 0 Then
                    supSMsgBox("Material não possui saldo a ser alterado entre os lotes.", vbExclamation)
                    supVoltaCampoComSSTab(SSTab, cboOperacao, 1)
                    Exit Sub
                End If

                subCarregaVencimento()

                If glbAlteraLote = True Then
                    ' Adds up every glbLoteMaterial quantity. Each addition is made only when the
                    ' keys of the last locMaterialVencimento entry match the current warehouse,
                    ' material and location.
                    locSomaLote = 0
                    For locIndice = 1 To VB6ArrayMethods.UBound6(glbLoteMaterial, 1)
                        If locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmox.Text And _
                        locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text And _
                        locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                            locSomaLote = locSomaLote + CDec(glbLoteMaterial(locIndice).qtdeMaterial)
                        End If
                    Next
                    ' Clearing glbVerificaFoco makes the next pass through this branch exit at
                    ' once, until cboOperacao_Click sets the flag again.
                    If CDec(txtqtdeMaterialAtual.Text) <> locSomaLote Then
                        supSMsgBox("Total dos lotes deve ser igual ao saldo do material.", vbExclamation)
                        glbVerificaFoco = False
                        Exit Sub
                    End If
                    ' Marks the first matching inventory row with loccdOperacao. At this point
                    ' that variable still holds the value from the previous successful pass,
                    ' because the new value is assigned further down.
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                        If locInventarioMaterial(locIndice).cdAlmoxarifado = mskcdAlmox.Text And _
                            locInventarioMaterial(locIndice).cdMaterial = mskcdMaterial.Text And _
                            locInventarioMaterial(locIndice).cdLocalFisico = mskcdLocalFisicoAtual.Text Then

                            locInventarioMaterial(locIndice).cdOperacao = loccdOperacao
                            Exit For
                        End If
                    Next
                    ' Resizes the grid to the array, redraws it and selects its last row.
                    trgInventarioMaterial.Rows = VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                    trgInventarioMaterial.Refresh(0)
                    trgInventarioMaterial.RowIndex = VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                End If

                ' After the lot branch the screen is reset. The method does not exit here, so the
                ' code assignment and the screen setup below still run.
                Call subInicializaTela()
                If mskcdAlmox.Enabled Then
                    supVoltaCampo(mskcdAlmox)
                Else
                    supVoltaCampo(mskcdMaterial)
                End If

            End If

            oCMaterial = Nothing

            ' Operation codes are 1-based, so index 0 gives code 1 (Inclusion) and index 1 gives
            ' code 2.
            loccdOperacao = cboOperacao.ListIndex + 1

            Call subMontaTela()

            ' Code 1 always asks for the cost. Codes 2 and 6 ask for it only when the current
            ' value parses to zero. Every other code locks the cost field.
            Select Case loccdOperacao
                Case 1
                    If txtvlCustoMedio.Visible Then
                        txtvlCustoMedio.Enabled = True
                        supVoltaCampo(txtvlCustoMedio)
                    End If
                Case 2, 6
                    If txtvlCustoMedio.Visible Then
                        If TryParseDecimal(txtvlCustoMedio.Text) = 0 Then
                            txtvlCustoMedio.Enabled = True
                            supVoltaCampo(txtvlCustoMedio)
                        End If
                    End If
                Case Else
                    txtvlCustoMedio.Enabled = False
            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the term form modally with the book and warehouse filled in. Afterwards, inside a
    ''' transaction and a per-warehouse lock, it saves the book number and first page on the
    ''' inventory record.
    ''' </summary>
    Public Sub cmdConfiguraTermo_Click()

        Dim rs As DAORecordset
        Dim oTermoDiario As clrTermoDiario

        On Error GoTo TrataErro

        ' The book number and first page are both required, because they are written to the
        ' Inventario row below.
        If supCampoPreenchido(msknrLivro) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(msknrPaginaInicial) = False Then
            Exit Sub
        End If

        ' Shared through a global so the modal term form can read the current inventory code.
        glbcdInventario = mskcdInventario.Text

        oTermoDiario = supInicializaFormModal(Of frmTermoDiario, clrTermoDiario)()

        oTermoDiario.msknrLivro.Text = msknrLivro.Text
        oTermoDiario.mskcdAlmoxarifado.Text = mskcdAlmoxarifado.Text

        supAbreFormModal(oTermoDiario, "", True)

        supBeginTrans()

        ' The lock name includes the warehouse code, for example warehouse 5 locks
        ' "CTRLMULTIUSUARIO5". Users of other warehouses therefore do not block each other.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmox.Text, glbPlataforma) = False Then
            supRollback()
            Exit Sub
        End If

        glbSQL = "SELECT cdInventario FROM Inventario WHERE cdInventario = " & CLng(Val(mskcdInventario.Text))
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuRSODBC, glbPlataforma, rs) Then
            Call supVoltaCampo(cmdConfiguraTermo)
            supRollback()
            Exit Sub
        End If

        ' The update runs only when the inventory row exists. When it does not, the transaction is
        ' still committed with no change.
        If rs.EOF = False Then
            glbSQL = "UPDATE Inventario SET "
            glbSQL = glbSQL & "nrLivro = " & CLng(Val(msknrLivro.Text))
            glbSQL = glbSQL & ", nrPaginaInicial = " & CLng(Val(msknrPaginaInicial.Text))
            glbSQL = glbSQL & " WHERE cdInventario = " & CLng(Val(mskcdInventario.Text))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enuRSExecute, glbPlataforma) Then
                rs.Close()
                supRollback()
                Exit Sub
            End If
        End If

        rs.Close()

        ' Committing ends the transaction and so releases the work started with supBeginTrans.
        supCommitTrans()

        Call supVoltaCampo(cmdImprimeOK)

        Exit Sub

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' After confirmation, undoes the pending operation of the first inventory entry that matches
    ''' the current warehouse and material, whatever its physical location.
    ''' </summary>
    Public Sub cmdExcluiAcerto_Click()

        Dim locPosicao As Integer

        Try

            If supFMsgBox("Confirma a exclusão do movimento de acerto para o material " & mskcdMaterial.Text & "?", vbYesNo + vbQuestion, 0) = vbYes Then

                ' Only the first matching entry is processed, because the loop ends with Exit For.
                For locIndice = 1 To VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                    If locInventarioMaterial(locIndice).cdAlmoxarifado = mskcdAlmox.Text And _
                        locInventarioMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then

                        'verificar se o item tem vencimento
                        For glfContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)

                            ' Expiry entries for the same warehouse, material and location are
                            ' blanked rather than removed, so locMaterialVencimento keeps its
                            ' size.
                            If locInventarioMaterial(locIndice).cdAlmoxarifado = locMaterialVencimento(glfContador).cdAlmoxarifado And _
                                locInventarioMaterial(locIndice).cdMaterial = locMaterialVencimento(glfContador).cdMaterial And _
                                CInt(locInventarioMaterial(locIndice).cdLocalFisico) = locMaterialVencimento(glfContador).cdLocalFisico Then

                                locMaterialVencimento(glfContador).cdMaterial = 0
                                locMaterialVencimento(glfContador).cdLocalFisico = 0
                                locMaterialVencimento(glfContador).lote = ""
                                locMaterialVencimento(glfContador).dtValidade = ""
                                locMaterialVencimento(glfContador).qtdeMaterial = ""

                            End If

                        Next

                        ' An Inclusion (code 1) is removed by shifting the later elements down one
                        ' place and shrinking the array. For example, removing 2 of 5 moves 3, 4
                        ' and 5 into 2, 3 and 4, and the array then ends at 4.
                        If locInventarioMaterial(locIndice).cdOperacao = 1 Then
                            For locPosicao = locIndice To VB6ArrayMethods.UBound6(locInventarioMaterial, 1) - 1
                                locInventarioMaterial(locPosicao) = locInventarioMaterial(locPosicao + 1)
                            Next
                            ReDim Preserve locInventarioMaterial(VB6ArrayMethods.UBound6(locInventarioMaterial, 1) - 1)

                            trgInventarioMaterial.Rows = VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
                            trgInventarioMaterial.Refresh(0)

                            ' After the removal the grid selection moves to its last row.
                            trgInventarioMaterial.RowIndex = trgInventarioMaterial.Rows

                        Else
                            ' For other operations the entry goes back to its original balance
                            ' with no operation, and the average cost is fetched again from the
                            ' stored balance.
                            locInventarioMaterial(locIndice).qtdeMaterial = Val(locInventarioMaterial(locIndice).sldOriginal)
                            locInventarioMaterial(locIndice).qtdeOperacao = "0"
                            locInventarioMaterial(locIndice).cdOperacao = ""

                            locInventarioMaterial(locIndice).vlCustoMedio = funConverteDecimal(Convert.ToDouble(funProcuravlCustoMedioSaldo(CInt(mskcdAlmox.Text), CInt(mskcdMaterial.Text))))
                        End If

                        ' This reset runs here and then again after the loop, so a confirmed
                        ' deletion with a match resets the fields twice.
                        Call cmdLimpa_Click()

                        Exit For

                    End If

                Next

                trgInventarioMaterial.Refresh(0)

                Call cmdLimpa_Click()

            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the entry fields and puts focus on the warehouse when it is editable, otherwise on
    ''' the material. It also re-enables the operation controls and hides the delete-adjustment
    ''' button.
    ''' </summary>
    Public Sub cmdLimpa_Click()

        Try

            Call subInicializaTela()
            If mskcdAlmox.Enabled Then
                supVoltaCampo(mskcdAlmox)
            Else
                supVoltaCampo(mskcdMaterial)
            End If
            txtqtdeMaterialOperacao.Enabled = True
            cboOperacao.Enabled = True
            lblOperacao.Enabled = True
            cmdExcluiAcerto.Visible = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens lookup table 62. When a value comes back, it fills the warehouse code and sends a Tab
    ''' keystroke, so focus leaves the field as if the user had pressed Tab.
    ''' </summary>
    Public Sub mskcdAlmox_ButtonClick()

        Try

            Call funConsultaTabela(62, "", False)

            ' A null glbItemSelect means nothing was chosen, so the field keeps its current value.
            If IsNull(glbItemSelect) = False Then
                mskcdAlmox.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
