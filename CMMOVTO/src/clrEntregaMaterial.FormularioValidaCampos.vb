' Drives a material-delivery form: receipt printing, resetting the form, the load/paint/unload
' lifecycle, header-field validation, and the material-code field's entry behaviour. Form_Load
' sets locPrimeiraVez so that the first Form_Paint calls supLimpaForm. Leaving the warehouse field
' runs ValidaCdAlmoxarifado and then unlocks the requisition and date fields. While
' sbbButtonBar_Limpa runs, glfLimpa is True, which makes mskcdMaterial_Enter skip its lookup. Each
' handler catches its own exceptions and reports them through supSMsgBox or supTrataErro instead
' of passing them on.
Imports VB = Microsoft.VisualBasic
Imports System.Math

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.frmSUPesquisa
Imports SULibrary.frmSUImprime

Imports SUControls.SUCommandButton
Imports SUControls.SULabel
Imports SUControls.SUTextBox
Imports SUControls.SUOptionGroup
Imports SUControls.SUPictureBox
Imports SUControls.SUFrame
Imports SUControls.SUMask
Imports SUControls.SUCombo
Imports SUControls.SUCheckBox
Imports SUControls.SUGrid
Imports SUControls.SUTree
Imports SUControls.SUImage
Imports SUControls.SUButtonBar
Imports SUControls.SUProgressBar
Imports SUControls.SUUpDown

Imports System.Runtime.InteropServices

Imports VBLibrary
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMPRC
Imports CM.Comum.modRELATVAR
Imports [AS].Comum.modPERMISSAOACESSO
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modMENSAGEM
Imports [AS].Comum.modPROCURA
Imports [AS].Comum
Imports CM.Comum.modCMFD

Partial Public Class clrEntregaMaterial
	Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Chooses the print path from glbinImprimeRecibo. If the value matches neither ClasseLocal nor
    ''' FD_Atend, nothing is printed.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Try

            If glbinImprimeRecibo = TipoImpressaoMovimento.ClasseLocal Then

                ' Checked boxes become -1 (VB True) and unchecked ones become 0, so glbImpClasse
                ' and glbImpLocal hold Boolean-style values.
                glbImpClasse = If(chkClasse.Value <> 0, -1, 0)
                glbImpLocal = If(chkLocal.Value <> 0, -1, 0)

                ' The mapping is inverted: a checked ordering box (1) gives 0, and an unchecked
                ' one gives -1.
                glbPorCodigo = If(chkOrdena.Value = 1, 0, -1)

                subImprimeVariavel("E", _
                                   glbcdRecibo, _
                                   mskcdAlmoxarifado.Text, _
                                   txtnrRecibo.Text, _
                                   txtnrRecibo.Text, _
                                   txtnrRecibo.Text, _
                                   String.Empty, _
                                   String.Empty, _
                                   Year(mskdtMovimento.FormattedText), _
                                   True, _
                                   "")

            ElseIf glbinImprimeRecibo = TipoImpressaoMovimento.FD_Atend Then
                ' Unlike the ClasseLocal branch, this branch stores the raw checkbox value, so
                ' glbPorCodigo is 0 or 1 here.
                glbPorCodigo = chkOrdena.Value
                funFDImprimeRecibo(txtnrRecibo.Text, _
                                   mskcdAlmoxarifado.Text, _
                                   False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

	''' <summary>
	''' Returns the form to its starting state: only the warehouse field is editable, all grid and
	''' detail arrays are emptied, and the save, reverse and print buttons are disabled.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()

		Try

            Me.trgMaterial.Column(6).Visible = False
            ' Stays True during the reset so that mskcdMaterial_Enter, which may fire while fields
            ' are cleared and focus moves, does not run its requisition query.
            glfLimpa = True

            Me.mskcdMaterial.Enabled = True
            Me.lblDsUnidade.Enabled = True
            Me.Label11.Enabled = True
            Me.txtqtdeFornecida.Enabled = True

            Me.chkZerarSaldoRemanescente.Visible = False
            ' The info button follows the checkbox's visibility, so both are hidden after a reset.
            Me.ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible


            Me.chkClasse.Value = 0
            Me.chkLocal.Value = 0
            Me.chkOrdena.Value = 0
            Me.chkCarregaItens.Value = 1
            Me.chkZerarSaldoRemanescente.Value = 0

            ' Write permission for cancelling a pending balance is checked only when access to
            ' that menu is granted; otherwise the flag is False.
            If Not funVerificaPermissaoAcesso("mnuAltReqPen", False) Then
                glfPossuiPermissaoCancelarSaldoPendente = False
            Else
                glfPossuiPermissaoCancelarSaldoPendente = funVerificaPermissaoGravacao("mnuAltReqPen", False)
            End If

            ' The quantity and average-cost fields are re-enabled only when integration is on;
            ' otherwise they keep their current enabled state.
            If glfIntegradoCP Then
                Me.txtqtdeEntregar.Enabled = True
                Me.txtvlCustoMedio.Enabled = True
            End If

            chkOrdena.Value = 0
            chkCarregaItens.Enabled = True

            mskdtMovimento.Clear()
            ' Any nonzero default warehouse code counts as True here and prefills the field; a
            ' zero value leaves it empty.
            If glbcdAlmoxarifadoPadrao Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If
            locBloqueado = 0
            Me.chkClasse.Value = 0
            glbImpClasse = 0
            Me.chkLocal.Value = 0
            glbImpLocal = 0
            lbldsAlmoxarifado.Caption = ""
            txtnrRequisicao.Clear()
            mskdtRequisicao.Clear()
            txtnrRecibo.Clear()
            mskdtEmissao.Clear()
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdeFornecida.Text = 0
            txtqtdeFornecida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraSaldoMaterial)
            txtvlCustoMedio.Clear()
            txtqtdeEntregar.Text = 0
            txtqtdeEntregar.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraSaldoMaterial)
            txtsldQuantidade.Text = 0
            txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraSaldoMaterial)
            trgMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeMaterial)
            lblDsObservacao.Caption = ""
            lblDsOrgaoReq.Caption = ""
            ' ReDim to index 0 leaves a single slot, so UBound is 0. mskcdMaterial_Enter reads
            ' UBound(locMaterial) = 0 as meaning no items are loaded.
            ReDim glbLoteMaterial(0)
            ReDim locMaterialVencimento(0)
            ReDim locMaterialDeletado(0)
            ReDim glbLocalFisico(0)
            ReDim locMaterialLocalFisico(0)
            ReDim locMaterial(0)
            ReDim glbLoteLocal(0)
            ReDim locLoteLocal(0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            Me.sbbButtonBar.Buttons.Item("Grava").Enabled = False
            Me.sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            Me.sbbButtonBar.Buttons.Item("Imprime").Enabled = False
            ' The date, requisition, receipt and emission fields stay disabled until
            ' mskcdAlmoxarifado_Leave accepts a warehouse.
            Me.mskdtMovimento.Enabled = False
            Me.mskcdAlmoxarifado.Enabled = True
            Me.txtnrRequisicao.Enabled = False
            Me.txtnrRequisicaoEntregue.Enabled = True
            Me.txtnrRecibo.Enabled = False
            Me.mskdtEmissao.Enabled = False
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Me.picResto.Enabled = False
            supVoltaCampo(mskcdAlmoxarifado)

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try
        ' Placed outside the Try, so the flag is cleared even when the reset throws.
        glfLimpa = False

	End Sub

	''' <summary>
	''' Only sets up state and appearance. The actual clearing is deferred to the first paint.
	''' </summary>
	Public Sub Form_Load()

		Try
            glfLimpa = False

            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub Form_Paint()

		Try

			If locPrimeiraVez = True Then
				' Setting the flag to 0 (False) makes every later paint skip supLimpaForm.
				locPrimeiraVez = 0
				supLimpaForm(Me.Form)
			End If

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	''' <summary>
	''' Closes each recordset that is still assigned. If one Close throws, the remaining ones are
	''' skipped and the error goes to supTrataErro.
	''' </summary>
	Public Sub Form_Unload(ByRef Cancel As Short)

		Try
			If Not snpxRef Is Nothing Then
				snpxRef.Close()
			End If
			If Not snpMovimento Is Nothing Then
				snpMovimento.Close()
			End If
			If Not snpSaldoLocalFisico Is Nothing Then
				snpSaldoLocalFisico.Close()
			End If
			If Not snpMaterialVencimento Is Nothing Then
				snpMaterialVencimento.Close()
			End If
			If Not snpMovimentoVencimento Is Nothing Then
				snpMovimentoVencimento.Close()
			End If
			If Not snpMovimentoLocalFisico Is Nothing Then
				snpMovimentoLocalFisico.Close()
			End If
			If Not snpRecibo Is Nothing Then
				snpRecibo.Close()
			End If
			If Not SnpRequisicao Is Nothing Then
				SnpRequisicao.Close()
			End If
		Catch e As Exception

			supTrataErro(Err, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Runs the header checks in a fixed order and stops at the first failure. It returns True only
	''' when all four pass; an exception also leaves the result False.
	''' </summary>
	Private Function ValidaCampos() As Boolean

		ValidaCampos = False

		Try

			If Not ValidaCdAlmoxarifado Then
				Exit Function
			End If

			If Not ValidaDtMovimento Then
				Exit Function
			End If

			If Not ValidaNrRequisicao(False) Then
				Exit Function
			End If

			If Not ValidaDtEmissao Then
				Exit Function
			End If

			ValidaCampos = True

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Function

	''' <summary>
	''' Checks run in order: the field is filled, the warehouse is not under inventory, a
	''' description exists, the user has access, and it is not a transfer warehouse. Only the
	''' description and access failures show a message here; the others just return focus to the
	''' field.
	''' </summary>
	Private Function ValidaCdAlmoxarifado() As Boolean

		ValidaCdAlmoxarifado = False

		Try

			If Not supCampoPreenchido(mskcdAlmoxarifado) Then
				Exit Function
			End If

			If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
				supVoltaCampo(Me.mskcdAlmoxarifado)
				Exit Function
			End If

			' Side effect: the description label is filled even when a later check fails. An empty
			' description is treated as an unregistered warehouse.
			lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

			If lbldsAlmoxarifado.Caption = "" Then
				supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Function
			End If

			If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
				supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Function
			End If

			If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
				supVoltaCampo(Me.mskcdAlmoxarifado)
				Exit Function
			End If

			ValidaCdAlmoxarifado = True

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Function

	''' <summary>
	''' Accepting a warehouse locks its field and opens the rest of the header, so the warehouse
	''' cannot change until the form is reset.
	''' </summary>
	Public Sub mskcdAlmoxarifado_Leave()

		Try

			If Not supValidaCampo(mskcdAlmoxarifado) Then
				Exit Sub
			End If

			' When focus moves to the load-items checkbox with an empty field (Val of "" is 0),
			' validation is skipped so the user can toggle the checkbox without an error.
			If (Me.Form.ActiveControl6 Is chkCarregaItens And Val(mskcdAlmoxarifado.Text) = 0) Then
				Exit Sub
			End If

			If Not ValidaCdAlmoxarifado() Then
				Exit Sub
			End If

            mskcdAlmoxarifado.Enabled = False
            txtnrRequisicao.Enabled = True
            txtnrRequisicaoEntregue.Enabled = True
            mskdtEmissao.Enabled = True
            mskdtMovimento.Enabled = True
            ' The movement date is proposed from the warehouse, and focus then moves to that date
            ' for confirmation.
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
			supVoltaCampo(Me.mskdtMovimento)

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	''' <summary>
	''' Autofills the material code when the requisition has exactly one material. This happens only
	''' outside a reset, while reversal is disabled, with no items loaded, and with a warehouse
	''' entered.
	''' </summary>
	Public Sub mskcdMaterial_Enter()

		Dim snpMaterialRequisicao As DAORecordset

        If Not glfLimpa Then
            Try

                If Not sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound(locMaterial) = 0 And mskcdAlmoxarifado.Text <> "" Then

                    glbSQL = "SELECT Produto.cdMaterial, dsMaterial"
                    glbSQL = glbSQL & " FROM Movimento, Produto"
                    glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " And cdOperacao = 1 "
                    glbSQL = glbSQL & " And cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                    ' Doubling each embedded double quote keeps the requisition number a single
                    ' string literal in the SQL. For example, A"1 becomes "A""1".
                    glbSQL = glbSQL & " And nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"

                    If Not supCreateRecordset(glbSQL, _
                                              0, _
                                              glbDatabase, _
                                              glbDataBaseODBC, _
                                              SULibrary.TipoRecordset.Dynaset, _
                                              glbPlataforma, snpMaterialRequisicao) Then
                        ' If the recordset cannot be created, the handler exits silently; the
                        ' helper is left to report the problem.
                        Exit Sub
                    End If

                    If Not snpMaterialRequisicao.EOF Then

                        ' Moving to the last row makes RecordCount reflect every row, because a
                        ' DAO dynaset counts only the rows it has visited. With two materials the
                        ' count is 2 and nothing is filled.
                        snpMaterialRequisicao.MoveLast(0)

                        If snpMaterialRequisicao.RecordCount = 1 Then
                            mskcdMaterial.Text = snpMaterialRequisicao("cdMaterial").Value
                            ' Tabbing away runs the material field's own exit logic with the code
                            ' just filled.
                            modRotinas.SendKeys("{TAB}", False)
                        End If

                    End If

                    snpMaterialRequisicao.Close()

                End If

            Catch e As Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End If

	End Sub

	''' <summary>
	''' Makes Enter act like Tab, so the form advances field by field from the keyboard.
	''' </summary>
	Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)

		Try
			If KeyAscii = vbKeyReturn Then
				modRotinas.SendKeys("{TAB}", False)

			' The text is read before this key is added, so a printable key on 13 characters
			' completes the 14-character code and moves on to the next field without pressing Enter.
			ElseIf KeyAscii >= 32 AndAlso VB6Methods.Len6(mskcdMaterial.Text) = 13 Then
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch e As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

#Region "Declarações Formulário"

#End Region


End Class
