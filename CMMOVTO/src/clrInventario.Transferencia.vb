' Lays out the inventory movement screen for the operation picked in cboOperacao, and moves a
' material's quantity from one physical location to another within the same warehouse.
' subMontaTela places, shows or hides the picAcerto, picTransferencia and picTransferenciaAlmox
' panels and moves and resizes trgInventarioMaterial for each operation. For the
' warehouse-transfer and current-balance cases it hands off to other routines. subTransferencia
' lowers the origin balance in SaldoLocalFisico, writes an outgoing MovimentoLocalFisico record,
' raises or creates the destination balance and writes the matching incoming record, building each
' statement in the shared glbSQL string and keeping new balances in the class fields
' locsldQuantidade and locSldValor. It returns -1 only after all these statements have run.
Imports System.Math
Imports [AS].Comum.MODRESTR
Imports CMMOVTO
Imports [AS].Comum.modXLIB

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL


Imports [AS].Comum

Imports CM.Comum
Imports CM.Comum.modMOVTO
Imports CM.Comum.modRECALC

Imports VBLibrary.VB6Methods


Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    'Declara variáveis locais

    Private Sub subMontaTela()

        ' Processes pending window messages, as VB6 DoEvents does, before the panels are
        ' rearranged.
        DoEvents6()

        Try

            'Monta Tela
            Dim locHabilita As Boolean
            ' The Enabled states of the cost and current-quantity fields are read before any panel
            ' is enabled. Outside the desktop environment, a field that started disabled can then
            ' be set disabled again after its panel has been switched on.
            Dim locHabilitaSAtu As Boolean

            'Verifica se o campo está habilitado, para tratamento de visualizar
            locHabilita = txtvlCustoMedio.Enabled
            locHabilitaSAtu = txtqtdeMaterialAtual.Enabled

            ' ListIndex values 0 to 6 each have a layout. Any other index, such as -1 when nothing
            ' is selected, matches no case and leaves the screen as it was.
            Select Case cboOperacao.ListIndex

                Case 0 '==> Acerto Positivo

                    ' Cases 0, 1 and 2 share one layout: picAcerto at left 80 and top 1770 with no
                    ' border, and the grid starting at 2110 with height 3210, so the grid's bottom
                    ' edge sits at 5320.
                    subFazSeForTipo(Of SUControls.SUPictureBox)(picAcerto, Sub(x)
                                                                              With x
                                                                                  .Left = 80
                                                                                  .Top = 1770
                                                                                  .BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
                                                                              End With
                                                                          End Sub)
                    subFazSeForTipo(Of SUControls.SUGrid)(trgInventarioMaterial, Sub(x)
                                                                                    With x
                                                                                        .Top = 2110
                                                                                        .Height = 3210
                                                                                    End With
                                                                                End Sub)
                    picAcerto.Visible = True
                    'Define campos de edição
                    picAcerto.Enabled = True
                    ' The saved Enabled states are reapplied only when supAmbienteDesktop returns
                    ' False. On the desktop the fields keep whatever state they have.
                    If supAmbienteDesktop() = False Then
                        'SUF-C1 05/06/2018
                        'Condição para verificaçao da vairguala de edição 
                        If Not (locHabilita) Then
                            txtvlCustoMedio.Enabled = False
                        End If
                        If Not (locHabilitaSAtu) Then
                            txtqtdeMaterialAtual.Enabled = False
                        End If
                        'SUF-C1 05/06/2018

                    End If
                    ' Each adjustment case sets its own label text on the operation quantity
                    ' field. This is the only visible difference between cases 0, 1 and 2.
                    txtqtdeMaterialOperacao.Caption = "Quantidade à Incluir:"
                    ' The two transfer panels are hidden and disabled, so only the adjustment
                    ' fields take input in this operation.
                    picTransferencia.Visible = False
                    picTransferencia.Enabled = False
                    picTransferenciaAlmox.Visible = False
                    picTransferenciaAlmox.Enabled = False


                ' Same placement as case 0; only the quantity caption differs.
                Case 1 '==> Acerto Negativo

                    subFazSeForTipo(Of SUControls.SUPictureBox)(picAcerto, Sub(x)
                                                                              With x
                                                                                  .Left = 80
                                                                                  .Top = 1770
                                                                                  .BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
                                                                              End With
                                                                          End Sub)
                    subFazSeForTipo(Of SUControls.SUGrid)(trgInventarioMaterial, Sub(x)
                                                                                    With x
                                                                                        .Top = 2110
                                                                                        .Height = 3210
                                                                                    End With
                                                                                End Sub)
                    picAcerto.Visible = True
                    picAcerto.Enabled = True
                    'Define campos de edição
                    If supAmbienteDesktop() = False Then
                        'SUF-C1 05/06/2018
                        'Condição para verificaçao da varguala de edição 
                        If Not (locHabilita) Then
                            txtvlCustoMedio.Enabled = False
                        End If
                        If Not (locHabilitaSAtu) Then
                            txtqtdeMaterialAtual.Enabled = False
                        End If
                        'SUF-C1 05/06/2018

                    End If
                    txtqtdeMaterialOperacao.Caption = "Quantidade à Acrescentar:"
                    picTransferencia.Visible = False
                    picTransferencia.Enabled = False
                    picTransferenciaAlmox.Visible = False
                    picTransferenciaAlmox.Enabled = False


                ' Same placement and enabling as cases 0 and 1, with its own caption.
                Case 2 '==> Baixa Operacional


                    'Tratar erro na Baixa Operacional - 05/02/2018
                    subFazSeForTipo(Of SUControls.SUPictureBox)(picAcerto, Sub(x)
                                                                              With x
                                                                                  .Left = 80
                                                                                  .Top = 1770
                                                                                  .BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
                                                                              End With
                                                                          End Sub)
                    subFazSeForTipo(Of SUControls.SUGrid)(trgInventarioMaterial, Sub(x)
                                                                                    With x
                                                                                        .Top = 2110
                                                                                        .Height = 3210
                                                                                    End With
                                                                                End Sub)
                    picAcerto.Visible = True
                    'Define campos de edição
                    picAcerto.Enabled = True
                    If supAmbienteDesktop() = False Then
                        'SUF-C1 05/06/2018
                        'Condição para verificaçao da varguala de edição 
                        If Not (locHabilita) Then
                            txtvlCustoMedio.Enabled = False
                        End If
                        If Not (locHabilitaSAtu) Then
                            txtqtdeMaterialAtual.Enabled = False
                        End If
                        'SUF-C1 05/06/2018

                    End If
                    txtqtdeMaterialOperacao.Caption = "Quantidade à Baixar:"
                    picTransferencia.Visible = False
                    picTransferencia.Enabled = False
                    picTransferenciaAlmox.Visible = False
                    picTransferenciaAlmox.Enabled = False
                    'Tratar erro na Baixa Operacional - 05/02/2018


                Case 3 '==> Transferência Local Físico

                    ' The transfer panel takes the top slot at 1770, and picAcerto is pushed down
                    ' to 2110 beneath it. The grid then starts at 2470 and shrinks to 2940, so its
                    ' bottom edge ends at 5410.
                    subFazSeForTipo(Of SUControls.SUPictureBox)(picTransferencia, Sub(x)
                                                                                     With x
                                                                                         .Left = 80
                                                                                         .Top = 1770
                                                                                         .BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
                                                                                     End With
                                                                                 End Sub)
                    subFazSeForTipo(Of SUControls.SUPictureBox)(picAcerto, Sub(x)
                                                                              With x
                                                                                  .Left = 80
                                                                                  .Top = 2110
                                                                                  .BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
                                                                              End With
                                                                          End Sub)
                    subFazSeForTipo(Of SUControls.SUGrid)(trgInventarioMaterial, Sub(x)
                                                                                    With x
                                                                                        .Top = 2470
                                                                                        .Height = 2940
                                                                                    End With
                                                                                End Sub)
                    ' Both the transfer panel and the adjustment panel are visible and enabled
                    ' together in this operation. Only the warehouse-transfer panel stays hidden.
                    picTransferencia.Visible = True
                    'Define campos de edição
                    picTransferencia.Enabled = True
                    picTransferenciaAlmox.Visible = False
                    picTransferenciaAlmox.Enabled = False
                    txtqtdeMaterialOperacao.Caption = "Quantidade à Transferir:"
                    picAcerto.Visible = True
                    picAcerto.Enabled = True
                    'Define campos de edição
                    If supAmbienteDesktop() = False Then
                        'SUF-C1 05/06/2018
                        'Condição para verificaçao da varguala de edição 
                        If Not (locHabilita) Then
                            txtvlCustoMedio.Enabled = False
                        End If
                        If Not (locHabilitaSAtu) Then
                            txtqtdeMaterialAtual.Enabled = False
                        End If
                        'SUF-C1 05/06/2018

                    End If

                ' CInt fails on empty or non-numeric material text, and the Catch below then shows
                ' the error message. funProcurainVencimento's result is compared with -1, the
                ' value VB uses for True.
                Case 4 '==> Inclusão de Dados de Vencimento

                    'Verifica se o material controla vencimento
                    If funProcurainVencimento(CInt(mskcdMaterial.Text)) = -1 Then

                        'Controla vencimento
                        picAcerto.Visible = False
                        ' With every panel hidden, the grid moves up to 1785 and grows to 3480, so
                        ' its bottom edge ends at 5265 and it fills the space the panels used.
                        picAcerto.Enabled = False
                        picTransferencia.Visible = False
                        picTransferencia.Enabled = False
                        picTransferenciaAlmox.Visible = False
                        picTransferenciaAlmox.Enabled = False
                        subFazSeForTipo(Of SUControls.SUGrid)(trgInventarioMaterial, Sub(x)
                                                                                        With x
                                                                                            .Top = 1785
                                                                                            .Height = 3480
                                                                                        End With
                                                                                    End Sub)
                    Else

                        'Não controla vencimento
                        supSMsgBox("Material não controla vencimento, operação não permitida!", vbExclamation)
                        ' After the warning, cboOperacao is passed to supVoltaCampo, and the panel
                        ' layout is left unchanged.
                        supVoltaCampo(cboOperacao)

                    End If

                ' Empty warehouse text is treated as 0. For example, "" gives 0 and leads to
                ' subMontaTelaTransferenciaAlmoxarifado, while "3" compares as 3 and leads to
                ' subMontaTelaSaldoAtual. Non-numeric text fails the comparison and is caught
                ' below.
                Case 5 '==> Transferência Almoxarifado

                    'Sub-item 2.4.2.3 do documento do Inventário
                    'Tratamento para Transferência por Almoxarifado

                    'Verifica se é Transferência depois de entrar  'Verifica se há mais de um almoxarifado que administra o contrato
                    If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then
                        subMontaTelaTransferenciaAlmoxarifado()
                    Else
                        subMontaTelaSaldoAtual()
                    End If


                ' Operation 6 always shows the current-balance screen, whatever warehouse is
                ' filled in.
                Case 6

                    subMontaTelaSaldoAtual()

            End Select

        Catch erro As Exception

            ' Any exception from the layout steps is shown as a critical message through
            ' supRetornaErroTraduzido. Panels already moved before the failure keep their new
            ' positions.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    'Função responsável por fazer as transferências entre locais fisícos
    Private Function subTransferencia(ByVal pcdAlmoxarifado As Short, ByVal pcdMaterial As Integer, ByVal pcdLocalFisicoOrigem As Integer,
                                       ByVal pcdLocalFisicoDestino As Integer, ByVal pQtdeOperacao As String,
                                       ByRef pvlCustoMedio As Decimal) As Short

        ' One recordset variable is reused, first for the origin row and then for the destination
        ' row. It is closed between the two uses.
        Dim rsSaldoLocal As VBLibrary.DAORecordset

        On Error GoTo trata_erro1
        On Error GoTo trata_erro

        'Lê o saldo do local físico de origem
        glbSQL = "SELECT * FROM SaldoLocalFisico "
        glbSQL = glbSQL & " WHERE cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " And cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " And cdLocalFisicoReduzido = " & pcdLocalFisicoOrigem
        ' The origin balance row is opened as a Dynaset. If opening fails, the function exits with
        ' its default Short value 0, which callers cannot mistake for the -1 success value.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, rsSaldoLocal) Then
            Exit Function
        End If

        ' A missing origin row is the only failure path that calls supRollback and shows a
        ' message. The other early exits just leave with 0.
        If rsSaldoLocal.EOF Then
            supRollback()
            supSMsgBox("Erro de Leitura na tabela Saldo Local Físico.", vbExclamation)
            rsSaldoLocal.Close()
            Exit Function
        End If

        ' The new origin quantity is the stored balance minus the operation quantity, rounded to
        ' the quantity mask. For example, 10 minus "3" gives 7, and with a cost of 2.5 the next
        ' line gives a value of 17.50. Nothing compares the result with zero, so a larger
        ' operation quantity is stored as a negative balance.
        locsldQuantidade = CDec(Format6(rsSaldoLocal("sldQuantidade").Value - pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        ' The balance value is recomputed from the new quantity times the cost passed in; the
        ' row's stored sldValor is not used. Values are rounded to two decimals.
        locSldValor = CDec(Format6(locsldQuantidade * pvlCustoMedio, "0.00", 0, 0))

        'Atualiza o saldo do local físico de origem
        glbSQL = "UPDATE SaldoLocalFisico SET "
        ' Numbers are converted to the American number format before being concatenated into the
        ' SQL text.
        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(CDbl(locSldValor))
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " And cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " And cdLocalFisicoReduzido = " & pcdLocalFisicoOrigem
        ' The Execute recordset type runs the UPDATE without returning rows. On failure the origin
        ' recordset is closed and 0 is returned.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Execute, glbPlataforma) Then
            rsSaldoLocal.Close()
            Exit Function
        End If

        ' Closed here so the same variable can be reopened on the destination row.
        rsSaldoLocal.Close()

        'Registra a saída no local físico de origem
        Dim locnrLancamento As Integer = funProcuraProximoLancamento()
        ' The cost is converted through funConverteDecimal and stored back into the ByRef
        ' parameter, so the caller sees the converted value. The origin balance value was already
        ' computed with the unconverted cost, while the destination value and both movement
        ' records use this converted one.
        pvlCustoMedio = funConverteDecimal(CDbl(pvlCustoMedio))

        ' The outgoing record has an entry quantity of 0 and an exit quantity equal to the
        ' operation quantity. It records the origin's new balance and a launch number taken just
        ' above.
        glbSQL = "INSERT INTO MovimentoLocalFisico ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCusto) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisicoOrigem
        ' The movement date comes from mskdtFinal. It is formatted month/day/year inside #
        ' delimiters, and in VB6 Format "mm" outside a time context means month.
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & locnrLancamento
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(pvlCustoMedio))
        glbSQL = glbSQL & ")"
        ' From here on, a failed statement returns 0 without supRollback, after the origin balance
        ' has already been updated.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Execute, glbPlataforma) Then
            Exit Function
        End If

        'Lê o saldo do local físico de destino
        glbSQL = "SELECT * FROM SaldoLocalFisico "
        glbSQL = glbSQL & " WHERE cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " And cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " And cdLocalFisicoReduzido = " & pcdLocalFisicoDestino
        ' Reopens the shared recordset variable on the destination location for the same material
        ' and warehouse.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, rsSaldoLocal) Then
            Exit Function
        End If

        ' A missing destination row means the material has no balance there yet, so a row is
        ' inserted. Its quantity equals the operation quantity and its value is quantity times
        ' cost to two decimals; for example, "3" at 2.5 gives 3 and 7.50.
        If rsSaldoLocal.EOF Then

            'Inclui o saldo do local físico de destino
            locsldQuantidade = CDec(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            glbSQL = "INSERT INTO SaldoLocalFisico ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
            glbSQL = glbSQL & "sldQuantidade, "
            glbSQL = glbSQL & "sldValor) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & pcdAlmoxarifado
            glbSQL = glbSQL & ", " & pcdMaterial
            glbSQL = glbSQL & ", " & pcdLocalFisicoDestino
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao) * pvlCustoMedio, "0.00", 0, 0))
            glbSQL = glbSQL & ")"

        Else

            'Atualiza o saldo do local físico de destino
            locsldQuantidade = CDec(Format6(rsSaldoLocal("sldQuantidade").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            ' With an existing row, the new destination quantity is the stored balance plus the
            ' operation quantity. For example, 4 plus 3 gives 7, and 7 times 2.5 gives a value of
            ' 17.50; the stored sldValor is replaced, not added to.
            glbSQL = "UPDATE SaldoLocalFisico SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(CDbl(locsldQuantidade))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade * pvlCustoMedio, "0.00", 0, 0))
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdMaterial = " & pcdMaterial
            glbSQL = glbSQL & " And cdAlmoxarifado = " & pcdAlmoxarifado
            glbSQL = glbSQL & " And cdLocalFisicoReduzido = " & pcdLocalFisicoDestino

        End If

        ' A single Execute runs whichever INSERT or UPDATE was left in glbSQL by the branch above.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Execute, glbPlataforma) Then
            Exit Function
        End If

        ' The destination recordset is closed only after the insert or update succeeds. On the
        ' failure exit just above it stays open.
        rsSaldoLocal.Close()

        'Registra a entrada no local físico de destino
        locnrLancamento = funProcuraProximoLancamento()

        ' The incoming record mirrors the outgoing one: the entry quantity is the operation
        ' quantity, the exit quantity is 0, and it records the destination's new balance. A second
        ' call to funProcuraProximoLancamento supplies this record's own launch number.
        glbSQL = "INSERT INTO MovimentoLocalFisico ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCusto) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisicoDestino
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(locsldQuantidade))
        glbSQL = glbSQL & ", " & locnrLancamento
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(pvlCustoMedio))
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Execute, glbPlataforma) Then
            Exit Function
        End If

        ' -1 is the success value. Every earlier exit leaves the Short result at 0.
        subTransferencia = -1

        Exit Function

trata_erro:

        ' supVerificaErro decides what happens next. A result of 1 retries the statement that
        ' raised the error, and the retry repeats for as long as the same answer comes back. A
        ' result of 2 clears the form and returns 0, and any other result returns 0 straight away.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                supLimpaForm(MyBase.Form)
                Exit Function

            Case Else
                Exit Function


        End Select


        Exit Function
trata_erro1:

        ' Shows the translated error as a critical message, then leaves with the result still 0.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function
        Resume

    End Function

End Class
