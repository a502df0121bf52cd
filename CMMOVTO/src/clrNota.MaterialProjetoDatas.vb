' Leave and Enter handlers for the header fields and item fields of a note-entry form: the
' material code, the project, the emission and movement dates, the authorization number and the
' note number. Most handlers run supValidaCampo first and then a matching Valida* function. That
' function starts at False, exits its Try on the first failed check (usually after sending focus
' back to the field) and is set to True only at its end. After a successful leave, several header
' fields are disabled. The emission-date leave enables SSTabNota only once the warehouse,
' supplier, movement date and note number are all filled. Handlers share the locMaterial,
' locMaterialLocalFisico, locAplicacaoImediata and locPedido collections with the grids, and they
' show any exception through supSMsgBox instead of rethrowing it.
Imports System.Security.Permissions
Imports System.Text
Imports [AS].Comum
Imports [AS].Comum.modMENSAGEM
Imports [AS].Comum.modPROCURA
Imports [AS].ValidadorSefaz
Imports CM.Comum
Imports Torravo.Financeiro
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6SpecialMethods
Imports VisualBasic6_Support

Partial Public Class clrNota
    Inherits SUControlador

#Region " Código do Usuário "

    ''' <summary>
    ''' Validates the typed material and loads its data from an item already in locMaterial. For
    ''' materials controlled by physical location, it adds to locMaterialLocalFisico one entry for
    ''' each location that has a balance in the current warehouse and is not listed yet.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        Try
            'Verifica se está sendo clickado o botão de Ação "Excluir"
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            ' Runs before the grid check below, so the item fields are reset even when focus is
            ' moving into trgMaterial.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                lbldaMaterial.Caption = ""
                txtsgUnidade.Caption = ""
                txtqtdeMaterial.Clear()
                txtvlPrecoUnitario.Clear()
                txtPerIPI.Clear()
                chkinDesconto.Value = 0
            End If

            ' Leaving toward the material grid skips all further validation, so the user can
            ' select an existing row without a code.
            If Me.Form.ActiveControl6 Is trgMaterial Then
                Exit Sub
            End If

            ' An empty code with at least one item already entered means material entry is
            ' finished; on Tab, focus jumps to trgProcesso on tab 2 when processes are in use,
            ' otherwise to txtvlTotalProduto on tab 3. With no items yet, the empty code goes on
            ' to ValidaCdMaterial.
            If String.IsNullOrEmpty(mskcdMaterial.Text) And UBound6(locMaterial) > 0 Then

                If glfUsaProcesso Then
                    If funPressionadoTab() Then
                        supVoltaCampoComSSTab(SSTabNota, trgProcesso, 2)
                    End If

                Else

                    If funPressionadoTab() Then
                        supVoltaCampoComSSTab(SSTabNota, txtvlTotalProduto, 3)
                    End If

                End If

                Exit Sub

            End If

            If Not ValidaCdMaterial(True) Then
                Exit Sub
            End If

            ' Nothing gives 0 for a Short; the block after the check reads locMaterial only when
            ' this value is above 0 after funVerificaDigitacaoMaterial.
            Dim ItemDigitado As Short = Nothing

            ' On rejection the quantity is cleared and focus returns to the code field on tab 1.
            If Not funVerificaDigitacaoMaterial(locMaterial, CInt(mskcdMaterial.Text), txtqtdeMaterial, 0, "", ItemDigitado) Then

                txtqtdeMaterial.Clear()
                supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1)

                Exit Sub
            End If

            'Apresenta os dados do material
            If ItemDigitado > 0 Then
                ' Copies the manufacturer, unit price, IPI percentage and discount flag from the
                ' matching entry; "S" is the only value that checks the box.
                With locMaterial(ItemDigitado)
                    mskcdFabricante.Text = .cdfabricante
                    txtvlPrecoUnitario.Text = .vlPrecoUnitario
                    txtPerIPI.Text = .perIPI
                    chkinDesconto.Checked = (.inDesconto.Value = "S")
                End With
            End If
            'Verifica se o material é controlado por LocalFisico
            If funProcurainLocalFisico(CInt(mskcdMaterial.Text)) <> 0 Then

                'Se for controlado por local Físico, busca os LocaisFísicos onde o material possui saldo.
                Dim snpSaldoLocalFisico As DAORecordset = Nothing

                ' Val turns a non-numeric warehouse text into 0, while CInt on the material text
                ' throws on non-numeric input, which ends in the Catch.
                glbSQL = "SELECT cdLocalFisicoReduzido, sldQuantidade FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & CInt(Val(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " And cdMaterial = " & CInt(mskcdMaterial.Text)

                ' If the balance query cannot be opened, focus returns to the material code and
                ' nothing is added.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, tagTipoRecordset.tagForwardOnly, glbPlataforma, snpSaldoLocalFisico) Then
                    supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1)
                    Exit Sub
                End If

                Do While Not snpSaldoLocalFisico.EOF

                    ' Reset for each balance row; the scan sets it but does not stop at the first
                    ' match.
                    Dim Existe As Boolean = False

                    ' The arrays are used from index 1, so the scan covers indexes 1 to UBound6
                    ' and a match needs the same warehouse, material and reduced location code.
                    For locIndice = 1 To UBound6(locMaterialLocalFisico)

                        If locMaterialLocalFisico(locIndice).cdAlmoxarifado = mskcdAlmoxarifado.Text And locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text And _
                           locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value.ToString Then
                            Existe = True
                        End If

                    Next

                    ' Only unseen locations are appended, so leaving the same material again adds
                    ' no duplicates. For example, with UBound6 = 2 and rows for locations A
                    ' (present) and B, only B is written, at index 3. New entries start with
                    ' current and previous quantity at zero, formatted with the quantity mask, and
                    ' keep the balance as text.
                    If Not Existe Then

                        ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico) + 1)

                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdMaterial = CInt(mskcdMaterial.Text)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdLocalFisicoReduzido = CStr(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(CInt(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value))
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).sldQuantidade = CStr(snpSaldoLocalFisico("sldQuantidade").Value)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).qtdeMaterialAnterior = Format6(0, glbMascaraQtdeMaterial.Mascara)

                    End If

                    snpSaldoLocalFisico.MoveNext()

                Loop

                snpSaldoLocalFisico.Close()

            End If

        Catch ex As Exception
            ' The error is shown and the handler ends; no item state is rolled back.
            supSMsgBox(supRetornaErroTraduzido(ex), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the project code is numerically filled, the order and requisition
    ''' fields required by the order's first item are filled, and funProcuraDsProjeto finds a
    ''' description for the code.
    ''' </summary>
    Private Function ValidaCdProjeto() As Boolean

        Dim snpItemPedido As DAORecordset = Nothing

        ValidaCdProjeto = False

        Dim str As StringBuilder = New StringBuilder

        Try

            If Not supNumericoPreenchido(mskcdProjeto) Then Exit Try

            ' Only one ITEMPEDIDO row for this warehouse and order is read. A non-blank
            ' nrRequisicao on that row makes the order, requisition and local fields mandatory.
            If locTemPedidoComRequisicao Then

                Dim valida = False
                str.Clear()

                'para não trazer outros itens sem requisição por false positive
                str.AppendLine("Select TOP 1 NrRequisicao")
                str.AppendLine("  FROM ITEMPEDIDO")
                str.AppendLine(" WHERE cdAlmoxarifado = {0}", CInt(Val(mskcdAlmoxarifado.Text)))
                str.AppendLine("   And nrPedido = {0}", fugAjustaCampoSQL(txtnrPedidoAplicacao.Text))

                If Not supCreateRecordset(str.ToString(), 0, glbDatabase, glbDataBaseODBC, tagTipoRecordset.tagForwardOnly, glbPlataforma, snpItemPedido) Then

                    supVoltaCampo(txtnrPedidoAplicacao)
                    Exit Try

                End If

                ' The Finally closes the recordset whether the read succeeds or throws; a throw
                ' still reaches the outer Catch and leaves the result False.
                Try
                    If Not snpItemPedido.EOF Then
                        If Trim(CStr(snpItemPedido("nrRequisicao").Value)) <> "" Then
                            valida = True
                        End If
                    End If
                Finally
                    snpItemPedido.Close()
                End Try

                If valida Then

                    If Not supCampoPreenchido(txtnrPedidoAplicacao) Then Exit Try
                    If Not supCampoPreenchido(txtnrRequisicao) Then Exit Try

                    ' The receipt number is mandatory only when glbinRequisicaoPendente is set.
                    If glbinRequisicaoPendente Then

                        If Not supCampoPreenchido(txtnrRecibo) Then Exit Try
                    End If

                    If Not supCampoPreenchido(mskcdLocalReduzido) Then Exit Try
                End If
            End If


            ' An empty description is the sign of an unknown project; the message is shown and
            ' focus returns to the project field.
            mskcdProjeto.Description = funProcuraDsProjeto(CInt(mskcdProjeto.Text))

            If mskcdProjeto.Description = "" Then

                supSMsgBox("Projeto não cadastrado.", SULibrary.tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconExclamation)

                supVoltaCampo(mskcdProjeto)
                Exit Try
            End If

            ValidaCdProjeto = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Function

    ''' <summary>
    ''' After the project is validated, writes the requisition, receipt, local and project data into
    ''' locAplicacaoImediata rows and refreshes trgAplicacaoImediata. It then clears and re-enables
    ''' the entry fields for the next row. Outside requisition mode it only moves focus to the
    ''' button bar.
    ''' </summary>
    Public Sub mskcdProjeto_Leave()

        Try

            If Not supValidaCampo(mskcdProjeto) Then Exit Sub

            If Not ValidaCdProjeto() Then Exit Sub

            If locTemPedidoComRequisicao Then

                ' Exists compares the order number without trimming, while the loops below compare
                ' trimmed values. When no entry for the typed order has a blank requisition, only
                ' the single row that matches both the typed order and the typed requisition is
                ' updated.
                If Not locPedido.Exists(Function(x) x.nrPedido.Equals(txtnrPedidoAplicacao.Text) And String.IsNullOrWhiteSpace(x.nrRequisicao)) Then

                    Dim locContador As Short

                    ' Exit For limits the update to the first match; only that row is selected and
                    ' redrawn.
                    For locContador = 1 To UBound6(locAplicacaoImediata)

                        'validacao - instrução SQL não informa requisição, precisando verificar a vazio (existe).
                        If Trim(locAplicacaoImediata(locContador).nrPedido) = Trim(txtnrPedidoAplicacao.Text) And _
                            Trim(locAplicacaoImediata(locContador).nrRequisicao) = Trim(txtnrRequisicao.Text) Then

                            locAplicacaoImediata(locContador).nrPedido = txtnrPedidoAplicacao.Text
                            locAplicacaoImediata(locContador).nrRequisicao = txtnrRequisicao.Text
                            ' The requisition date and the receipt date both take the movement
                            ' date.
                            locAplicacaoImediata(locContador).dtRequisicao = mskdtMovimento.FormattedText

                            locAplicacaoImediata(locContador).nrRecibo = txtnrRecibo.Text
                            locAplicacaoImediata(locContador).dtRecibo = mskdtMovimento.FormattedText

                            locAplicacaoImediata(locContador).cdLocalReduzido = mskcdLocalReduzido.Text
                            locAplicacaoImediata(locContador).dsLocal = mskcdLocalReduzido.Description

                            locAplicacaoImediata(locContador).cdProjeto = mskcdProjeto.Text
                            locAplicacaoImediata(locContador).dsProjeto = mskcdProjeto.Description

                            trgAplicacaoImediata.RowIndex = locContador
                            trgAplicacaoImediata.Refresh(locContador)

                            supVoltaCampo(txtnrPedidoAplicacao)

                            Exit For

                        End If

                    Next

                Else

                    ' Every locPedido entry with a blank requisition is filled in, not only the
                    ' typed order. For example, with orders 10 and 11 both blank, leaving the
                    ' project for order 10 updates the rows of both. Rows match by order number
                    ' alone, so any requisition already on them is overwritten.
                    For Each item In locPedido

                        If String.IsNullOrWhiteSpace(item.nrRequisicao) Then

                            For locContador = 1 To UBound6(locAplicacaoImediata)

                                If Trim(locAplicacaoImediata(locContador).nrPedido) = Trim(item.nrPedido) Then

                                    locAplicacaoImediata(locContador).nrRequisicao = txtnrRequisicao.Text
                                    locAplicacaoImediata(locContador).dtRequisicao = mskdtMovimento.FormattedText

                                    locAplicacaoImediata(locContador).nrRecibo = txtnrRecibo.Text
                                    locAplicacaoImediata(locContador).dtRecibo = mskdtMovimento.FormattedText

                                    locAplicacaoImediata(locContador).cdLocalReduzido = mskcdLocalReduzido.Text
                                    locAplicacaoImediata(locContador).dsLocal = mskcdLocalReduzido.Description

                                    locAplicacaoImediata(locContador).cdProjeto = mskcdProjeto.Text
                                    locAplicacaoImediata(locContador).dsProjeto = mskcdProjeto.Description

                                End If

                            Next

                        End If

                    Next

                    ' The row count is the highest 1-based index, and the whole grid is redrawn
                    ' from row 1 because many rows may have changed.
                    trgAplicacaoImediata.RowIndex = 1

                    trgAplicacaoImediata.Rows = UBound6(locAplicacaoImediata)

                    trgAplicacaoImediata.Refresh(0)

                    supVoltaCampo(txtnrPedidoAplicacao)

                End If

            Else

                ' Outside requisition mode the fields are not cleared, and focus goes to the
                ' button bar.
                supVoltaCampo(sbbButtonBar)
                Exit Sub

            End If

            ' Focus was already sent to the order field; clearing and re-enabling here prepares
            ' the fields for the next entry.
            txtnrPedidoAplicacao.Clear()
            txtnrRequisicao.Clear()
            txtnrRecibo.Clear()
            mskcdLocalReduzido.Clear()
            mskcdLocalReduzido.Description = ""
            mskcdProjeto.Clear()
            mskcdProjeto.Description = ""

            txtnrRecibo.Enabled = True
            txtnrRequisicao.Enabled = True
            mskcdProjeto.Enabled = True
            mskcdLocalReduzido.Enabled = True


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub


#Region "mskDtEmissao"

    ''' <summary>
    ''' Offers the movement date as the default when the emission date is still empty.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()

        Try
            If String.IsNullOrEmpty(mskdtEmissao.Text) Then

                mskdtEmissao.Text = mskdtMovimento.Text

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub

    ''' <summary>
    ''' The emission date must be a valid date. Unless immediate application is checked, it may not
    ''' be later than the movement date: an emission two days after the movement gives DateDiff6 =
    ''' -2 and is rejected.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean

        ValidaDtEmissao = False

        Try

            If Not supValidaData(mskdtEmissao, System.DBNull.Value) Then Exit Try

            If Not chkAplicacaoImediata.Checked AndAlso DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText) < 0 Then

                supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconExclamation)

                supVoltaCampo(mskdtEmissao)

                Exit Try

            End If

            ValidaDtEmissao = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Function

    ''' <summary>
    ''' Final header check. Both dates must be valid and the warehouse, supplier, movement date and
    ''' note number filled. Only then is the emission date locked, the tab control enabled on tab 0
    ''' and the material grid redrawn. A missing field leaves the emission date editable.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()

        Try

            If Not supValidaCampo(mskdtEmissao) Then Exit Sub

            If Not supValidaData(mskdtMovimento, System.DBNull.Value) Then Exit Sub

            If Not ValidaDtEmissao() Then Exit Sub


            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            If Not supCampoPreenchido(msknrNota) Then Exit Sub
            mskdtEmissao.Enabled = False
            SSTabNota.Enabled = True
            SSTabNota.Tab = 0

            trgMaterial.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub

#End Region

#Region "mskDtMovimento"
    ''' <summary>
    ''' Fails when the date is invalid, when funDataMaior reports True, or when
    ''' funVerificaDtMovimento rejects the date for the current warehouse.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        ValidaDtMovimento = False
        Try
            If Not supValidaData(mskdtMovimento, System.DBNull.Value) Then Exit Try

            If funDataMaior(mskdtMovimento) Then Exit Try

            If Not funVerificaDtMovimento(CType(mskcdAlmoxarifado.Text, Short), CDate6(mskdtMovimento.FormattedText)) Then

                supVoltaCampo(mskdtMovimento)
                Exit Try

            End If

            ValidaDtMovimento = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)
        End Try

    End Function

    ''' <summary>
    ''' Once the movement date is accepted it is locked, and its year decides glfIntegradoCP. That
    ''' flag shows or hides the liquidated-total field and the note-conference checkbox.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()

        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not ValidaDtMovimento() Then Exit Sub

            mskdtMovimento.Enabled = False

            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(mskdtMovimento.FormattedText)))

            mskVlTotalLiquidado.Visible = glfIntegradoCP

            chkConferenciaNota.Enabled = glfIntegradoCP
            chkConferenciaNota.Visible = glfIntegradoCP

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub


#End Region

#Region "mskNrAutorizacao"

    ''' <summary>
    ''' The authorization year must be valid and filled before the number is checked. An empty
    ''' number on Tab moves focus to txtnrEmpenho on tab 1.
    ''' </summary>
    Public Sub mskNrAutorizacao_Leave()

        Try

            If Not supValidaCampo(mskAnoAutorizacao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskAnoAutorizacao) Then
                Exit Sub
            End If

            If Not supValidaCampo(mskNrAutorizacao) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskNrAutorizacao.Text) Then

                If funPressionadoTab() Then

                    supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)

                End If

                Exit Sub

            End If

            ' Every later exit path, including the Catch, restores the default cursor.
            Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            clsNotaCompraService.InstrumentoContratualEhValido(glfCDUG, mskcdAlmoxarifado, txtnrPedido, _
                                    mskAnoAutorizacao, tagTipoInstrumento.tagTpAutorizacao, mskNrAutorizacao,
                                    CInt(mskcdFornecedor.Text), mskcdFornecedor.Description, CDate(mskdtMovimento.Text), enumTipoNotaCompra.PrimeiraFaseFatura, _
                                    glfIntegradoCP, locPedido)

            ' Branches on txtnrPedido as it stands after the instrument check. An empty order sets
            ' up the instrument grid with one row for each locPedido entry and disables order
            ' entry. On success it returns focus to the authorization field; if process loading
            ' fails it falls through to the common cleanup.
            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                ConfiguraGridInstrumentoContratual()
                trgPedido.Rows = locPedido.Count
                trgPedido.Refresh(0)
                txtnrPedido.Enabled = False
                glfEntradaNota = -1
                mskNrAutorizacao.Clear()

                If glfUsaProcesso AndAlso Not funCarregaProcesso(locPedido) Then

                    supSMsgBox("Processo Licitatório não Localizado.", tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconExclamation)

                Else

                    Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

                    locIncluiMaterialFornecedor = -1
                    supVoltaCampoComSSTab(SSTabNota, mskNrAutorizacao, 0)
                    Exit Sub

                End If

            Else

                ' With an order number, funNotaNrAutorizacaoLostFocus decides; on rejection focus
                ' returns to the authorization field and the rest is skipped.
                If Not modLCCM.funNotaNrAutorizacaoLostFocus(CInt(mskNrAutorizacao.Text), CShort(mskcdAlmoxarifado.Text), txtnrPedido.Text, CInt(mskcdFornecedor.Text), _
                                                        locPedido, msknrNota.Text, txtnrSerie.Text, ByVal6(mskAnoAutorizacao.Text), tagTipoInstrumento.tagTpAutorizacao, mskdtMovimento.Text, _
                                                        enumTipoNotaCompra.PrimeiraFaseFatura) Then

                    supVoltaCampoComSSTab(SSTabNota, mskNrAutorizacao, 0)
                    Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                    Exit Sub

                End If

                ' Unlike the empty-order branch, the process lookup here also requires
                ' glbinIntegradoLC.
                If (glbinIntegradoLC And glfUsaProcesso) AndAlso Not funCarregaProcesso(locPedido) Then

                    supSMsgBox("Processo Licitatório não Localizado.", tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconExclamation)

                Else

                    locIncluiMaterialFornecedor = -1

                End If

            End If

            ' Common end for both branches: clears authorization and order, redraws the order grid
            ' and moves focus to the order field on tab 0.
            mskNrAutorizacao.Clear()
            txtnrPedido.Clear()
            trgPedido.Refresh(0)
            Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)

        Catch ex As Exception
            Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call ExibeException(ex)

        End Try

    End Sub

#End Region

#Region "msknrNota"

    ''' <summary>
    ''' Only checks that the note number is filled.
    ''' </summary>
    Private Function ValidaNrNota() As Boolean

        ValidaNrNota = False

        Try
            If Not supCampoPreenchido(msknrNota) Then Exit Try

            ValidaNrNota = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Function

    Public Sub msknrNota_Leave()

        Try
            ' Normalizes the note number before validation. After clsString.GetOnlyNumbers the
            ' text is kept only if it parses as a nonzero Long. "000", or a value too large for
            ' Long, becomes empty because TryParse leaves 0 on failure. The text, not the parsed
            ' number, is written back, so leading zeros stay.
            Call New Action(Sub()
                                Dim current = msknrNota.Text
                                current = clsString.GetOnlyNumbers(current)

                                Dim number = 0L
                                Long.TryParse(current, number)

                                If number = 0L Then
                                    current = String.Empty
                                End If

                                msknrNota.Text = current

                                Return
                            End Sub).Invoke()

            ' The supplier must be filled before the note number is accepted and locked.
            If Not supValidaCampo(msknrNota) Then Exit Sub

            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

            If Not ValidaNrNota() Then Exit Sub

            msknrNota.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), tagSMsgBoxOpções.tagSMsgBoxOk + tagSMsgBoxOpções.tagSMsgBoxIconError)

        End Try

    End Sub


#End Region

#End Region

End Class
