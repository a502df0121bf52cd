' When the document-number field is left, the number is checked against saved outgoing transfers
' from the current warehouse. A match loads that transfer read-only: materials, destination
' physical locations, linked request and future-transfer status, with reversal allowed or blocked.
' A new number gets the movement year appended when needed and is format-checked instead. The
' fields that must be filled first and the loop that reruns the lookup after the year is appended
' set the order of steps. The code fills the class-level locMaterial, locIndice,
' locTranLocalFisico and locBloqueado state, which the grid and later actions use.
Imports CM.Comum
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports [AS].Framework
Imports CM.Comum.modCMLIB
Imports [AS].ValidadorSEFAZ

Partial Public Class clrTransferencia
    Inherits SUControlador



#Region " Acesso aos Controles do ViewModel "

#End Region

#Region "Eventos"


    Public Sub txtnrDocumento_Leave()

        Dim varTrans As clsTransferenciaAlmoxarifado

        Dim locrecMovimento As DAORecordset
        Dim locRecLocal As DAORecordset
        Dim locRecSolicitacao As DAORecordset
        Dim locRecRecebimento As DAORecordset

        Try

            ' The transfer object is only used to read the note of an existing transfer.
            varTrans = New clsTransferenciaAlmoxarifado

            If Not supValidaCampo(txtnrDocumento) Then Exit Sub

            ' Warehouse and movement date must be filled first, because the lookup filters by
            ' warehouse and the year suffix comes from the date; otherwise the typed number is
            ' discarded.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then

                Call txtnrDocumento.Clear()
                Exit Sub
            End If

            If Not supCampoPreenchido(mskdtMovimento) Then

                Call txtnrDocumento.Clear()
                Exit Sub
            End If

            ' The loop body runs at most twice: once with the number as typed, and once more after
            ' the year is appended through Continue Do. Every other path leaves the loop or the
            ' method.
            Do While True

                ' An empty number ends the loop without a lookup, but the field is still disabled
                ' and the blocking check below still runs.
                If Trim(txtnrDocumento.Text) = "" Then

                    Exit Do

                End If

                '    Pesquisar numero de documento de transferencia

                glbSQL = "SELECT M.dtMovimento, M.dtEmissao, M.vlCustoMedio, M.ID_TRANSFERENCIA_ALMOXARIFADO, "
                ' This fetches operation-5 movement rows for this document and origin warehouse,
                ' joined to product and unit so each row can fill a grid line. Embedded double
                ' quotes are doubled because the literal is wrapped in double quotes.
                glbSQL = glbSQL & " M.cdMaterial, M.cdAlmoxarifadoDestino, M.cdAlmoxarifadoOrigem, M.sldQuantidade, M.qtdeTransferida,"
                glbSQL = glbSQL & " P.daMaterial, P.inControleLocalFisico , P.inControleVencimento, UN.sgUnidadeMedida as dsUnidadeMedida "
                glbSQL = glbSQL & " FROM Movimento M INNER JOIN PRODUTO P"
                glbSQL = glbSQL & "    ON P.cdMaterial = M.cdMaterial"
                glbSQL = glbSQL & " INNER JOIN UNIDADEMEDIDA UN"
                glbSQL = glbSQL & "    ON UN.cdUnidadeMedida = P.cdUnidadeMedida"
                glbSQL = glbSQL & " AND cdOperacao = 5 "
                glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(txtnrDocumento.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & fugAjustaCampoSQL(Val(mskcdAlmoxarifado.Text), enuContainerDataType.ctdtTypeNumeric, False)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rstForwardOnly, glbPlataforma, locrecMovimento) Then
                    supVoltaCampo(txtnrDocumento)
                    Exit Sub

                End If

                ' Any row means the document already exists, so the screen switches to view and
                ' reversal mode instead of entry.
                If Not locrecMovimento.EOF Then

                    '    Documento já cadastrado
                    supSMsgBox("Documento já cadastrado. Alteração não permitida.", vbExclamation + vbOKOnly)
                    ' The grid layout changes for viewing: column 4 is hidden, column 2 is
                    ' narrowed and column 1 is locked.
                    trgMaterial.Column(4).Visible = False
                    trgMaterial.Column(2).Width = 41
                    trgMaterial.Column(1).Editable = False

                    mskcdAlmoxarifadoDestino.Text = locrecMovimento("cdAlmoxarifadoDestino").Value

                    mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(CType(mskcdAlmoxarifadoDestino.Text, Short))

                    mskdtMovimento.Text = locrecMovimento("dtMovimento").Value
                    mskdtEmissao.Text = locrecMovimento("dtEmissao").Value

                    ' locMaterial is rebuilt as 1-based with slot 0 unused. Each row grows the
                    ' upper bound by one and locIndice fills the new slot, so three rows leave
                    ' UBound and locIndice both at 3.
                    locIndice = 0

                    Redim6(locMaterial, 0, 0)
                    trgMaterial.Rows = 0
                    trgMaterial.Refresh(0)

                    ' The note is loaded only when the movement carries a transfer id; Inicializa
                    ' loads that transfer so its observation text can fill the note field.
                    If varTrans.EOF AndAlso Not modRotinas.IsNull(locrecMovimento("id_transferencia_almoxarifado")) Then
                        varTrans.Inicializa(locrecMovimento("id_transferencia_almoxarifado").Value)
                        txtObservacao.Text = varTrans.DS_OBSERVACAO_TRANSFERENCIA
                    End If

                    While Not locrecMovimento.EOF
                        locIndice += 1
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                        locMaterial(locIndice).cdMaterial = locrecMovimento("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = locrecMovimento("daMaterial").Value
                        locMaterial(locIndice).NmUnidade = locrecMovimento("dsUnidadeMedida").Value
                        locMaterial(locIndice).qtdeMaterialGravada = locrecMovimento("sldQuantidade").Value
                        locMaterial(locIndice).qtdeMaterial = locrecMovimento("qtdeTransferida").Value
                        locMaterial(locIndice).vlCustoMedio = locrecMovimento("vlCustoMedio").Value
                        locMaterial(locIndice).inControleLocalFisico = locrecMovimento("inControleLocalFisico").Value
                        locMaterial(locIndice).inControleVencimento = locrecMovimento("inControleVencimento").Value
                        locrecMovimento.MoveNext()
                    End While

                    ' The matching operation-6 entries on the destination side are read with their
                    ' physical-location quantities. They are ordered so each warehouse and
                    ' material has its locations grouped together.
                    glbSQL = "select M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido, MLF.qtdeEntrada "
                    glbSQL = glbSQL & " from Movimento M "
                    glbSQL = glbSQL & " inner join MovimentoLocalFisico MLF on (MLF.cdAlmoxarifado = M.cdAlmoxarifado"
                    glbSQL = glbSQL & "                                     and MLF.cdMaterial = M.cdMaterial"
                    glbSQL = glbSQL & "                                     and MLF.nrLancamento = M.nrLancamento"
                    glbSQL = glbSQL & "                                     and MLF.dtMovimento = M.dtMovimento)"
                    glbSQL = glbSQL & " where M.cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & "   and M.cdAlmoxarifadoDestino = " & mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & "   and M.nrDocumento = " & Chr(34) & Replace(txtnrDocumento.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & "   and M.cdOperacao = 6"
                    glbSQL = glbSQL & " order by M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rstForwardOnly, glbPlataforma, locRecLocal) Then
                        supVoltaCampo(txtnrDocumento)
                        Exit Sub
                    End If
                    ' The same slot-0-unused pattern is used here: each row is written at the new
                    ' upper bound after the array grows.
                    ReDim locTranLocalFisico(0)
                    While Not locRecLocal.EOF
                        ReDim Preserve locTranLocalFisico(0 To UBound6(locTranLocalFisico, 1) + 1)
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = locRecLocal("cdAlmoxarifado").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdMaterial = locRecLocal("cdMaterial").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = locRecLocal("cdLocalFisicoReduzido").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).qtdeMaterial = locRecLocal("qtdeEntrada").Value
                        locRecLocal.MoveNext()
                    End While
                    locRecLocal.Close()

                    ' The request is matched with the destination as requester and the origin as
                    ' the requested warehouse. Only the first row's number is shown.
                    glbSQL = "Select * from SolicitacaoTransferencia where nrTransfEnvio = " & Chr(34) & Replace(txtnrDocumento.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & " and cdAlmoxarifadoSolicitante = " & mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & " and cdAlmoxarifadoSolicitado = " & mskcdAlmoxarifado.Text

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rstForwardOnly, glbPlataforma, locRecSolicitacao) Then
                        Exit Sub
                    End If

                    If Not locRecSolicitacao.EOF Then

                        mskSolicitacao.Text = locRecSolicitacao("nrSolicitacao").Value

                    End If
                    locRecSolicitacao.Close()
                    ' This query uses single quotes, so apostrophes are doubled instead. It reuses
                    ' locrecMovimento, which is why that variable is closed after the loop.
                    glbSQL = "SELECT * FROM TransferenciaFuturaEnvio WHERE nrTransfEnvio = '" & Replace(txtnrDocumento.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rstForwardOnly, glbPlataforma, locrecMovimento) Then
                        supVoltaCampo(txtnrDocumento)
                        Exit Sub
                    End If
                    ' Reversal starts enabled and is switched off below only if the future
                    ' transfer has already been received.
                    sbbButtonBar.Buttons("Estorna").Enabled = True

                    ' No future-transfer record means the transfer was immediate.
                    If locrecMovimento.EOF Then
                        optImediata.Value = True
                    Else
                        optFutura.Value = True
                        ' For a future transfer, the destination is taken again from the
                        ' future-transfer record and overrides the one read from the movement.
                        mskcdAlmoxarifadoDestino.Text = locrecMovimento("cdAlmoxarifadoDestino").Value
                        mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(CType(mskcdAlmoxarifadoDestino.Text, Short))

                        glbSQL = "SELECT * FROM TRANSFERENCIAFUTURARECEBIMENTO"
                        glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND NRTRANSFENVIO = '" & Replace(txtnrDocumento.Text, "'", "''") & "'"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rstForwardOnly, glbPlataforma, locRecRecebimento) Then
                            Exit Sub
                        End If

                        ' Any receipt row for this origin and document blocks reversal, and the
                        ' user is told why.
                        If Not locRecRecebimento.EOF Then

                            sbbButtonBar.Buttons("Estorna").Enabled = False
                            supSMsgBox("Estorno não permitido. Já existe recebimento para esta transferência.", vbExclamation + vbOKOnly)

                        End If

                        locRecRecebimento.Close()

                    End If

                    ' A loaded transfer cannot be re-linked to a request or have its transfer mode
                    ' changed.
                    cmdComTransferencia.Enabled = False
                    cmdSemTransferencia.Enabled = False
                    mskSolicitacao.Enabled = False

                    ' On the desktop, disabling these two fields is queued with BeginInvoke so it
                    ' runs on the form's thread after the current event finishes. In other
                    ' environments it is applied at once.
                    If supAmbienteDesktop() Then
                        Me.Form.BeginInvoke(New MethodInvoker(
                                        Sub()
                                            mskdtEmissao.Enabled = False
                                            mskcdAlmoxarifadoDestino.Enabled = False
                                        End Sub))
                    Else
                        mskdtEmissao.Enabled = False
                        mskcdAlmoxarifadoDestino.Enabled = False
                    End If

                    ' The row count equals the upper bound because slot 0 is unused, and the
                    ' cursor moves to the last material.
                    trgMaterial.Rows = UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)

                    ' An existing transfer can be printed but not saved again.
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar.Buttons("Grava").Enabled = False

                    trgMaterial.Editable = False

                    Exit Do

                End If

                ' In non-general mode, a positive number with no "/" gets the movement year
                ' appended: "123" becomes "123/" plus the four-digit year of the movement date.
                ' Val stops at the first non-digit, so "12/…" still counts as positive. A number
                ' already containing "/" is left unchanged.
                If Val(txtnrDocumento.Text) > 0 Then
                    If Not glbinTransferenciaGeral Then
                        If InStr(txtnrDocumento.Text, "/") Then

                        Else
                            ' Numbers longer than 10 characters with no year are rejected rather
                            ' than extended.
                            If Len6(txtnrDocumento.Text) > 10 Then

                                supSMsgBox("Ano obrigatório neste campo", vbExclamation + vbOKOnly)
                                supVoltaCampo(txtnrDocumento)
                                Exit Sub

                            Else
                                txtnrDocumento.Text = txtnrDocumento.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                                ' The lookup is rerun with the suffixed number, so an existing
                                ' transfer saved with its year is still found.
                                Continue Do
                            End If

                        End If
                    End If

                End If

                ' This final format check depends on the general-transfer flag; a failure returns
                ' focus to the field.
                If Not funConsisteCampoNumeracaoAno(txtnrDocumento.Text, glbinTransferenciaGeral) Then

                    supVoltaCampo(txtnrDocumento)
                    Exit Sub

                End If

                Exit Do

            Loop

            ' This closes the last forward-only recordset opened in the loop, if any was opened.
            If Not locrecMovimento Is Nothing Then locrecMovimento.Close()

            ' Once accepted, the number can no longer be edited, so the loaded or new transfer
            ' stays tied to it.
            txtnrDocumento.Enabled = False

            ' If the movement date is blocked for this warehouse, locBloqueado is set, saving and
            ' reversal are disabled, and the grid is redrawn.
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText), True) Then
                locBloqueado = True

                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Estorna").Enabled = False

                trgMaterial.Refresh(0)
            End If

            varTrans = Nothing

        Catch ex As Exception

            ' Any exception is shown as a translated message. Controls keep whatever state they
            ' had reached when it was raised.
            supSMsgBox(supRetornaErroTraduzido(ex, True), vbOKOnly + vbCritical)

        End Try

    End Sub


#End Region


End Class
