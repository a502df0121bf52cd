' Maintains a summary array of consumption quotas, keyed either by material or by classification,
' and looks up supporting data in the database. The entry fields feed IncluiNovaLinha, which
' updates or appends a row of locResumo and then resizes and refreshes the trgResumo grid. Leaving
' the product field resolves factory numbers, checks the product type against Produto, and enables
' saving. The Pesquisa functions each run one query and report whether matching rows exist.
' tgrHistorico_Fetch fills the history grid cell by cell from locHistorico.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrCotasConsumo
	Inherits SUControlador

	Public WithEvents sbbButtonBar As ISUButtonBar
	Public WithEvents lblCodigoReduzido2 As ISULabel
	Public WithEvents lblCodigoReduzido As ISULabel
	Public WithEvents txtDaProduto As ISUMask
	Public WithEvents TxtDsClassificacao As ISUMask
	Public WithEvents txtValor As ISUMask
	Public WithEvents lblTipoAcesso As ISULabel
	
	''' <summary>
	''' Takes the current entry fields and either updates a matching quota row or appends a new one.
	''' The material branch runs when material control is on or a product code is typed; otherwise
	''' the classification branch runs when class control is on or a location is typed. If neither
	''' condition holds, no row changes and only the grid is resized and refreshed.
	''' </summary>
	Private Sub IncluiNovaLinha()
		On Error GoTo TrataErro
		
		If lblControleMaterial.Caption = "Sim" Or Val(mskcdProduto.Text) > 0 Then
			
			' Scans from index 1 for a row with the same product code. Only rows with a positive
			' quota count as a match, so a code whose existing quota is zero gets a second,
			' appended row.
			For locContador = 1 To VB6ArrayMethods.UBound6(locResumo, 1)
				If locResumo(locContador).cdClasse = mskcdProduto.Text Then
					If locResumo(locContador).vlClasse > 0 Then
						' A quota cannot drop below what has already been consumed. With 10
						' consumed, typing 8 is rejected, and typing 12 sets vlClasse to 12 and
						' marks the row "A" as changed.
						If CDec(txtQuantidade.Text) < locResumo(locContador).vlConsumido Then
							supSMsgBox("Atenção! A quantidade digitada é MENOR que a quantidade já consumida (" & VB6Methods.Format6(locResumo(locContador).vlConsumido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascara_Saída), 0, 0) & ").!", vbExclamation + vbOKOnly)
							supVoltaCampo(txtQuantidade)
							Exit Sub
						Else
							locResumo(locContador).tpMovimento = "A"
							locResumo(locContador).vlClasse = CDec(txtQuantidade.Text)
							trgResumo.Refresh(0)
							
							mskcdProduto.Clear()
							txtDaProduto.Clear()
							txtQuantidade.Clear()
							supVoltaCampo(mskcdProduto)
							Exit Sub
						End If
					End If
				End If
			Next 
			' Grows the array by one and fills the new last slot as a material ("M") row marked
			' "I" for inserted, with nothing consumed yet.
			ReDim Preserve locResumo(VB6ArrayMethods.UBound6(locResumo, 1) + 1)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).tpControle = "M"
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).tpMovimento = "I"
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).cdLocalReduzido = Val(lblCodigoReduzido.Caption)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).cdClasse = mskcdProduto.Text
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).dsClasse = txtDaProduto.Text
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).vlClasse = CDec(txtQuantidade.Text)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).vlConsumido = CDec(0)

			
			mskcdProduto.Clear()
			txtDaProduto.Clear()
			txtQuantidade.Clear()
			supVoltaCampo(mskcdProduto)
		ElseIf lblControleClasse.Caption = "Sim" Or Trim(txtcdLocalizacao.Text) <> "" Then 
			
			' The typed classification loses its mask so it can be compared by prefix with the
			' stored codes.
			locClasse = supTiraMascara(TxtCdClassificacao.Text, locNivel)
			' Walks the rows from last to first. The first conflicting or matching row found ends
			' the routine.
			For locContador = VB6ArrayMethods.UBound6(locResumo, 1) To 1 Step - 1
				' A longer stored code that starts with the typed one is a lower level. For
				' example, typing "0102" while "010203" has a quota is refused. Quotas may exist
				' on only one level of a branch.
				If VB6Methods.Len6(locResumo(locContador).cdClasse) > VB6Methods.Len6(locClasse) Then
					If InStr(locResumo(locContador).cdClasse, locClasse) = 1 Then
						If locResumo(locContador).vlClasse > 0 Then
							
							' glbSQL is reused here as a buffer for the warning text, not as a
							' query.
							glbSQL = "Atenção! Já existe controle de cotas para um nível INFERIOR ao digitado." & vbCr & vbCr
							glbSQL = glbSQL & "Classificação digitada: " & supEditaMascara(locClasse, glbMascClasse)
							glbSQL = glbSQL & "         Classificação com controle: " & supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse) & vbCr & vbCr
							glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
							glbSQL = glbSQL & "os controles atuais para o Órgão " & supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse) & " deverão ser excluídos antes."
							supSMsgBox(glbSQL, vbExclamation + vbOKOnly)
							TxtCdClassificacao.Clear()
							TxtDsClassificacao.Clear()
							txtValor.Clear()
							supVoltaCampo(TxtCdClassificacao)
							Exit Sub
						End If
					End If
				ElseIf VB6Methods.Len6(locResumo(locContador).cdClasse) < VB6Methods.Len6(locClasse) Then 
					If InStr(locClasse, locResumo(locContador).cdClasse) = 1 Then
						If locResumo(locContador).vlClasse > 0 Then
							
							glbSQL = "Atenção! Já existe controle de cotas para um nível SUPERIOR ao digitado." & vbCr & vbCr
							glbSQL = glbSQL & "Classificação digitada: " & supEditaMascara(locClasse, glbMascClasse)
							glbSQL = glbSQL & "         Classificação com controle: " & supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse) & vbCr & vbCr
							glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
							glbSQL = glbSQL & "os controles atuais para o Órgão " & supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse) & " deverão ser excluídos antes."
							supSMsgBox(glbSQL, vbExclamation + vbOKOnly)
							TxtCdClassificacao.Clear()
							TxtDsClassificacao.Clear()
							txtValor.Clear()
							supVoltaCampo(TxtCdClassificacao)
							Exit Sub
						End If
					End If
				Else
					' Codes of equal length conflict only if identical; that case is an in-place
					' update, checked against the consumed value like the material branch.
					If locResumo(locContador).cdClasse = locClasse Then
						If locResumo(locContador).vlClasse > 0 Then
							If CDec(txtValor.Text) < locResumo(locContador).vlConsumido Then
								supSMsgBox("Atenção! O valor digitado é MENOR que o valor já consumido (" & VB6Methods.Format6(locResumo(locContador).vlConsumido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascara_Saída), 0, 0) & ").!", vbExclamation + vbOKOnly)
								supVoltaCampo(txtValor)
								Exit Sub
							Else
								locResumo(locContador).tpMovimento = "A"
								locResumo(locContador).vlClasse = CDec(txtValor.Text)
								trgResumo.Refresh(0)
								
								TxtCdClassificacao.Clear()
								TxtDsClassificacao.Clear()
								txtValor.Clear()
								supVoltaCampo(TxtCdClassificacao)
								Exit Sub
							End If
						End If
					End If
				End If
			Next 
			' Appends a classification ("C") row. It keeps the reduced class code shown in
			' lblCodigoReduzido2, and cdClasse is the unmasked typed classification.
			ReDim Preserve locResumo(VB6ArrayMethods.UBound6(locResumo, 1) + 1)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).tpControle = "C"
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).tpMovimento = "I"
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).cdLocalReduzido = Val(lblCodigoReduzido.Caption)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).cdClasseReduzido = lblCodigoReduzido2.Caption
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).cdClasse = supTiraMascara(TxtCdClassificacao.Text, locNivel)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).dsClasse = TxtDsClassificacao.Text
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).vlClasse = CDec(txtValor.Text)
			locResumo(VB6ArrayMethods.UBound6(locResumo, 1)).vlConsumido = CDec(0)
			
			TxtCdClassificacao.Clear()
			TxtDsClassificacao.Clear()
			' The reduced class label is cleared with the inputs so the next entry does not
			' inherit it.
			lblCodigoReduzido2.Caption = ""
			txtValor.Clear()
			supVoltaCampo(TxtCdClassificacao)
		End If
		
		' The grid shows rows 1 through the upper bound, so slot 0 of locResumo is never
		' displayed. Only the append paths and the path where neither branch ran get here; the
		' update paths refresh and exit on their own.
		trgResumo.Rows = VB6ArrayMethods.UBound6(locResumo, 1)
		trgResumo.Refresh(0)
		
		Exit Sub
		
TrataErro: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Sub
		Resume
	End Sub
	
	''' <summary>
	''' Validates the year field and then runs the filled-field check; a failed validation skips
	''' that check.
	''' </summary>
	Public Sub mskAno_Leave()
		Try
			If Not supValidaCampo(mskAno) Then
				Exit Sub
			End If
			
			supCampoPreenchido(mskAno)
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Updates the caption telling the user how the typed text will be read. More than 6 characters
	''' or non-numeric text (e.g. "1234567" or "AB12") is treated as a factory number. Short numeric
	''' text or blank is treated as a code.
	''' </summary>
	Public Sub mskcdProduto_Change()
		Try
			If VB6Methods.Len6(Trim(mskcdProduto.Text)) > 6 Or Not VB6Methods.IsNumeric6(mskcdProduto.Text) Then
				If Trim(mskcdProduto.Text) = "" Then
					lblTipoAcesso.Caption = "Código"
				Else
					lblTipoAcesso.Caption = "Número de Fábrica"
				End If
			Else
				lblTipoAcesso.Caption = "Código"
			End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Resolves and validates the typed product when focus leaves the field. The checks run in
	''' order and each failure returns focus to the field.
	''' </summary>
	Public Sub mskcdProduto_Leave()
		Dim rstProduto As DAORecordset
		Dim rstMaterial As DAORecordset
		On Error GoTo TrataErro
		
		' Moving to the main page or the button bar skips validation, so the user can leave or
		' cancel without error messages.
		If Form.ActiveControl6 Is picPaginaPrincipal Then
			Exit Sub
		End If
		If Form.ActiveControl6 Is sbbButtonBar Then
			Exit Sub
		End If
		
		If Not supValidaCampo(mskcdProduto) Then
			Exit Sub
		End If
		
		' With classification control on, the product field is not validated here.
		If lblControleClasse.Caption = "Sim" Then
			Exit Sub
		End If
		
		If Not supCampoPreenchido(mskcdProduto) Then
			Exit Sub
		End If
		
		mskcdProduto.Text = Trim(mskcdProduto.Text)
		
		' Uses the same rule as mskcdProduto_Change: a factory number is swapped for the material
		' code returned by funProcuraCdMaterialFabrica, and an empty return means the product does
		' not exist.
		If VB6Methods.Len6(mskcdProduto.Text) > 6 Or Not VB6Methods.IsNumeric6(mskcdProduto.Text) Then
			glbRetorno = funProcuraCdMaterialFabrica(mskcdProduto.Text, 0)
			If glbRetorno <> "" Then
				mskcdProduto.Text = glbRetorno
			Else
				supSMsgBox("Produto não cadastrado!", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdProduto)
				Exit Sub
			End If
		End If
		
		' Val turns the text into a number, so only a numeric value reaches the SQL.
		glbSQL = "SELECT * FROM Produto WHERE cdMaterial = " & Val(mskcdProduto.Text)
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstProduto) Then
			supVoltaCampo(mskcdProduto)
			Exit Sub
		End If
		' In integrated mode, the lookup in Material must succeed for the entry to proceed. Its
		' rows are not read.
		If glbParInIntegradoAF Then
			glbSQL = "SELECT * FROM Material WHERE cdMaterial = " & IIf(String.IsNullOrEmpty(mskcdProduto.Text), 0, Val(mskcdProduto.Text))
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstMaterial) Then
				supVoltaCampo(mskcdProduto)
				Exit Sub
			End If
			rstMaterial.Close()
		End If
		
		If Not rstProduto.EOF Then
			' Products of type 2 and 3 are refused with their own messages.
			If rstProduto("tpMaterial").Value = 2 Then
				supSMsgBox("Este produto é um Bem Patrimonial.", vbExclamation + vbOKOnly)
				rstProduto.Close()
				supVoltaCampo(mskcdProduto)
				Exit Sub
			ElseIf rstProduto("tpMaterial").Value = 3 Then 
				supSMsgBox("Este produto é Obras e Serviços.", vbExclamation + vbOKOnly)
				rstProduto.Close()
				supVoltaCampo(mskcdProduto)
				Exit Sub
			End If
		End If
		
		If rstProduto.EOF Then
			supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
			rstProduto.Close()
			supVoltaCampo(mskcdProduto)
			Exit Sub
		Else
			' Replaces the typed text with the stored code and keeps the product's reduced class
			' code in locClasseReduzido.
			mskcdProduto.Text = rstProduto("cdMaterial").Value
			txtDaProduto.Text = rstProduto("daMaterial").Value
			locClasseReduzido = rstProduto("cdClasseReduzido").Value
		End If
		rstProduto.Close()
		
		' Saving becomes possible only after a product has passed every check.
		sbbButtonBar.Buttons("Grava").Enabled = True
		
		Exit Sub
		
TrataErro: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Sub
		Resume
	End Sub
	
	''' <summary>
	''' Tells whether any Produto row of type 1 has the given reduced class code. The result is a
	''' Short: assigning True yields -1, and no match or a failure yields 0.
	''' </summary>
	Private Function PesquisaMaterial(ByVal codReduzido As Integer) As Short
		Dim rstMaterial As DAORecordset
		Try
			glbSQL = "SELECT cdClasseReduzido FROM Produto "
			glbSQL = glbSQL & " WHERE cdClasseReduzido = " & codReduzido
			glbSQL = glbSQL & " AND tpMaterial = 1"

			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstMaterial) Then
				PesquisaMaterial = 0
				Exit Function
			End If
			If rstMaterial.EOF Then
				PesquisaMaterial = 0
			Else
				PesquisaMaterial = True
			End If
			rstMaterial.Close()
			PesquisaMaterial = PesquisaMaterial
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			PesquisaMaterial = 0
		End Try
	End Function
	
	''' <summary>
	''' True when the reduced code appears as the previous or current location of any Movimento row.
	''' A failed query or an exception leaves False.
	''' </summary>
	Private Function PesquisaMovimento(ByVal parcdReduzido As Integer) As Boolean
		Dim rstMovimento As DAORecordset
		Try
			PesquisaMovimento = False
			glbSQL = "SELECT cdLocalAnterior, cdLocalAtual FROM Movimento "
			glbSQL = glbSQL & " WHERE cdLocalAnterior = " & CStr(parcdReduzido)
			glbSQL = glbSQL & " OR cdLocalAtual = " & CStr(parcdReduzido)
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstMovimento) Then Exit Function
			
			If rstMovimento.EOF Then
				PesquisaMovimento = False
			Else
				PesquisaMovimento = True
			End If
			
			rstMovimento.Close()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
	''' <summary>
	''' True when some requisition is linked through cdLocalReduzido to a location whose code starts
	''' with pLocalizacao. The * is the wildcard in this LIKE, and quotes are doubled to keep the
	''' literal intact.
	''' </summary>
	Private Function PesquisaRequisicao(ByVal pLocalizacao As String, ByVal pDtAno As Short) As Boolean
		Dim rstRequisicao As DAORecordset
		Try
			PesquisaRequisicao = False
			
			glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dtAno"
			glbSQL = glbSQL & " FROM Localizacao, Requisicao "
			glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Requisicao.cdLocalReduzido"
			
			' With per-year control on, the location's year must equal both the requisition's year
			' and pDtAno.
			If glbInControlaOrgaoAno Then
				glbSQL = glbSQL & " AND Localizacao.dtAno = YEAR(Requisicao.dtRequisicao)"
				glbSQL = glbSQL & " AND Localizacao.dtAno = " & CStr(pDtAno)
			End If
			glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '" & Replace(pLocalizacao, "'", "''") & "*'"
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstRequisicao) Then Exit Function
			If rstRequisicao.EOF Then
				PesquisaRequisicao = False
			Else
				PesquisaRequisicao = True
			End If
			rstRequisicao.Close()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
	
	''' <summary>
	''' Counts locations whose code starts with parLocal. The location itself is included in the
	''' count, so more than 1 means it has children; for example, "01" with "01" and "0101" gives 2,
	''' which is True.
	''' </summary>
	Private Function PesquisaSubItens(ByVal parLocal As String) As Boolean
		Dim rstLocal As DAORecordset
		
		Try
			PesquisaSubItens = False
			
			glbSQL = "SELECT Count(cdLocalizacao) AS nrFilhos FROM Localizacao "
			glbSQL = glbSQL & " WHERE cdLocalizacao LIKE '" & Replace(Trim(parLocal), "'", "''") & "*'"
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstLocal) Then Exit Function
			
			If rstLocal("nrFilhos").Value > 1 Then
				PesquisaSubItens = True
			Else
				PesquisaSubItens = False
			End If
			
			rstLocal.Close()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
	''' <summary>
	''' Applies the same prefix count as PesquisaSubItens to Classificacao, so True means the class
	''' has lower levels.
	''' </summary>
	Private Function PesquisaSubNiveis(ByVal parClasse As String) As Boolean
		Dim rstClasse As DAORecordset
		
		Try
			PesquisaSubNiveis = False
			
			glbSQL = "SELECT Count(cdClassificacao) AS nrFilhos FROM Classificacao "
			glbSQL = glbSQL & " WHERE cdClassificacao LIKE '" & Replace(Trim(parClasse), "'", "''") & "*'"
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rdOpenDynamic, glbPlataforma, rstClasse) Then Exit Function
			
			If rstClasse("nrFilhos").Value > 1 Then
				PesquisaSubNiveis = True
			Else
				PesquisaSubNiveis = False
			End If
			
			rstClasse.Close()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Function
	
	''' <summary>
	''' The grid asks for each cell by row and column, and the value comes from locHistorico at that
	''' row. Column 4 shows nrMes. Column 7 applies the quantity output mask. Other column numbers
	''' leave Value as passed in.
	''' </summary>
	Public Sub tgrHistorico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles tgrHistorico.Fetch
		Try
			Select Case col
				Case 1 'Cod. Local
					Value = locHistorico(Row).cdLocal
				Case 2 'Descriçao do Local
					Value = locHistorico(Row).dsLocal
				Case 3 'Cod. Classe
					Value = locHistorico(Row).cdClasse
				Case 4 'Data
					Value = locHistorico(Row).nrMes
				Case 5 'Descriçao da Classe
					Value = locHistorico(Row).dsClasse
				Case 6 'Material
					Value = locHistorico(Row).dsMaterial
				Case 7 'Valor
					Value = VB6Methods.Format6(locHistorico(Row).vlConsumido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascara_Saída), 0, 0)
			End Select
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
End Class
