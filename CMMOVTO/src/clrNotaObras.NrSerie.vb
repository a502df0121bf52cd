Option Strict Off
Option Explicit On

Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Partial Public Class clrNotaObras
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Looks up the note by number, series and supplier, and returns False when the lookup fails,
    ''' when the note exists but belongs to another application, or when a matching Movimento row
    ''' with operation 4 exists. On True, parRecordSet holds the NotaFiscal lookup, and it stays
    ''' open only when parSaidaCampo is True, so the caller must then close it.
    ''' </summary>
    Private Function ValidaNrSerie(ByVal parSaidaCampo As Boolean, ByRef parRecordSet As DAORecordset) As Boolean
        Dim sql As New Text.StringBuilder()

        ' The result stays False until every check passes, so an exception leaves False after the
        ' error message is shown.
        ValidaNrSerie = False

        Try

            sql.Clear()
            sql.AppendLine("SELECT *")
            sql.AppendLine("  FROM NotaFiscal")
            sql.AppendLine(" WHERE NrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Texto, False))
            ' An empty series is searched as a single space, so the same series value is used
            ' here, in the Movimento query below and in txtnrSerie_Leave.
            sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.Texto, False))
            sql.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)

            ' parRecordSet is ByRef, so the caller gets the recordset opened here; if opening
            ' fails, focus goes back to the series field.
            If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, rdOpenSnapshot, glbPlataforma, parRecordSet) Then
                supVoltaCampo(txtnrSerie)
                Return False
            End If

            ' An empty recordset means a new note, and it passes straight through to the final
            ' result.
            If Not parRecordSet.EOF Then
                ' An existing note is accepted only when inAplicacao is "O"; any other value
                ' closes the lookup, warns the user and clears the form.
                If parRecordSet("inAplicacao").Value <> "O" Then
                    parRecordSet.Close()
                    supSMsgBox("Esta nota já está cadastrada e não é de Obras e Serviços.", vbExclamation)
                    supLimpaForm(Form)
                    Return False
                Else
                    ' The same builder is reused, so it is cleared before the second query is
                    ' built.
                    sql.Clear()
                    sql.AppendLine("SELECT cdAlmoxarifado")
                    sql.AppendLine("  FROM Movimento")
                    sql.AppendLine(" WHERE cdAlmoxarifado = 0")
                    sql.AppendLine("   AND cdOperacao = 4")
                    sql.AppendLine("   AND nrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Texto, False))
                    sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.Texto, False))
                    If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, rdOpenSnapshot, glbPlataforma, snpxRef) Then
                        parRecordSet.Close()
                        supVoltaCampo(txtnrSerie)
                        Return False
                    Else
                        ' Any matching row with operation 4 blocks the note, and both recordsets
                        ' are closed before returning so none stays open.
                        If Not snpxRef.EOF Then
                            supSMsgBox("Existe devolução para esta nota. A alteração e exclusão não são permitidas.", vbExclamation)
                            snpxRef.Close()
                            parRecordSet.Close()
                            supLimpaForm(Form)
                            Return False
                        End If
                        snpxRef.Close()
                    End If

                End If
            End If

            ' The caller reads the note fields from the open recordset only when parSaidaCampo is
            ' True; otherwise it is closed here.
            If Not parSaidaCampo Then
                parRecordSet.Close()
            End If

            ValidaNrSerie = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Loads an existing note, with its items, orders and NFS-e link, into the screen, or prepares
    ''' a new one. It requires the series, note number, supplier and movement date to be valid and
    ''' filled first.
    ''' </summary>
    Public Sub txtnrSerie_Leave()
        Dim rsNotaFiscal As DAORecordset
        Dim rsItemNota As DAORecordset

        Try

            If Not supValidaCampo(txtnrSerie) Then Exit Sub
            If Not supCampoPreenchido(msknrNota) Then Exit Sub
            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

' When no note is found, the number is normalized and the lookup repeats. For example "00045"
' parses to 45, the text becomes "45" and the second pass stops because "45" equals its own parse.
' Text that does not parse becomes "0", which also ends the loop.
RETORNO:
            If Not ValidaNrSerie(True, rsNotaFiscal) Then
                Exit Sub
            End If

            If rsNotaFiscal.EOF Then
                Dim valor As Long = 0
                Long.TryParse(msknrNota.Text, valor)

                If valor.ToString <> msknrNota.Text Then
                    msknrNota.Text = valor.ToString
                    GoTo RETORNO
                End If
            End If

            ' For an existing note the user must confirm editing; declining closes the lookup and
            ' clears the screen through sbbButtonBar_Limpa.
            If Not rsNotaFiscal.EOF Then
                If supFMsgBox("Nota já digitada para este fornecedor. Deseja Alterar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                    rsNotaFiscal.Close()
                    sbbButtonBar_Limpa()
                    Exit Sub
                End If
                tabAbas.Enabled = True
                sbbButtonBar.Buttons("Exclui").Enabled = True
                sbbButtonBar.Buttons("Anexos").Enabled = True
                sbbButtonBar.Buttons("Imprime").Enabled = True

                ' These stored values are shown first, but subRecalculaTotalProduto below rebuilds
                ' the product, discount base, discount, IPI base, IPI and note totals from the
                ' items.
                mskdtMovimento.Text = rsNotaFiscal("dtMovimento").Value
                mskdtEmissao.Text = rsNotaFiscal("dtEmissao").Value
                txtvlTotalProduto.Text = rsNotaFiscal("vlTotalProduto").Value
                txtvlDesconto.Text = rsNotaFiscal("vlDesconto").Value
                txtvlIPI.Text = rsNotaFiscal("vlIPI").Value
                txtvlFrete.Text = rsNotaFiscal("vlFrete").Value
                txtvlDespesa.Text = rsNotaFiscal("vlDespesa").Value
                txtvlTotalNota.Text = rsNotaFiscal("vlTotalNota").Value
                txtvlBaseDesconto.Text = rsNotaFiscal("vlBaseDesconto").Value
                txtvlBaseIPI.Text = rsNotaFiscal("vlBaseIPI").Value
                mskcdCFOP.Text = rsNotaFiscal("cdCFOP").Value

                ' A CFOP stored as zero is shown as an empty field.
                If Val(mskcdCFOP.Text) = 0 Then
                    mskcdCFOP.Clear()
                End If

                ' Movimento rows with operation 13 for this document give the launch number, taken
                ' from the first row only. The same rows supply the items later when the note has
                ' no ItemNota rows.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL &= " AND cdOperacao = 13 "
                glbSQL &= " AND nrDocumento = """ & Replace(msknrNota.Text, """", """""") & """"
                glbSQL &= " AND nrSerie = """ & Replace(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), """", """""") & """"
                glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text


                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rdOpenSnapshot, glbPlataforma, snpMovimento) Then
                    rsNotaFiscal.Close()
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                Else
                    If Not snpMovimento.EOF Then
                        locnrLancamento = snpMovimento("nrLancamento").Value
                    End If
                End If

                'Carrega os dados na estrutura de empenho de material
                modLIBEMP.subEmpCarregaMatriz(locEmpenhoMaterial, "0", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text)

                ' Item rows are read with the same space-for-empty series rule as the lookup
                ' above.
                glbSQL = "SELECT * FROM ItemNota WHERE cdAlmoxarifado = 0"
                glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                glbSQL &= " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
                glbSQL &= " AND nrSerie = '" & Replace(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rdOpenSnapshot, glbPlataforma, rsItemNota) Then
                    rsNotaFiscal.Close()
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                End If

                'Carregar os itens da nota fiscal e não rodar o vínculo com os pedidos
                If Not rsItemNota.EOF Then
                    ' locIndice is incremented before use, so items are stored from index 1, and
                    ' each row grows locMaterial by one with its contents preserved.
                    locIndice = 0
                    While Not rsItemNota.EOF
                        locIndice += 1S
                        VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

                        ' Each item's commitment description comes from the structure that
                        ' subEmpCarregaMatriz filled just above.
                        locMaterial(locIndice).nrEmpenho = modLIBEMP.funEmpRetornaDescricaoEmpenho(rsItemNota("cdMaterial").Value, rsItemNota("qtdeMaterial").Value, locEmpenhoMaterial)
                        locMaterial(locIndice).cdMaterial = rsItemNota("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = modPROCURA.funProcuraDsProduto(rsItemNota("cdMaterial").Value, 3)
                        locMaterial(locIndice).NmUnidade = modPROCURA.funProcuraSgUnidadeMedidaMaterial(rsItemNota("cdMaterial").Value)
                        locMaterial(locIndice).qtdeMaterial = rsItemNota("qtdeMaterial").Value
                        ' qtdeMaterialGravada keeps the stored quantity next to qtdeMaterial,
                        ' which the user can later edit.
                        locMaterial(locIndice).qtdeMaterialGravada = rsItemNota("qtdeMaterial").Value
                        locMaterial(locIndice).vlPrecoUnitario = rsItemNota("vlPrecoUnitario").Value
                        ' A null IPI rate is stored as empty text.
                        locMaterial(locIndice).perIPI = If(IsNull(rsItemNota("perIPI")), "", rsItemNota("perIPI").Value)
                        ' The boolean discount flag becomes "S" or "N", the values the discount
                        ' base and discount checks test.
                        locMaterial(locIndice).inDesconto.Value = If(rsItemNota("inIncideDesconto").Value = True, "S", "N")

                        rsItemNota.MoveNext()
                    End While

                    ' The grid row count and current row are both set to the last item index.
                    trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)

                    ' Recomputing here replaces the totals loaded from NotaFiscal with values
                    ' derived from the loaded items.
                    subRecalculaTotalProduto()
                Else

                    'carrega a estrutura com os itens da requisição para serem gravados na nota fiscal
                    locIndice = 0
                    ' Without stored items, the operation 13 rows read above fill the grid, using
                    ' qtdeComprada as the quantity. No commitment description is set in this
                    ' branch.
                    While Not snpMovimento.EOF
                        locIndice += 1S
                        VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

                        'Algumas informações não podem ser carregadas no grid pq estão associadas a ele
                        locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = modPROCURA.funProcuraDsProduto(snpMovimento("cdMaterial").Value, 3)
                        locMaterial(locIndice).NmUnidade = modPROCURA.funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value)
                        locMaterial(locIndice).qtdeMaterial = snpMovimento("qtdeComprada").Value
                        locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeComprada").Value
                        locMaterial(locIndice).vlPrecoUnitario = snpMovimento("vlPrecoUnitario").Value
                        locMaterial(locIndice).perIPI = snpMovimento("perIPI").Value
                        locMaterial(locIndice).inDesconto.Value = If(snpMovimento("inIncideDesconto").Value = True, "S", "N")

                        snpMovimento.MoveNext()
                    End While

                    trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)

                    subRecalculaTotalProduto()

                End If

                ' The Movimento recordset is closed here, after both branches have read it.
                snpMovimento.Close()

                ' The delivered-item list is kept in locPedido, which ValidaQtdeMaterial later
                ' checks quantities against.
                locPedido = clsItemEntregueService.RetornaListaItensEntregues(0, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, enuTpInstrumentoContratual.Pedido)
                If locPedido.Count > 0 Then
                    ' When the first entry has no order number, the grid is set up for a
                    ' contractual instrument, glfEntradaNota is set to True and order entry is
                    ' locked.
                    If locPedido(0).nrPedido = "" Then
                        ConfiguraGridInstrumentoContratual()
                        glfEntradaNota = True
                        txtnrPedido.Enabled = False
                    End If
                    glfCodigoUnidadeGestora = locPedido(0).cdUnidadeGestora
                End If

                trgPedido.Rows = locPedido.Count
                trgPedido.RowIndex = locPedido.Count
                trgPedido.Refresh(0)
                ' Unchecking the box and clearing glfQuestionaMaterial keeps both in the state
                ' chkCarregaItens_Click would set for an unchecked box.
                chkCarregaItens.Value = vbUnchecked

                glfQuestionaMaterial = False

                ' When integration is on and orders exist, the note can only be deleted. Saving is
                ' disabled, and the early exit skips the final steps that lock the series and
                ' enable saving.
                If glbinIntegradoLC <> 0 AndAlso locPedido.Count > 0 AndAlso sbbButtonBar.Buttons("Exclui").Enabled Then

                    supSMsgBox(String.Format("A alteração de Nota Fiscal não é permitida quando existe Pedido de Compra e Integração com o {0}.", "GOVBR LC") _
                               & vbNewLine & vbNewLine _
                               & "Somente será permitida a sua exclusão.", vbExclamation)
                    txtnrPedido.Enabled = False
                    mskNrAutorizacao.Enabled = False
                    sbbButtonBar.Buttons("Grava").Enabled = False

                    Exit Sub
                End If

                ' A positive FK_NFSE links the note to an NFS-e, and its key and number are loaded
                ' into the screen.
                If rsNotaFiscal("FK_NFSE").Value > 0 Then
                    glfPKID_NFSE = rsNotaFiscal("FK_NFSE").Value
                    mskNrNFSe.Text = fugRetornaNrNFSE(rsNotaFiscal("FK_NFSE").Value)
                Else
                    'TFS 14722- Se já existir Nota Fiscal com estes dados, porém sem vínculo com a NFS-e gerada,
                    'questiona o usuário se ele deseja vincular.
                    If mskNrNFSe.Text <> "" Then

                        ' When the user confirms the link, the three statements below run in one
                        ' transaction. They link the note, mark the NFS-e as integrated with the
                        ' current user, date and time, and delete its NFSe_Critica rows. A failure
                        ' at any step rolls back and exits.
                        If supFMsgBox("A Nota Fiscal número " & msknrNota.Text & " série " & txtnrSerie.Text & _
                                      String.Format(" já se encontra cadastrada no {0}, porém a mesma não está vinculada com o Número da NFS-e informado.", "GOVBR CM") _
                                      & vbNewLine & vbNewLine _
                                      & "Deseja Vincular?", 36 + 256, 0) = 6 Then
                            supBeginTrans()

                            glbSQL = "UPDATE NOTAFISCAL SET FK_NFSE = " & glfPKID_NFSE

                            glbSQL &= " WHERE "

                            glbSQL &= " CDFORNECEDOR = " & mskcdFornecedor.Text
                            glbSQL &= " AND NRNOTA = '" & Replace(msknrNota.Text, "'", "''") & "'"
                            glbSQL &= " AND NRSERIE = '" & Replace(txtnrSerie.Text, "'", "''") & "'"

                            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, rsInformixDinamico, glbPlataforma) Then
                                supRollback()
                                Exit Sub
                            End If
                            glbSQL = "UPDATE NFSE SET FK_NFE_NFSE_SITUACAO = " & enuNFeNFSeSituacao.Integrada
                            glbSQL &= ", CD_USUARIO_PROCESSAMENTO = " & glbCdUsuario
                            glbSQL &= ", DT_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(10),GETDATE(),110)) "
                            glbSQL &= ", HR_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(8),GETDATE(),108)) "
                            glbSQL &= " WHERE PKID = " & glfPKID_NFSE

                            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, rsInformixDinamico, glbPlataforma) Then
                                supRollback()
                                Exit Sub
                            End If

                            glbSQL = "Delete from NFSe_Critica Where NFSe_Critica.FK_NFSe = " & glfPKID_NFSE

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rsInformixDinamico, glbPlataforma) Then
                                supRollback()
                                Exit Sub
                            End If

                            supCommitTrans()
                        Else
                            ' Declining the link clears both the NFS-e number and its key, so
                            ' nothing stale is linked later.
                            mskNrNFSe.Clear()
                            glfPKID_NFSE = 0
                        End If

                    End If

                End If

                rsNotaFiscal.Close()
            Else
                glbSQL = "SELECT * FROM ItemNota WHERE cdAlmoxarifado = 0"
                glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                glbSQL &= " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
                glbSQL &= " AND nrSerie = '" & Replace(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), "'", "''") & "'"

                ' Failing to read the items of a new note sends focus back to the series field.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rdOpenSnapshot, glbPlataforma, rsItemNota) Then
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                End If

                rsNotaFiscal.Close()
            End If


            ' Both branches end here, so the series is locked once a note is loaded or started,
            ' and saving is enabled.
            txtnrSerie.Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = True

            tabAbas.Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaPerIPI() As Boolean
        ValidaPerIPI = False
        Try

            ' An empty rate becomes 0, so a blank field passes the numeric check.
            If String.IsNullOrEmpty(txtPerIPI.Text) Then
                txtPerIPI.Text = 0
            End If

            If Not supNumericoPreenchido(txtPerIPI, True) Then
                Exit Function
            End If

            ValidaPerIPI = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub txtperIPI_Leave()
        Try
            ' A disabled rate field is not validated.
            If Not txtPerIPI.Enabled Then
                Exit Sub
            End If
            If Not supValidaCampo(txtPerIPI) Then
                Exit Sub
            End If

            ValidaPerIPI()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaQtdeMaterial() As Boolean
        ValidaQtdeMaterial = False
        Try

            If Not supNumericoPreenchido(txtqtdeMaterial, False) Then
                Exit Function
            End If

            ' The typed quantity is parsed with 0 as the fallback. The entry type comes from
            ' glfEntradaNota, and CShort(True) gives -1 and CShort(False) gives 0. The quantity is
            ' checked against locPedido, and a rejection returns focus to the field.
            If Not clsNotaCompraService.QuantidadeMaterialEhValido(glfCodigoUnidadeGestora, 0, enuTpInstrumentoContratual.Pedido, mskcdMaterial.Text, mskcdMaterial.Description, txtqtdeMaterial.Text.TryParseDecimal(0D), clsNotaCompraService.RetornaTipoEntradaNotaCompra(CShort(glfEntradaNota)), locPedido) Then
                supVoltaCampo(txtqtdeMaterial)
                Exit Function
            End If

            ValidaQtdeMaterial = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub txtqtdeMaterial_Leave()
        Try
            ' Without a material code there is nothing to check the quantity against, so
            ' validation is skipped.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Exit Sub
            End If

            If Not supValidaCampo(txtqtdeMaterial) Then
                Exit Sub
            End If

            ValidaQtdeMaterial()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
