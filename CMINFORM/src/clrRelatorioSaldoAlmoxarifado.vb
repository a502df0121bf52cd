' Drives a stock-balance report form: the Leave handlers check and lock each filter field
' (managing unit, warehouse, classification, material, lot), and the Imprime handler builds SQL
' from those fields for the report type chosen by the optTipoRelatorio buttons. Type 0 lists each
' material per warehouse through subMontaRelacaoMaterial. Type 1 totals by classification level
' through subMontaRelacaoClasse. Type 2 mixes classification totals with material detail through
' ecvMontaRelacaoClasseMaterial, which reads the query twice, once in descending and once in
' ascending order. The printers share module globals (glbSQL, glbRelatorioCancelado,
' glbSaltouPagina), the field snpClasseMaterial and the field strNormal. Output must sit between
' supInicializaRelatorio and supFinalizaRelatorio, and sbbButtonBar_Limpa resets the form after
' each run.
Option Strict Off
Option Explicit On

Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports SULibrary
Imports SULibrary.modSUFORMS
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support

''' <summary>
''' Form controller built on SUControlador. The form's controls are the WithEvents fields at the end
''' of the class. Handlers are public subs named control_event, and checkbox and option-button
''' clicks are passed to shared index-based handlers.
''' </summary>
Public Class clrRelatorioSaldoAlmoxarifado
	Inherits SUControlador
	
	''' <summary>
	''' Report header made of "&lt;@...@&gt;" segments. Imprime rebuilds it from the client name on
	''' every run, then appends the managing-unit segment only after the query returns rows.
	''' </summary>
	Dim locCabecalho As String = ""
	''' <summary>
	''' Full classification code, filled by mskcdClasseReduzido_Leave only when the lookup result
	''' starts with "S". When it is non-empty, all three report queries filter with a LIKE prefix on
	''' cdClassificacao instead of the exact reduced class code.
	''' </summary>
	Dim locCdClassificacao As String = ""
    ''' <summary>
    ''' Only the output target of Date.TryParse. Its value is never read; the parse result alone
    ''' decides whether a manufacturing date is printed or replaced by 10 blanks.
    ''' </summary>
    Dim glfDataValidacao As Date
	''' <summary>
	''' Recordset shared between Imprime (report types 1 and 2) and ecvMontaRelacaoClasseMaterial.
	''' The latter closes it and reopens it with the ascending query held in strNormal. The lot and
	''' location helpers close it on their error paths.
	''' </summary>
	Dim snpClasseMaterial As DAORecordset
	
	''' <summary>
	''' Holds the ascending-order version of the type-2 query from Imprime until
	''' ecvMontaRelacaoClasseMaterial reopens the recordset with it. After that it is reused as a
	''' print-line buffer, so its query text is gone once printing starts.
	''' </summary>
	Dim strNormal As String = ""
	
	''' <summary>
	''' Receives the text shown when fugValidaAlmoxarifadoPorUGInformada rejects a warehouse.
	''' Imprime declares a local with the same name, and that local hides this field there.
	''' </summary>
	Dim locMensagem As String = ""
    ''' <summary>
    ''' Makes Form_Paint call supLimpaForm only on the first paint; it is cleared before the call,
    ''' so later paints do nothing.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True
		
		''' <summary>
		''' Shared click handler for the five "Incluir" checkboxes. Only index 3 changes anything:
		''' checkbox 4 is usable only while checkbox 3 is checked. Clearing checkbox 4 when 3 is
		''' unchecked matches Imprime, which reads checkbox 4 only when checkbox 3 is set.
		''' </summary>
		Private Sub chkIncluirClick(ByVal chkIncluir As SUControls.ISUCheckBox, ByRef Index As Short)
			
			Try
				' Indexes 0, 1, 2 and 4 fall through with no effect; their values are read only
				' when the report prints.
				If Index = 3 Then
					If chkIncluir.Value Then
						chkIncluir4.Enabled = True
					Else
						chkIncluir4.Enabled = False
						chkIncluir4.Value = 0
					End If
				End If
			Catch ex As Exception
				' Every handler in this class reports failures the same way: the current Err is
				' translated by supRetornaErroTraduzido and shown as a critical message box, and
				' the error is not rethrown.
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Opens lookup 16 for warehouses. A non-empty glbItemSelect afterwards is taken as the
		''' chosen code.
		''' </summary>
		Public Sub mskcdAlmoxarifado_ButtonClick()
			Try
				' The trimmed managing-unit text is placed in the global glbCondicaoSQL just
				' before the lookup is opened, so it has to be set before funConsultaTabela is
				' called.
				glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
				
				funConsultaTabela(16, "", False)
				If glbItemSelect <> "" Then
					mskcdAlmoxarifado.Text = CStr(glbItemSelect)
					' Sending TAB moves focus off the field, which fires mskcdAlmoxarifado_Leave
					' and validates the picked code exactly like a typed one.
					SendKeys("{TAB}", False)
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Opens lookup 6 for the reduced class code; as with the other lookups, the TAB makes
		''' mskcdClasseReduzido_Leave validate the picked value.
		''' </summary>
		Public Sub mskcdClasseReduzido_ButtonClick()
			Try
				funConsultaTabela(6, "", False)
				If glbItemSelect <> "" Then
					mskcdClasseReduzido.Text = CStr(glbItemSelect)
					SendKeys("{TAB}", False)
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Lot lookup. A material must already be entered because the query below filters
		''' MaterialVencimento by that material code. Without one, focus returns to the material
		''' field.
		''' </summary>
		Public Sub msknrLote_ButtonClick()
			Try
				If String.IsNullOrEmpty((mskcdMaterial.Text)) Then
					supSMsgBox("Para informar o lote, informe antes o material.", vbExclamation)
					supVoltaCampo(mskcdMaterial)
					Exit Sub
				End If
				
				' glbSQL is built here and then funConsultaTabela is called with 999, so the SQL
				' string has to be complete before that call.
				glbSQL = " SELECT MaterialVencimento.nrLote, MaterialVencimento.DATA_FABRICACAO, MaterialVencimento.dtValidade, sldQuantidade "
				glbSQL = glbSQL & " FROM MaterialVencimento "
				glbSQL = glbSQL & " WHERE MaterialVencimento.cdMaterial = " & mskcdMaterial.Text
				
				' Val of blank or non-numeric text is 0, so the warehouse condition is added only
				' when a non-zero warehouse code has been typed.
				If Val(mskcdAlmoxarifado.Text) <> 0 Then
					glbSQL = glbSQL & " AND MaterialVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
				End If
				
				funConsultaTabela(999, "", False)
				If glbItemSelect <> "" Then
					' The selected item is expected to hold the lot number before the first "@".
					' For example "L7@x" gives "L7". InStr returns 0 when there is no "@", and
					' Left with length -1 then raises an error that the Catch shows.
					msknrLote.Text = Left(CStr(glbItemSelect), InStr(1, CStr(glbItemSelect), "@", CompareMethod.Binary) - 1)
					SendKeys("{TAB}", False)
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Opens lookup 12 for materials; the TAB hands the chosen code to mskCdMaterial_Leave for
		''' checking.
		''' </summary>
		Public Sub mskcdMaterial_ButtonClick()
			Try
				funConsultaTabela(12, "", False)
				If glbItemSelect <> "" Then
					mskcdMaterial.Text = CStr(glbItemSelect)
					SendKeys("{TAB}", False)
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Validates the managing unit once supValidaCampo accepts the field. A blank value is
		''' refused, and the user's permission for that unit is checked before the description is
		''' loaded.
		''' </summary>
		Public Sub mskUnidadeGestora_Leave()
			Try
				' IDENTIFICAR UNIDADE GESTORA
				If supValidaCampo(mskUnidadeGestora) Then
					' The required-field check runs only after supValidaCampo has returned True;
					' when it returns False the handler leaves without any message.
					If Trim(mskUnidadeGestora.Text) = "" Then
						supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
						supVoltaCampo(mskUnidadeGestora)
						Exit Sub
					End If
					
					' CInt on non-numeric text raises an error that goes to the Catch. When the
					' permission check fails, focus returns to the field and the value stays
					' unlocked.
					If Not fugValidaPermissaoUG(CInt(glbCdUsuario), CInt(Trim(mskUnidadeGestora.Text)), True) Then
						supVoltaCampo(mskUnidadeGestora)
						Exit Sub
					End If
					
					mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
					' Locking the field fixes the managing unit for the rest of this entry; only
					' subInicializaCampos enables it again. mskcdAlmoxarifado_Leave relies on the
					' unit already being filled in.
					mskUnidadeGestora.Enabled = False
				Else
					Exit Sub
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Builds and runs one of three report queries, chosen by whichever of optTipoRelatorio0, 1
		''' or 2 is set. It uses On Error GoTo instead of Try, so any runtime error jumps to
		''' PROC_ERR, shows a message and leaves without running the field reset at the end.
		''' </summary>
		Public Sub sbbButtonBar_Imprime()
			'************************************************************************************************
			' Objetivo: Imprime o Relatorio conforme os parametros selecionados
			'************************************************************************************************
			
			Dim locBusca As String
			
			Dim locSQL As String
			' This local hides the class field of the same name; messages built here never reach
			' the field.
			Dim locMensagem As String
			
			Dim snpSaldoAtual As DAORecordset
			
			On Error GoTo PROC_ERR
			locBusca = ""
			locMensagem = ""
			
			' The hourglass is switched back to default before every message box and before report
			' setup, and switched on again while lines are being built.
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
			
			'Montar o cabeçalho do relatório
			locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
			
			
			' Picks one search mode, in order of priority. A non-zero material wins over a
			' classification, which wins over no filter. For example material "0" with class "12"
			' gives CLASSIFICACAO, and material "5" with class "12" gives MATERIAL.
			If mskcdMaterial.Text <> "" And Val(mskcdMaterial.Text) <> 0 Then
				locBusca = "MATERIAL"
			ElseIf mskcdClasseReduzido.Text <> "" Then 
				locBusca = "CLASSIFICACAO"
			Else
				locBusca = "TODOS"
			End If
			
			' Report type 0: one row per material and warehouse with balance, value and average
			' cost, printed by subMontaRelacaoMaterial.
			If optTipoRelatorio0.Value = True Then
				
				' The select list includes Almoxarifado.dsAlmoxarifado because
				' subMontaRelacaoMaterial reads it from the recordset for warehouse headings and
				' totals.
				locSQL = "SELECT Saldo.cdMaterial, Produto.daMaterial, Produto.dsMaterial,"
				locSQL = locSQL & " Produto.cdUnidadeMedida, Saldo.sldQuantidade,"
				locSQL = locSQL & " Saldo.sldValor, Saldo.vlCustoMedio,"
				locSQL = locSQL & " Saldo.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado"
				If locBusca = "MATERIAL" Then
					' A opção de localização foi feita pelo material.
					locSQL = locSQL & " FROM Saldo, Produto, Almoxarifado"
					locSQL = locSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial"
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
					locSQL = locSQL & " AND saldo.cdMaterial = " & mskcdMaterial.Text
				ElseIf locBusca = "CLASSIFICACAO" Then 
					' A opção de localização foi feita pela classificação.
					locSQL = locSQL & " FROM Saldo, Produto, Almoxarifado, Classificacao"
					locSQL = locSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial"
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
					locSQL = locSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
					
					' A full classification code from mskcdClasseReduzido_Leave takes priority.
					' With its mask removed it becomes a LIKE prefix, so every class below it in
					' the hierarchy matches, and not just the one reduced code.
					If locCdClassificacao <> "" Then
						locSQL = locSQL & " AND cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "%'"
					Else
						' Without a full code, only products whose reduced class equals the typed
						' number are kept.
						locSQL = locSQL & " AND Produto.cdClasseReduzido = " & mskcdClasseReduzido.Text
					End If
				Else
					' Nao Especificado. Mostra todos os cadastros no Almoxarifado.
					locSQL = locSQL & " FROM Saldo, Produto, Almoxarifado"
					locSQL = locSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial"
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
				End If
				' Same rule as in the lot lookup: the warehouse condition is added only for a
				' non-zero code.
				If Val(mskcdAlmoxarifado.Text) <> 0 Then
					' O Almoxarifado foi especificado. Logo faz um filtro por esta informação.
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
				End If
				' This is a text comparison, not a numeric one. "125" < "9990" holds, and so does
				' "10000" because '1' sorts before '9', while "9995" fails. When the test fails,
				' no managing-unit condition is added here.
				If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < CStr(9990) Then
					locSQL = locSQL & " AND Almoxarifado.cdUnidadeGestora = " & mskUnidadeGestora.Text
				End If
				' Every report type keeps only warehouses listed for the current user in
				' PermissaoAlmoxarifado, whatever other filters were chosen.
				locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN"
				locSQL = locSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
				locSQL = locSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
				
				' Checkbox 3 unchecked keeps only positive balances. Checkbox 3 checked together
				' with checkbox 4 keeps only zero balances. Checkbox 3 checked alone adds no
				' quantity condition, so both zero and positive balances are listed.
				If chkIncluir3.Value = 0 Then
					' Material sem saldo não será incluído no relatório.
					locSQL = locSQL & " AND Saldo.sldQuantidade > 0 "
				ElseIf chkIncluir4.Value = 1 Then 
					' Apenas os materiais com saldo em estoque(zerados) é que vão aparecer no relatorio.
					locSQL = locSQL & " AND Saldo.sldQuantidade = 0 "
				End If
				' With chkBloqueado unchecked, blocked products are left out; a NULL inBloqueio
				' counts as not blocked. mskCdMaterial_Leave forces this box to 0, which is why
				' the empty-result message also mentions a blocked material.
				If chkBloqueado.Value = 0 Then
					locSQL = locSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
				End If
				' This condition is appended whenever warehouse text is present, without the 9990
				' test used above, so the same managing-unit condition can appear twice in the
				' WHERE clause.
				If mskcdAlmoxarifado.Text <> Empty6 Then
					locSQL = locSQL & " AND Almoxarifado.cdUnidadeGestora = " & mskUnidadeGestora.Text
				End If
				
				' The warehouse is always the first sort key because subMontaRelacaoMaterial
				' starts a new page and prints a total each time the warehouse code changes
				' between rows. The radio button only chooses between code order and name order.
				If optAlmoxarifadoNumerico.Value = True Then
					locSQL = locSQL & " ORDER BY Saldo.cdAlmoxarifado"
				Else
					locSQL = locSQL & " ORDER BY Almoxarifado.dsAlmoxarifado"
				End If
				
				' Second sort key, used within each warehouse: material code or abbreviated
				' description.
				If optMaterialNumerico.Value = True Then
					locSQL = locSQL & ", Saldo.cdMaterial"
				Else
					locSQL = locSQL & ", Produto.daMaterial"
				End If
				
				' On failure the sub exits directly. The recordset is passed by reference and, on
				' success, holds the query result.
				If Not supCreateRecordset(locSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpSaldoAtual) Then Exit Sub
				
				' An empty result produces a message whose wording depends on whether a material
				' was the filter; the recordset is closed and the fields keep their values for
				' another try.
				If snpSaldoAtual.EOF Then
					locMensagem = "Não existe saldo para "
					
					' Uses the same material test as the search mode, so the message mentions a
					' blocked material only when the material filter was in effect.
					If mskcdMaterial.Text <> "" And Val(mskcdMaterial.Text) <> 0 Then
						locMensagem = locMensagem & "o material selecionado ou o material está bloqueado."
					Else
						locMensagem = locMensagem & "a seleção."
					End If
					supSMsgBox(locMensagem, vbExclamation)
					snpSaldoAtual.Close()
					
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
					Exit Sub
				End If
				
				' The managing-unit segment is added only after rows are found, so an empty query
				' leaves the header with just the client name.
				If String.IsNullOrEmpty((mskUnidadeGestora.Text)) Then
					locCabecalho = locCabecalho & "<@UNIDADE GESTORA: Todas@>"
				Else
					locCabecalho = locCabecalho & "<@UNIDADE GESTORA: " & mskUnidadeGestora.Text & " - " & mskUnidadeGestora.Description & "@>"
				End If
				
				' The pointer is reset before supInicializaRelatorio (22 is the report code passed
				' to it). If that call returns False, the recordset is closed and nothing is
				' printed.
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				
				'Inicializa o relatório
				If Not supInicializaRelatorio(22, locCabecalho, Nothing) Then
					snpSaldoAtual.Close()
					Exit Sub
				End If
				
				' subMontaRelacaoMaterial closes snpSaldoAtual itself, so Imprime does not close
				' it after printing.
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
				
				'Imprime o item
				subMontaRelacaoMaterial(snpSaldoAtual)
				
				'Finaliza o Relatorio
				supFinalizaRelatorio(Nothing)
			ElseIf optTipoRelatorio1.Value = True Then 
				' Report type 1: quantity and value summed per warehouse, full classification and
				' unit. The descending order is required because subMontaRelacaoClasse stores
				' lines as it reads and prints them from last to first, so the printed order comes
				' out ascending.
				locSQL = "SELECT Classificacao.cdClassificacao, Saldo.cdAlmoxarifado, "
				locSQL = locSQL & " Produto.cdUnidadeMedida, SUM(Saldo.sldQuantidade) AS sldQuantidade, "
				locSQL = locSQL & " SUM(Saldo.sldValor) AS sldValor "
				locSQL = locSQL & " FROM Classificacao "
				locSQL = locSQL & " INNER JOIN Produto "
				locSQL = locSQL & "     ON Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
				locSQL = locSQL & " INNER JOIN Saldo "
				locSQL = locSQL & "     ON Produto.cdMaterial = Saldo.cdMaterial "
				locSQL = locSQL & " INNER JOIN ALMOXARIFADO "
				locSQL = locSQL & "     ON Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
				' The WHERE repeats the join condition so that each optional filter below can
				' start with AND.
				locSQL = locSQL & " WHERE Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
				
				' Warehouse filter, added only for a non-zero code, as in type 0.
				If Val(mskcdAlmoxarifado.Text) <> 0 Then
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
				End If
				
				If locBusca = "MATERIAL" Then
					locSQL = locSQL & " AND Saldo.cdMaterial = " & mskcdMaterial.Text
				ElseIf locBusca = "CLASSIFICACAO" Then 
					If locCdClassificacao <> "" Then
						locSQL = locSQL & "AND cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "%'"
					Else
						locSQL = locSQL & "AND Produto.cdClasseReduzido = " & mskcdClasseReduzido.Text
					End If
				End If
				' Same permission subquery as type 0, so type 1 totals include only warehouses the
				' user is allowed to see.
				locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN"
				locSQL = locSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
				
				If chkBloqueado.Value = 0 Then
					locSQL = locSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
				End If
				
				' Type 1 reads only checkbox 3: zero balances are left out unless it is checked.
				' Checkbox 4's zero-only filter does not apply to this report type.
				If chkIncluir3.Value = 0 Then
					locSQL = locSQL & " AND Saldo.sldQuantidade > 0"
				End If
				
				' Same text comparison against "9990" as in type 0; the Almoxarifado join makes
				' the cdUnidadeGestora column available here.
				If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < CStr(9990) Then
					locSQL = locSQL & " AND Almoxarifado.cdUnidadeGestora = " & mskUnidadeGestora.Text
				End If
				' Grouping includes the unit of measure, so one classification can produce several
				' rows in a warehouse when its products use different units. subMontaRelacaoClasse
				' adds those rows together as long as the classification code repeats.
				locSQL = locSQL & " GROUP BY Saldo.cdAlmoxarifado, Classificacao.cdClassificacao, Produto.cdUnidadeMedida "
				' Descending on both keys. After reversal the report runs from the lowest
				' warehouse and classification upwards.
				locSQL = locSQL & " ORDER BY Saldo.cdAlmoxarifado DESC, Classificacao.cdClassificacao DESC"
				
				' The result goes into the snpClasseMaterial field rather than a local.
				If Not supCreateRecordset(locSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpClasseMaterial) Then Exit Sub
				' Empty result: the message is shown and the recordset closed, but execution still
				' continues to sbbButtonBar_Limpa below and clears every field.
				If snpClasseMaterial.EOF Then
					
					supSMsgBox("Não existe dados para geração do relatório.", vbExclamation)
					snpClasseMaterial.Close()
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Else
					' abre formulario personalizado para impressao de relatorios
					If String.IsNullOrEmpty((mskUnidadeGestora.Text)) Then
						locCabecalho = locCabecalho & "<@UNIDADE GESTORA: Todas@>"
					Else
						locCabecalho = locCabecalho & "<@UNIDADE GESTORA: " & mskUnidadeGestora.Text & " - " & mskUnidadeGestora.Description & "@>"
					End If
					
					' Pointer and header handling match type 0; a False from
					' supInicializaRelatorio closes the field recordset and ends the run.
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
					If Not supInicializaRelatorio(22, locCabecalho, Nothing) Then
						snpClasseMaterial.Close()
						Exit Sub
					End If
					
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
					' chama funcao para imprimir o curso selecionado
					Call subMontaRelacaoClasse(snpClasseMaterial)
					
					'FECHA CONEXAO
					snpClasseMaterial.Close()
					
					' finaliza o relatorio
					supFinalizaRelatorio(Nothing)
				End If
			ElseIf optTipoRelatorio2.Value = True Then 
				
				' Report type 2: sums per warehouse, classification and material, with average
				' cost and abbreviated description for the detail lines. There is no join to
				' Almoxarifado, so the managing-unit filter is added as a subquery further down.
				locSQL = "SELECT Classificacao.cdClassificacao, Saldo.cdAlmoxarifado, "
				locSQL = locSQL & "Produto.cdUnidadeMedida, Saldo.cdMaterial, Saldo.vlCustoMedio, Produto.daMaterial, "
				locSQL = locSQL & "SUM(Saldo.sldQuantidade) AS sldQuantidade, "
				locSQL = locSQL & "SUM(Saldo.sldValor) AS sldValor "
				locSQL = locSQL & "FROM (Classificacao INNER JOIN Produto ON "
				locSQL = locSQL & "Classificacao.cdClasseReduzido = Produto.cdClasseReduzido) "
				locSQL = locSQL & "INNER JOIN Saldo ON Produto.cdMaterial = Saldo.cdMaterial "
				' As in type 1, the join condition repeated in WHERE lets every later filter begin
				' with AND.
				locSQL = locSQL & "WHERE Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
				
				If Val(mskcdAlmoxarifado.Text) <> 0 Then
					locSQL = locSQL & "AND Saldo.cdAlmoxarifado = " & mskcdAlmoxarifado.Text & " "
				End If
				
				If locBusca = "MATERIAL" Then
					locSQL = locSQL & " AND Saldo.cdMaterial = " & mskcdMaterial.Text
				ElseIf locBusca = "CLASSIFICACAO" Then 
					If locCdClassificacao <> "" Then
						locSQL = locSQL & "AND cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "%'"
					Else
						locSQL = locSQL & "AND Produto.cdClasseReduzido = " & mskcdClasseReduzido.Text
					End If
				End If
				locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN"
				locSQL = locSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
				locSQL = locSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
				
				If chkIncluir3.Value = 0 Then
					locSQL = locSQL & " AND Saldo.sldQuantidade > 0"
				End If
				
				If chkBloqueado.Value = 0 Then
					locSQL = locSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
				End If
				
				' Same "9990" text test as the other types, expressed as an IN subquery on
				' Almoxarifado because that table is not joined here.
				If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < CStr(9990) Then
					locSQL = locSQL & " AND Saldo.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM Almoxarifado WHERE cdUnidadeGestora = " & mskUnidadeGestora.Text & ")"
				End If
				
				' The GROUP BY ends in a space so the ORDER BY can be appended directly.
				locSQL = locSQL & " GROUP BY Saldo.cdAlmoxarifado, Classificacao.cdClassificacao, "
				locSQL = locSQL & "Produto.cdUnidadeMedida, Saldo.cdMaterial, Saldo.vlCustoMedio, Produto.daMaterial "
				' The query is copied before ORDER BY so that two orderings share one set of
				' filters. locSQL (descending) feeds the totals pass in
				' ecvMontaRelacaoClasseMaterial, and strNormal (ascending) feeds its printing
				' pass. Both must return the same rows in mirrored order for totals and details to
				' line up.
				strNormal = locSQL
				' Descending by warehouse and classification for the totals pass.
				locSQL = locSQL & "ORDER BY Saldo.cdAlmoxarifado DESC, Classificacao.cdClassificacao DESC "
				' Ascending by the same keys for the detail pass that reopens the recordset from
				' strNormal.
				strNormal = strNormal & " ORDER BY Saldo.cdAlmoxarifado, Classificacao.cdClassificacao"
				
				' The material sort key is applied to both copies, descending in one and ascending
				' in the other, so the two orders stay exact mirrors.
				If optMaterialNumerico.Value = True Then
					locSQL = locSQL & ", Saldo.cdMaterial DESC "
					strNormal = strNormal & ", Saldo.cdMaterial"
				Else
					locSQL = locSQL & ", Produto.daMaterial DESC "
					strNormal = strNormal & ", Produto.daMaterial"
				End If
				
				' The descending result goes into the snpClasseMaterial field, which
				' ecvMontaRelacaoClasseMaterial later closes and reopens from strNormal.
				If Not supCreateRecordset(locSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpClasseMaterial) Then Exit Sub
				If snpClasseMaterial.EOF Then
					supSMsgBox("Não existe dados para geração do relatório.", vbExclamation)
					snpClasseMaterial.Close()
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Else
					' abre formulario personalizado para impressao de relatorios
					If String.IsNullOrEmpty((mskUnidadeGestora.Text)) Then
						locCabecalho = locCabecalho & "<@UNIDADE GESTORA: Todas@>"
					Else
						locCabecalho = locCabecalho & "<@UNIDADE GESTORA: " & mskUnidadeGestora.Text & " - " & mskUnidadeGestora.Description & "@>"
					End If
					
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
					If Not supInicializaRelatorio(22, locCabecalho, Nothing) Then
						snpClasseMaterial.Close()
						Exit Sub
					End If
					
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
					' chama funcao para imprimir o curso selecionado
					Call ecvMontaRelacaoClasseMaterial(snpClasseMaterial)
					
					'FECHA CONEXAO
					On Error Resume Next
					' The On Error Resume Next just above stays in force to the end of the sub.
					' After it, close and finalize errors, and any error in sbbButtonBar_Limpa,
					' are skipped without a message.
					snpClasseMaterial.Close()
					'FINALIZA O RELATORIO
					supFinalizaRelatorio(Nothing)
				End If
				
			End If
			
			' Reached after every report type, including the empty-result branches of types 1 and
			' 2.
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			
			' Clears and re-enables every field after each run, so each report starts from the
			' defaults in subInicializaCampos.
			Call sbbButtonBar_Limpa
			
' Exit point for the error path; it skips the field reset.
PROC_EXIT: 
			Exit Sub
			
' The error message is shown and control resumes at PROC_EXIT. Recordsets opened in this call are
' not closed on this path.
PROC_ERR: 
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			Resume PROC_EXIT
		End Sub
		
		
		''' <summary>
		''' Clears the form and returns focus to the managing unit, the first field that has to be
		''' filled in.
		''' </summary>
		Public Sub sbbButtonBar_Limpa()
			Try
				' subInicializaCampos also re-enables every field the Leave handlers locked.
				Call subInicializaCampos()
				
				' VOLTA O FOCO PARA O COMBO UNIDADE GESTORA
				supVoltaCampo(mskUnidadeGestora)
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		''' <summary>
		''' Type-2 printer, working in two passes. Pass one reads the descending recordset and
		''' builds one subtotal entry per classification level that closes, in strTotalQtde, rolling
		''' totals up the levels in curSaldo. Pass two closes it, reopens the query in strNormal
		''' (ascending) and walks strTotalQtde from last to first. It prints warehouse headings and
		''' subtotal lines, and under each finest-level line the matching material rows with
		''' optional lots and locations.
		''' </summary>
		Public Sub ecvMontaRelacaoClasseMaterial(ByVal snpParametro As DAORecordset)
			Dim strLinha As String
			
			Dim strVar As String
			Dim intScan As Short
			Dim intTotLevelTwo As Short
			Dim intSizeClasse As Short
			Dim intSizeClasseMaterial As Short
			strVar = ""
			
			Dim snpVencimento As DAORecordset
			Dim snpLocalFisico As DAORecordset
			
			
			' curSaldo(level, 1) holds the running quantity and curSaldo(level, 2) the running
			' value for one classification level. Row 0 takes the roll-up from level 1, so "level
			' - 1" never falls below the array.
			Dim curSaldo(,) As Decimal
			Dim strTotalValor() As String
			Dim strSubTotal() As String
			' One entry per closed level, holding warehouse, classification and formatted quantity
			' and value. Entries start at index 2 because intTotLevelTwo starts at 1 and is
			' incremented before each write.
			Dim strTotalQtde() As tpRelatorios
			
			' Column heading kept only in a local; pass two prints its own copy at 786.
			strLinha = "  CLASSIFICAÇÃO                                           UNID          QUANTIDADE         CUSTO MÉDIO                   VALOR"
			
			Dim strClasseNormal As String
			Dim strClasseBreak As String
			
			
			strClasseNormal = ""
			strClasseBreak = ""
			
			Dim strCdClasseNormal As String
			Dim strCdClasseBreak As String
			
			Dim strCdAlmoxarifadoBreak As String
			
			' The mask with its dots removed is written to glbSQL, which only receives that text.
			' The second argument of supTiraMascara is what counts: it fills intSizeClasse, which
			' is then used as the number of levels.
			Dim strMascaraClasse As String
			
			Dim vObjeto As VB6FixedString
			Dim vClasse As VB6FixedString
			' Fixed-length strings: vObjeto makes every description part of a subtotal line
			' exactly 50 characters, so the number columns that follow stay aligned.
			vClasse = New VB6FixedString(4)
			vObjeto = New VB6FixedString(50)
			
			Dim strQuantidade As String
			Dim strValor As String
			
			Dim strUnidade As String
			strUnidade = ""
			
			Dim strDescMaterial As String
			strDescMaterial = ""
			
			strQuantidade = ""
			strValor = ""
			
			'Pega a mascara da classificacao. Deve ser sem considerar os pontos
			strMascaraClasse = glbMascClasse
			glbSQL = supTiraMascara(strMascaraClasse, intSizeClasse)

			' One row per level from 0 to intSizeClasse, with columns 1 and 2 used. Column 0 is
			' allocated but never read.
			ReDim curSaldo(intSizeClasse, 2)
			ReDim strTotalValor(intSizeClasse)

			For intScan = 0 To intSizeClasse
				curSaldo(intScan, 1) = 0
				curSaldo(intScan, 2) = 0
				strTotalValor(intScan) = ""
			Next 
			
			' MoveFirst is needed because the recordset has already been tested for EOF by the
			' caller.
			snpParametro.MoveFirst()
			intTotLevelTwo = 1
			
			' Both arrays start with upper bound 1. From here on each new entry grows them by one
			' slot, through ReDim Preserve.
			ReDim strTotalQtde(intTotLevelTwo)
			ReDim strSubTotal(intTotLevelTwo)
			
			' "S" marks that no row has been read yet. The first row only seeds the finest-level
			' totals, since there is no previous class to close.
			strCdClasseBreak = "S"
			Do Until snpParametro.EOF
				' Cancelling stops pass one only. The code after the loop still closes the last
				' class and runs pass two over the entries built so far.
				If glbRelatorioCancelado Then
					Exit Do
				End If
				
				' The call right after this re-derives intSizeClasse from this row's masked code,
				' so the level totals below are kept at the depth of the current row's code rather
				' than the mask's.
				strCdClasseNormal = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
				
				'Reformatando a mascara da classe removendo os pontos
				glbSQL = supTiraMascara(strCdClasseNormal, intSizeClasse)
				' strCdAlmoxarifadoBreak starts unset, so the first row always takes the
				' warehouse-changed branch.
				If CStr(snpParametro("cdAlmoxarifado").Value) = strCdAlmoxarifadoBreak Then
					' Same warehouse and same classification: the row, for example another
					' material or unit, is just added to the finest-level totals.
					If snpParametro("cdClassificacao").Value = strClasseBreak Then
						'Carrega o valor total somando os material
						curSaldo(intSizeClasse, 1) = curSaldo(intSizeClasse, 1) + snpParametro("sldQuantidade").Value
						' Only the finest level gets quantity and value per row. The coarser
						' levels receive them when a class closes.
						curSaldo(intSizeClasse, 2) = curSaldo(intSizeClasse, 2) + snpParametro("sldValor").Value
					Else
						
						' The class changed inside the warehouse, so the previous class is closed.
						' Its heading is indented two spaces per level below the top, so at depth
						' 3 it starts with 4 spaces.
						vObjeto.Value = String6((intSizeClasse - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
						'CONSULTA O ULTIMO
						vClasse.Value = ""
						
						' Quantity uses the configured material mask and value uses "#,##0.00".
						' The quantity is shown only at the finest level; coarser levels later get
						' an empty quantity.
						strQuantidade = Format6(curSaldo(intSizeClasse, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
						strValor = Format6(curSaldo(intSizeClasse, 2), "#,##0.00", 0, 0)
						' The index is incremented before writing, so the entry for the class just
						' closed lands in a new last slot of both arrays.
						intTotLevelTwo = intTotLevelTwo + 1
						
						' The entry keeps the warehouse and the previous class code, both needed
						' in pass two to decide headings and material rows.
						ReDim Preserve strTotalQtde(intTotLevelTwo)
						strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
						strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
						strTotalQtde(intTotLevelTwo).sldQuantidade = strQuantidade
						strTotalQtde(intTotLevelTwo).sldValor = strValor
						
						' strSubTotal gets the same formatted line, but only strTotalQtde is read
						' in pass two.
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intTotLevelTwo) = String6(2, " ")
						' ''REFERÊNCIA AO STRING DO TITULO
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(10, " ")
						' The quantity is right-aligned in a 20-character field. For example
						' "1.500" (5 characters) gets 15 spaces in front.
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20 - Len6(strQuantidade), " ")
						' ''IMPRIMIR QUANTIDADE TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strQuantidade
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
						' ''IMPRIMIR QUANTIDADE TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
						' ''IMPRIMIR VALOR TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
						
						' The closed class's totals are added to its parent level, and the finest
						' level restarts from the current row's values.
						curSaldo(intSizeClasse - 1, 1) = curSaldo(intSizeClasse - 1, 1) + curSaldo(intSizeClasse, 1)
						curSaldo(intSizeClasse - 1, 2) = curSaldo(intSizeClasse - 1, 2) + curSaldo(intSizeClasse, 2)
						' The new class starts from this row's values rather than zero, because
						' this row has already been read.
						curSaldo(intSizeClasse, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSizeClasse, 2) = snpParametro("sldValor").Value
						
						strClasseNormal = snpParametro("cdClassificacao").Value
						strClasseBreak = strClasseBreak
						
						' Goes from the level above the finest one up to level 1. At each level
						' the two codes are cut to that many levels and compared. For example,
						' with 3 levels, going from 1.2.3 to 1.4.1 closes "1.2" at level 2, but
						' level 1 ("1" and "1") stays open.
						For intScan = (intSizeClasse - 1) To 1 Step -1
							strClasseNormal = supRetornaNNiveisMascara(supEditaMascara(strClasseNormal, glbMascClasse), intScan)
							strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intScan)
							' Both codes are cut again on every pass, so each comparison uses the
							' prefixes at that level only.
							If Not strClasseNormal = strClasseBreak Then
								' The heading for the closed level, indented (level - 1) * 2
								' spaces.
								vObjeto.Value = String6((intScan - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
								'CONSULTA O ULTIMO
								vClasse.Value = ""
								
								strQuantidade = ""
								' Coarser subtotals carry only a value; strQuantidade is blank for
								' these entries.
								strValor = Format6(curSaldo(intScan, 2), "#,##0.00", 0, 0)
								intTotLevelTwo = intTotLevelTwo + 1
								
								ReDim Preserve strTotalQtde(intTotLevelTwo)
								strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
								strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
								strTotalQtde(intTotLevelTwo).sldQuantidade = strQuantidade
								strTotalQtde(intTotLevelTwo).sldValor = strValor
								
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intTotLevelTwo) = String6(2, " ")
								' ''REFERÊNCIA AO STRING DO TITULO
								strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
								' ''QUANTIDADE PULAR MATERIAL
								strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(30, " ")
								' ''QUANTIDADE PULAR MATERIAL
								strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
								' ''IMPRIMIR QUANTIDADE TOTAL
								strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
								' ''IMPRIMIR VALOR TOTAL
								strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
								
								' The closed level is added to its parent and then zeroed, so the
								' next class under the same parent starts from nothing.
								curSaldo(intScan - 1, 1) = curSaldo(intScan - 1, 1) + curSaldo(intScan, 1)
								curSaldo(intScan - 1, 2) = curSaldo(intScan - 1, 2) + curSaldo(intScan, 2)
								curSaldo(intScan, 1) = 0
								curSaldo(intScan, 2) = 0
							End If
						Next 
					End If
					' The full code of the current row becomes the class to compare against. The
					' truncated prefixes left by the loop are overwritten here.
					strClasseBreak = snpParametro("cdClassificacao").Value
				Else
					' The warehouse changed (or this is the first row). The first row only seeds
					' the finest level and clears the "S" marker.
					If strCdClasseBreak = "S" Then
						' The first row's values start the finest-level totals; there is nothing
						' to close yet.
						curSaldo(intSizeClasse, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSizeClasse, 2) = snpParametro("sldValor").Value
						strCdClasseBreak = "N"
					Else
						'Carrega o valor total somando os material
						vObjeto.Value = String6((intSizeClasse - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(strClasseBreak)
						'CONSULTA O ULTIMO
						vClasse.Value = ""
						
						' A later warehouse change closes the previous class in the same way as a
						' class change does.
						strQuantidade = Format6(curSaldo(intSizeClasse, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
						strValor = Format6(curSaldo(intSizeClasse, 2), "#,##0.00", 0, 0)
						intTotLevelTwo = intTotLevelTwo + 1
						
						ReDim Preserve strTotalQtde(intTotLevelTwo)
						strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
						strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
						strTotalQtde(intTotLevelTwo).sldQuantidade = strQuantidade
						strTotalQtde(intTotLevelTwo).sldValor = strValor
						
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intTotLevelTwo) = String6(2, " ")
						' ''REFERÊNCIA AO STRING DO TITULO
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(10, " ")
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20 - Len6(strQuantidade), " ")
						' ''IMPRIMIR QUANTIDADE TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strQuantidade
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
						' ''IMPRIMIR QUANTIDADE TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
						' ''IMPRIMIR VALOR TOTAL
						strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
						
						' Roll-up as in the class-change case: the finest level goes into its
						' parent and restarts from this row.
						curSaldo(intSizeClasse - 1, 1) = curSaldo(intSizeClasse - 1, 1) + curSaldo(intSizeClasse, 1)
						curSaldo(intSizeClasse - 1, 2) = curSaldo(intSizeClasse - 1, 2) + curSaldo(intSizeClasse, 2)
						curSaldo(intSizeClasse, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSizeClasse, 2) = snpParametro("sldValor").Value
						
						strClasseBreak = strClasseBreak
						
						' At a warehouse change every coarser level is closed unconditionally,
						' with no prefix comparison, because no class continues into another
						' warehouse. Level 1 is rolled into row 0.
						For intScan = (intSizeClasse - 1) To 1 Step -1
							strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intScan)
							
							vObjeto.Value = String6((intScan - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
							'CONSULTA O ULTIMO
							vClasse.Value = ""
							
							' Same value-only entry as in the class-change loop, here written for
							' every level of the previous warehouse.
							strQuantidade = ""
							strValor = Format6(curSaldo(intScan, 2), "#,##0.00", 0, 0)
							intTotLevelTwo = intTotLevelTwo + 1
							
							ReDim Preserve strTotalQtde(intTotLevelTwo)
							strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
							strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
							strTotalQtde(intTotLevelTwo).sldValor = strValor
							
							ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
							strSubTotal(intTotLevelTwo) = String6(2, " ")
							' ''REFERÊNCIA AO STRING DO TITULO
							strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
							' ''QUANTIDADE PULAR MATERIAL
							strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(30, " ")
							' ''QUANTIDADE PULAR MATERIAL
							strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
							' ''QUANTIDADE PULAR MATERIAL
							strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
							' ''IMPRIMIR QUANTIDADE TOTAL
							strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
							
							' Each closed level is added to its parent and zeroed, so the next
							' warehouse starts with empty totals at every level.
							curSaldo(intScan - 1, 1) = curSaldo(intScan - 1, 1) + curSaldo(intScan, 1)
							curSaldo(intScan - 1, 2) = curSaldo(intScan - 1, 2) + curSaldo(intScan, 2)
							curSaldo(intScan, 1) = 0
							curSaldo(intScan, 2) = 0
						Next 
					End If
				End If
				
				' The last row's class and warehouse are kept so that the code after the loop can
				' close them.
				strClasseBreak = snpParametro("cdClassificacao").Value
				strCdAlmoxarifadoBreak = snpParametro("cdAlmoxarifado").Value
				' Advancing at the bottom keeps each row in exactly one of the branches above.
				snpParametro.MoveNext()
				
			Loop 
			
			' imprime o ultimo saldo do cursor
			vObjeto.Value = String6((intSizeClasse - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(strClasseBreak)
			'CONSULTA O ULTIMO
			vClasse.Value = ""
			
			' After the loop the last class is closed like a warehouse change: one entry at the
			' finest level with quantity and value, then one at each coarser level.
			strQuantidade = Format6(curSaldo(intSizeClasse, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
			strValor = Format6(curSaldo(intSizeClasse, 2), "#,##0.00", 0, 0)
			intTotLevelTwo = intTotLevelTwo + 1
			
			ReDim Preserve strTotalQtde(intTotLevelTwo)
			strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
			strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
			strTotalQtde(intTotLevelTwo).sldQuantidade = strQuantidade
			strTotalQtde(intTotLevelTwo).sldValor = strValor
			
			ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
			strSubTotal(intTotLevelTwo) = String6(2, " ")
			' ''REFERÊNCIA AO STRING DO TITULO
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
			' ''QUANTIDADE PULAR MATERIAL
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(10, " ")
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20 - Len6(strQuantidade), " ")
			' ''IMPRIMIR QUANTIDADE TOTAL
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strQuantidade
			' ''QUANTIDADE PULAR MATERIAL
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
			' ''IMPRIMIR QUANTIDADE TOTAL
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
			' ''IMPRIMIR VALOR TOTAL
			strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
			
			' The finest level is added to its parent before the coarser levels are closed, as at
			' a warehouse change.
			curSaldo(intSizeClasse - 1, 1) = curSaldo(intSizeClasse - 1, 1) + curSaldo(intSizeClasse, 1)
			curSaldo(intSizeClasse - 1, 2) = curSaldo(intSizeClasse - 1, 2) + curSaldo(intSizeClasse, 2)
			
			' Closes every coarser level of the last warehouse. Unlike the in-loop version, levels
			' are not zeroed afterwards, since no more rows follow.
			For intScan = (intSizeClasse - 1) To 1 Step -1
				strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intScan)
				
				vObjeto.Value = String6((intScan - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
				'CONSULTA O ULTIMO
				vClasse.Value = ""
				
				strQuantidade = ""
				strValor = Format6(curSaldo(intScan, 2), "#,##0.00", 0, 0)
				intTotLevelTwo = intTotLevelTwo + 1
				
				ReDim Preserve strTotalQtde(intTotLevelTwo)
				strTotalQtde(intTotLevelTwo).cdAlmoxarifado = strCdAlmoxarifadoBreak
				strTotalQtde(intTotLevelTwo).cdClassificacao = strClasseBreak
				strTotalQtde(intTotLevelTwo).sldQuantidade = strQuantidade
				strTotalQtde(intTotLevelTwo).sldValor = strValor
				
				ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
				strSubTotal(intTotLevelTwo) = String6(2, " ")
				' ''REFERÊNCIA AO STRING DO TITULO
				strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & vObjeto.Value
				' ''QUANTIDADE PULAR MATERIAL
				strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(30, " ")
				' ''QUANTIDADE PULAR MATERIAL
				strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(20, " ")
				' ''IMPRIMIR QUANTIDADE TOTAL
				strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & String6(24 - Len6(strValor), " ")
				' ''IMPRIMIR VALOR TOTAL
				strSubTotal(intTotLevelTwo) = strSubTotal(intTotLevelTwo) & strValor
				
				curSaldo(intScan - 1, 1) = curSaldo(intScan - 1, 1) + curSaldo(intScan, 1)
				curSaldo(intScan - 1, 2) = curSaldo(intScan - 1, 2) + curSaldo(intScan, 2)
			Next 
			' Pass one is over. The descending recordset is closed and the field reopened with the
			' ascending query prepared by Imprime.
			snpClasseMaterial.Close()
			
			' If reopening fails the sub exits; the entries built are not printed.
			If Not supCreateRecordset(strNormal, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpClasseMaterial) Then Exit Sub
			
			' Pass two starts with the column heading, then the first warehouse. That warehouse is
			' read from the last entry built, because pass one ran in descending order and the
			' last entry belongs to the lowest warehouse code.
			strLinha = "  CLASSIFICAÇÃO                                           UNID          QUANTIDADE         CUSTO MÉDIO                VALOR"
			' IMPRIME CABEÇALHO PADRÃO
			supImprimeLinha(strLinha, "")
			' Here strNormal stops holding the query and becomes the line buffer.
			strNormal = "ALMOXARIFADO: " & strTotalQtde(intTotLevelTwo).cdAlmoxarifado & " - " & funProcuraDsAlmoxarifado(CShort(strTotalQtde(intTotLevelTwo).cdAlmoxarifado))
			supImprimeLinha(strNormal, "")
			
			' Warehouse of the block being printed, compared with each detail row to detect a new
			' warehouse.
			Dim strCdAlmoxarifadoAtual As Short
			strCdAlmoxarifadoAtual = CShort(strTotalQtde(intTotLevelTwo).cdAlmoxarifado)
			' Walks the entries backwards, turning the descending build order into ascending print
			' order. It stops early if the detail recordset runs out.
			For intTotLevelTwo = UBound6(strTotalQtde, 1) To 1 Step -1
				' All detail rows have been printed; any remaining entries are not printed.
				If snpClasseMaterial.EOF Then
					Exit For
				End If
				' A new warehouse in the detail rows starts a new page with a form feed (character
				' 12), then repeats the heading and warehouse line.
				If strCdAlmoxarifadoAtual <> snpClasseMaterial("cdAlmoxarifado").Value Then
					' The form feed is sent as its own print line.
					strVar = CStr(Chr6(12S))
					supImprimeLinha(strVar, "")
					'  ''LISTAR OS TIPOS MATERIAIS
					strLinha = "  CLASSIFICAÇÃO                                           UNID          QUANTIDADE         CUSTO MÉDIO                VALOR"
					supImprimeLinha(strLinha, "")
					' IMPRIME CABEÇALHO PADRÃO
					strNormal = "ALMOXARIFADO: " & strTotalQtde(intTotLevelTwo).cdAlmoxarifado & " - " & funProcuraDsAlmoxarifado(CShort(strTotalQtde(intTotLevelTwo).cdAlmoxarifado))
					Call supImprimeLinha(strNormal, "")
					strCdAlmoxarifadoAtual = CShort(snpClasseMaterial("cdAlmoxarifado").Value)
				End If
				
				' The code after this line gets the depth of this entry's class into
				' intSizeClasse; the call at 815 gets the depth of the current detail row's class
				' into intSizeClasseMaterial.
				strCdClasseNormal = supEditaMascara(strTotalQtde(intTotLevelTwo).cdClassificacao, glbMascClasse)
				'Reformatando a mascara da classe removendo os pontos
				strCdClasseBreak = supTiraMascara(strCdClasseNormal, intSizeClasse)
				' strCdClasseBreak ends up holding the current detail row's code without its mask;
				' the material loop below compares rows against it.
				strCdClasseNormal = supEditaMascara(snpClasseMaterial("cdClassificacao").Value, glbMascClasse)
				'Reformatando a mascara da classe removendo os pontos
				strCdClasseBreak = supTiraMascara(strCdClasseNormal, intSizeClasseMaterial)
				' An entry shallower than the current detail row is a coarser-level subtotal, so
				' only its heading and value are printed, with no material rows.
				If intSizeClasse < intSizeClasseMaterial Then
					strNormal = String6(2, " ")
					strDescMaterial = String6((intSizeClasse - 1) * 2, " ") & supEditaMascara(strTotalQtde(intTotLevelTwo).cdClassificacao, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strTotalQtde(intTotLevelTwo).cdClassificacao, glbErro))
					' Descriptions are padded or cut to exactly 50 characters, so the value column
					' lines up.
					If Len6(strDescMaterial) < 50 Then
						strNormal = strNormal & strDescMaterial & String6(50 - Len6(strDescMaterial), " ")
					Else
						strNormal = strNormal & Left(strDescMaterial, 50)
					End If
					' Quantity, unit and cost columns are blank on coarser lines; the value is
					' right-aligned in 21 characters.
					strNormal = strNormal & String6(30, " ")
					strNormal = strNormal & String6(20, " ")
					strNormal = strNormal & String6(21 - Len6(strTotalQtde(intTotLevelTwo).sldValor), " ")
					strNormal = strNormal & strTotalQtde(intTotLevelTwo).sldValor
					' ''IMPRIMIR LINHA ANTERIOR E ZERAR STRING
					supImprimeLinha(strNormal, "")
				Else
					' An entry at the detail row's depth is a finest-level class: the quantity and
					' value are printed, then its materials.
					strNormal = String6(2, " ")
					strDescMaterial = String6((intSizeClasse - 1) * 2, " ") & supEditaMascara(strTotalQtde(intTotLevelTwo).cdClassificacao, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strTotalQtde(intTotLevelTwo).cdClassificacao, glbErro))
					If Len6(strDescMaterial) < 50 Then
						strNormal = strNormal & strDescMaterial & String6(50 - Len6(strDescMaterial), " ")
					Else
						strNormal = strNormal & Left(strDescMaterial, 50)
					End If
					' Same layout as the subtotal lines from pass one: 10 spaces, then quantity
					' right-aligned in 20, 20 spaces, and value right-aligned in 21.
					strNormal = strNormal & String6(10, " ")
					strNormal = strNormal & String6(20 - Len6(strTotalQtde(intTotLevelTwo).sldQuantidade), " ")
					strNormal = strNormal & strTotalQtde(intTotLevelTwo).sldQuantidade
					strNormal = strNormal & String6(20, " ")
					strNormal = strNormal & String6(21 - Len6(strTotalQtde(intTotLevelTwo).sldValor), " ")
					strNormal = strNormal & strTotalQtde(intTotLevelTwo).sldValor
					' ''IMPRIMIR LINHA ANTERIOR E ZERAR STRING
					supImprimeLinha(strNormal, "")
					' Materials are printed only if the current detail row belongs to this class.
					If snpClasseMaterial("cdClassificacao").Value = strCdClasseBreak Then
						' Prints consecutive detail rows while the warehouse matches this entry
						' and the class stays the same. Each row moves the shared recordset
						' forward, so the next entry starts from the first unprinted row.
						Do While (snpClasseMaterial("cdAlmoxarifado").Value = strTotalQtde(intTotLevelTwo).cdAlmoxarifado) And (snpClasseMaterial("cdClassificacao").Value = strCdClasseBreak)
							' ''INFORMAR OS MATERIAIS DENTRO DO DETERMINADO NIVEL
							strNormal = String6(136, " ")
							' ''INFORMAR O COMPLEMENTO DO MATERIAL NA DESCRICAO MATERIAL
							If optDescricaoMaterial0.Value = True Then
								' Builds a 136-character line through supMontaLinha. The
								' description starts at column 5 + depth * 2 and is at most 60
								' characters, then come the unit at 60, quantity at 63, average
								' cost at 83 (four decimals) and value at 104. With
								' optDescricaoMaterial0 the full description is looked up instead
								' of the abbreviated field.
								supMontaLinha(strNormal, Left(funProcuradsMaterial(snpClasseMaterial("cdMaterial").Value), 60), 60, "E", CShort(5 + intSizeClasse * 2))
							Else
								supMontaLinha(strNormal, Left(snpClasseMaterial("daMaterial").Value, 60), 60, "E", CShort(5 + intSizeClasse * 2))
							End If
							' ''INFORMAR O COMPLEMENTO DO MATERIAL NA UNIDADE DE MEDIDA
							supMontaLinha(strNormal, funProcuraSgUnidadeMedida(CInt(snpClasseMaterial("cdUnidadeMedida").Value)), 4, "E", 60)
							' ''INFORMAR O COMPLEMENTO DO MATERIAL NA QUANTIDADE MATERIAL
							supMontaLinha(strNormal, Format6(snpClasseMaterial("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0), 20, "D", 63)
							' ''INFORMAR O COMPLEMENTO DO MATERIAL NO CUSTO MEDIO
							supMontaLinha(strNormal, Format6(snpClasseMaterial("vlCustoMedio").Value, "#,##0.0000", 0, 0), 20, "D", 83)
							
							' ''INFORMAR O COMPLEMENTO DO MATERIAL NA VALOR TOTAL MATERIAL
							supMontaLinha(strNormal, Format6(snpClasseMaterial("sldValor").Value, "#,##0.00", 0, 0), 20, "D", 104)
							' ''IMPRIMIR MATERIAL ZERAR STRING
							supImprimeLinha(strNormal, "")
							
							
							' Checkbox 0 adds lot lines and checkbox 1 adds physical-location
							' lines under each material. Both helpers receive the shared
							' recordset, and their error paths close it.
							If chkIncluir0.Value = 1 Then
								' chamada da funcao para caso ele queira exibir os vencimento do material
								ecvMontaRelacaoClasseMaterial_Vencimento(msknrLote.Text, strNormal, snpVencimento, snpClasseMaterial, snpLocalFisico)
							End If
							
							' Both helpers read only cdAlmoxarifado and cdMaterial from the
							' current row, so calling them before MoveNext is required.
							If chkIncluir1.Value = 1 Then
								' chamada da funcao para caso ele queira exibir o saldo por local fisico
								ecvMontaRelacaoClasseMaterial_LocalFisico(strNormal, snpVencimento, snpClasseMaterial, snpLocalFisico)
							End If
							
							' Moves to the next detail row after its extras have printed.
							snpClasseMaterial.MoveNext()
							' Checked right after the move, because the While condition would read
							' fields of a recordset that is past its end.
							If snpClasseMaterial.EOF Then Exit Do
						Loop 
					End If
				End If
			Next 
		End Sub
		
		
		
		''' <summary>
		''' Prints the lots of the current material in the current warehouse that have a non-zero
		''' balance, optionally limited to one lot, in order of validity date. The string parameter
		''' msknrLote hides the form field of the same name. There is no On Error statement here, so
		''' only a failed open reaches PROC_ERR.
		''' </summary>
		Private Sub ecvMontaRelacaoClasseMaterial_Vencimento(ByVal msknrLote As String, ByRef strNormal As String, ByRef snpVencimento As DAORecordset, ByVal snpClasseMaterial As DAORecordset, ByVal snpLocalFisico As DAORecordset)
			
			' The warehouse and material values come straight from the caller's current row, so
			' the caller must not move the recordset before this call.
			glbSQL = "SELECT nrLote,dtValidade,sldQuantidade,DATA_FABRICACAO"
			glbSQL = glbSQL & " FROM MaterialVencimento "
			glbSQL = glbSQL & " WHERE MaterialVencimento.cdAlmoxarifado = " & snpClasseMaterial("cdAlmoxarifado").Value
			glbSQL = glbSQL & " AND MaterialVencimento.cdMaterial = " & snpClasseMaterial("cdMaterial").Value
			
			'Somente com saldo IMPRIME SOMENTE COM SALDO
			glbSQL = glbSQL & " AND MaterialVencimento.sldQuantidade <> 0 "
			
			' Quotes in the lot number are doubled so that it stays a single SQL string literal.
			If msknrLote <> "" Then
				glbSQL = glbSQL & " AND MaterialVencimento.nrLote = '" & Replace(msknrLote, "'", "''") & "'"
			End If
			' Ordered by validity date, so the lot that expires first prints first.
			glbSQL = glbSQL & " ORDER BY MaterialVencimento.dtValidade"
			
			' A failed open jumps to PROC_ERR, which closes the caller's recordset as well.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpVencimento) Then GoTo PROC_ERR
			
			' The sub-heading and trailing blank line are printed only when at least one lot
			' exists.
			If Not snpVencimento.EOF Then
				
				'  ''IMPRIMIR SUB TITULO DA TABELA DE VENCIMENTO MATERIAL
				strNormal = String6(11, " ")
				strNormal = strNormal & "LOTE                  FABRICAÇÃO  VALIDADE                   QUANTIDADE"
				supImprimeLinha(strNormal, "")
				' Each lot line: 11-space indent, lot padded to 20, manufacturing date, validity
				' date, then the quantity right-aligned in 13.
				Do Until snpVencimento.EOF
					' ''IMPRIMIR CAMPOS DA TABELA DE VENCIMENTO
					strNormal = String6(11, " ")
					' The lot is padded on the right to 20 characters so that the date columns
					' line up.
					strNormal = strNormal & (snpVencimento("nrLote").Value & String6(20 - Len6(snpVencimento("nrLote").Value), " "))
					
					strNormal = strNormal & String6(2, " ")
					' The manufacturing date is printed as stored only when it parses as a date;
					' otherwise 10 blanks keep the columns aligned.
					If Date.TryParse(snpVencimento("DATA_FABRICACAO").Value, glfDataValidacao) Then
						strNormal = strNormal & (snpVencimento("DATA_FABRICACAO").Value)
						
					Else
						strNormal = strNormal & String6(10, " ")
					End If
					
					strNormal = strNormal & String6(2, " ")
					strNormal = strNormal & (snpVencimento("dtValidade").Value)
					strNormal = strNormal & String6(14, " ")
					' Right-aligns the formatted quantity in 13 characters. For example a
					' 5-character value gets 8 spaces in front.
					strNormal = strNormal & String6(13 - Len6(Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
					strNormal = strNormal & Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
					supImprimeLinha(strNormal, "")
					snpVencimento.MoveNext()
				Loop 
				Dim strLinha As String
				strLinha = ""
				' A blank line separates the lot block from whatever follows.
				supImprimeLinha(strLinha, "")
			End If
			' Closed on the normal path as well as on the error path, so the ByRef recordset is
			' never left open for the caller.
			snpVencimento.Close()
			
			Exit Sub
' Shows the error, then closes the location, lot and caller recordsets while ignoring errors from
' any that are not open. The caller's detail loop then fails on its next read and the error goes
' to Imprime's handler.
PROC_ERR: 
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			On Error Resume Next
			snpLocalFisico.Close()
			snpVencimento.Close()
			snpClasseMaterial.Close()
			Exit Sub
		End Sub
		
		
		''' <summary>
		''' Prints the physical locations holding the current material in the current warehouse,
		''' sorted by location code. It has the same structure and error path as the lot helper and
		''' also closes the caller's recordset on failure.
		''' </summary>
		Private Sub ecvMontaRelacaoClasseMaterial_LocalFisico(ByRef strNormal As String, ByVal snpVencimento As DAORecordset, ByVal snpClasseMaterial As DAORecordset, ByRef snpLocalFisico As DAORecordset)
			
			
			' ''RECUPERAR INFORMACOES DO LOCAL FISICO
			glbSQL = "SELECT SaldoLocalFisico.*, LocalFisico.cdLocalFisico, LocalFisico.dsLocalFisico "
			' The join to LocalFisico supplies the formatted code and description;
			' SaldoLocalFisico.* supplies sldQuantidade.
			glbSQL = glbSQL & " FROM SaldoLocalFisico INNER JOIN LocalFisico ON "
			glbSQL = glbSQL & " SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido "
			' Warehouse and material come from the caller's current row.
			glbSQL = glbSQL & " WHERE SaldoLocalFisico.cdAlmoxarifado = " & snpClasseMaterial("cdAlmoxarifado").Value
			glbSQL = glbSQL & " AND SaldoLocalFisico.cdMaterial = " & snpClasseMaterial("cdMaterial").Value
			
			glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico"
			' A failed open jumps to PROC_ERR, which closes the shared recordset too.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpLocalFisico) Then GoTo PROC_ERR
			
			' The heading and trailing blank line are printed only when at least one location
			' exists.
			If Not snpLocalFisico.EOF Then
				
				' ''IMPRIMIR SUB TITULO DA TABELA DO LOCAL FISICO
				strNormal = String6(11, " ")
				strNormal = strNormal & "LOCAL FÍSICO                                               QUANTIDADE"
				supImprimeLinha(strNormal, "")
				Do Until snpLocalFisico.EOF
					' ''IMPRIME CAMPOS DA TABELA DO LOCAL FÍSICO
					strNormal = String6(11, " ")
					' The location code is printed with glbMascLocalFisico applied, followed by
					' two spaces.
					strNormal = strNormal & (supEditaMascara(snpLocalFisico("cdLocalFisico").Value, glbMascLocalFisico))
					strNormal = strNormal & "  "
					' The description is padded to 50 characters and the quantity right-aligned in
					' 16 after it.
					strNormal = strNormal & (snpLocalFisico("dsLocalFisico").Value & String6(50 - Len6(snpLocalFisico("dsLocalFisico").Value), " "))
					strNormal = strNormal & String6(16 - Len6(Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
					strNormal = strNormal & (Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0))
					supImprimeLinha(strNormal, "")
					snpLocalFisico.MoveNext()
				Loop 
				'IMPRIME UMA LINHA EM BRANCO
				Dim strLinha As String
				strLinha = ""
				supImprimeLinha(strLinha, "")
			End If
			' Closed on the normal path; the error path closes it under On Error Resume Next.
			snpLocalFisico.Close()
			
			Exit Sub
			
' Same cleanup as the lot helper: the caller's detail recordset is closed here too.
PROC_ERR: 
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			On Error Resume Next
			snpLocalFisico.Close()
			snpVencimento.Close()
			snpClasseMaterial.Close()
			Exit Sub
		End Sub
		
		
		''' <summary>
		''' Order matters: labels and layout are adjusted first, then the buttons get their
		''' permissions, then the fields get their defaults.
		''' </summary>
		Public Sub Form_Load()
			Try
				' ajusta form transparente
				supTornaLabelTransparente(MyBase.Form)
				' procedimento centraliza o form
				supCentralizaForm(MyBase.Form)
				' habilita os botoes da tela
				supAtribuiPermissaoBotoes(MyBase.Form)
				' inicializa os campos da tela
				Call subInicializaCampos
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		Public Sub Form_Paint()
			Try
				' The first paint clears the form once through supLimpaForm; the flag is reset
				' first so a repaint does not clear it again.
				If locPrimeiraVez = True Then
					'CHAMADA DA SUB QUE ZERA O FORMULARIO
					locPrimeiraVez = False
					supLimpaForm(MyBase.Form)
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Checks the warehouse. A blank or zero warehouse is accepted and means all permitted
		''' warehouses. Otherwise the managing unit must already be filled in, the warehouse must
		''' belong to it, and the user needs permission on it. Only then is the field locked.
		''' </summary>
		Public Sub mskcdAlmoxarifado_Leave()
			Try
				' ALMOXARIFADO
				
				If supValidaCampo(mskcdAlmoxarifado) = False Then
					Exit Sub
				End If
				
				'* Permite Almoxarifado em Branco
				If (String.IsNullOrEmpty((mskcdAlmoxarifado.Text))) Or Val(mskcdAlmoxarifado.Text) = 0 Then
					' Blank or zero leaves the field open, and Imprime adds no warehouse
					' condition.
					Exit Sub
				End If
				
				
				'* Procura Codigo Informado
				If Trim(mskUnidadeGestora.Text) = "" Then
					' The managing unit is required before a warehouse can be checked; focus goes
					' back to it.
					supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
					supVoltaCampo(mskUnidadeGestora)
					Exit Sub
				End If
				
				' verifica se almoxarifado da unidade gestora esta cadastrado
				locMensagem = ""
				' The validation fills locMensagem, which is then shown as given. Focus returns to
				' the warehouse field.
				If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locMensagem) Then 
					supSMsgBox(locMensagem, vbExclamation)
					supVoltaCampo(mskcdAlmoxarifado)
					Exit Sub
				End If
				
				' busca o almoxarifado
				mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
				
				
				'* Se Almoxarifado nao Permite Acesso ao Usuario
				If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
					' The description is already set at this point, so a refused warehouse keeps
					' its description while focus returns to it.
					supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
					supVoltaCampo(mskcdAlmoxarifado)
					Exit Sub
				End If
				
				' desabilita mascara
				mskcdAlmoxarifado.Enabled = False
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Checks the reduced class code and decides which class filter Imprime will use. A hit
		''' locks both the class and material fields, so a classification and a material cannot both
		''' be entered.
		''' </summary>
		Public Sub mskcdClasseReduzido_Leave()
			Dim strLinha As String
			strLinha = ""
			Try
				If supValidaCampo(mskcdClasseReduzido) = False Then
					Exit Sub
				End If
				
				If (String.IsNullOrEmpty((mskcdClasseReduzido.Text))) Then
					Exit Sub
				End If
				
				If mskcdClasseReduzido.Text <> "" Then
					' The lookup returns one string: empty means not found. Otherwise a leading
					' "S" or other first character comes before the code, and the description
					' follows the first space.
					strLinha = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
					' Not found: focus returns to the field and locCdClassificacao keeps its
					' earlier value.
					If strLinha = "" Then
						supSMsgBox("Classificação não cadastrada.", vbExclamation)
						supVoltaCampo(mskcdClasseReduzido)
						Exit Sub
					ElseIf Left(strLinha, 1) = "S" Then 
						' The full code sits between position 2 and the first space. For example
						' "S123 ABC" has its space at 5, so Mid(2, 3) gives "123" and the
						' description is the last 8 - 5 = 3 characters, "ABC". A set code makes
						' Imprime use the LIKE prefix filter.
						locCdClassificacao = Mid(strLinha, 2, InStr(strLinha, " ") - 2)
						mskcdClasseReduzido.Description = Right(strLinha, Len6(strLinha) - InStr(strLinha, " "))
						msknrLote.Enabled = False
					Else
						' Any other first character clears the full code, so Imprime filters on
						' the exact reduced class instead.
						locCdClassificacao = ""
						mskcdClasseReduzido.Description = Right(strLinha, Len6(strLinha) - InStr(strLinha, " "))
						msknrLote.Enabled = False
					End If
				End If
				' Both fields are locked after any accepted value, since a classification search
				' rules out a material search.
				mskcdMaterial.Enabled = False
				mskcdClasseReduzido.Enabled = False
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Checks the material. A blank or zero material is allowed, an unknown code or any type
		''' other than 1 is refused, and the lot field is locked when funProcurainVencimento returns
		''' False. A valid material locks itself and the class field.
		''' </summary>
		Public Sub mskCdMaterial_Leave()
			Try
				If supValidaCampo(mskcdMaterial) = False Then
					Exit Sub
				End If
				
				'* Permite Item em Branco
				If (String.IsNullOrEmpty((mskcdMaterial.Text))) Or Val(mskcdMaterial.Text) = 0 Then
					Exit Sub
				End If
				'* Procura Codigo Informado
				mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
				' An empty description from funProcuraDaProduto means the code was not found.
				If mskcdMaterial.Description = "" Then
					supSMsgBox("Produto não cadastrado.", vbExclamation)
					supVoltaCampo(mskcdMaterial)
					Exit Sub
					
					'* Se material nao é de consumo
				ElseIf funProcuraTpMaterial((mskcdMaterial.Text)) <> 1 Then 
					' Refused when funProcuraTpMaterial returns anything other than 1.
					supSMsgBox("Produto não é material de consumo.", vbExclamation)
					supVoltaCampo(mskcdMaterial)
					Exit Sub
				End If
				
				' The lot field stays open only for materials for which funProcurainVencimento
				' returns True.
				If Not funProcurainVencimento(CInt(mskcdMaterial.Text)) Then
					msknrLote.Enabled = False
				End If
				
				'Coloca na tela com o valor falso.
				chkBloqueado.Value = 0
				' Choosing a material forces chkBloqueado to 0 and locks it. The report query
				' therefore always drops the material when it is blocked, which the empty-result
				' message mentions.
				chkBloqueado.Enabled = False
				
				' desabilita mascara
				mskcdMaterial.Enabled = False
				mskcdClasseReduzido.Enabled = False
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		
		''' <summary>
		''' Checks a typed lot against MaterialVencimento for the chosen material, and for the
		''' warehouse when one is set. A lot is refused when no material has been entered yet.
		''' </summary>
		Public Sub msknrLote_Leave()
			Dim snpTempLote As DAORecordset
			
			Try
				If supValidaCampo(msknrLote) = False Then
					Exit Sub
				End If
				
				' Because of the Or, any non-empty text passes this test; only a blank field skips
				' the check.
				If msknrLote.Text <> "" Or Val(msknrLote.Text) <> 0 Then
					' Without a material the lot is cleared and focus goes to the material field,
					' matching the rule in the lot lookup.
					If String.IsNullOrEmpty((mskcdMaterial.Text)) Then
						msknrLote.Clear()
						supSMsgBox("Para informar o lote, informe antes o material.", vbExclamation)
						supVoltaCampo(mskcdMaterial)
						Exit Sub
						'*Verifica se o lote e lote de validade
					Else
						' Only existence is checked, so the select returns just the lot column.
						glbSQL = " SELECT MaterialVencimento.nrLote FROM MaterialVencimento "
						glbSQL = glbSQL & " WHERE MaterialVencimento.cdMaterial = " & mskcdMaterial.Text
						
						If Val(mskcdAlmoxarifado.Text) <> 0 Then
							glbSQL = glbSQL & " AND MaterialVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
						End If
						
						' Quotes in the typed lot are doubled so that it stays one SQL string
						' literal.
						glbSQL = glbSQL & " AND MaterialVencimento.nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
						
						' If the query cannot be opened the sub leaves quietly and the lot is
						' accepted as typed.
						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpTempLote) Then Exit Sub
						' No matching row means an unknown lot. The recordset is closed before
						' focus returns to the field.
						If snpTempLote.EOF Then
							supSMsgBox("Lote não cadastrado.", vbExclamation)
							snpTempLote.Close()
							supVoltaCampo(msknrLote)
							Exit Sub
						End If
						snpTempLote.Close()
					End If
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Checkbox 2 (lots by location) is usable only for report type 0, because
		''' subMontaRelacaoMaterial is the only printer that reads it. Switching to another type
		''' also clears it.
		''' </summary>
		Private Sub optTipoRelatorioClick(ByRef Index As Short)
			Try
				' Index 0 is report type 0; 1 and 2 both disable and clear checkbox 2.
				If Index = 0 Then
					chkIncluir2.Enabled = True
				Else
					chkIncluir2.Enabled = False
					chkIncluir2.Value = 0
				End If
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		
		
		''' <summary>
		''' Type-0 helper that prints the physical locations of one material in one warehouse. Its
		''' heading is repeated whenever glbSaltouPagina is True, so a location list that crosses a
		''' page break starts the new page with its heading.
		''' </summary>
		Private Sub subImprimeLocalFisico(ByVal parcdMaterial As Integer, ByVal parcdAlmoxarifado As Short)
			Dim strLinha As String
			Dim strCabec As String
			
			Dim snpLocalFisico As DAORecordset
			
			strLinha = ""
			strCabec = ""
			
			Try
				' The heading is built once here and again inside the loop.
				strCabec = String6(13, " ") & "LOCAL FÍSICO                                                 QUANTIDADE"
				
				' ''RECUPERAR INFORMACOES DO LOCAL FISICO
				glbSQL = "SELECT SaldoLocalFisico.*, LocalFisico.cdLocalFisico, LocalFisico.dsLocalFisico "
				glbSQL = glbSQL & " FROM SaldoLocalFisico INNER JOIN LocalFisico ON "
				glbSQL = glbSQL & " SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido "
				glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(parcdAlmoxarifado)
				glbSQL = glbSQL & " AND cdMaterial = " & CStr(parcdMaterial)
				
				glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico"
				' A failed open ends the sub without a message, and the material is printed
				' without locations.
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpLocalFisico) Then Exit Sub
				
				' Nothing is printed when the material has no location balance, not even the
				' heading.
				If snpLocalFisico.EOF Then
					snpLocalFisico.Close()
					Exit Sub
				End If
				
				'    ''IMPRIMIR SUB TITULO DA TABELA DO LOCAL FISICO
				supImprimeLinha(strCabec, "<N>")
				' The heading is checked before every line because glbSaltouPagina can be True
				' when the list reaches a new page.
				Do Until snpLocalFisico.EOF
					strCabec = String6(13, " ") & "LOCAL FÍSICO                                                 QUANTIDADE"
					' glbSaltouPagina is a global page-break flag; subMontaRelacaoMaterial also
					' sets it to True at each warehouse change.
					If glbSaltouPagina Then
						supImprimeLinha(strCabec, "<N>")
					End If
					
					'  ''IMPRIME CAMPOS DA TABELA DO LOCAL FÍSICO
					strLinha = String6(13, " ")
					strLinha = strLinha & (supEditaMascara(snpLocalFisico("cdLocalFisico").Value, glbMascLocalFisico))
					strLinha = strLinha & "  "
					' The description is padded to 42 characters plus 10 spaces, which puts the
					' quantity in the same column as in the heading above.
					strLinha = strLinha & (snpLocalFisico("dsLocalFisico").Value & String6(42 - Len6(snpLocalFisico("dsLocalFisico").Value), " ") & Space(10))
					' The quantity is right-aligned in 16 characters.
					strLinha = strLinha & String6(16 - Len6(Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
					strLinha = strLinha & Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
					supImprimeLinha(strLinha, "")
					snpLocalFisico.MoveNext()
				Loop 
				Dim strVar As String
				strVar = ""
				supImprimeLinha(strVar, "")
				snpLocalFisico.Close()
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Type-0 helper that prints the lots of one material in one warehouse with a non-zero
		''' balance, optionally only the lot typed on the form, sorted by validity. It repeats its
		''' heading on each new page like the location helper.
		''' </summary>
		Private Sub subImprimeVencimento(ByVal parcdMaterial As Integer, ByVal parcdAlmoxarifado As Short)
			Dim strLinha As String
			Dim strCabec As String
			
			Dim snpVencimento As DAORecordset
			
			strLinha = ""
			strCabec = ""
			
			Try
				' The heading spacing matches the line layout below: the lot is padded to 27, then
				' come manufacturing and validity dates and the quantity.
				strCabec = String6(13, " ") & "LOTE                       FABRICAÇÃO  VALIDADE              QUANTIDADE"
				
				glbSQL = "SELECT nrLote,dtValidade,sldQuantidade,DATA_FABRICACAO FROM MaterialVencimento"
				glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(parcdAlmoxarifado)
				glbSQL = glbSQL & " AND cdMaterial = " & CStr(parcdMaterial)
				
				' Here the lot filter is read directly from the form field, not from a parameter.
				If msknrLote.Text <> "" Then
					glbSQL = glbSQL & " AND nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
				End If
				'Somente com saldo IMPRIME SOMENTE COM SALDO
				glbSQL = glbSQL & " AND sldQuantidade <> 0 "
				' Ordered by validity date, earliest first.
				glbSQL = glbSQL & " ORDER BY dtValidade"
				
				' A failed open or an empty result prints nothing for this material.
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpVencimento) Then Exit Sub
				If snpVencimento.EOF Then
					snpVencimento.Close()
					Exit Sub
				End If
				
				'  ''IMPRIMIR SUB TITULO DA TABELA DE VENCIMENTO MATERIAL
				supImprimeLinha(strCabec, "<N>")
				Do Until snpVencimento.EOF
					' The lot heading is repeated after each page break, like the location
					' heading.
					If glbSaltouPagina Then
						supImprimeLinha(strCabec, "<N>")
					End If
					
					'  ''IMPRIMIR CAMPOS DA TABELA DE VENCIMENTO
					strLinha = String6(13, " ")
					strLinha = strLinha & (snpVencimento("nrLote").Value)
					' The lot is padded to 27 characters so the dates start in a fixed column.
					strLinha = strLinha & String6(27 - Len6(snpVencimento("nrLote").Value), " ")
					' Campo de Data Fabricação
					If Date.TryParse(snpVencimento("DATA_FABRICACAO").Value, glfDataValidacao) Then
						strLinha = strLinha & (snpVencimento("DATA_FABRICACAO").Value)
					Else
						strLinha = strLinha & String6(10, " ")
					End If
					strLinha = strLinha & String6(2, " ")
					strLinha = strLinha & (snpVencimento("dtValidade").Value)
					
					' The quantity is right-aligned in 22 characters after the validity date.
					strLinha = strLinha & String6(22 - Len6(Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
					strLinha = strLinha & Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
					supImprimeLinha(strLinha, "")
					snpVencimento.MoveNext()
				Loop 
				Dim strVar As String
				strVar = ""
				supImprimeLinha(strVar, "")
				snpVencimento.Close()
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		
		''' <summary>
		''' Type-0 helper for checkbox 2. It lists each lot with its physical location and the net
		''' quantity moved, taken from MovimentoLoteLocal. It runs only when both
		''' funProcurainLocalFisico and funProcurainVencimento return True for the material.
		''' </summary>
		Private Sub subImprimeVencimentoPorLocal(ByVal parcdMaterial As Integer, ByVal parcdAlmoxarifado As Short)
			Dim snpLocais As DAORecordset
			Dim strLinhaTitulo As String
			Dim strLinha As String
			Dim strLocal As String
			strLinhaTitulo = ""
			strLinha = ""
			strLocal = ""
			
			On Error GoTo PROC_ERR
			
			' When either check is False nothing is queried or printed.
			If (funProcurainLocalFisico(parcdMaterial) And funProcurainVencimento(parcdMaterial)) Then
				
				Dim strFiltro As String
				' {0} becomes the warehouse and {1} the material; the embedded line breaks and
				' spaces only change how the SQL text is laid out.
				strFiltro = String.Format(" WHERE ML.cdalmoxarifado = {0} " & vbCrLf & "                                          AND ML.cdMAterial = {1}", parcdAlmoxarifado, parcdMaterial)
				
				' The optional lot filter is added to the same WHERE text, with quotes doubled.
				If msknrLote.Text <> "" Then
					strFiltro = strFiltro & " AND ML.nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
				End If
				
				' buscar os vencimentos do materiais
				Dim strSql As String
				' Movements are summed per lot, location, description, validity and manufacturing
				' date. HAVING drops combinations whose movements add up to zero. The join to
				' MATERIALVENCIMENTO on lot, warehouse and material supplies the manufacturing
				' date.
				strSql = String.Format("SELECT ML.nrLote, " & vbCrLf & vbTab & "                                        ML.cdLocalFisicoReduzido,  " & vbCrLf & vbTab & "                                        SUM(ML.QtdeMovimentada) as sldQuantidade ,  " & vbCrLf & vbTab & "                                        LF.dsLocalFisico,  " & vbCrLf & vbTab & "                                        ML.dtValidade," & vbCrLf & vbTab & "                                        mv.DATA_FABRICACAO " & vbCrLf & "                                       FROM MovimentoLoteLocal ML " & vbCrLf & "                                      INNER JOIN Localfisico  LF" & vbCrLf & "                                         ON LF.cdLocalFisicoReduzido = ML.cdLocalFisicoReduzido " & vbCrLf & "                                     INNER JOIN MATERIALVENCIMENTO MV" & vbCrLf & "                                         ON MV.nrLote = ML.nrLote" & vbCrLf & "                                        AND MV.cdAlmoxarifado = ML.cdAlmoxarifado" & vbCrLf & "                                        AND MV.cdMaterial = ML.cdMaterial" & vbCrLf & "                                     {0}" & vbCrLf & "                                      GROUP BY ML.nrLote, ML.cdLocalFisicoReduzido,LF.dsLocalFisico, ML.dtValidade,mv.DATA_FABRICACAO " & vbCrLf & "                                     HAVING SUM(ML.QtdeMovimentada) <> 0 " & vbCrLf & "                                      ORDER BY ML.dtValidade ", strFiltro)
				
				' This helper opens its query through supConsultaSQL on the ODBC connection only,
				' unlike the others, which use supCreateRecordset.
				If Not supConsultaSQL(strSql, 0, glbDataBaseODBC, snpLocais) Then
					Exit Sub
				End If
				
				' The heading prints only when rows exist; unlike the other helpers, it is not
				' repeated after a page break.
				If Not snpLocais.EOF Then
					strLinhaTitulo = String6(4, " ") & "LOTE                   FABRICAÇÃO  VALIDADE    LOCAL FÍSICO                                     QUANTIDADE"
					supImprimeLinha(strLinhaTitulo, "<N>")
				End If
				
				Do Until snpLocais.EOF
					' Cancelling stops the list but still prints the closing blank line and closes
					' the recordset.
					If glbRelatorioCancelado Then
						Exit Do
					End If
					
					strLinha = String6(4, " ")
					' The lot is padded to 20 characters plus 3 spaces.
					strLinha = strLinha & (snpLocais("nrLote").Value & String6(20 - Len6(snpLocais("nrLote").Value), " ") & Space(3))
					
					If Date.TryParse(snpLocais("DATA_FABRICACAO").Value, glfDataValidacao) Then
						strLinha = strLinha & (snpLocais("DATA_FABRICACAO").Value)
					Else
						strLinha = strLinha & String6(10, " ")
					End If
					strLinha = strLinha & String6(2, " ")
					' The validity date is formatted day/month/year and padded to 12 characters so
					' the location column starts in a fixed place.
					strLinha = strLinha & Format6(snpLocais("dtValidade").Value, "dd/mm/yyyy", 0, 0) & String6(12 - Len6(Format6(snpLocais("dtValidade").Value, "dd/mm/yyyy", 0, 0)), " ")
					
					' The location is shown as its reduced code, " - " and its description, padded
					' to 44 characters.
					strLocal = Format6(snpLocais("cdLocalFisicoReduzido").Value, "0", 0, 0) & " - " & snpLocais("dsLocalFisico").Value
					strLinha = strLinha & strLocal & String6(44 - Len6(strLocal), " ")
					
					' The summed quantity is right-aligned in 15 characters.
					strLinha = strLinha & String6(15 - Len6(Format6(snpLocais("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
					strLinha = strLinha & Format6(snpLocais("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
					supImprimeLinha(strLinha, "")
					snpLocais.MoveNext()
				Loop 
				Dim strVar As String
				strVar = ""
				supImprimeLinha(strVar, "")
				snpLocais.Close()
			End If
			
' Both the normal path and the error path leave through here.
PROC_EXIT: 
			Exit Sub
' On error the message is shown and the sub exits; a recordset left open at that point is not
' closed.
PROC_ERR: 
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			Resume PROC_EXIT
		End Sub
		
		
		''' <summary>
		''' Puts every control back to its defaults and re-enables everything the Leave handlers
		''' locked. Called on load and after each report run.
		''' </summary>
		Private Sub subInicializaCampos()
			Try
				' INICIALIZAR TODOS OS CAMPOS DO FORM
				msknrLote.Clear()
				mskUnidadeGestora.Clear()
				
				' setagem de valores
				mskcdClasseReduzido.Clear()
				locCdClassificacao = ""
				
				mskcdMaterial.Clear()
				
				mskcdAlmoxarifado.Clear()
				
				' The defaults sort by code for both materials and warehouses.
				optMaterialNumerico.Value = True
				optMaterialAlfabetico.Value = False
				
				optAlmoxarifadoNumerico.Value = True
				optAlmoxarifadoAlfabetico.Value = False
				
				' The default description is the abbreviated one stored on the row.
				' optDescricaoMaterial0 switches the printers to the full description lookup.
				optDescricaoMaterial1.Value = True
				optDescricaoMaterial0.Value = False
				
				' Report type 0 is the default, which is also the only type that uses checkbox 2.
				optTipoRelatorio0.Value = True
				optTipoRelatorio1.Value = False
				optTipoRelatorio2.Value = False
				
				chkIncluir0.Value = 0
				chkIncluir1.Value = 0
				chkIncluir2.Value = 0
				chkIncluir3.Value = 0
				chkIncluir4.Value = 0
				
				' Checkbox 4 starts disabled because checkbox 3 starts unchecked, matching the
				' rule in chkIncluirClick.
				chkIncluir4.Enabled = False
				
				chkBloqueado.Enabled = True
				chkBloqueado.Value = 0
				
				' Re-enables the fields that mskUnidadeGestora_Leave, mskcdAlmoxarifado_Leave,
				' mskcdClasseReduzido_Leave and mskCdMaterial_Leave lock once a value is accepted.
				mskUnidadeGestora.Enabled = True
				msknrLote.Enabled = True
				' The print button is re-enabled by name in the button bar.
				sbbButtonBar.Buttons("Imprime").Enabled = True
				mskcdClasseReduzido.Enabled = True
				mskcdMaterial.Enabled = True
				mskcdAlmoxarifado.Enabled = True
				
				optMaterialNumerico.Enabled = True
				optMaterialAlfabetico.Enabled = True
				
				optAlmoxarifadoNumerico.Enabled = True
				optAlmoxarifadoAlfabetico.Enabled = True
				
				optTipoRelatorio0.Enabled = True
				optTipoRelatorio1.Enabled = True
				optTipoRelatorio2.Enabled = True
				
				optDescricaoMaterial1.Enabled = True
				
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		''' <summary>
		''' Type-1 printer. It reads the descending recordset once and appends every output line to
		''' strSubTotal, then prints the array from its last index down to 1. For each class the lot
		''' and location lines are appended before their own heading and before the class subtotal,
		''' so the reversed print shows heading, then rows, then the subtotal. Level roll-ups work
		''' as in ecvMontaRelacaoClasseMaterial.
		''' </summary>
		Public Sub subMontaRelacaoClasse(ByVal snpParametro As DAORecordset)
			' Errors jump to PROC_ERR, which shows the message and leaves without printing the
			' lines built so far.
			On Error GoTo PROC_ERR
			
			Dim snpVencimento As DAORecordset
			
			Dim snpLocalFisico As DAORecordset
			
			
			Dim intSize As Short
			Dim intScan As Short
			
			Dim strLinha As String
			Dim intIndice As Short
			
			' curSaldo(level, 1 or 2) holds the running quantity and value per classification
			' level. Row 0 takes the level-1 roll-up.
			Dim curSaldo(,) As Decimal
			Dim strTotalValor() As String
			Dim strSubTotal() As String
			
			' Column heading, appended once per warehouse block.
			strLinha = "  CLASSIFICAÇÃO                                                                   QUANTIDADE                   VALOR"
			
			Dim strClasseNormal As String
			Dim strClasseBreak As String
			
			
			strClasseNormal = ""
			strClasseBreak = ""
			
			Dim strCdClasseNormal As String
			Dim strCdClasseBreak As String
			
			Dim strCdAlmoxarifadoBreak As String
			strCdAlmoxarifadoBreak = ""
			
			Dim strMascaraClasse As String
			
			Dim vObjeto As VB6FixedString
			Dim vClasse As VB6FixedString
			vClasse = New VB6FixedString(4)
			' Descriptions are forced to 70 characters so that quantity and value line up on every
			' subtotal line.
			vObjeto = New VB6FixedString(70)
			
			Dim strQuantidade As String
			Dim strValor As String
			
			strQuantidade = ""
			strValor = ""
			
			'Pega a mascara da classificacao. Deve ser sem considerar os pontos
			strMascaraClasse = glbMascClasse
			' The mask without dots lands in glbSQL, which only receives that text; intSize gets
			' the number of levels used to size the arrays.
			glbSQL = supTiraMascara(strMascaraClasse, intSize)

			' One row per level from 0 to intSize.
			ReDim curSaldo(intSize, 2)
			ReDim strTotalValor(intSize)

			For intIndice = 0 To intSize
				curSaldo(intIndice, 1) = 0
				curSaldo(intIndice, 2) = 0
				strTotalValor(intIndice) = ""
			Next 
			
			' Rewinds to the first row before the single reading pass.
			snpParametro.MoveFirst()
			' intScan is the last used index of strSubTotal. Every growth step adds the same
			' amount to intScan and to UBound, so each new line lands in the new last slot.
			' Indexes 0 to 2 stay unused.
			intScan = 2
			
			' Starts with upper bound 2, matching intScan.
			ReDim strSubTotal(intScan)
			
			' "S" marks that no row has been read yet; the first row only seeds the totals.
			strCdClasseBreak = "S"
			Do Until snpParametro.EOF
				If glbRelatorioCancelado Then
					Exit Do
				End If
				
				' The depth is recomputed from this row's masked code, as in the type-2 printer.
				strCdClasseNormal = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
				
				'Reformatando a mascara da classe removendo os pontos
				glbSQL = supTiraMascara(strCdClasseNormal, intSize)
				' strCdAlmoxarifadoBreak starts as "", so the first row takes the warehouse-change
				' branch.
				If CStr(snpParametro("cdAlmoxarifado").Value) = strCdAlmoxarifadoBreak Then
					' The same class appearing again (for example under a different unit) only
					' adds to the finest-level totals.
					If snpParametro("cdClassificacao").Value = strClasseBreak Then
						'Carrega o valor total somando os material
						
						curSaldo(intSize, 1) = curSaldo(intSize, 1) + snpParametro("sldQuantidade").Value
						curSaldo(intSize, 2) = curSaldo(intSize, 2) + snpParametro("sldValor").Value
						
					Else
						' Before the class subtotal, the lots of the class that is closing are
						' appended. They cover all its products in this warehouse with a non-zero
						' balance, optionally limited to the typed lot.
						If chkIncluir0.Value = 1 Then
							' The lot query joins Produto and Classificacao, so lots are gathered
							' per classification rather than per material.
							glbSQL = "SELECT MaterialVencimento.*"
							glbSQL = glbSQL & " FROM (MaterialVencimento INNER JOIN Produto ON "
							glbSQL = glbSQL & " MaterialVencimento.cdMaterial = Produto.cdMaterial) "
							glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
							glbSQL = glbSQL & " WHERE MaterialVencimento.cdAlmoxarifado = " & strCdAlmoxarifadoBreak
							
							'Somente com saldo IMPRIME SOMENTE COM SALDO
							glbSQL = glbSQL & " AND MaterialVencimento.sldQuantidade <> 0 "
							
							If msknrLote.Text <> "" Then
								glbSQL = glbSQL & " AND MaterialVencimento.nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
							End If
							' The class code is matched exactly against
							' Classificacao.cdClassificacao, with quotes doubled.
							glbSQL = glbSQL & " AND Classificacao.cdClassificacao = '" & Replace(strClasseBreak, "'", "''") & "'"
							
							' Descending validity, so that the reversed print shows the earliest
							' validity first.
							glbSQL = glbSQL & " ORDER BY MaterialVencimento.dtValidade DESC"
							' A failed open leaves the reading loop; the code after the loop still
							' closes the last class and prints.
							If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpVencimento) Then Exit Do
							
							' A blank line, the lot rows, then the heading are appended only when
							' lots exist; reversed, they print as heading, rows, blank.
							If Not snpVencimento.EOF Then
								intScan = intScan + 1
								' Each ReDim Preserve grows the array by exactly the step just
								' added to intScan.
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intScan) = " "
								Do Until snpVencimento.EOF
									intScan = intScan + 1
									ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
									' Lot lines: 31-space indent, lot padded to 20, 11 spaces,
									' manufacturing date or 10 blanks, validity, then the quantity
									' right-aligned in 16 after 16 spaces.
									strSubTotal(intScan) = String6(31, " ")
									' ''IMPRIMIR CAMPOS DA TABELA DE VENCIMENTO
									strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("nrLote").Value & String6(20 - Len6(snpVencimento("nrLote").Value), " "))
									
									strSubTotal(intScan) = strSubTotal(intScan) & String6(11, " ")
									' Campo de Data Fabricação
									If Date.TryParse(snpVencimento("DATA_FABRICACAO").Value, glfDataValidacao) Then
										strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("DATA_FABRICACAO").Value)
									Else
										strSubTotal(intScan) = strSubTotal(intScan) & String6(10, " ")
									End If
									
									strSubTotal(intScan) = strSubTotal(intScan) & String6(2, " ")
									strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("dtValidade").Value)
									strSubTotal(intScan) = strSubTotal(intScan) & String6(16, " ")
									strSubTotal(intScan) = strSubTotal(intScan) & String6(16 - Len6(Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
									
									strSubTotal(intScan) = strSubTotal(intScan) & Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
									
									
									snpVencimento.MoveNext()
								Loop 
								' The lot heading is appended after its rows so that it prints
								' above them once the array is reversed.
								intScan = intScan + 1
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intScan) = String6(31, " ")
								strSubTotal(intScan) = strSubTotal(intScan) & "LOTE                           FABRICAÇÃO  VALIDADE                        QUANTIDADE"
								snpVencimento.Close()
							End If
						End If
						
						' Same pattern for physical locations of the closing class. Only positive
						' balances are kept, and the list is sorted by location code, descending,
						' for the reversed print.
						If chkIncluir1.Value = 1 Then
							
							' ''RECUPERAR INFORMACOES DO LOCAL FISICO
							glbSQL = "SELECT SaldoLocalFisico.*, LocalFisico.cdLocalFisico, LocalFisico.dsLocalFisico "
							glbSQL = glbSQL & " FROM ((SaldoLocalFisico INNER JOIN LocalFisico ON "
							glbSQL = glbSQL & " SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido) "
							glbSQL = glbSQL & " INNER JOIN Produto ON SaldoLocalFisico.cdMaterial = Produto.cdMaterial) "
							glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
							glbSQL = glbSQL & " WHERE SaldoLocalFisico.cdAlmoxarifado = " & strCdAlmoxarifadoBreak
							glbSQL = glbSQL & " AND Classificacao.cdClassificacao = '" & Replace(strClasseBreak, "'", "''") & "'"
							'Somente com saldo IMPRIME SOMENTE COM SALDO
							glbSQL = glbSQL & " AND SaldoLocalFisico.sldQuantidade > 0"
							' Descending location code, so that they print in ascending order.
							glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico DESC"
							' A failed open leaves the reading loop, as for the lots.
							If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpLocalFisico) Then Exit Do
							
							If Not snpLocalFisico.EOF Then
								intScan = intScan + 1
								' ''IMPRIMIR SUB TITULO DA TABELA DO LOCAL FISICO
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intScan) = " "
								Do Until snpLocalFisico.EOF
									intScan = intScan + 1
									ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
									strSubTotal(intScan) = String6(31, " ")
									'  ''IMPRIME CAMPOS DA TABELA DO LOCAL FÍSICO
									strSubTotal(intScan) = strSubTotal(intScan) & (supEditaMascara(snpLocalFisico("cdLocalFisico").Value, glbMascLocalFisico))
									strSubTotal(intScan) = strSubTotal(intScan) & "  "
									strSubTotal(intScan) = strSubTotal(intScan) & (snpLocalFisico("dsLocalFisico").Value & String6(42 - Len6(snpLocalFisico("dsLocalFisico").Value), " "))
									strSubTotal(intScan) = strSubTotal(intScan) & String6(16 - Len6(Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
									strSubTotal(intScan) = strSubTotal(intScan) & Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
									
									snpLocalFisico.MoveNext()
								Loop 
								' The location heading is appended after its rows, so it prints
								' above them.
								intScan = intScan + 1
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intScan) = String6(31, " ")
								strSubTotal(intScan) = strSubTotal(intScan) & "LOCAL FÍSICO                                       QUANTIDADE"
								snpLocalFisico.Close()
							End If
						End If
						' The finest-level subtotal for the closing class is appended after its
						' lot and location blocks, so on paper it prints above them.
						vObjeto.Value = String6((intSize - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
						'CONSULTA O ULTIMO
						vClasse.Value = ""
						
						' Quantity right-aligned in 20 and value right-aligned in 34. A coarser
						' level shows only its value, after 30 spaces and right-aligned in 24.
						strQuantidade = Format6(curSaldo(intSize, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
						strValor = Format6(curSaldo(intSize, 2), "#,##0.00", 0, 0)
						intScan = intScan + 1
						
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intScan) = String6(2, " ")
						' ''REFERÊNCIA AO STRING DO TITULO
						strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
						' ''IMPRIMIR STRING COM QTDE TOTAL DO MATERIAL
						strSubTotal(intScan) = strSubTotal(intScan) & String6(20 - Len6(strQuantidade), " ")
						strSubTotal(intScan) = strSubTotal(intScan) & strQuantidade
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intScan) = strSubTotal(intScan) & String6(34 - Len6(strValor), " ")
						'Array para guardar os valores para serem impresso
						strSubTotal(intScan) = strSubTotal(intScan) & strValor
						
						' The closed class goes into its parent level, and the finest level
						' restarts from the current row, as in the type-2 printer.
						curSaldo(intSize - 1, 1) = curSaldo(intSize - 1, 1) + curSaldo(intSize, 1)
						curSaldo(intSize - 1, 2) = curSaldo(intSize - 1, 2) + curSaldo(intSize, 2)
						curSaldo(intSize, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSize, 2) = snpParametro("sldValor").Value
						
						strClasseNormal = snpParametro("cdClassificacao").Value
						strClasseBreak = strClasseBreak
						
						' Closes each coarser level whose prefix differs between the previous and
						' the current class. For example, going from 1.2.3 to 1.4.1 with 3 levels
						' closes "1.2" but not "1".
						For intIndice = (intSize - 1) To 1 Step -1
							strClasseNormal = supRetornaNNiveisMascara(supEditaMascara(strClasseNormal, glbMascClasse), intIndice)
							strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intIndice)
							
							' Only levels whose prefix changed get a subtotal line; the others
							' keep accumulating.
							If Not strClasseNormal = strClasseBreak Then
								vObjeto.Value = String6((intIndice - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
								'CONSULTA O ULTIMO
								vClasse.Value = ""
								
								strQuantidade = ""
								strValor = Format6(curSaldo(intIndice, 2), "#,##0.00", 0, 0)
								intScan = intScan + 1
								
								ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
								strSubTotal(intScan) = String6(2, " ")
								' ''REFERÊNCIA AO STRING DO TITULO
								strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
								' ''QUANTIDADE PULAR MATERIAL
								strSubTotal(intScan) = strSubTotal(intScan) & String6(30, " ")
								' ''QUANTIDADE PULAR MATERIAL
								strSubTotal(intScan) = strSubTotal(intScan) & String6(24 - Len6(strValor), " ")
								' ''IMPRIMIR QUANTIDADE TOTAL
								strSubTotal(intScan) = strSubTotal(intScan) & strValor
								
								curSaldo(intIndice - 1, 1) = curSaldo(intIndice - 1, 1) + curSaldo(intIndice, 1)
								curSaldo(intIndice - 1, 2) = curSaldo(intIndice - 1, 2) + curSaldo(intIndice, 2)
								curSaldo(intIndice, 1) = 0
								curSaldo(intIndice, 2) = 0
							End If
						Next 
					End If
					strClasseBreak = snpParametro("cdClassificacao").Value
				Else
					' First row: seed the totals and clear the "S" marker. A later warehouse
					' change closes the whole previous warehouse.
					If strCdClasseBreak = "S" Then
						curSaldo(intSize, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSize, 2) = snpParametro("sldValor").Value
						strCdClasseBreak = "N"
					Else
						
						'Fecha a ultima classe do almoxarifado anterior
						vObjeto.Value = String6((intSize - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(strClasseBreak)
						'CONSULTA O ULTIMO
						vClasse.Value = ""
						
						' The last class of the previous warehouse is closed with quantity and
						' value. Its lot and location lines are not appended at this point.
						strQuantidade = Format6(curSaldo(intSize, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
						strValor = Format6(curSaldo(intSize, 2), "#,##0.00", 0, 0)
						intScan = intScan + 1
						
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intScan) = String6(2, " ")
						' ''REFERÊNCIA AO STRING DO TITULO
						strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
						' ''IMPRIMIR STRING COM QTDE TOTAL DO MATERIAL
						strSubTotal(intScan) = strSubTotal(intScan) & String6(20 - Len6(strQuantidade), " ")
						strSubTotal(intScan) = strSubTotal(intScan) & strQuantidade
						' ''QUANTIDADE PULAR MATERIAL
						strSubTotal(intScan) = strSubTotal(intScan) & String6(34 - Len6(strValor), " ")
						strSubTotal(intScan) = strSubTotal(intScan) & strValor
						
						curSaldo(intSize - 1, 1) = curSaldo(intSize - 1, 1) + curSaldo(intSize, 1)
						curSaldo(intSize - 1, 2) = curSaldo(intSize - 1, 2) + curSaldo(intSize, 2)
						curSaldo(intSize, 1) = snpParametro("sldQuantidade").Value
						curSaldo(intSize, 2) = snpParametro("sldValor").Value
						
						strClasseBreak = strClasseBreak
						
						' Every coarser level of the previous warehouse is closed unconditionally
						' and zeroed, so the next warehouse starts from empty totals.
						For intIndice = (intSize - 1) To 1 Step -1
							strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intIndice)
							
							vObjeto.Value = String6((intIndice - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
							'CONSULTA O ULTIMO
							vClasse.Value = ""
							
							strQuantidade = ""
							strValor = Format6(curSaldo(intIndice, 2), "#,##0.00", 0, 0)
							intScan = intScan + 1
							
							ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
							strSubTotal(intScan) = String6(2, " ")
							' ''REFERÊNCIA AO STRING DO TITULO
							strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
							' ''QUANTIDADE PULAR MATERIAL
							strSubTotal(intScan) = strSubTotal(intScan) & String6(30, " ")
							' ''QUANTIDADE PULAR MATERIAL
							strSubTotal(intScan) = strSubTotal(intScan) & String6(24 - Len6(strValor), " ")
							' ''IMPRIMIR QUANTIDADE TOTAL
							strSubTotal(intScan) = strSubTotal(intScan) & strValor
							
							curSaldo(intIndice - 1, 1) = curSaldo(intIndice - 1, 1) + curSaldo(intIndice, 1)
							curSaldo(intIndice - 1, 2) = curSaldo(intIndice - 1, 2) + curSaldo(intIndice, 2)
							curSaldo(intIndice, 1) = 0
							curSaldo(intIndice, 2) = 0
						Next 
						' After the totals, the column heading and then the warehouse name are
						' appended, each two slots on. The skipped slot is left unassigned.
						' Reversed, the warehouse name prints first and then the heading.
						intScan = intScan + 2
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 2)
						strSubTotal(intScan) = strLinha
						
						' The warehouse code was kept as a string from the previous row and is
						' converted back with CShort for the description lookup.
						intScan = intScan + 2
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 2)
						strSubTotal(intScan) = "ALMOXARIFADO: " & strCdAlmoxarifadoBreak & " - " & funProcuraDsAlmoxarifado(CShort(strCdAlmoxarifadoBreak))
						
						' The form feed is appended last, so in the reversed output it comes right
						' after the following warehouse's lines and starts a new page before this
						' warehouse's block.
						intScan = intScan + 1
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intScan) = CStr(Chr6(12S))
					End If
				End If
				
				' The class and warehouse of this row are kept for comparison with the next row.
				strClasseBreak = snpParametro("cdClassificacao").Value
				strCdAlmoxarifadoBreak = snpParametro("cdAlmoxarifado").Value
				snpParametro.MoveNext()
				
			Loop 
			
			' After the loop, the lots of the last class are appended, with the same query and
			' layout as inside the loop.
			If chkIncluir0.Value = 1 Then
				glbSQL = "SELECT MaterialVencimento.*"
				glbSQL = glbSQL & " FROM (MaterialVencimento INNER JOIN Produto ON "
				glbSQL = glbSQL & " MaterialVencimento.cdMaterial = Produto.cdMaterial) "
				glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
				glbSQL = glbSQL & " WHERE MaterialVencimento.cdAlmoxarifado = " & strCdAlmoxarifadoBreak
				
				'Somente com saldo IMPRIME SOMENTE COM SALDO
				glbSQL = glbSQL & " AND MaterialVencimento.sldQuantidade <> 0"
				
				If msknrLote.Text <> "" Then
					glbSQL = glbSQL & " AND MaterialVencimento.nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
				End If
				' strClasseBreak still holds the full code of the last row here, because the
				' coarser levels have not been cut yet.
				glbSQL = glbSQL & " AND Classificacao.cdClassificacao = '" & Replace(strClasseBreak, "'", "''") & "'"
				
				' Descending validity again, so that the reversed print shows the earliest first.
				glbSQL = glbSQL & " ORDER BY MaterialVencimento.dtValidade DESC"
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpVencimento) Then Exit Sub
				
				If Not snpVencimento.EOF Then
					intScan = intScan + 1
					ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
					strSubTotal(intScan) = " "
					Do Until snpVencimento.EOF
						intScan = intScan + 1
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intScan) = String6(31, " ")
						' ''IMPRIMIR CAMPOS DA TABELA DE VENCIMENTO
						strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("nrLote").Value & String6(20 - Len6(snpVencimento("nrLote").Value), " "))
						
						strSubTotal(intScan) = strSubTotal(intScan) & String6(11, " ")
						' Campo de Data Fabricação
						If Date.TryParse(snpVencimento("DATA_FABRICACAO").Value, glfDataValidacao) Then
							strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("DATA_FABRICACAO").Value)
						Else
							strSubTotal(intScan) = strSubTotal(intScan) & String6(10, " ")
						End If
						
						strSubTotal(intScan) = strSubTotal(intScan) & String6(2, " ")
						strSubTotal(intScan) = strSubTotal(intScan) & (snpVencimento("dtValidade").Value)
						strSubTotal(intScan) = strSubTotal(intScan) & String6(16, " ")
						strSubTotal(intScan) = strSubTotal(intScan) & String6(16 - Len6(Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
						strSubTotal(intScan) = strSubTotal(intScan) & Format6(snpVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
						
						snpVencimento.MoveNext()
					Loop 
					intScan = intScan + 1
					ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
					strSubTotal(intScan) = String6(31, " ")
					strSubTotal(intScan) = strSubTotal(intScan) & "LOTE                           FABRICAÇÃO  VALIDADE                        QUANTIDADE"
					snpVencimento.Close()
				End If
			End If
			
			' The locations of the last class are appended. This query has no positive-balance
			' condition, unlike the one inside the loop.
			If chkIncluir1.Value = 1 Then
				' ''RECUPERAR INFORMACOES DO LOCAL FISICO
				glbSQL = "SELECT SaldoLocalFisico.*, LocalFisico.cdLocalFisico, LocalFisico.dsLocalFisico "
				glbSQL = glbSQL & " FROM ((SaldoLocalFisico INNER JOIN LocalFisico ON "
				glbSQL = glbSQL & " SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido) "
				glbSQL = glbSQL & " INNER JOIN Produto ON SaldoLocalFisico.cdMaterial = Produto.cdMaterial) "
				glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
				glbSQL = glbSQL & " WHERE SaldoLocalFisico.cdAlmoxarifado = " & strCdAlmoxarifadoBreak
				glbSQL = glbSQL & " AND Classificacao.cdClassificacao = '" & Replace(strClasseBreak, "'", "''") & "'"
				' Descending location code for the reversed print.
				glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico DESC"
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpTabela, glbPlataforma, snpLocalFisico) Then Exit Sub
				
				If Not snpLocalFisico.EOF Then
					intScan = intScan + 1
					ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
					strSubTotal(intScan) = " "
					Do Until snpLocalFisico.EOF
						intScan = intScan + 1
						ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
						strSubTotal(intScan) = String6(31, " ")
						'  ''IMPRIME CAMPOS DA TABELA DO LOCAL FÍSICO
						strSubTotal(intScan) = strSubTotal(intScan) & (supEditaMascara(snpLocalFisico("cdLocalFisico").Value, glbMascLocalFisico))
						strSubTotal(intScan) = strSubTotal(intScan) & "  "
						strSubTotal(intScan) = strSubTotal(intScan) & (snpLocalFisico("dsLocalFisico").Value & String6(42 - Len6(snpLocalFisico("dsLocalFisico").Value), " "))
						strSubTotal(intScan) = strSubTotal(intScan) & String6(16 - Len6(Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)), " ")
						strSubTotal(intScan) = strSubTotal(intScan) & Format6(snpLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
						
						snpLocalFisico.MoveNext()
					Loop 
					intScan = intScan + 1
					ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
					strSubTotal(intScan) = String6(31, " ")
					strSubTotal(intScan) = strSubTotal(intScan) & "LOCAL FÍSICO                                       QUANTIDADE"
					snpLocalFisico.Close()
				End If
			End If
			
			' imprime o ultimo saldo do cursor
			vObjeto.Value = String6((intSize - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(strClasseBreak)
			'CONSULTA O ULTIMO
			vClasse.Value = ""
			
			
			' The last class's finest-level subtotal is appended after its lot and location
			' blocks.
			strQuantidade = Format6(curSaldo(intSize, 1), glbMascaraQtdeMaterial.Mascara, 0, 0)
			strValor = Format6(curSaldo(intSize, 2), "#,##0.00", 0, 0)
			intScan = intScan + 1
			
			ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
			strSubTotal(intScan) = String6(2, " ")
			' ''REFERÊNCIA AO STRING DO TITULO
			strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
			' ''IMPRIMIR STRING COM QTDE TOTAL DO MATERIAL
			strSubTotal(intScan) = strSubTotal(intScan) & String6(20 - Len6(strQuantidade), " ")
			strSubTotal(intScan) = strSubTotal(intScan) & strQuantidade
			' ''QUANTIDADE PULAR MATERIAL
			strSubTotal(intScan) = strSubTotal(intScan) & String6(34 - Len6(strValor), " ")
			strSubTotal(intScan) = strSubTotal(intScan) & strValor
			
			' The finest level goes into its parent before the coarser levels are closed.
			curSaldo(intSize - 1, 1) = curSaldo(intSize - 1, 1) + curSaldo(intSize, 1)
			curSaldo(intSize - 1, 2) = curSaldo(intSize - 1, 2) + curSaldo(intSize, 2)
			
			
			' Closes every coarser level of the last warehouse. Cancelling here skips the
			' remaining levels but still prints what was built.
			For intIndice = (intSize - 1) To 1 Step -1
				If glbRelatorioCancelado Then
					Exit For
				End If
				
				strClasseBreak = supRetornaNNiveisMascara(supEditaMascara(strClasseBreak, glbMascClasse), intIndice)
				
				vObjeto.Value = String6((intIndice - 1) * 2, " ") & supEditaMascara(strClasseBreak, glbMascClasse) & " - " & funProcuradsClassificacao(supTiraMascara(strClasseBreak, glbErro))
				'CONSULTA O ULTIMO
				vClasse.Value = ""
				
				strQuantidade = ""
				strValor = Format6(curSaldo(intIndice, 2), "#,##0.00", 0, 0)
				intScan = intScan + 1
				
				ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 1)
				strSubTotal(intScan) = String6(2, " ")
				' ''REFERÊNCIA AO STRING DO TITULO
				strSubTotal(intScan) = strSubTotal(intScan) & vObjeto.Value
				' ''QUANTIDADE PULAR MATERIAL
				strSubTotal(intScan) = strSubTotal(intScan) & String6(30, " ")
				' ''QUANTIDADE PULAR MATERIAL
				strSubTotal(intScan) = strSubTotal(intScan) & String6(24 - Len6(strValor), " ")
				' ''IMPRIMIR QUANTIDADE TOTAL
				strSubTotal(intScan) = strSubTotal(intScan) & strValor
				
				curSaldo(intIndice - 1, 1) = curSaldo(intIndice - 1, 1) + curSaldo(intIndice, 1)
				curSaldo(intIndice - 1, 2) = curSaldo(intIndice - 1, 2) + curSaldo(intIndice, 2)
			Next 
			' The heading and then the warehouse name of the last warehouse are appended.
			' Reversed, they open the report without a form feed in front.
			intScan = intScan + 2
			ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 2)
			strSubTotal(intScan) = strLinha
			
			intScan = intScan + 2
			ReDim Preserve strSubTotal(UBound6(strSubTotal, 1) + 2)
			strSubTotal(intScan) = "ALMOXARIFADO: " & strCdAlmoxarifadoBreak & " - " & funProcuraDsAlmoxarifado(CShort(strCdAlmoxarifadoBreak))
			
			' Prints from the last index down to 1. This turns the descending build order into
			' ascending output and puts each heading in front of the rows appended before it.
			For intScan = UBound6(strSubTotal, 1) To 1 Step -1
				If glbRelatorioCancelado Then
					Exit Sub
				End If
				' Unassigned slots left by the two-slot steps are passed to supImprimeLinha as
				' they are.
				supImprimeLinha(strSubTotal(intScan), "")
			Next 
			
PROC_EXIT: 
			Exit Sub
			
' Errors show a message and leave through PROC_EXIT; recordsets opened here are not closed on that
' path.
PROC_ERR: 
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			Resume PROC_EXIT
		End Sub
		
		
		
		' Imprime tabela de Material
		Public Sub subMontaRelacaoMaterial(ByVal snpParametro As DAORecordset)
			' Type-0 printer: one line per material row, with a value total and a page break each
			' time the warehouse code changes. Optional location, lot and lot-by-location blocks
			' follow each material. It closes the recordset it receives, so the caller must not
			' use it afterwards.
			Dim strVar As String
			Dim strLinha As String
			Dim strCabecalho As String
			Dim strAlmoxarifado As String
			
			Dim curTotal As Decimal
			
			' Fixed-length strings keep the code at 6 characters and the unit at 4, so the columns
			' after them line up.
			Dim strCdMaterial As VB6FixedString
			Dim strUnidade As VB6FixedString
			Dim strComplemento As String
			Dim strQuantidade As String
			Dim strValor As String
			Dim strCustoMedio As String
			
			strVar = ""
			strLinha = ""
			strCabecalho = ""
			strAlmoxarifado = ""
			
			Dim strDsAlmoxarifado As String
			Dim intAlmoxarifadoBreak As Short
			strDsAlmoxarifado = ""
			
			curTotal = 0
			
			strCdMaterial = New VB6FixedString(6)
			strUnidade = New VB6FixedString(4)
			
			strComplemento = ""
			strQuantidade = ""
			strValor = ""
			strCustoMedio = ""
			
			Try
				' ''CABECALHO DO MATERIAL
				strCabecalho = "  CÓDIGO DESCRIÇÃO                                          UNID          QUANTIDADE             VALOR       CUSTO MÉDIO"
				
				' The first row seeds the warehouse heading, the current warehouse code and the
				' name used on its total line.
				snpParametro.MoveFirst()
				' The warehouse line is kept and printed only when glbSaltouPagina is True. The
				' first warehouse's heading therefore relies on that flag being True at the start.
				strAlmoxarifado = "ALMOXARIFADO: " & snpParametro("cdAlmoxarifado").Value & " - " & snpParametro("dsAlmoxarifado").Value
				intAlmoxarifadoBreak = snpParametro("cdAlmoxarifado").Value
				strDsAlmoxarifado = snpParametro("dsAlmoxarifado").Value
				
				
				Do Until snpParametro.EOF
					If glbRelatorioCancelado Then
						Exit Do
					End If
					' A new warehouse: the previous one's value total is printed, the total is
					' reset, a form feed is sent, and glbSaltouPagina is set to True so that the
					' next warehouse's heading is printed.
					If snpParametro("cdAlmoxarifado").Value <> intAlmoxarifadoBreak Then
						strVar = ""
						supImprimeLinha(strVar, "")
						' The total covers only sldValor; quantities are not added up.
						strValor = Format6(curTotal, "#,##0.00", 0, 0)
						' ''FORMATANDO A VARIÁVEL DE VALOR
						strLinha = String6(2, " ")
						strLinha = strLinha & "Total " & strDsAlmoxarifado
						' "Total " and the name are padded to 76 minus the name's length, then the
						' value is right-aligned in 24. For example, a 7-character name gets 69
						' spaces and a 10-character value 14 more.
						strLinha = strLinha & String6(76 - Len6(strDsAlmoxarifado), " ")
						strLinha = strLinha & String6(24 - Len6(strValor), " ")
						strLinha = strLinha & strValor
						supImprimeLinha(strLinha, "")
						curTotal = 0
						' A form feed (character 12) on its own line starts the next warehouse on
						' a new page.
						strVar = CStr(Chr6(12S))
						supImprimeLinha(strVar, "")
						' The flag set here triggers the heading block just below for the first
						' material of the new warehouse.
						glbSaltouPagina = True
						strAlmoxarifado = "ALMOXARIFADO: " & snpParametro("cdAlmoxarifado").Value & " - " & snpParametro("dsAlmoxarifado").Value
						intAlmoxarifadoBreak = snpParametro("cdAlmoxarifado").Value
						strDsAlmoxarifado = snpParametro("dsAlmoxarifado").Value
						
					End If
					
					strCabecalho = "  CÓDIGO DESCRIÇÃO                                          UNID          QUANTIDADE             VALOR       CUSTO MÉDIO"
					' The warehouse line, a blank line and the column heading are printed whenever
					' glbSaltouPagina is True, whether after a warehouse change or when the flag
					' is True for some other reason.
					If glbSaltouPagina Then
						supImprimeLinha(strAlmoxarifado, "<N>")
						strVar = ""
						supImprimeLinha(strVar, "")
						supImprimeLinha(strCabecalho, "<N>")
					End If
					' ''INFORMACOES DO MATERIAL
					strCdMaterial.Value = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
					
					' ''INFORMAÇÕES DO MATERIAL
					frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Processando Material " & snpParametro("cdMaterial").Value
					' The progress label on frmCancelaRelatorio shows the material being processed
					' and is refreshed at once so it changes during the loop.
					frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
					' ''FORMATAR STRING DA DESCRIÇÃO DO MATERIAL
					If optDescricaoMaterial0.Value = True Then
						' optDescricaoMaterial0 selects the full description lookup; otherwise the
						' abbreviated daMaterial from the row is used.
						strComplemento = funProcuradsMaterial(snpParametro("cdMaterial").Value)
					Else
						strComplemento = snpParametro("daMaterial").Value
					End If
					' The unit abbreviation is looked up by code and cut or padded to 4 characters
					' by the fixed-length string.
					strUnidade.Value = funProcuraSgUnidadeMedida(CInt(snpParametro("cdUnidadeMedida").Value))
					
					' Quantity uses the configured mask, value uses two decimals and average cost
					' uses four.
					strQuantidade = Format6(snpParametro("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
					strValor = Format6(snpParametro("sldValor").Value, "#,##0.00", 0, 0)
					strCustoMedio = Format6(snpParametro("vlCustoMedio").Value, "#,##0.0000", 0, 0)
					' ''FORMATAR STRING DA DESCRIÇÃO DO MATERIAL
					curTotal = curTotal + snpParametro("sldValor").Value
					' Line layout: 2 spaces, 6-digit code, space, description in 50, space, unit
					' in 4, then quantity, value and average cost right-aligned in 20, 18 and 18.
					strLinha = String6(2, " ")
					strLinha = strLinha & strCdMaterial.Value
					strLinha = strLinha & String6(1, " ")
					' A description longer than 50 characters leaves its column blank here and is
					' printed by word wrap below. For example, a 60-character description leaves
					' 50 blanks.
					If Len6(strComplemento) > 50 Then
						strLinha = strLinha & Space(50)
					Else
						strLinha = strLinha & strComplemento & String6(50 - Len6(strComplemento), " ")
					End If
					strLinha = strLinha & String6(1, " ")
					strLinha = strLinha & strUnidade.Value
					strLinha = strLinha & String6(20 - Len6(strQuantidade), " ")
					strLinha = strLinha & strQuantidade
					strLinha = strLinha & String6(18 - Len6(strValor), " ")
					strLinha = strLinha & strValor
					strLinha = strLinha & String6(18 - Len6(strCustoMedio), " ")
					strLinha = strLinha & strCustoMedio
					
					' Long descriptions: the line is printed with "<CR>", then supWordWrapString
					' wraps the trimmed text at 49 characters, using 10 as its third argument. Its
					' result goes into glbErro and is not checked.
					If Len6(strComplemento) > 50 Then
						supImprimeLinha(strLinha, "<CR>")
						' glbErro only receives the return value here.
						glbErro = supWordWrapString(Trim(strComplemento), 49, 10, True)
					Else
						supImprimeLinha(strLinha, "")
					End If
					
					' ''INFOMAÇÕES DO COMPLEMENTO DO MATERIAL
					
					If chkIncluir1.Value = 1 Then
						' Checkbox 1 adds the location block, checkbox 0 the lot block and
						' checkbox 2 the lot-by-location block, in that order, each under the
						' material line.
						subImprimeLocalFisico(CInt(snpParametro("cdMaterial").Value), CShort(snpParametro("cdAlmoxarifado").Value))
					End If
					
					If chkIncluir0.Value = 1 Then
						' The lot block uses the lot typed on the form as an optional filter.
						subImprimeVencimento(CInt(snpParametro("cdMaterial").Value), CShort(snpParametro("cdAlmoxarifado").Value))
					End If
					
					If chkIncluir2.Value = 1 Then
						' Checkbox 2 can be set only for report type 0, as enforced by
						' optTipoRelatorioClick.
						subImprimeVencimentoPorLocal(CInt(snpParametro("cdMaterial").Value), CShort(snpParametro("cdAlmoxarifado").Value))
					End If
					
					' Moves on only after all blocks for the current material have printed, since
					' they read its codes from the current row.
					snpParametro.MoveNext()
					
				Loop 
				
				' ''ADICIONAR O TOTAL DO ALMOXARIFADO
				strVar = ""
				supImprimeLinha(strVar, "")
				
				' geração das informações referente ao TOTAL do almoxarifado
				strValor = Format6(curTotal, "#,##0.00", 0, 0)
				' The last warehouse's total is printed after the loop, with the same layout as
				' the in-loop totals. A cancelled run still prints the total of the rows read so
				' far.
				strLinha = String6(2, " ")
				strLinha = strLinha & "Total " & strDsAlmoxarifado
				strLinha = strLinha & String6(76 - Len6(strDsAlmoxarifado), " ")
				strLinha = strLinha & String6(24 - Len6(strValor), " ")
				strLinha = strLinha & strValor
				supImprimeLinha(strLinha, "")
				
				' Closing here means Imprime must not close snpSaldoAtual again after this call.
				snpParametro.Close()
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			Catch ex As Exception
				supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
			End Try
		End Sub
		
		''' <summary>
		''' Each checkbox click calls the shared handler with its own index; only index 3 has an
		''' effect there.
		''' </summary>
		Public Sub chkIncluir0_Click()
			chkIncluirClick(chkIncluir0, 0)
		End Sub
		
		Public Sub chkIncluir1_Click()
			chkIncluirClick(chkIncluir1, 1)
		End Sub
		
		Public Sub chkIncluir2_Click()
			chkIncluirClick(chkIncluir2, 2)
		End Sub
		
		Public Sub chkIncluir3_Click()
			chkIncluirClick(chkIncluir3, 3)
		End Sub
		
		Public Sub chkIncluir4_Click()
			chkIncluirClick(chkIncluir4, 4)
		End Sub
		
		''' <summary>
		''' Each report-type option click passes its index to optTipoRelatorioClick, which enables
		''' checkbox 2 only for index 0.
		''' </summary>
		Public Sub optTipoRelatorio0_Click()
			optTipoRelatorioClick(0)
		End Sub
		
		Public Sub optTipoRelatorio1_Click()
			optTipoRelatorioClick(1)
		End Sub
		
		Public Sub optTipoRelatorio2_Click()
			optTipoRelatorioClick(2)
		End Sub
		
	    ''' <summary>
	    ''' The form passed in is handed to SUControlador; the handlers reach it afterwards through
	    ''' MyBase.Form.
	    ''' </summary>
	    Public Sub New(ByVal parForm As SUControls.ISUForm)
	    	MyBase.New(parForm)
	    End Sub
	    
		'Objetos do form -------------------------------------------------------------------
		Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
		''' <summary>
		''' The WithEvents control fields are read by the handlers above; the chkIncluir and
		''' optTipoRelatorio groups are told apart by the index passed to the shared handlers.
		''' </summary>
		Public WithEvents mskcdMaterial As SUControls.ISUMask
		Public WithEvents optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
		Public WithEvents optAlmoxarifadoNumerico As SUControls.ISUOptionButton
		Public WithEvents optMaterialNumerico As SUControls.ISUOptionButton
		Public WithEvents optMaterialAlfabetico As SUControls.ISUOptionButton
		Public WithEvents optTipoRelatorio2 As SUControls.ISUOptionButton
		Public WithEvents optTipoRelatorio1 As SUControls.ISUOptionButton
		Public WithEvents optTipoRelatorio0 As SUControls.ISUOptionButton
		Public WithEvents optDescricaoMaterial0 As SUControls.ISUOptionButton
		Public WithEvents optDescricaoMaterial1 As SUControls.ISUOptionButton
		Public WithEvents chkIncluir0 As SUControls.ISUCheckBox
		Public WithEvents chkIncluir1 As SUControls.ISUCheckBox
		Public WithEvents chkIncluir2 As SUControls.ISUCheckBox
		Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
		Public WithEvents chkIncluir4 As SUControls.ISUCheckBox
		Public WithEvents mskUnidadeGestora As SUControls.ISUMask
		Public WithEvents msknrLote As SUControls.ISUMask
		Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
		Public WithEvents chkIncluir3 As SUControls.ISUCheckBox
		Public WithEvents chkBloqueado As SUControls.ISUCheckBox
		'----------------------------------------------------------------------------------
		
	End Class
