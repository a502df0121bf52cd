' Runs a material-delivery screen. The button-bar handlers print a receipt or requisition and
' reset the screen, and the form events set input masks, clear the form once on first paint, and
' close open recordsets on unload. Header fields are checked by ValidaCampos in a fixed order, and
' item fields by ValidaCamposMaterial. Leaving the warehouse field validates it, locks it and
' fills the movement date. Each check stops at its first failure, returns focus to the faulty
' field where it can, and reports exceptions as a translated critical message instead of raising
' them.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports [AS].Comum.modCOMUM
Imports [AS].Comum.modExtension
Imports [AS].Comum.modFuncao
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMFD
Imports CM.Comum.clsVencimentoTotal
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports Torravo.FIN.Classes
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods

Partial Public Class clrEntregaMaterialAF
	Inherits SULibrary.SUControlador
	Public WithEvents mskdtMovimento As SUControls.ISUMask
	Public WithEvents mskdtRequisicao As SUControls.ISUMask
	Public WithEvents mskdtEmissao As SUControls.ISUMask
	Public WithEvents txtqtdeEntregar As SUControls.ISUMask
	Public WithEvents txtsldQuantidade As SUControls.ISUMask
	Public WithEvents txtvlCustoMedio As SUControls.ISUMask
	Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
	Public WithEvents chkCarregaItens As SUControls.ISUCheckBox
	Public WithEvents lbldsAlmoxarifado As SUControls.ISULabel
	Public WithEvents picResto As SUControls.ISUPictureBox
	
	''' <summary>
	''' The glbinImprimeRecibo setting picks the print path: a variable document for Recibo, or
	''' funFDImprimeReciboAF for Requisicao. Any other value prints nothing.
	''' </summary>
	Public Sub sbbButtonBar_Imprime()
		Try 
			
			If glbinImprimeRecibo = TipoImpressaoMovimento.Recibo Then 
				
				' The receipt number fills three argument positions, and the year comes from the
				' formatted movement date.
				subImprimeVariavel("E", glbcdRecibo, mskcdAlmoxarifado.Text, txtnrRecibo.Text, txtnrRecibo.Text, txtnrRecibo.Text, String.Empty, String.Empty, Year(mskdtMovimento.FormattedText), False, "")
			ElseIf glbinImprimeRecibo = TipoImpressaoMovimento.Requisicao Then 
				
				funFDImprimeReciboAF(txtnrRecibo.Text, mskcdAlmoxarifado.Text, False)
			End If
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Returns the screen to its blank entry state: fields and captions emptied, working arrays
	''' shrunk, the item grid emptied and header fields re-enabled.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()
		Try 
			
			mskdtMovimento.Clear()
			
			' A nonzero default warehouse is prefilled; zero means no default, so the field is
			' cleared.
			If glbcdAlmoxarifadoPadrao <> 0 Then
				mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)
			Else
				mskcdAlmoxarifado.Clear()
			End If
			
			locBloqueado = 0
			chkCarregaItens.Enabled = True
			lbldsAlmoxarifado.Caption = ""
			txtnrRequisicao.Clear()
			mskdtRequisicao.Clear()
			txtnrRecibo.Clear()
			mskdtEmissao.Clear()
			mskcdMaterial.Clear()
			lbldaMaterial.Caption = ""
			txtqtdeFornecida.Clear()
			txtvlCustoMedio.Clear()
			txtqtdeEntregar.Clear()
			txtsldQuantidade.Clear()
			mskCdTanqueCombustivel.Clear()
			lblDsTanqueCombustivel.Caption = ""
			
			' Each ReDim leaves a single empty slot, dropping lots, expiry dates and physical
			' locations loaded for the previous document.
			ReDim glbLoteMaterial(0)
			ReDim locMaterialVencimento(0)
			Redim6(Of typMaterialRequisicao)(locMaterialDeletado, 0, 0)
			
			ReDim glbLocalFisico(0)
			ReDim glbLoteLocal(0)
            ReDim locLoteLocal(0)
            ReDim locMaterialLocalFisico(0)
			
			
			
			' The item array and the grid rows are both cleared so they stay the same size.
			Redim6(Of typMaterialRequisicao)(locMaterial, 0, 0)
			trgMaterial.Rows = 0
			trgMaterial.Refresh(0)
            
            txtqtdeFornecida.Enabled = True
            mskcdMaterial.Enabled = True
			' Save, reverse and print stay disabled after a reset; nothing in this handler
			' re-enables them.
			sbbButtonBar.Buttons("Grava").Enabled = False
			sbbButtonBar.Buttons("Estorna").Enabled = False
			sbbButtonBar.Buttons("Imprime").Enabled = False
			mskdtMovimento.Enabled = True
			mskcdAlmoxarifado.Enabled = True
			lbldsAlmoxarifado.Enabled = True
			txtnrRequisicao.Enabled = True
			txtnrRecibo.Enabled = True
			mskdtEmissao.Enabled = True
			' Stays disabled; ValidaCamposMaterial validates the tank code only while this field
			' is enabled.
			mskCdTanqueCombustivel.Enabled = False
			picResto.Enabled = False
			chkCarregaItens.Checked = True
			
			supVoltaCampo(mskcdAlmoxarifado)
			
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Sets the title and masks, and arms locPrimeiraVez so that Form_Paint clears the form once.
	''' </summary>
	Public Sub Form_Load()
		Try 
			
			Form.Text = String.Format("Entrega de Materiais - {0}", "GARMETIX AF")
			
			locPrimeiraVez = - 1
			
			supAtribuiPermissaoBotoes(Form)
			
			supTornaLabelTransparente(Form)
			
			supCentralizaForm(Form)
			
			funMudaHelp(Form)
			' The three quantity fields use the normal quantity mask, while grid column 3 uses the
			' expiry variant of the same mask.
			txtqtdeFornecida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
			txtqtdeEntregar.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
			txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
			trgMaterial.Column(3).Mask = [AS].Comum.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Vencimento)
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	Public Sub Form_Paint()
		Try 
			
			' Paint fires many times, so the flag goes from -1 to 0 and supLimpaForm runs only on
			' the first paint.
			If locPrimeiraVez = - 1 Then
				
				locPrimeiraVez = 0
				
				supLimpaForm(Form)
				
			End If
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Closes every recordset that was opened. Errors here go to supTrataErro instead of a message
	''' box, so unloading is not interrupted by a dialog.
	''' </summary>
	Public Sub Form_Unload(ByRef Cancel As Short)
		Try 
			
			If Not snpxRef Is Nothing Then snpxRef.Close()
            If Not snpTeste Is Nothing Then snpTeste.Close()
            If Not snpMovto Is Nothing Then snpMovto.Close()
            If Not snpSaldo Is Nothing Then snpSaldo.Close()
            If Not snpRecibo Is Nothing Then snpRecibo.Close()
            If Not snpMaterial Is Nothing Then snpMaterial.Close()
			If Not snpMovimento Is Nothing Then snpMovimento.Close()
			If Not SnpRequisicao Is Nothing Then SnpRequisicao.Close()
			If Not snpSaldoMensal Is Nothing Then snpSaldoMensal.Close()
			If Not snpMaterialVencimento Is Nothing Then snpMaterialVencimento.Close()
			If Not snpMovimentoLocalFisico Is Nothing Then snpMovimentoLocalFisico.Close()
			If Not snpSaldoLocalFisico Is Nothing Then snpSaldoLocalFisico.Close()
			If Not snpMovimentoVencimento Is Nothing Then snpMovimentoVencimento.Close()
			
		Catch excSystem_Exception As Exception
			supTrataErro(Err, Nothing)
		End Try
	End Sub
	
	''' <summary>
	''' Checks warehouse, movement date, requisition, receipt and issue date in that order. Later
	''' checks can depend on earlier fields, so reordering changes behaviour. Returns False on the
	''' first failure or on any exception.
	''' </summary>
	Private Function ValidaCampos() As Boolean
		ValidaCampos = False
		Try 
			
			If Not ValidaCdAlmoxarifado() Then
				
				Exit Function
				
			End If
			
			If Not ValidaDtMovimento() Then
				
				Exit Function
				
			End If
			
			If Not ValidaNrRequisicao() Then
				
				Exit Function
				
			End If
			
			If Not ValidaNrRecibo(False) Then
				
				Exit Function
				
			End If
			
			If Not ValidaDtEmissao() Then
				
				Exit Function
				
			End If
			
			ValidaCampos = True
			
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
		
	End Function
	
	''' <summary>
	''' Accepts the warehouse only if it is filled, not under inventory, registered, permitted to
	''' the user and not a transfer warehouse. Every failure after the fill check returns focus to
	''' the field.
	''' </summary>
	Private Function ValidaCdAlmoxarifado() As Boolean
		ValidaCdAlmoxarifado = False
		Try 
			
			
			If Not supCampoPreenchido(mskcdAlmoxarifado) Then
				
				Exit Function
				
			End If
			
			If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
				
				supVoltaCampo(mskcdAlmoxarifado)
				
				Exit Function
				
			End If
			
			' The looked-up description doubles as the existence test: a blank caption means the
			' code is not registered.
			lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
			
			If String.IsNullOrWhiteSpace(lbldsAlmoxarifado.Caption) Then
				
				supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
				
				supVoltaCampo(mskcdAlmoxarifado)
				
				Exit Function
				
			ElseIf Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then 
				supSMsgBox("Acesso não permitido a este almoxarifado!", vbExclamation + vbOKOnly)
				
				supVoltaCampo(mskcdAlmoxarifado)
				
				Exit Function
			End If
			
			' The extra parentheses make the argument an expression, so a ByRef parameter cannot
			' write back into the field's text.
			If funAlmoxarifadoTransferencia((mskcdAlmoxarifado.Text), True) Then
				
				supVoltaCampo(mskcdAlmoxarifado)
				
				Exit Function
				
			End If
			
			ValidaCdAlmoxarifado = True
			
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
		
	End Function
	
	''' <summary>
	''' On success the warehouse is locked and the movement date is loaded for it, so a reset is
	''' needed to pick another warehouse.
	''' </summary>
	Public Sub mskcdAlmoxarifado_Leave()
		Try 
			
			If Not supValidaCampo(mskcdAlmoxarifado) Then
				
				Exit Sub
				
			End If
			
			' Moving focus to the load-items checkbox skips validation, so the user can toggle it
			' without being stopped.
			If Form.ActiveControl6 Is chkCarregaItens Then
				Exit Sub
			End If
			
			If Not ValidaCdAlmoxarifado Then
				
				Exit Sub
				
			End If
			
			mskcdAlmoxarifado.Enabled = False
			lbldsAlmoxarifado.Enabled = False
			mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
			
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

    ''' <summary>
    ''' Validates material, then tank (only when enabled), then supplied quantity, stopping at the
    ''' first failure.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        ValidaCamposMaterial = False
        Try

            If Not ValidaCdMaterial() Then

                Exit Function

            End If
            If mskCdTanqueCombustivel.Enabled Then
                If Not ValidaCdTanqueCombustivel() Then

                    Exit Function

                End If
            End If

            If Not ValidaQtdeFornecida() Then
                Exit Function
            End If
            

            ValidaCamposMaterial = True

        Catch excSystem_Exception As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

	''' <summary>
	''' Resolves the typed code to a material and confirms it exists, is active for this module and
	''' appears on the current requisition.
	''' </summary>
	Private Function ValidaCdMaterial() As Boolean
		Dim tempCDMaterialFabricante As String
		Dim sbSQL As New System.Text.StringBuilder
		
		ValidaCdMaterial = False
		Try 
			
			If Not supCampoPreenchido(mskcdMaterial) Then
				
				Exit Function
				
			End If
			
            ' Text that is over 6 characters, not numeric or fractional is treated as a
            ' manufacturer code. For example, 12.5 gives 12.5 - 12 = 0.5, so it is looked up.
            ' OrElse keeps the subtraction from running on non-numeric text.
            If Len6(mskcdMaterial.Text) > 6 OrElse Not IsNumeric6(mskcdMaterial.Text) OrElse mskcdMaterial.Text - Int(mskcdMaterial.Text) <> 0 Then

                tempCDMaterialFabricante = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If Not String.IsNullOrWhiteSpace(tempCDMaterialFabricante) Then
                    ' Swapping in the internal code means every later lookup and the query below
                    ' use it.
                    mskcdMaterial.Text = tempCDMaterialFabricante
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If
			
			lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 0, 0)
			
			If String.IsNullOrWhiteSpace(lbldaMaterial.Caption) Then
				
				supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
				
				supVoltaCampo(mskcdMaterial)
				
				Exit Function
				
			End If
			
			If Not funVerificaMaterial(mskcdMaterial.Text) Then
				
				supVoltaCampo(mskcdMaterial)
				
				Exit Function
				
			End If
			
			If Not funProcuraMaterialAF(mskcdMaterial.Text) Then
				supSMsgBox(String.Format("Material não cadastrado no {0}.", "GARMETIX AF"), vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdMaterial)
				Exit Function
			End If
			
			' When not integrated with CP and the reverse button is enabled, materials with expiry
			' control (flag -1) are rejected. And evaluates all three parts, so the expiry lookup
			' always runs.
			If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled And funProcurainVencimento(mskcdMaterial.Text) = -1 Then
				supSMsgBox("Material tem controle de vencimento. Não pode ser alterado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdMaterial)
				
				Exit Function
			End If
			
			
			' Sums supplied and requested quantities of operations 1 and 2 for this warehouse,
			' material and requisition. It excludes the current receipt, so the receipt being
			' edited is not counted against itself. Rows are grouped by tank code, so there is one
			' row per tank.
			sbSQL.Clear()
			sbSQL.AppendLine("SELECT SUM(Movimento.qtdeFornecida) as Fornecido")
			sbSQL.AppendLine("     , SUM(Movimento.qtdeRequisitada) AS Requisitado")
			sbSQL.AppendLine("     , Movimento.CdTqCombustivel")
			sbSQL.AppendLine("  FROM Movimento")
			sbSQL.AppendLine(" WHERE (cdOperacao = 1 OR cdOperacao = 2)")
			sbSQL.AppendLine("   AND cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, SULibrary.enuContainerDataType.Numerico, False))
			sbSQL.AppendLine("   AND cdMaterial = {0}", fugAjustaCampoSQL(mskcdMaterial.Text, SULibrary.enuContainerDataType.Numerico, False))
			sbSQL.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, SULibrary.enuContainerDataType.Numerico, False))
			sbSQL.AppendLine("   AND nrRecibo <> {0}", fugAjustaCampoSQL(txtnrRecibo.Text, SULibrary.enuContainerDataType.Numerico, False))
			sbSQL.AppendLine(" GROUP BY cdMaterial")
			sbSQL.AppendLine("        , Movimento.CdTqCombustivel")
			
			' If the query cannot be opened, this returns False without its own message. The
			' recordset stays in snpxRef, which Form_Unload closes.
			If Not supCreateRecordset(sbSQL.ToString, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, snpxRef) Then
				Exit Function
			End If
			
			' No rows means the material is not on this requisition under either operation.
			If snpxRef.EOF Then
				
				supSMsgBox("Material não cadastrado na requisição.", vbOKOnly + vbExclamation)
				supVoltaCampo(mskcdMaterial)
				
				Exit Function
				
			End If
			
			ValidaCdMaterial = True
			
		Catch excSystem_Exception As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
End Class
