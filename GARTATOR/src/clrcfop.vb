' Runs a maintenance screen for the OperacaoFiscal table, keyed by a numeric code in mskcdCFOP
' with its description in txtCFOP. Leaving the code field locks it, enables Grava and loads any
' existing row, which also enables Exclui; Limpa restores the empty starting state. Grava writes
' the record inside a transaction, choosing UPDATE or INSERT by whether the code exists, and
' Exclui deletes only when no NOTAFISCAL row uses the code. Handlers share state through glb*
' globals such as glbSQL and glbItemSelect, and all but Form_Paint report exceptions through
' supSMsgBox.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports VisualBasic6_Support

Public Class clrCFOP
    Inherits SUControlador
	Private _mskcdCFOP As ISUMask
	Private _sbbButtonBar As ISUButtonBar
	Private _txtCFOP As ISUMask
	Dim locContador As Short
	
	Public Sub New(ByVal parForm As ISUForm)
		MyBase.New(parForm)
	End Sub
	
	Public Property mskcdCFOP() As ISUMask
		Get
			Return _mskcdCFOP
		End Get
		Set(ByVal value As ISUMask)
			_mskcdCFOP = value
		End Set
	End Property
	
	Public Property sbbButtonBar() As ISUButtonBar
		Get
			Return _sbbButtonBar
		End Get
		Set(ByVal value As ISUButtonBar)
			_sbbButtonBar = value
		End Set
	End Property
	
	Public Property txtCFOP() As ISUMask
		Get
			Return _txtCFOP
		End Get
		Set(ByVal value As ISUMask)
			_txtCFOP = value
		End Set
	End Property
	
	''' <summary>
	''' Sets the lookup globals (title, table, fields, headers, return field, query) before calling
	''' supConsultaTabela; glbConnect stays empty when glbPlataforma is 1 and otherwise takes the
	''' ODBC connection string.
	''' </summary>
	Public Sub mskcdCFOP_ButtonClick()
		Try
			glbTituloConsulta = "Operação Fiscal"
			glbNomeTabela = "OperacaoFiscal"
			glbCampo = "cdCFOP dsCFOP"
			glbNomeColunas = "[Código] [Descrição]"
			glbTamanhoColunas = ""
			glbRetorno = "cdCFOP"
			
			glbSQL = "Select cdCFOP, dsCFOP from OperacaoFiscal order by cdCFOP"
			
			If (glbPlataforma) = 1 Then
				glbConnect = ""
			Else 
				glbConnect = glbDataBaseODBC.Connect
			End If
			Call supConsultaTabela("", Nothing)
			
			' A non-empty glbItemSelect is taken as the chosen code; it is reset so a later lookup
			' does not reuse it, and TAB moves focus on so mskcdCFOP_Leave runs and loads the
			' record.
			If glbItemSelect <> "" Then
				mskcdCFOP.Text = glbItemSelect
				glbItemSelect = VB6VariantMethods.Null6
				Call modRotinas.SendKeys("{TAB}", False)
			End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	''' <summary>
	''' Confirmation and permission are checked before any database work, so a refusal changes
	''' nothing.
	''' </summary>
	Public Sub sbbButtonBar_Exclui()
		
		Dim rs As DAORecordset
		
		Try
			If Not supConfirmaExclusao Then Exit Sub
			If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub
			
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
			
			' Val makes the SQL numeric, e.g. "5102" gives 5102 and a non-numeric text gives 0.
			glbSQL = "SELECT * FROM NOTAFISCAL WHERE cdCFOP = " & Val(mskcdCFOP.Text)
			If Not supCreateRecordset(glbSQL, _
				0, _
				glbDatabase, _
				glbDataBaseODBC, _
				dbOpenDynaset, _
				glbPlataforma, _
				rs) Then
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			
			If Not rs.EOF Then
				' glbSQL is reused as the message text, with one line per linked invoice showing
				' supplier, number and series; the delete is then abandoned.
				glbSQL = "Existe nota fiscal vinculada a este código de operação fiscal. Operação cancelada." & vbCrLf
				Do While Not rs.EOF
					glbSQL = glbSQL & _
						("Fornecedor: " & rs("cdFornecedor").Value & " Nota: " & rs("nrNota").Value & " Serie: " & rs("NrSerie").Value & vbCrLf)
					rs.MoveNext() 
				Loop 
				rs.Close()
				Call supSMsgBox(glbSQL, vbExclamation)
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			rs.Close()
			
			' The delete runs in a transaction and a failed statement rolls back before leaving.
			Call supBeginTrans()
			
			glbSQL = "DELETE FROM OperacaoFiscal WHERE cdCFOP = " & Val(mskcdCFOP.Text)
			If Not supCreateRecordset(glbSQL, _
				0, _
				glbDatabase, _
				glbDataBaseODBC, _
				dbOpenSnapshot, _
				glbPlataforma) Then
				Call supRollback()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			
			Call supCommitTrans()
			
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Call supLimpaForm(Form)
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	Public Sub sbbButtonBar_Grava()
		
		Dim rs As DAORecordset
		
		Try
			' The description must be filled before anything else happens.
			If Not supCampoPreenchido(txtCFOP) Then Exit Sub
			
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
			
			If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			
			' The existence check and the write share one transaction, so a failure at either step
			' rolls back.
			Call supBeginTrans()
			
			If Not supCreateRecordset("Select * From OperacaoFiscal where cdCFOP = " & Val(mskcdCFOP.Text), _
				0, _
				glbDatabase, _
				glbDataBaseODBC, _
				dbOpenDynaset, _
				glbPlataforma, _
				rs) Then
				Call supRollback()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			
			If Not rs.EOF Then
				glbSQL = "UPDATE OperacaoFiscal SET "
				' The description goes through supDuplicaAspas and is wrapped in double quotes
				' before being placed in the SQL.
				glbSQL = glbSQL & " dsCFOP = " & """" & supDuplicaAspas(txtCFOP.Text) & """"
				glbSQL = glbSQL & " WHERE "
				glbSQL = glbSQL & "cdCFOP = " & Val(mskcdCFOP.Text)
			Else 
				glbSQL = "INSERT INTO OperacaoFiscal ("
				glbSQL = glbSQL & "cdCFOP, "
				glbSQL = glbSQL & "dsCFOP) "
				glbSQL = glbSQL & "VALUES ("
				glbSQL = glbSQL & Val(mskcdCFOP.Text)
				glbSQL = glbSQL & ", " & """" & supDuplicaAspas(txtCFOP.Text) & """"
				glbSQL = glbSQL & ")"
			End If
			' The lookup recordset is closed before the UPDATE or INSERT runs.
			rs.Close()
			
			If Not supCreateRecordset(glbSQL, _
				0, _
				glbDatabase, _
				glbDataBaseODBC, _
				dbOpenSnapshot, _
				glbPlataforma) Then
				Call supRollback()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If
			
			Call supCommitTrans()
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			' The form is cleared only after a successful commit.
			Call supLimpaForm(Form)
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	Public Sub sbbButtonBar_Limpa()
		Try
			' Grava and Exclui stay disabled until mskcdCFOP_Leave enables them for a chosen code.
			mskcdCFOP.Enabled = True
			mskcdCFOP.Clear()
			txtCFOP.Clear()
			sbbButtonBar.Buttons("Grava").Enabled = False
			sbbButtonBar.Buttons("Exclui").Enabled = False
			
			' Coloca o Focus no 1o. campo
			supVoltaCampo(mskcdCFOP)
			
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	Public Sub Form_Load()
		
		Try
			' Centraliza o form
			Call supCentralizaForm(Form)
			
			' Inicializa Tag utilizada para limpeza do form
			Form.Tag = "#LIMPAR#"
			
			' Atribui permissao para os botoes (Grava e Exclui)
			Call supAtribuiPermissaoBotoes(Form)
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	
	Public Sub Form_Paint()
		
		' The tag is reset first so later repaints do not wipe what the user typed.
		If Form.Tag = "#LIMPAR#" Then
			Form.Tag = ""
			Call supLimpaForm(Form)
		End If
		
	End Sub
	Public Sub mskcdCFOP_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		Try
			' Processa o keycode da tecla apertada
			Select Case KeyCode
			End Select
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	Public Sub mskcdCFOP_Leave()
		
		Dim rs As DAORecordset
		
		Try
			' Valida integridade do campo
			If Not supValidaCampo(mskcdCFOP) Then
				Exit Sub
			End If
			
			' Verifica preenchimento do campo
			If Not supCampoPreenchido(mskcdCFOP) Then
				Exit Sub
			End If
			
			' The code is locked so the key cannot change between lookup and save; Grava is
			' enabled for new and existing codes alike.
			mskcdCFOP.Enabled = False
			
			sbbButtonBar.Buttons("Grava").Enabled = True
			
			glbSQL = "SELECT * FROM OperacaoFiscal WHERE cdCFOP = " & Val(mskcdCFOP.Text)
			
			If Not supCreateRecordset(glbSQL, _
				0, _
				glbDatabase, _
				glbDataBaseODBC, _
				dbOpenDynaset, _
				glbPlataforma, _
				rs) Then Exit Sub
			
			' For an existing code Exclui is enabled and the stored description loaded; otherwise
			' txtCFOP is left as it is for a new entry.
			If Not rs.EOF Then
				sbbButtonBar.Buttons("Exclui").Enabled = True
				txtCFOP.Text = rs("dsCFOP").Value
			End If
			rs.Close()
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	Public Sub txtCFOP_KeyPress(ByRef KeyAscii As Short)
		
		Try
			' Tratamento para tecla ENTER
			If KeyAscii = vbKeyReturn Then
				' Setting KeyAscii to 0 discards the Enter key so it does not reach the field.
				KeyAscii = 0
			End If
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
	Public Sub txtCFOP_Leave()
		
		Try
			' Valida integridade do campo
			If Not supValidaCampo(txtCFOP) Then
				Exit Sub
			End If
			
			' Verifica preenchimento do campo
			Call supCampoPreenchido(txtCFOP)
		Catch ex As Exception
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub
End Class
