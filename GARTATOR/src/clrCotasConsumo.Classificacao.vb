' Feeds the summary grid from the locResumo array, filters keystrokes in the classification and
' location code fields against their masks, and validates a classification code when its field is
' left. The validation in txtcdClassificacao_Leave runs in a fixed order: mask format, then the
' parent lookup in Classificacao, then the code itself, then a scan of CotasConsumo for quotas at
' a higher or lower level on the same location. Each failed check shows a message, returns focus
' to the field and stops. In this code only a full pass enables the Grava button. State is shared
' through form fields such as locResumo, locClasse, locDeveGravar and locNivelL.
Option Strict Off
Option Explicit On

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports System.Windows.Forms
Imports SUControls
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum
Imports [AS].Comum.modXLIB


Partial Public Class clrCotasConsumo
    Inherits SULibrary.SUControlador

	'Interface Legada
	'-----------------------------------------------------------

    Public WithEvents lblReduzido2 As SUControls.ISULabel
	
	Public Sub trgResumo_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgResumo.Fetch
		
		On Error GoTo Erro_Trg
		
		' Rows past the upper bound of locResumo yield no value, so the grid can ask for more rows
		' than the array holds without raising an error.
		If Row > VB6ArrayMethods.UBound6(locResumo, 1) Then
			Exit Sub
		End If
		
		Select Case col
			Case 1
				Value = locResumo(Row).tpMovimento
			Case 2
				Value = Trim(locResumo(Row).cdLocal)
			Case 3
				Value = Trim(locResumo(Row).dsLocal)
			Case 4
				Value = locResumo(Row).cdClasse
			Case 5
				Value = Trim(locResumo(Row).dsClasse)
			Case 6
				' Columns 6 and 7 follow one rule: rows whose tpControle is "C" show two decimals,
				' and any other row uses the mask in glbMascaraQtdeMaterial. Columns outside 1 to
				' 7 leave Value unchanged.
				If locResumo(Row).tpControle = "C" Then
					Value = VB6Methods.Format6(locResumo(Row).vlClasse, "0.00")
				Else
					Value = VB6Methods.Format6(locResumo(Row).vlClasse, glbMascaraQtdeMaterial.Mascara)
				End If
			Case 7
				If locResumo(Row).tpControle = "C" Then
					Value = VB6Methods.Format6(locResumo(Row).vlConsumido, "0.00")
				Else
					Value = VB6Methods.Format6(locResumo(Row).vlConsumido, glbMascaraQtdeMaterial.Mascara)
				End If
		End Select
		
		Exit Sub
		
Erro_Trg: 
		' A runtime error while filling a cell is reported as a critical message, and Value keeps
		' whatever it held.
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
	End Sub
	
	Public Sub trgResumo_RowDelete(ByVal Row As Integer)
		
		' ExcluiLinha takes no arguments, so Row is not used here.
		ExcluiLinha()
		
	End Sub
	
	Public Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		
		Try
			
			' Desabilita tecla DEL
			If KeyCode = System.Windows.Forms.Keys.Delete Then
				' Zeroing KeyCode discards the Delete key, and a substitute keystroke is then sent
				' through modRotinas.SendKeys.
				KeyCode = 0
				modRotinas.SendKeys(VB6VariantMethods.Chr6(255), False)
			End If
			
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
		
	End Sub
	
	Public Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short)
		
		On Error GoTo Erro_txtCdClassificacao_KeyPress
		
		' Keystroke handling is passed to supDigitaMascara with the classification mask. Any error
		' is shown rather than raised.
		supDigitaMascara(TxtCdClassificacao, KeyAscii, glbMascClasse)
		
		Exit Sub
		
Erro_txtCdClassificacao_KeyPress: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
	End Sub
	
	Public Sub txtcdClassificacao_Leave()
		
		Dim iCont As Short
		Dim sClasse As String
		Dim iNivel As Short
		Dim sChar As String
		
		On Error GoTo Erro_txtCdClassificacao_Leave
		
		sClasse = ""
		
		' No validation runs when focus moves to picPaginaPrincipal or when material control is
		' "Sim", so in those cases leaving the field neither rejects the code nor enables Grava.
		If Me.Form.ActiveControl6 Is picPaginaPrincipal Then Exit Sub
		If lblControleMaterial.Caption = "Sim" Then Exit Sub
		
		' Critica o digito verificador
		If Not supValidaCampo(TxtCdClassificacao) Then Exit Sub
		If Not supCampoPreenchido(TxtCdClassificacao) Then Exit Sub
		
		' The entry is completed against glbMascClasse with "0" first. Only the resulting text is
		' checked, and it fails at once if it is longer than the mask.
		TxtCdClassificacao.Text = supCompletaMascara(TxtCdClassificacao.Text, modXLIB.glbMascClasse, "0")
		
		' Verifica se tamanho do texto digitado é maior que o permitido
		If VB6Methods.Len6(TxtCdClassificacao.Text) > VB6Methods.Len6(glbMascClasse) Then
			supSMsgBox("Código de Classificação não corresponde à máscara!", vbExclamation)
			supVoltaCampo(TxtCdClassificacao)
			Exit Sub
		End If
		
		' Percorre o código, caracter por caracter, conferindo-os com a mascara.
		For iCont = 1 To VB6Methods.Len6(TxtCdClassificacao.Text)
			
			' Mask characters other than #, X, A and . impose no check. On a mismatch, Exit For
			' leaves iCont at the bad position; otherwise the loop ends with iCont one past the
			' length. Example: mask "##.##" with text "01.A2" stops at iCont = 4, because "A" is
			' not a digit.
			Select Case Mid(modXLIB.glbMascClasse, iCont, 1)
				Case "#"
					If InStr("0123456789", Mid(TxtCdClassificacao.Text, iCont, 1)) = 0 Then
						Exit For
					End If
				Case "X"
					If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(TxtCdClassificacao.Text, iCont, 1)) = 0 Then
						Exit For
					End If
				Case "A"
					If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(TxtCdClassificacao.Text, iCont, 1)) = 0 Then
						Exit For
					End If
				Case "."
					If Mid(TxtCdClassificacao.Text, iCont, 1) <> "." Then
						Exit For
					End If
			End Select
			
		Next
		
		' If iCont is still within the text length, the loop stopped early on a mismatch (4 <= 5
		' in the example).
		If iCont <= VB6Methods.Len6(TxtCdClassificacao.Text) Then
			supSMsgBox("Código de Classificação não corresponde à máscara!", vbExclamation)
			supVoltaCampo(TxtCdClassificacao)
			Exit Sub
		End If
		
		' supTiraMascara returns the unmasked code and fills iNivel with its level.
		' supDesceNivelMascara then gives the code that is looked up below as the parent.
		sChar = supTiraMascara((TxtCdClassificacao.Text), iNivel)
		
		sClasse = supDesceNivelMascara((sChar), modXLIB.glbMascClasse)
		
		' Verifica se classificação pai é de material.
		glbSQL = "SELECT * FROM Classificacao "
		glbSQL = glbSQL & " WHERE Classificacao.cdClassificacao = '" & Replace(Trim(sClasse), "'", "''") & "'"
		
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.ForwardOnly, glbPlataforma, snpClassificacao) Then
			supVoltaCampo(TxtCdClassificacao)
			Exit Sub
		End If
		
		' A missing parent is accepted only when iNivel is not above 1. Deeper codes need their
		' upper level registered.
		If snpClassificacao.RecordCount = 0 Then
			If iNivel > 1 Then
				supSMsgBox("Nível superior não cadastrado!", vbExclamation)
				supVoltaCampo(TxtCdClassificacao)
				snpClassificacao.Close()
				Exit Sub
			End If
		Else
			' A parent with inNatureza "A" is rejected only if PesquisaMaterial reports materials
			' for its reduced code.
			If snpClassificacao.Fields("inNatureza").Value = "A" Then
				If PesquisaMaterial(snpClassificacao.Fields("cdClasseReduzido").Value) Then
					supSMsgBox("Já existem materiais cadastrados para o nível superior!", vbExclamation)
					supVoltaCampo(TxtCdClassificacao)
					snpClassificacao.Close()
					Exit Sub
				End If
			End If
		End If
		
		' Obtem o codigo da classificação sem a máscara
		locClasse = supTiraMascara((TxtCdClassificacao.Text), iNivel)
		
		snpClassificacao.Close()
		
		' Verifica se classificação digitada está cadastrada.
		glbSQL = "SELECT * FROM Classificacao "
		glbSQL = glbSQL & " WHERE Classificacao.cdClassificacao = '" & Replace(supTiraMascara(TxtCdClassificacao.Text, iNivel), "'", "''") & "'"
		
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.ForwardOnly, glbPlataforma, snpClassificacao) Then
			supVoltaCampo(TxtCdClassificacao)
			Exit Sub
		End If
		
		
		' locDeveGravar records whether the typed code was absent. It is set before the not-found
		' branch shows its message and exits.
		locDeveGravar = snpClassificacao.EOF
		
		If Not snpClassificacao.EOF Then
			TxtDsClassificacao.Text = snpClassificacao.Fields("dsClassificacao").Value
			' For an existing code, the description and reduced code are filled in and both
			' reduced-code labels become visible.
			lblCodigoReduzido2.Caption = VB6Methods.Str6(snpClassificacao.Fields("cdClasseReduzido").Value)
			lblReduzido2.Visible = True
			lblCodigoReduzido2.Visible = True
		Else
			supSMsgBox("Classificação não cadastrada!", vbExclamation)
			snpClassificacao.Close()
			supVoltaCampo(TxtCdClassificacao)
			Exit Sub
		End If
		
		snpClassificacao.Close()
		
		' Se NÃO controla por classificação E NÃO controla por material,
		' então não percorre o pressuposto cadastrado em CotasConsumo, verificando os níveis
		If lblControleClasse.Caption = "Não" And lblControleMaterial.Caption = "Não" Then Exit Sub
		
		' Busca todos os pressupostos cadastrados em CotasConsumo com cotas de consumo.
		glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.dsClassificacao,"
		glbSQL = glbSQL & " CotasConsumo.cdLocalizacao AS Local,"
		' Controle is -1 when the joined quota has a cdLocalReduzido and 0 otherwise, which
		' includes classifications with no quota at all. The loop below skips those rows.
		glbSQL = glbSQL & " IIf(CotasConsumo.cdLocalReduzido Is Not Null, -1, 0) AS Controle"
		glbSQL = glbSQL & " FROM Classificacao LEFT JOIN CotasConsumo"
		glbSQL = glbSQL & " ON Classificacao.cdClasseReduzido = CotasConsumo.cdClasseReduzido"
		glbSQL = glbSQL & " ORDER BY Classificacao.cdClassificacao, CotasConsumo.cdLocalizacao"
		
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.ForwardOnly, glbPlataforma, snpLocalizacao) Then
			' If this query fails, focus returns to the location field, not the classification
			' field.
			supVoltaCampo(txtcdLocalizacao)
			Exit Sub
		End If
		
		
		While Not snpLocalizacao.EOF
			' Only rows with a quota whose Local equals the unmasked typed location are compared,
			' and locNivelL receives that location's level. A quota on exactly locClasse has the
			' same length and matches neither branch, so it raises no warning.
			If snpLocalizacao.Fields("Controle").Value Then
				If supTiraMascara((txtcdLocalizacao.Text), locNivelL) = snpLocalizacao.Fields("Local").Value Then
					' A longer code is a lower level. Here the quota's code must start with
					' locClasse (InStr = 1). In the next branch locClasse must start with the
					' quota's code (InStr = 1). For example, typed "0102" and a quota on "010203" at
					' the same location triggers the lower-level warning.
					If VB6Methods.Len6(snpLocalizacao.Fields("cdClassificacao").Value) > VB6Methods.Len6(locClasse) Then
						' A classificação da cota é maior (nível inferior),
						' portanto é localizada a ocorrência de LocClasse no início de snpLocalizacao.Fields("cdClassificacao").Value
						If InStr(snpLocalizacao.Fields("cdClassificacao").Value, locClasse) = 1 Then
							' glbSQL is reused as the message text here, showing both codes
							' re-masked by supEditaMascara.
							glbSQL = "Atenção! Já existe controle de cotas para um nível INFERIOR ao digitado." & vbCr & vbCr
							glbSQL = glbSQL & "Classificação digitada: " & supEditaMascara(locClasse, modXLIB.glbMascClasse)
							glbSQL = glbSQL & "         Classificação com controle: " & supEditaMascara(snpLocalizacao.Fields("cdClassificacao").Value, modXLIB.glbMascClasse) & vbCr & vbCr
							glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
							glbSQL = glbSQL & "os controles atuais para a Classificação " & supEditaMascara(snpLocalizacao.Fields("cdClassificacao").Value, modXLIB.glbMascClasse) & " deverão ser excluídos antes."
							supSMsgBox(glbSQL, vbExclamation)
							snpLocalizacao.Close()
							supVoltaCampo(TxtCdClassificacao)
							Exit Sub
						End If
						
					ElseIf VB6Methods.Len6(snpLocalizacao.Fields("cdClassificacao").Value) < VB6Methods.Len6(locClasse) Then 
						' A classificação da cota é menor (nível superior),
						' portanto é localizada a ocorrência de snpLocalizacao.Fields("cdClassificacao").Value no início de LocClasse
						If InStr(locClasse, snpLocalizacao.Fields("cdClassificacao").Value) = 1 Then
							' Example: a typed "010203" and a quota on "01" at the same location
							' give InStr = 1 and this upper-level warning.
							glbSQL = "Atenção! Já existe controle de cotas para um nível SUPERIOR ao digitado." & vbCr & vbCr
							glbSQL = glbSQL & "Classificação digitada: " & supEditaMascara(locClasse, modXLIB.glbMascClasse)
							glbSQL = glbSQL & "         Classificação com controle: " & supEditaMascara(snpLocalizacao.Fields("cdClassificacao").Value, modXLIB.glbMascClasse) & vbCr & vbCr
							glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
							glbSQL = glbSQL & "os controles atuais para a Classificação " & supEditaMascara(snpLocalizacao.Fields("cdClassificacao").Value, modXLIB.glbMascClasse) & " deverão ser excluídos antes."
							supSMsgBox(glbSQL, vbExclamation)
							snpLocalizacao.Close()
							supVoltaCampo(TxtCdClassificacao)
							Exit Sub
						End If
					End If
				End If
			End If
			
			snpLocalizacao.MoveNext()
		End While
		
		snpLocalizacao.Close()
		' Grava is enabled only after every row has been scanned without a conflict. The earlier
		' exits leave it as it was.
		sbbButtonBar.Buttons("Grava").Enabled = True
		
		Exit Sub
		
Erro_txtCdClassificacao_Leave: 
		
		' A runtime error is reported without calling supVoltaCampo, so focus is not sent back to
		' the field.
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
		Exit Sub
		
	End Sub
	
	Public Sub TxTcdLocalizacao_KeyPress(ByRef KeyAscii As Short)
		
		On Error GoTo Erro_TxTcdLocalizacao_KeyPress
		
		' Same handling as the classification field, but with the location mask glbMascLocal.
		supDigitaMascara(txtcdLocalizacao, KeyAscii, glbMascLocal)
		
		Exit Sub
		
Erro_TxTcdLocalizacao_KeyPress: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
	End Sub
	
End Class
