' Validates the requisition number and the invoice note and series typed on a donation movement
' form, and fills related screen fields. Leaving the requisition field runs ValidaNrRequisicao,
' which looks the requisition up by warehouse and number and rejects it in three cases: it is a
' duplicate, it has origin 1, or materials were supplied beyond the requested quantity. The series
' lookup button builds a query in the shared glbSQL, opens table query 26, and reads the selected
' note and series back. ValidaNrSerie checks that the note is a donation note of the current
' warehouse and that the movement date is not blocked.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports CM.Comum.modCMLIB
Imports System.Text
Partial Public Class clrDoacao
	Inherits SUControlador
	
	''' <summary>
	''' Returns True when the field is empty or passes every check; each rejection shows a message
	''' and usually refocuses the field, leaving the result False.
	''' </summary>
	Private Function ValidaNrRequisicao() As Boolean
		
		Dim rsEventoMov As DAORecordset
		Dim SQL As New StringBuilder
		Dim parAchou As Boolean
		
		ValidaNrRequisicao = False
		Try
			If txtnrRequisicao.Text <> "" Then
				If Not funConsisteCampoNumeracaoAno((txtnrRequisicao.Text), glbinRequisicaoGeral) Then
					supVoltaCampo(txtnrRequisicao)
					Exit Function
				End If
				
				SQL.Clear()
				SQL.AppendLine("SELECT *")
				SQL.AppendLine("  FROM Requisicao")
				SQL.AppendLine(" WHERE cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
				SQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.Caractere, False))
				
				If Not supCreateRecordset(SQL.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteLeitura, glbPlataforma, rsEventoMov) Then
					supVoltaCampo(txtnrRequisicao)
					Exit Function
				End If
				
				Try
					If Not rsEventoMov.EOF Then
						' An existing requisition is accepted only when locNrRequisicao already
						' holds a value; otherwise it counts as a duplicate.
						If locNrRequisicao = "" Then
							supSMsgBox("Requisição já cadastrada.", vbExclamation)
							supVoltaCampo(txtnrRequisicao)
							Exit Function
						End If
						
						' Origin 1 rejects the requisition without refocusing the field, unlike
						' the other rejections.
						If rsEventoMov("idOrigem").Value = 1 Then
							
							supSMsgBox("Alteração não permitida." & vbCr & String.Format("Esta requisição é de responsabilidade do {0} SP.", "GARMETIX"), vbExclamation)
							Exit Function
						End If
						
						mskcdLocalReduzido.Text = rsEventoMov("cdLocalReduzido").Value
						mskcdProjeto.Text = rsEventoMov("cdProjeto").Value
						
						' Mid drops the first character of the returned location text, and the
						' next line keeps what follows the first space. For example, "12 Central"
						' has its space at position 3 of 10, so Right keeps 7 characters,
						' "Central".
						glbSQL = Mid(funProcuraLocalizacao_CM(CInt(rsEventoMov("cdLocalReduzido").Value), Year(rsEventoMov("dtMovimento").Value), "TODOS"), 2)
						lbldsLocal.Caption = Right(glbSQL, Len6(glbSQL) - InStr(glbSQL, " "))
						
						lbldsProjeto.Caption = funProcuraDsProjeto(CInt(rsEventoMov("cdProjeto").Value))
						
						'Movimento de Requisição ou Devolução
						SQL.Clear()
						SQL.AppendLine("SELECT cdMaterial")
						SQL.AppendLine("     , qtdeFornecida")
						SQL.AppendLine("  FROM Movimento")
						SQL.AppendLine(" WHERE cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
						' Operations 1 and 2 cover both requisition and return movements for this
						' document number.
						SQL.AppendLine("   AND (cdOperacao = 1 Or cdOperacao = 2)")
						SQL.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.Caractere, False))
						
						If Not supCreateRecordset(SQL.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteLeitura, glbPlataforma, snpMovimento) Then
							supVoltaCampo(txtnrRequisicao)
							Exit Function
						End If
						
						Try
							parAchou = False
							Do While Not snpMovimento.EOF()
								' Stops at the first material whose supplied quantity exceeds the
								' quantity requested for it; for example, supplied 5 against
								' requested 3 sets parAchou.
								If snpMovimento("qtdeFornecida").Value > funProcuraQtdePedidaRequisicao(CShort(mskcdAlmoxarifado.Text), CInt(snpMovimento("cdMaterial").Value), txtnrRequisicao.Text) Then
									parAchou = True
									Exit Do
								End If
								snpMovimento.MoveNext()
							Loop 
						Finally
							snpMovimento.Close()
						End Try
						
						If parAchou Then
							supSMsgBox("Requisição já teve Material entregue.", vbExclamation)
							supVoltaCampo(txtnrRequisicao)
							Exit Function
						End If
					End If
				Finally
					' This Finally closes the requisition recordset on every exit after it opened,
					' including the rejection exits above.
					rsEventoMov.Close()
				End Try
			End If
			ValidaNrRequisicao = True
			
		Catch ex As Exception
			' Any exception is shown as a translated error, and the function still returns False.
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
	Sub txtnrRequisicao_Leave()
		
		Try
			' Validation is skipped when focus moves to chkAplicacaoImediata, and the requisition
			' is checked only while Grava is enabled; the Boolean result is discarded here.
			If Not Form.ActiveControl6 Is chkAplicacaoImediata Then
				If supValidaCampo(txtnrRequisicao) = False Then
					Exit Sub
				End If
				
				If Not sbbButtonBar.Buttons("Grava").Enabled Then Exit Sub
				
				ValidaNrRequisicao()
			End If
			
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	Sub txtnrSerie_ButtonClick()
		
		Try
			' The query goes into the shared glbSQL, which funConsultaTabela reads for lookup 26.
			glbSQL = "SELECT nrNota, nrSerie, dtEmissao, nmFantasia FROM NotaFiscal, Fornecedor"
			glbSQL = glbSQL & " WHERE NotaFiscal.cdFornecedor = Fornecedor.cdFornecedor "
			glbSQL = glbSQL & " AND inDoacao = True"
			glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
			glbSQL = glbSQL & " AND NotaFiscal.cdFornecedor =  " & Val(mskcdFornecedor.Text)
			' A note number that is already typed narrows the list to that note.
			If msknrNota.Text <> "" Then
				glbSQL = glbSQL & " AND NotaFiscal.nrNota = " & fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Caractere, False)
			End If
			glbSQL = glbSQL & " ORDER BY nrNota, nrSerie "
			
			Call funConsultaTabela(26, "", False)
			supVoltaCampo((txtnrSerie))
			If glbItemSelect <> "" Then
				' supRetiraRetorno is called twice in order: the first call yields the note number
				' and the second the series, matching the selected row.
				msknrNota.Text = supRetiraRetorno()
				txtnrSerie.Text = supRetiraRetorno()
				glbItemSelect = Null6
				
				SendKeys("{TAB}", False)
			End If
			
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	
	Sub txtnrSerie_KeyPress(ByRef KeyAscii As Short)
		
		Try
			' Converts each typed series character to upper case.
			KeyAscii = Asc(UCase(Chr6(KeyAscii)))
			
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' When parSaidaCampo is True, the recordset stays open for the caller, who must close it even
	''' when validation fails. A blocked date then still returns True; when parSaidaCampo is False,
	''' the recordset is closed and a blocked date returns False.
	''' </summary>
	Private Function ValidaNrSerie(ByVal parSaidaCampo As Boolean, ByRef parRecordSet As DAORecordset) As Boolean
		
		ValidaNrSerie = False
		Try
			glbSQL = "SELECT * FROM NotaFiscal "
			glbSQL = glbSQL & " WHERE NrNota = " & fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Caractere, False)
			' An empty series is sent as a single space before quoting.
			glbSQL = glbSQL & " AND nrSerie = " & fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.Caractere, False)
			glbSQL = glbSQL & " AND cdFornecedor = " & Val(mskcdFornecedor.Text)
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteLeitura, glbPlataforma, parRecordSet) Then
				msknrNota.Enabled = True
				txtnrSerie.Enabled = True
				supVoltaCampo(txtnrSerie)
				Exit Function
			End If
			
			Try
				If Not parRecordSet.EOF Then
					' A non-donation note locks the form: Grava, the date and picResto are
					' disabled, and only the note fields remain editable.
					If parRecordSet("inDoacao").Value = False Then
						supSMsgBox("Os dados informados para esta nota referem-se a uma nota que não é de doação!" & vbCr & "Alteração não permitida!", vbExclamation)
						msknrNota.Enabled = True
						txtnrSerie.Enabled = True
						sbbButtonBar.Buttons("Grava").Enabled = False
						mskdtEmissao.Enabled = False
						picResto.Enabled = False
						supVoltaCampo(msknrNota)
						Exit Function
					End If
					
					If parRecordSet("cdAlmoxarifado").Value <> Val(mskcdAlmoxarifado.Text) Then
						' The other warehouse code is padded to four digits, so 7 shows as "0007".
						supSMsgBox("Esta nota já está cadastrada no almoxarifado " & Format6(parRecordSet("cdAlmoxarifado").Value, "0000", 0, 0) & "-" & funProcuraDsAlmoxarifado(CShort(parRecordSet("cdAlmoxarifado").Value)) & "!", vbExclamation)
						msknrNota.Enabled = True
						txtnrSerie.Enabled = True
						supVoltaCampo(msknrNota)
						Exit Function
					End If
				End If
			Finally
				If parSaidaCampo = False Then
					parRecordSet.Close()
				End If
			End Try
			
			' A blocked date sets locBloqueado, disables Grava and Estorna, and refreshes the
			' material grid.
			If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText), True) Then
				locBloqueado = True
				sbbButtonBar.Buttons("Grava").Enabled = False
				sbbButtonBar.Buttons("Estorna").Enabled = False
				trgMaterial.Refresh(0)
				
				If parSaidaCampo = False Then
					Exit Function
				End If
			End If
			
			ValidaNrSerie = True
			
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
End Class
