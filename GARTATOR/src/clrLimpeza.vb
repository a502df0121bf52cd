' Runs a stock-movement cleanup from a form where the user enters a reference month and a reason
' code. sbbButtonBar_Grava first checks that other modules are closed, that warehouse lock dates
' and month turnovers agree, and that CMVELHO.INI exists. It then takes one of two paths, and both
' use mskdtMovimento as the cutoff date. With optAte, LimpaAte empties each current table, refills
' it from the CMVELHO database with only the rows dated after the cutoff, and posts
' opening-balance movements. With optDe, Grava itself deletes everything from the first day of the
' month onward and resets balances. Both paths write to Limpeza.log through file number 1 and show
' progress by moving picRelogio0 and the picOK icons beside start and end labels.
Option Strict Off
Option Explicit On
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

''' <summary>
''' Controller bound to a form through its base class; its controls are exposed as interface-typed
''' properties that the handlers below read and write.
''' </summary>
Public Class clrLimpeza
	Inherits SULibrary.SUControlador
	
	'Properties //
	
	Public Property mskcdMotivo As SUControls.ISUMask
	Public Property sbbButtonBar As SUControls.ISUButtonBar
	''' <summary>
	''' Month and year of the cleanup; the handlers put "01/" in front of its formatted text to
	''' build the first day of that month.
	''' </summary>
	Public Property mskDataReferencia As SUControls.ISUMask
	''' <summary>
	''' optAte and optDe select the cleanup path in sbbButtonBar_Grava; sbbButtonBar_Limpa selects
	''' optAte by default.
	''' </summary>
	Public Property optAte As SUControls.ISUOptionButton
	Public Property optDe As SUControls.ISUOptionButton
	''' <summary>
	''' Hidden cutoff date, derived from mskDataReferencia in mskDataReferencia_Leave and again in
	''' sbbButtonBar_Grava; every SQL date filter in both paths reads it.
	''' </summary>
	Public Property mskdtMovimento As SUControls.ISUMask
	Public Property lbldsMotivo As SUControls.ISULabel
	''' <summary>
	''' Busy indicator; before each step it is moved to the Top of that step's start label and made
	''' visible, then hidden when the step ends.
	''' </summary>
	Public Property picRelogio0 As SUControls.ISUPictureBox
	''' <summary>
	''' picOK1 to picOK14 are shown beside a step's end label once that step finishes; LimpaAte does
	''' not use picOK12.
	''' </summary>
	Public Property picOK1 As SUControls.ISUPictureBox
	Public Property picOK2 As SUControls.ISUPictureBox
	Public Property picOK3 As SUControls.ISUPictureBox
	Public Property picOK4 As SUControls.ISUPictureBox
	Public Property picOK5 As SUControls.ISUPictureBox
	Public Property picOK6 As SUControls.ISUPictureBox
	Public Property picOK7 As SUControls.ISUPictureBox
	Public Property picOK8 As SUControls.ISUPictureBox
	Public Property picOK9 As SUControls.ISUPictureBox
	Public Property picOK10 As SUControls.ISUPictureBox
	Public Property picOK11 As SUControls.ISUPictureBox
	Public Property picOK12 As SUControls.ISUPictureBox
	Public Property picOK13 As SUControls.ISUPictureBox
	Public Property picOK14 As SUControls.ISUPictureBox
	''' <summary>
	''' Each Inicio/Fim label pair gets the time of day when its step starts and ends; both paths
	''' reuse some pairs with different caption text.
	''' </summary>
	Public Property InicioMovimentoVencimento As SUControls.ISULabel
	''' <summary>
	''' Progress counter rebuilt after each row in the long loops as the running count followed by "
	''' de " and the total.
	''' </summary>
	Public Property lblRegistro As SUControls.ISULabel
	Public Property FimMovimentoVencimento As SUControls.ISULabel
	Public Property InicioMovimentoLocal As SUControls.ISULabel
	Public Property FimMovimentoLocal As SUControls.ISULabel
	Public Property InicioProximoMovimento As SUControls.ISULabel
	Public Property FimProximoMovimento As SUControls.ISULabel
	Public Property InicioCompactacao As SUControls.ISULabel
	Public Property FimCompactacao As SUControls.ISULabel
	Public Property InicioRequisicao As SUControls.ISULabel
	Public Property FimRequisicao As SUControls.ISULabel
	Public Property InicioRecibo As SUControls.ISULabel
	Public Property FimRecibo As SUControls.ISULabel
	Public Property InicioNotaFiscal As SUControls.ISULabel
	Public Property FimNotaFiscal As SUControls.ISULabel
	Public Property InicioSaldomensal As SUControls.ISULabel
	Public Property FimSaldomensal As SUControls.ISULabel
	Public Property InicioSaldomensalLocal As SUControls.ISULabel
	Public Property FimSaldomensalLocal As SUControls.ISULabel
	Public Property InicioMovimento As SUControls.ISULabel
	Public Property FimMovimento As SUControls.ISULabel
	Public Property InicioMovimentoVencimento1 As SUControls.ISULabel
	Public Property FimMovimentoVencimento1 As SUControls.ISULabel
	Public Property InicioImplantacao As SUControls.ISULabel
	Public Property FimImplantacao As SUControls.ISULabel
	
	''' <summary>
	''' Set to True (-1 in a Short) by Form_Load so that only the first Form_Paint clears the form.
	''' </summary>
	Private locPrimeiraVez As Short
	''' <summary>
	''' Jet handle to CMVELHO.MDB, opened by LimpaAte on platform 1 and closed by sbbButtonBar_Grava
	''' after LimpaAte returns.
	''' </summary>
	Private glbDataBaseVelho As DAODatabase
	''' <summary>
	''' Connection to CMVELHO on platforms other than 1, opened through supAbreBancoDadosODBC with
	''' CMVELHO.INI; INSERT ... SELECT copies run on it so they read from that database.
	''' </summary>
	Private glbDataBaseODBCLimpeza As DAODatabase
	Private locTabelaDynaSet() As DAORecordset
	''' <summary>
	''' Column list of the table being copied back in LimpaAte, filled by funRetornaCamposTabela
	''' right before each INSERT.
	''' </summary>
	Private locCampos As String

	'Functions and Subs //
	
	Public Sub New(ByVal parForm As SUControls.ISUForm)
		' The base controller receives the form so that helpers such as supLimpaForm can work on
		' Me.Form.
		MyBase.New(parForm)
	End Sub
	
	''' <summary>
	''' Opens the lookup for reason codes and copies the chosen code into mskcdMotivo.
	''' </summary>
	Public Sub mskcdMotivo_ButtonClick()
		
		On Error GoTo GestErro
		
		' funConsultaTabela leaves its choice in glbItemSelect; an empty string means nothing was
		' picked, so the field is left as it was.
		funConsultaTabela(3, "", False)
		
		If glbItemSelect <> "" Then
			DirectCast(mskcdMotivo, SUControls.ISUControl).Text = glbItemSelect
			' Sends a Tab keystroke so focus leaves the field, as it would after typing.
			modRotinas.SendKeys("{TAB}", False)
			
		End If
		
		Exit Sub
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Entry point for the cleanup. It runs a chain of guard checks, each of which exits without
	''' changing data, sets the cutoff date, opens Limpeza.log as file 1, and then either calls
	''' LimpaAte or runs the "De" deletion inline.
	''' </summary>
	Public Sub sbbButtonBar_Grava()
		
		Dim strSQL As String
		
		Dim rsMovimento As DAORecordset
		Dim rsAuxiliar1 As DAORecordset
		Dim rsPedido As DAORecordset
		Dim rsAuxiliar2 As DAORecordset
		Dim rsAuxiliar3 As DAORecordset
		Dim rsProximoMovimento As DAORecordset
		Dim rsAlmoxarifado As DAORecordset
		Dim rsDataMovimento As DAORecordset
		
		' -1 when MovimentoVencimento has any row, 0 otherwise; it decides whether each deleted
		' movement also has its expiry rows removed.
		Dim intTemVencimento As Short
		Dim intContador As Short
		' intAlmoxarifadoNota, strNrNota, strNrSerie and lngCdFornecedor hold the key of the last
		' invoice deleted. intAlmoxarifadoRequisicao and strNrDocumento do the same for
		' requisitions, so that consecutive rows of one document delete once.
		Dim intAlmoxarifadoNota As Short
		Dim intAlmoxarifadoRequisicao As Short
		Dim lngCdFornecedor As Integer
		Dim dblNrMovimento As Double
		Dim decCustoMedio As Decimal
		Dim decSaldoQuantidade As Decimal
		Dim strNrNota As String = ""
		Dim strNrSerie As String = ""
		Dim strNrDocumento As String = ""
		
		Dim intTotalRegistros As Integer
		
		'verifica se é possível efetuar a limpeza
		'Caso alguma módulo esteja em uso
		If supAplicacaoAtiva("CM - Movimentações - " & modRotinas.glbGenericas.NomeCliente, False) Then
			' Blocks while an application titled with the Movimentações module name and the client
			' name is active; the Informações check below works the same way.
			supSMsgBox("Não é possível efetuar a limpeza enquanto o Módulo de Movimentações não for finalizado. Feche-o e tente novamente.", vbCritical)
			Exit Sub
		End If
		
		If supAplicacaoAtiva("CM - Informações - " & modRotinas.glbGenericas.NomeCliente, False) Then
			supSMsgBox("Não é possível efetuar a limpeza enquanto o Módulo de Informações não for finalizado. Feche-o e tente novamente.", vbCritical)
			Exit Sub
			
		End If
		
		' The permission and filled-field checks nest, so if any one fails nothing further runs
		' and the method ends.
		If supPermiteGravacao(Me.Form, False, True) Then
			If supCampoPreenchido(mskDataReferencia) Then
				If supCampoPreenchido(mskcdMotivo) Then
					
					
					If optAte.Value Then
						' Up-to mode: the cutoff is the last day of the reference month. "03/2024"
						' becomes 01/03/2024, plus one month gives 01/04/2024, minus one day gives
						' 31/03/2024; for "02/2024" the result is 29/02/2024.
						DirectCast(mskdtMovimento, SUControls.ISUControl).Text = CStr(VBLibrary.VB6VariantMethods.DateAdd6("d", -1, VBLibrary.VB6VariantMethods.DateAdd6("m", 1, Format6("01/" & Me.mskDataReferencia.FormattedText, "dd/mm/yyyy", 0, 0))))
						' VerificaDados runs only in up-to mode and rejects a cutoff later than
						' any warehouse's current movement date; on failure the form is cleared.
						If Not VerificaDados() Then
							supLimpaForm(Me.Form)
							Exit Sub
						End If
						
					Else
						' From mode: the cutoff is the first day of the reference month, so
						' "03/2024" gives 01/03/2024, and rows from that day on are deleted.
						DirectCast(mskdtMovimento, SUControls.ISUControl).Text = Format6("01/" & Me.mskDataReferencia.FormattedText, "dd/mm/yyyy", 0, 0)
					End If
					
					' Each warehouse with a lock date must pass funVerificaDtBloqueio before
					' anything is changed.
					strSQL = "SELECT * FROM Almoxarifado"
					If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsAlmoxarifado) Then Exit Sub
					
					Do While Not rsAlmoxarifado.EOF
						If Not modRotinas.IsNull(rsAlmoxarifado("dtBloqueio")) Then
							' In up-to mode the date checked is the warehouse's own dtBloqueio; in
							' from mode it is the cutoff. The final True argument is passed
							' through unchanged.
							If Not funVerificaDtBloqueio(rsAlmoxarifado("cdAlmoxarifado").Value, CDate6(If(optAte.Value, rsAlmoxarifado("dtBloqueio").Value, mskdtMovimento.FormattedText)), True) Then
								rsAlmoxarifado.Close()
								Exit Sub
							End If
						End If
						rsAlmoxarifado.MoveNext()
					Loop
					rsAlmoxarifado.Close()
					
					'verifica se o exercício de movimentação possui integração com o CP
					If fugVerificaIntegracaoCP(Year(DirectCast(mskdtMovimento, SUControls.ISUControl).Text)) Then
						' The exercise year comes from the cutoff date, so a cutoff of 31/03/2024
						' checks the CP integration for 2024.
						supSMsgBox("Integração com o CP ativa no exercício selecionado, Limpeza de Movimentação não permitida.", vbExclamation)
						Exit Sub
					End If
					
					'Verifica se ambos almoxarifados estão com viradas mensal em "dia igual"
					If funVerificaViradaMensal() = False Then
						' funVerificaViradaMensal returns False when warehouses have DataMovimento
						' dates in different months; the form is cleared and nothing is deleted.
						supSMsgBox("Atenção! Operação cancelada." & vbCr & "Há divergência na data de movimentação dos almoxarifados." & vbCr & "Para efetuar a limpeza de movimentação, os Almoxarifados devem estar com a mesma data.", vbExclamation)
						supLimpaForm(Me.Form)
						Exit Sub
					End If
					
					' Latest movement date across all warehouses, used to keep the cutoff at least
					' one month behind it.
					strSQL = "SELECT MAX(DTMOVIMENTO) MESANOSALDO FROM DATAMOVIMENTO"
					
					If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsDataMovimento) Then Exit Sub
					If Not rsDataMovimento.EOF Then
						' DateDiff gives (latest minus one month) minus cutoff in days. With a
						' latest date of 15/04/2024 and a cutoff of 31/03/2024 the result is 15/03
						' minus 31/03 = -16, so the cleanup is cancelled; a cutoff of 29/02/2024
						' gives +15 and proceeds.
						If VBLibrary.VB6VariantMethods.DateDiff6("d", DirectCast(mskdtMovimento, SUControls.ISUControl).Text, VBLibrary.VB6VariantMethods.DateAdd6("m", -1, rsDataMovimento("MesAnoSaldo").Value), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
							supSMsgBox("Data de limpeza maior que a virada mensal." & vbCr & " Operação cancelada.", vbExclamation)
							rsDataMovimento.Close()
							Exit Sub
						End If
					End If
					
					Screen6.MousePointer = MousePointerConstants.vbHourglass
					' CMVELHO.INI must be in the application folder before any data changes;
					' LimpaAte reads it again on platforms other than 1 to reach the CMVELHO
					' database.
					If Dir6(System.IO.Path.Combine(supCaminhoAplicacao(), "CMVELHO.INI"), FileAttribute.Normal) = vbNullString Then
						supSMsgBox("Arquivo de inicialização CMVELHO.INI não localizado.", vbExclamation)
						Screen6.MousePointer = MousePointerConstants.vbDefault
						Exit Sub
					End If
					
					' The log is recreated on each run, so after the checks in LimpaAte a
					' non-empty file means errors from this run only.
					If System.IO.File.Exists("Limpeza.log") Then
						System.IO.File.Delete("Limpeza.log")
					End If
					
					
					' File number 1 is shared with LimpaAte, which writes validation errors with
					' FilePrintLine6(1, ...) and closes the file itself.
					FileOpen6(1, "Limpeza.log", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
					
					Screen6.MousePointer = MousePointerConstants.vbHourglass
					
					' Up-to path: LimpaAte does all the work, then this method releases the log
					' file and the CMVELHO handle whether or not LimpaAte finished.
					If optAte.Value Then
						
						' Insere as linhas na tabela Saldo que não existiam
						Call LimpaAte()
						' LimpaAte usually closes file 1 already, so the second close is wrapped
						' to swallow the error.
						Try
							FileClose6(1)
						Catch
						End Try
						Try
							' glbDataBaseVelho is only opened on platform 1 and may be Nothing; it
							' is reset so a later run opens it fresh.
							If Me.glbDataBaseVelho IsNot Nothing Then Me.glbDataBaseVelho.Close()
						Catch
						End Try
						Me.glbDataBaseVelho = Nothing
						
						' On desktop the form closes after the up-to cleanup; in any other
						' environment it stays open.
						If supAmbienteDesktop() Then
							supFechaForm(Me.Form)
						End If
						Exit Sub
					Else
						'Caso a opção de intervalo de limpeza seja "De" -----------------------------------------------------------------------------
						Try
							
							' Rows are read in date and posting order, not grouped by material, so
							' the balance reset below works on runs of consecutive rows.
							strSQL = "SELECT * FROM Movimento"
							strSQL = strSQL & " WHERE  dtMovimento >= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
							strSQL = strSQL & " ORDER BY dtMovimento, nrLancamento"
							
							If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsMovimento) Then Exit Sub
							
							' An empty result leaves the database untouched and clears the form.
							If rsMovimento.EOF Then
								supSMsgBox("Não há movimentações cadastradas até o período informado!", vbExclamation)
								rsMovimento.Close()
								supLimpaForm(Me.Form)
								Exit Sub
							Else
								' With no row argument, supCreateRecordset leaves its result in
								' glbSnapShot, which is read and closed right after.
								strSQL = "SELECT * FROM MovimentoVencimento "
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma) Then Exit Sub
								
								If glbSnapShot.EOF Then
									intTemVencimento = 0
								Else
									intTemVencimento = -1
								End If
								glbSnapShot.Close()
								
								' Corrige os saldos do Movimento
								intContador = 0
								
								' The first row's material and warehouse seed the grouping keys
								' before MoveLast, so the first row never triggers a balance
								' update.
								Dim parCdMaterial As Integer = rsMovimento("cdMaterial").Value
								Dim parCdAlmoxarifado As Short = rsMovimento("cdAlmoxarifado").Value
								' MoveLast followed by MoveFirst makes RecordCount hold the full
								' row count used in the progress text.
								rsMovimento.MoveLast(0)
								rsMovimento.MoveFirst()
								intTotalRegistros = rsMovimento.RecordCount
								Me.InicioMovimentoVencimento.Caption = "Início Movimentações : " & CStr(TimeOfDay)
								' Top is set late-bound through CObj, and only when both controls
								' are the concrete SU types, because the interfaces used elsewhere
								' do not expose it; the same pattern repeats for every step.
								If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioMovimentoVencimento Is SUControls.SULabel Then
									CObj(Me.picRelogio0).Top = CObj(Me.InicioMovimentoVencimento).Top
								End If
								
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
								
								Do While Not rsMovimento.EOF
									intContador = intContador + 1
									' When material or warehouse differs from the previous row,
									' Saldo for the previous pair gets the cost and quantity read
									' from the previous row. With rows (A,1), (A,1), (B,1), the
									' third row writes the second row's values to material A in
									' warehouse 1.
									If parCdMaterial <> rsMovimento("cdMaterial").Value Or
										parCdAlmoxarifado <> rsMovimento("cdAlmoxarifado").Value Then
										strSQL = "UPDATE SALDO SET vlCustoMedio = " & funConvNumAmericano(CStr(decCustoMedio))
										strSQL = strSQL & ", sldQuantidade = " & funConvNumAmericano(Format6(decSaldoQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
										strSQL = strSQL & " WHERE cdAlmoxarifado = " & CStr(parCdAlmoxarifado)
										strSQL = strSQL & " AND cdMaterial = " & CStr(parCdMaterial)
										If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
										parCdMaterial = rsMovimento("cdMaterial").Value
										parCdAlmoxarifado = rsMovimento("cdAlmoxarifado").Value
									End If
									' Overwritten on every row, so at each break these hold the
									' values of the last row of the run just ended.
									decCustoMedio = rsMovimento("vlCustoMedio").Value
									decSaldoQuantidade = rsMovimento("sldQuantidade").Value
									
									' Each operation code decides which document tables are purged
									' for that movement row; codes not listed here only reach the
									' expiry deletion below.
									Select Case rsMovimento("cdOperacao").Value
										
										Case 0
											
										Case 1, 10, 11
											' Consecutive rows of the same warehouse and document
											' delete their Requisicao only once. intAlmoxarifadoRequisicao
											' is kept apart from the Saldo grouping above.
											If Not (intAlmoxarifadoRequisicao = rsMovimento("cdAlmoxarifado").Value And strNrDocumento = rsMovimento("nrDocumento").Value) Then
												' Starting values of 0 and "" mean the first row of
												' these codes deletes its requisition unless its
												' warehouse is 0 and its document number is empty.
												strSQL = "DELETE FROM Requisicao "
												strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
												strSQL = strSQL & " AND nrRequisicao = '" & (rsMovimento("nrDocumento").Value) & "'"
												If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
												
												' Receipts are deleted only while
												' glbinRequisicaoPendente is set; the receipt number
												' comes from the same Movimento row.
												If glbinRequisicaoPendente = True Then
													strSQL = "DELETE FROM Recibo "
													strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
													strSQL = strSQL & " AND nrRecibo = '" & (rsMovimento("nrRecibo").Value) & "'"
													If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
												End If
												
											End If
											
											' Recorded after the check, so the next row with the
											' same warehouse and document skips the deletes.
											intAlmoxarifadoRequisicao = rsMovimento("cdAlmoxarifado").Value
											strNrDocumento = rsMovimento("nrDocumento").Value
											
										Case 2
											' Code 2 has no repeat check: the requisition and
											' receipt deletes run for every such row.
											strSQL = "DELETE FROM Requisicao "
											strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
											strSQL = strSQL & " AND nrRequisicao = '" & (rsMovimento("nrDocumento").Value) & "'"
											If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
											
											If glbinRequisicaoPendente = True Then
												strSQL = "DELETE FROM Recibo "
												strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
												strSQL = strSQL & " AND nrRecibo = '" & (rsMovimento("nrRecibo").Value) & "'"
												If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
											End If
											
										' Codes 3 to 6 touch no document table; their movements go
										' with the bulk Movimento delete further on.
										Case 3, 4, 5, 6
											
										Case 7, 12, 13 'Caso Seja notafiscal ou Devolução de Nota Fiscal apaga todo o registro
											
											' An invoice is keyed by warehouse, number, series and
											' supplier; only a change in any of the four triggers
											' a new delete of the header and its items.
											If Not (intAlmoxarifadoNota = rsMovimento("cdAlmoxarifado").Value And strNrNota = rsMovimento("nrnota").Value And
													strNrSerie = rsMovimento("nrSerie").Value And lngCdFornecedor = rsMovimento("cdFornecedor").Value) Then
												strSQL = "DELETE FROM NotaFiscal "
												strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
												strSQL = strSQL & " AND nrNota = '" & (rsMovimento("nrnota").Value) & "'"
												strSQL = strSQL & " AND nrSerie = '" & (rsMovimento("nrSerie").Value) & "'"
												strSQL = strSQL & " AND cdFornecedor = " & (rsMovimento("cdFornecedor").Value)
												
												If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
												
												' Items use the same four keys as the header, so
												' both go together.
												strSQL = "DELETE FROM ItemNota "
												strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
												strSQL = strSQL & " AND nrNota = '" & (rsMovimento("nrnota").Value) & "'"
												strSQL = strSQL & " AND nrSerie = '" & (rsMovimento("nrSerie").Value) & "'"
												strSQL = strSQL & " AND cdFornecedor = " & (rsMovimento("cdFornecedor").Value)
												
												If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
											End If
											intAlmoxarifadoNota = rsMovimento("cdAlmoxarifado").Value
											strNrNota = rsMovimento("nrnota").Value
											strNrSerie = rsMovimento("nrSerie").Value
											lngCdFornecedor = rsMovimento("cdFornecedor").Value
											
											
										' Codes 8 and 9 need no document delete, since the invoice
										' header is handled by codes 7, 12 and 13.
										Case 8, 9 'Caso seja Inclusão ou Exclusão de Item de Nota Não Faz Nada
											
									End Select
									
									' The flag holds -1 or 0, so the If is true only when expiry
									' rows exist; each movement's expiry rows are matched by
									' warehouse, material and posting number.
									If intTemVencimento Then
										'Exclui o Movimento
										strSQL = "DELETE FROM MovimentoVencimento "
										strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsMovimento("cdAlmoxarifado").Value)
										strSQL = strSQL & " AND cdMaterial = " & (rsMovimento("cdMaterial").Value)
										strSQL = strSQL & " AND nrLancamento = " & (rsMovimento("nrLancamento").Value)
										If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
									End If
									rsMovimento.MoveNext()
									lblRegistro.Caption = Val(lblRegistro.Caption) + 1 & " de " & intTotalRegistros
								Loop
								
								' The loop only writes a balance when the pair changes, so the
								' last run is written here with the values of the final row.
								strSQL = "UPDATE SALDO SET vlCustoMedio = " & funConvNumAmericano(CStr(decCustoMedio))
								strSQL = strSQL & ", sldQuantidade = " & funConvNumAmericano(Format6(decSaldoQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
								strSQL = strSQL & " WHERE cdAlmoxarifado = " & CStr(parCdAlmoxarifado)
								strSQL = strSQL & " AND cdMaterial = " & CStr(parCdMaterial)
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = False
								If TypeOf Me.picOK1 Is SUControls.SUPictureBox And TypeOf Me.FimMovimentoVencimento Is SUControls.SULabel Then
									CObj(Me.picOK1).Top = CObj(Me.FimMovimentoVencimento).Top
								End If
								
								DirectCast(Me.picOK1, SUControls.ISUControl).Visible = True
								
								Me.FimMovimentoVencimento.Caption = "Fim Movimentações : " & CStr(TimeOfDay)
								
								If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioMovimentoLocal Is SUControls.SULabel Then
									CObj(Me.picRelogio0).Top = CObj(Me.InicioMovimentoLocal).Top
								End If
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
								
								Me.InicioMovimentoLocal.Caption = "Início Movimento: " & CStr(TimeOfDay)
								
								'Apaga Movimentação
								strSQL = "DELETE FROM Movimento"
								' Uses >= so rows dated on the first day of the month go too;
								' LimpaAte copies with a strict > instead.
								strSQL = strSQL & " WHERE  dtMovimento >= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								
								'Apaga Movimentação Local
								strSQL = "DELETE FROM MovimentoLocalFisico"
								' Per-location movements are cut at the same date as Movimento.
								strSQL = strSQL & " WHERE  dtMovimento >= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = False
								If TypeOf Me.picOK2 Is SUControls.SUPictureBox And TypeOf Me.FimMovimentoLocal Is SUControls.SULabel Then
									CObj(Me.picOK2).Top = CObj(Me.FimMovimentoLocal).Top
								End If
								
								DirectCast(Me.picOK2, SUControls.ISUControl).Visible = True
								
								Me.FimMovimentoLocal.Caption = "Fim Movimento: " & CStr(TimeOfDay)
								
								If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioProximoMovimento Is SUControls.SULabel Then
									CObj(Me.picRelogio0).Top = CObj(Me.InicioProximoMovimento).Top
								End If
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
								
								Me.InicioProximoMovimento.Caption = "Início SaldoMensal: " & CStr(TimeOfDay)
								
								' Deletes monthly balances after the month before the cutoff. For
								' a 01/03/2024 cutoff the bound is 202402; a stored 32024 is
								' padded to "032024" and rearranged to "202403", which is greater,
								' so it goes, while 22024 becomes "202402" and stays.
								strSQL = "DELETE FROM SaldoMensal "
								' Platform 1 uses Jet Format and & for the year-month
								' rearrangement; other platforms pad with replicate and join with
								' +.
								If glbPlataforma = 1 Then
									strSQL = strSQL & " WHERE Right(Format(MesAnoSaldo, '000000'), 4) & Left(Format(MesAnoSaldo, '000000'), 2) > "
								Else
									strSQL = strSQL & " WHERE  right(mesAnoSaldo,4) + left(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) > "
								End If
								strSQL = strSQL & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								' Orders whose year and month are at or after the cutoff month are
								' selected, so a 10/03/2024 order gives 202403 >= 202403 and is
								' removed.
								strSQL = "SELECT * FROM Pedido"
								If glbPlataforma = 1 Then
									strSQL = strSQL & " WHERE Val(Year(dtPedido) & Format(Month(dtPedido), '00')) >= "
								Else
									strSQL = strSQL & " WHERE CONVERT(NUMERIC, CONVERT(VARCHAR, Year(dtPedido)) + left('0' + CONVERT(VARCHAR, Month(dtPedido)), 2)) >="
								End If
								strSQL = strSQL & Format6(mskdtMovimento.FormattedText, "yyyymm", 0, 0)
								
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsPedido) Then Exit Sub
								
								' Each order's dependent invoice links and delivered items are
								' deleted before the order rows themselves.
								Do While Not rsPedido.EOF
									'apaga item den nota fiscal do pedido
									strSQL = "DELETE FROM NotaFiscalPedido "
									strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsPedido("cdAlmoxarifado").Value)
									strSQL = strSQL & " AND nrPedido = '" & (rsPedido("nrPedido").Value) & "'"
									If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
									
									'apaga item entregue pedido
									strSQL = "DELETE FROM ItemEntregue "
									strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsPedido("cdAlmoxarifado").Value)
									strSQL = strSQL & " AND nrPedido = '" & (rsPedido("nrPedido").Value) & "'"
									If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
									
									'******************* Integração Licitação Eletrônica **********************
									If glbinIntegradoLC Then
										'apaga item pesquisa do pedido
										strSQL = "DELETE FROM IntegraPesquisaPedido "
										' Extra tables are only purged when glbinIntegradoLC is
										' set; search rows are keyed by warehouse and order
										' number.
										strSQL = strSQL & " WHERE cdAlmoxarifado = " & (rsPedido("cdAlmoxarifado").Value)
										strSQL = strSQL & " AND nrPedido = '" & (rsPedido("nrPedido").Value) & "'"
										If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
										
										'apaga integração instrumento pedido
										strSQL = "DELETE FROM IntegraInstrumentoPedido "
										' Instrument rows are keyed by the order's process year,
										' number and type, not by the order number.
										strSQL = strSQL & " WHERE dtAnoProcesso = " & (rsPedido("dtAnoProcesso").Value)
										strSQL = strSQL & " AND nrProcesso = " & (rsPedido("nrProcesso").Value)
										strSQL = strSQL & " AND cdTipoProcesso = " & (rsPedido("cdTipoProcesso").Value)
										If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
									End If
									rsPedido.MoveNext()
								Loop
								rsPedido.Close()
								' Uses the same year-month filter as the select above, so exactly
								' the orders just walked are deleted.
								strSQL = "DELETE FROM Pedido"
								If glbPlataforma = 1 Then
									strSQL = strSQL & " WHERE Val(Year(dtPedido) & Format(Month(dtPedido), '00')) >= "
								Else
									strSQL = strSQL & " WHERE CONVERT(NUMERIC, CONVERT(VARCHAR, Year(dtPedido)) + left('0' + CONVERT(VARCHAR, Month(dtPedido)), 2)) >="
								End If
								strSQL = strSQL & Format6(mskdtMovimento.FormattedText, "yyyymm", 0, 0)
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								' The sequence table shrinks to one row holding the current
								' maximum, so numbering continues from where it was.
								strSQL = "Select Max(nrMovimento) as Maximo FROM ProximoMovimento"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsProximoMovimento) Then Exit Sub
								If rsProximoMovimento.EOF = False Then
									dblNrMovimento = rsProximoMovimento("Maximo").Value
								Else
									dblNrMovimento = 1
								End If
								rsProximoMovimento.Close()
								
								strSQL = "DELETE FROM ProximoMovimento"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								strSQL = "INSERT INTO ProximoMovimento (nrMovimento) VALUES (" & dblNrMovimento & ")"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								' Same month rule as SaldoMensal: per-location monthly balances
								' after the month before the cutoff are removed.
								strSQL = "DELETE FROM SaldoLocalFisicoMensal "
								If glbPlataforma = 1 Then
									strSQL = strSQL & " WHERE Right(Format(MesAnoSaldo, '000000'), 4) & Left(Format(MesAnoSaldo, '000000'), 2) > "
								Else
									strSQL = strSQL & " WHERE  right(mesAnoSaldo,4) + left(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) > "
								End If
								strSQL = strSQL & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = False
								If TypeOf Me.picOK3 Is SUControls.SUPictureBox And TypeOf Me.FimProximoMovimento Is SUControls.SULabel Then
									CObj(Me.picOK3).Top = CObj(Me.FimProximoMovimento).Top
								End If
								
								DirectCast(Me.picOK3, SUControls.ISUControl).Visible = True
								Me.FimProximoMovimento.Caption = "Fim SaldoMensal: " & CStr(TimeOfDay)
								
								' No WHERE clause, so every warehouse's DataMovimento row moves
								' back to the cutoff date.
								strSQL = "UPDATE DataMovimento SET dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
								If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
								
								supSMsgBox("Término da Limpeza do Banco de dados !", vbInformation)
								' The button is disabled so the same cleanup cannot run twice
								' without sbbButtonBar_Limpa re-enabling it.
								Me.sbbButtonBar.Buttons("Grava").Enabled = False
								
								If supAmbienteDesktop() Then
									supFechaForm(Me.Form)
								End If
								
								Exit Sub
								
							End If
							
						Catch ex As Exception
							' When supVerificaErro returns 2 the form is cleared; any other result
							' leaves the form as it is.
							Select Case supVerificaErro(Err())
								
								Case 2
									supLimpaForm(Me.Form)
									
							End Select
							
						Finally
							' Runs on every exit from the Try, including the many Exit Sub lines,
							' so the cursor and log file are always released here.
							Screen6.MousePointer = MousePointerConstants.vbDefault
							Try
								FileClose6(1)
							Catch
							End Try
							Try
								' Some of these recordsets were never opened or are already
								' closed, so each close is guarded separately and its error
								' discarded.
								rsMovimento.Close()
							Catch
							End Try
							Try
								rsAuxiliar1.Close()
							Catch
							End Try
							Try
								rsPedido.Close()
							Catch
							End Try
							Try
								rsAuxiliar2.Close()
							Catch
							End Try
							Try
								rsProximoMovimento.Close()
							Catch
							End Try
							Try
								rsAuxiliar3.Close()
							Catch
							End Try
						End Try
						
					End If
				End If
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Resets the form for a new run: clears the three inputs, re-enables Grava, selects optAte and
	''' hides the derived date field.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()
		
		On Error GoTo GestErro
		
		mskdtMovimento.Clear()
		mskDataReferencia.Clear()
		mskcdMotivo.Clear()
		
		Me.sbbButtonBar.Buttons("Grava").Enabled = True
		DirectCast(Me.mskDataReferencia, SUControls.ISUControl).Enabled = True
		
		supVoltaCampo(mskDataReferencia)
		optDe.Value = False
		optAte.Value = True
		
		' The cutoff is only ever computed from mskDataReferencia, never typed, so its field stays
		' hidden.
		DirectCast(mskdtMovimento, SUControls.ISUControl).Visible = False
		DirectCast(lbldsMotivo, SUControls.ISUControl).Text = ""
		lbldsMotivo.Caption = ""
		
		Exit Sub
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Despite its name, only deletes every row of the named table in the current database, making
	''' it ready to be refilled from CMVELHO.
	''' </summary>
	Private Sub CriaTabela(ByVal pNomeTabela As String)
		
		On Error GoTo GestErro2
		
		Dim strSQL As String
		
		' The table name is concatenated as is, so callers pass fixed table names only.
		strSQL = "DELETE FROM " & pNomeTabela
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		Exit Sub
		
GestErro: 
		Screen6.MousePointer = MousePointerConstants.vbDefault
		supSMsgBox("M0013 - Problemas na criação da tabela " & UCase(pNomeTabela) & "! Erro: " & Trim(ErrorToString()), vbCritical)
		Screen6.MousePointer = MousePointerConstants.vbHourglass
		Resume Next
		
Fim2: 
		Screen6.MousePointer = MousePointerConstants.vbDefault
		supSMsgBox("M0014 - Problemas na criação de índice na tabela " & UCase(pNomeTabela) & "! Erro: " & Trim(ErrorToString()), vbCritical)
		Screen6.MousePointer = MousePointerConstants.vbHourglass
		Resume Next
		
GestErro2: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Sets up help, centring, button permissions and label transparency; the form is cleared on
	''' the first paint rather than here.
	''' </summary>
	Public Sub Form_Load()
		
		On Error GoTo GestErro
		
		locPrimeiraVez = True
		
		funMudaHelp(Me.Form)
		supCentralizaForm(Me.Form)
		supAtribuiPermissaoBotoes(Me.Form)
		supTornaLabelTransparente(Me.Form)
		
		Exit Sub
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Clears the form on the first paint only, switching locPrimeiraVez off so later repaints keep
	''' the user's input.
	''' </summary>
	Public Sub Form_Paint()
		
		On Error GoTo GestErro
		
		If locPrimeiraVez = True Then
			locPrimeiraVez = False
			supLimpaForm(Me.Form)
		End If
		
		Exit Sub
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Opens a separate connection described by an INI file into glbDataBaseODBCLimpeza. It returns
	''' -1 on success and 0 on failure, and as a side effect sets glbPlataforma from the INI.
	''' </summary>
	Private Function funAbreBancoDadosODBCLimpeza(ByVal parINI As String, Optional ByVal parSecaoODBC As String = "ODBC") As Short
		
		Dim strSQL As String
		
		Dim intCtd As Short
		Dim strCaminhoINI As String = ""
		
		
		On Error GoTo GestErro
		
		funAbreBancoDadosODBCLimpeza = 0
		
		' A name with a backslash is taken as a full path; a bare name is looked up in the
		' application folder.
		If InStr(parINI, "\") > 0 Then
			strCaminhoINI = parINI
		Else
			strCaminhoINI = System.IO.Path.Combine(supCaminhoAplicacao(), parINI)
		End If
		
		Dim strPlataforma As String = Space(128)
		' GetPrivateProfileString returns the number of characters copied into the 128-space
		' buffer, so Left with that count trims the padding; a zero count falls back to platform
		' 1.
		intCtd = modRotinas.GetPrivateProfileString("DATABASE", "PLATAFORMA", "", strPlataforma, 128, strCaminhoINI)
		If intCtd > 0 Then
			glbPlataforma = Left(strPlataforma, intCtd)
		Else
			glbPlataforma = 1
		End If
		
		If Not glbPlataforma = 1 Then
			' The connect string is built key by key, for example
			' "ODBC;DSN=x;DATABASE=y;UID=u;PWD=p;"; keys missing from the INI are left out, except
			' PWD.
			Dim strODBC As String = "ODBC;"
			strPlataforma = Space(128)
			intCtd = modRotinas.GetPrivateProfileString(parSecaoODBC, "DSN", "", strPlataforma, 128, strCaminhoINI)
			If intCtd > 0 Then
				strODBC = strODBC & "DSN=" & (Left(strPlataforma, intCtd)) & ";"
			End If
			
			strPlataforma = Space(128)
			intCtd = modRotinas.GetPrivateProfileString(parSecaoODBC, "DATABASE", "", strPlataforma, 128, strCaminhoINI)
			If intCtd > 0 Then
				strODBC = strODBC & "DATABASE=" & (Left(strPlataforma, intCtd)) & ";"
			End If
			
			strPlataforma = Space(128)
			intCtd = modRotinas.GetPrivateProfileString(parSecaoODBC, "UID", "", strPlataforma, 128, strCaminhoINI)
			Dim glbUIDODBC As String = ""
			Dim glbSenhaODBC As String = ""
			If intCtd > 0 Then
				glbUIDODBC = (Left(strPlataforma, intCtd))
				strODBC = strODBC & "UID=" & glbUIDODBC & ";"
				
			End If
			
			strPlataforma = Space(128)
			intCtd = modRotinas.GetPrivateProfileString(parSecaoODBC, "PWD", "", strPlataforma, 128, strCaminhoINI)
			If intCtd > 0 Then
				' The stored password is passed through supDescriptografaXOR with the user id as
				' the second argument; with no PWD entry an empty PWD= is sent.
				glbSenhaODBC = supDescriptografaXOR((Left(strPlataforma, intCtd)), glbUIDODBC)
				strODBC = strODBC & "PWD=" & glbSenhaODBC & ";"
			Else
				strODBC = strODBC & "PWD=;"
			End If
			
			' Errors are trapped inline so a failed open shows M0089 and returns 0; platform 2
			' opens through glbWorkSpace, others through DBEngine6.
			On Error Resume Next
			If glbPlataforma = 2 Then
				Me.glbDataBaseODBCLimpeza = glbWorkSpace.OpenDatabase("", False, False, strODBC)
			Else
				Me.glbDataBaseODBCLimpeza = DBEngine6.OpenDatabase("", False, False, strODBC)
				
			End If
			If Err.Number > 0 Then
				supSMsgBox("M0089 - Não foi possível abrir o banco de dados através de uma conexão ODBC." & vbCr & vbCr & supRetornaErroTraduzido(Err, True), vbCritical)
				Exit Function
			End If
			On Error GoTo 0
		End If
		
		On Error GoTo GestErro
		
		If glbPlataforma = 2 Then
			' Platform 2 receives a T-SQL SET LANGUAGE on the new connection; the 128 and 512
			' arguments are passed to supCreateRecordset as they stand.
			strSQL = "SET LANGUAGE us_english"
			If Not supCreateRecordset(strSQL, 128, glbDatabase, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Function
			
		End If
		
		If glbPlataforma = 3 Then
			'inicia o NLS para não haver erros na concatenação de string
			strSQL = "ALTER SESSION SET NLS_NUMERIC_CHARACTERS='.,' NLS_LANGUAGE='BRAZILIAN PORTUGUESE' NLS_TERRITORY='BRAZIL' NLS_DATE_FORMAT = 'MM/DD/YYYY HH24:MI:SS'"
			If Not supCreateRecordset(strSQL, 512, glbDatabase, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Function
			
		End If
		
		' Reached only when every step succeeded; a failure in a session statement exits with 0.
		funAbreBancoDadosODBCLimpeza = -1
		
		Exit Function
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Function
	
	''' <summary>
	''' Turns a semicolon-separated list of "+name" or "-name" tokens into a comma-separated column
	''' list. For "Oracle 7" it adds ASC or DESC unless parPrimary is set.
	''' </summary>
	Private Function funConverteFields(ByVal parString As String, ByVal parPrimary As Short, ByVal parFormato As String) As String
		
		Dim intContador As Short
		Dim intPosicao As Short
		Dim strAux() As String
		
		On Error GoTo GestErro
		
		intPosicao = 0
		' Each pass cuts the next token including its semicolon, then turns that semicolon into a
		' comma in both the source and the token, so InStr finds the following one next time.
		Do While InStr(parString, ";") > 0
			ReDim Preserve strAux(UBound6(strAux, 1) + 1)
			strAux(UBound6(strAux, 1)) = Mid(parString, intPosicao + 1, InStr(parString, ";") - intPosicao)
			intPosicao = InStr(parString, ";")
			Mid(parString, InStr(parString, ";"), 1) = ","
			Mid(strAux(UBound6(strAux, 1)), InStr(strAux(UBound6(strAux, 1)), ";"), 1) = ","
		Loop
		ReDim Preserve strAux(UBound6(strAux, 1) + 1)
		strAux(UBound6(strAux, 1)) = Mid(parString, intPosicao + 1)
		
		parString = ""
		For intContador = 1 To UBound6(strAux, 1)
			' With "Oracle 7" and parPrimary 0, "+cdA," becomes "+cdA ASC,"; in other formats the
			' trailing comma stays and no direction is added.
			If Left(strAux(intContador), 1) = "+" Then
				If Right(strAux(intContador), 1) = "," Then
					If parFormato = "Oracle 7" Then
						strAux(intContador) = Mid(strAux(intContador), 1, Len6(strAux(intContador)) - 1) & If(parPrimary, ",", " ASC,")
					Else
						strAux(intContador) = Mid(strAux(intContador), 1, Len6(strAux(intContador)) - 1) & ","
					End If
				Else
					If parFormato = "Oracle 7" Then
						strAux(intContador) = strAux(intContador) & If(parPrimary, "", " ASC")
					End If
				End If
			End If
			If Left(strAux(intContador), 1) = "-" Then
				If Right(strAux(intContador), 1) = "," Then
					If parFormato = "Oracle 7" Then
						strAux(intContador) = Mid(strAux(intContador), 1, Len6(strAux(intContador)) - 1) & If(parPrimary, ",", " DESC,")
					Else
						strAux(intContador) = Mid(strAux(intContador), 1, Len6(strAux(intContador)) - 1) & ","
					End If
				Else
					If parFormato = "Oracle 7" Then
						strAux(intContador) = strAux(intContador) & If(parPrimary, "", " DESC")
					End If
				End If
			End If
			
			' The sign is blanked and Trim removes it, so "+cdA ASC," ends as "cdA ASC,", and the
			' tokens are joined with no extra separator.
			Mid(strAux(intContador), 1, 1) = " "
			
			parString = parString & Trim(strAux(intContador))
		Next intContador
		
		funConverteFields = parString
		
		Exit Function
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Function
	
	''' <summary>
	''' Returns False when warehouses' DataMovimento dates fall in different months, so the cleanup
	''' never runs with warehouses at different month turnovers.
	''' </summary>
	Private Function funVerificaViradaMensal() As Boolean
		
		Dim rsAlmoxarifado As DAORecordset
		Dim rsDataMovimento As DAORecordset
		
		
		On Error GoTo GestErro
		
		Dim strSQL As String
		
		' Holds one "mmyyyy" per warehouse that has a DataMovimento row, in slots 0 to 50.
		Dim GstAlmoxarifado(50) As String
		Dim parindice As Short
		
		parindice = 0
		funVerificaViradaMensal = True
		
		strSQL = "SELECT * FROM ALMOXARIFADO"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsAlmoxarifado) Then Exit Function
		
		If Not rsAlmoxarifado.EOF Then
			rsAlmoxarifado.MoveLast(0)
			rsAlmoxarifado.MoveFirst()
		End If
		' With exactly one warehouse there is nothing to compare, so the check passes at once.
		If rsAlmoxarifado.RecordCount = 1 Then
			funVerificaViradaMensal = True
			rsAlmoxarifado.Close()
			Exit Function
		End If
		
		Do While Not rsAlmoxarifado.EOF
			If Not rsDataMovimento Is Nothing Then rsDataMovimento.Close()
			strSQL = "SELECT * FROM DATAMOVIMENTO"
			strSQL = strSQL & " WHERE CDALMOXARIFADO =" & rsAlmoxarifado("cdAlmoxarifado").Value
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsDataMovimento) Then Exit Function
			If Not rsDataMovimento.EOF Then
				' Warehouses without a DataMovimento row add no entry and are left out of the
				' comparison.
				GstAlmoxarifado(parindice) = Format6(rsDataMovimento("dtMovimento").Value, "mmyyyy", 0, 0)
				parindice = parindice + 1
			End If
			rsAlmoxarifado.MoveNext()
		Loop
		rsDataMovimento.Close()
		rsAlmoxarifado.Close()
		
		
		Dim contador As Short = 0
		' Neighbours are compared pairwise and the loop stops at the first empty slot after the
		' last entry; "032024","032024" passes, while "032024","042024" returns False.
		For contador = 0 To parindice - 1
			If GstAlmoxarifado(contador + 1) <> "" Then
				If GstAlmoxarifado(contador) = GstAlmoxarifado(contador + 1) Then
					funVerificaViradaMensal = True
				Else
					funVerificaViradaMensal = False
					Exit Function
				End If
			End If
		Next contador
		
		Exit Function
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
		Exit Function
		Resume
	End Function
	
	''' <summary>
	''' Up-to cleanup. It validates returns that cross the cutoff, opens CMVELHO, and empties the
	''' current tables one by one, copying back from CMVELHO only the rows after the cutoff. On
	''' platform 1 it compacts the database file, then inserts opening movements and lot balances
	''' dated at the cutoff.
	''' </summary>
	Private Sub LimpaAte()
		
		' Altera todas as operações de devolução, dev. nota e dev. nota fornecedora
		' para saída com alteração de CM
		
		Dim dbeEngine As DAODBEngine
		Dim rs As DAORecordset
		Dim rsSaldoMensal As DAORecordset
		Dim rsVerifica As DAORecordset
		Dim rsConsulta As DAORecordset
		Dim parRegTotal As Integer
		Dim rsColunas As DAORecordset
		Dim rsLote As DAORecordset
		Dim rsVencimento As DAORecordset
		Dim rsLancamento As DAORecordset
		Dim rsImplantacao As DAORecordset
		
		On Error GoTo TrataErro
		
		Dim strSQL As String
		
		Dim intTemPedido As Short
		Dim decCustoMedio As Decimal
		Dim decQuantidade As Decimal
		Dim dblNrLancamento As Double
		
		' Database name taken from the main ODBC connect string; it prefixes "owner.dbo.Table" in
		' the copies on platforms other than 1.
		Dim strOwner As String = funRetornaNomeBanco(glbDataBaseODBC.Connect)
		
		' First check: returns (code 3) dated after the cutoff whose requisition movement (code 1
		' or 2) is dated before it would lose their origin, so each case is written to the log.
		strSQL = "SELECT cdAlmoxarifado, nrRequisicao, nrDocumento, dtMovimento FROM Movimento "
		strSQL = strSQL & " WHERE cdOperacao = 3"
		strSQL = strSQL & " AND dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		strSQL = strSQL & " GROUP BY cdAlmoxarifado, nrRequisicao, nrDocumento, dtMovimento"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
		
		Do While Not rsConsulta.EOF
			'Verifica Requisição.
			strSQL = "SELECT cdAlmoxarifado, nrRequisicao FROM Movimento "
			strSQL = strSQL & " WHERE (cdOperacao = 1 OR cdOperacao = 2) "
			strSQL = strSQL & " AND cdAlmoxarifado = " & rsConsulta("cdAlmoxarifado").Value
			strSQL = strSQL & " AND nrDocumento = '" & rsConsulta("nrRequisicao").Value & "'"
			' The cutoff is compared strictly on both sides, so rows dated exactly on the cutoff
			' day are not matched by either comparison.
			strSQL = strSQL & " AND dtMovimento < #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsVerifica) Then Exit Sub
			
			If Not rsVerifica.EOF Then
				' The log line names requisition, warehouse, return number and return date so the
				' user can fix it before retrying.
				FilePrintLine6(1, "Erro - A Requisição número " & rsConsulta("nrRequisicao").Value & ", do Almoxarifado " & rsConsulta("cdAlmoxarifado").Value & " possui devolução com data superior à da limpeza do banco de dados, devolução esta, cadastrada sob número " & rsConsulta("nrDocumento").Value & " com a data de " & Format6(rsConsulta("dtMovimento").Value, "dd/mm/yyyy", 0, 0))
			End If
			rsVerifica.Close()
			rsConsulta.MoveNext()
		Loop
		rsConsulta.Close()
		
		' Second check, same idea for invoices: code 4 rows after the cutoff against code 7 rows
		' before it, matched by warehouse, number, series and supplier.
		strSQL = "SELECT cdAlmoxarifado, nrNota, nrSerie, cdFornecedor, nrDocumento, "
		strSQL = strSQL & " dtMovimento FROM Movimento "
		strSQL = strSQL & " WHERE cdOperacao = 4"
		strSQL = strSQL & " AND dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		strSQL = strSQL & " GROUP BY cdAlmoxarifado, nrNota, nrSerie, cdFornecedor, nrDocumento, dtMovimento"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
		
		Do While Not rsConsulta.EOF
			strSQL = "SELECT cdAlmoxarifado, nrNota, NrSerie FROM Movimento "
			strSQL = strSQL & " WHERE cdOperacao = 7 "
			strSQL = strSQL & " AND cdAlmoxarifado = " & rsConsulta("cdAlmoxarifado").Value
			strSQL = strSQL & " AND nrDocumento = '" & rsConsulta("nrnota").Value & "'"
			strSQL = strSQL & " AND nrSerie = '" & rsConsulta("nrSerie").Value & "'"
			strSQL = strSQL & " AND cdFornecedor = " & rsConsulta("cdFornecedor").Value
			strSQL = strSQL & " AND dtMovimento < #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsVerifica) Then Exit Sub
			
			If Not rsVerifica.EOF Then
				FilePrintLine6(1, "Erro - A Nota Fiscal número " & rsConsulta("nrnota").Value & ", Série " & rsConsulta("nrSerie").Value & " emitida pelo Fornecedor " & rsConsulta("cdFornecedor").Value & ", do Almoxarifado " & rsConsulta("cdAlmoxarifado").Value & " possui devolução com data superior à da limpeza do banco de dados, devolução esta, cadastrada sob número " & rsConsulta("nrDocumento").Value & " com a data de " & Format6(rsConsulta("dtMovimento").Value, "dd/mm/yyyy", 0, 0))
			End If
			rsVerifica.Close()
			rsConsulta.MoveNext()
		Loop
		rsConsulta.Close()
		
		' The log is closed here so FileLen sees its size; any logged line stops the cleanup
		' before anything is deleted.
		FileClose6(1)
		If FileLen("Limpeza.log") > 0 Then
			supSMsgBox("Existem Erro(s) na Limpeza do banco de dados! " & vbCr & vbCr & "Verifique o arquivo Limpeza.log.", vbCritical)
			Exit Sub
		End If
		
		' Errors are checked inline while CMVELHO is opened; only the platform 1 branch reads
		' Err.Number itself.
		On Error Resume Next
		
		If glbPlataforma = 1 Then
			' The Jet file CMVELHO.MDB in glbPathDatabase is opened with the exclusive option set
			' and not read-only.
			Me.glbDataBaseVelho = DBEngine6.OpenDatabase(glbPathDatabase & "\CMVELHO.MDB", True, False, Nothing)
			If Err.Number <> 0 Then
				supSMsgBox("Erro de Abertura do Banco CMVELHO.mdb " & vbCr & CStr(Err.Number) & " - " & ErrorToString(), vbExclamation)
				Exit Sub
			End If
		End If
		
		If Not glbPlataforma = 1 Then
			' On other platforms the ODBC32 section of CMVELHO.INI describes the connection stored
			' in glbDataBaseODBCLimpeza.
			If Dir6(System.IO.Path.Combine(supCaminhoAplicacao(), "CMVELHO.INI"), FileAttribute.Normal) <> vbNullString Then
				If Not supAbreBancoDadosODBC(System.IO.Path.Combine(supCaminhoAplicacao(), "CMVELHO.INI"), "ODBC32", Me.glbDataBaseODBCLimpeza) Then Exit Sub
			End If
		End If
		
		On Error GoTo TrataErro
		Screen6.MousePointer = MousePointerConstants.vbHourglass
		
		'Verifica se o Banco de dados está vázio
		strSQL = "SELECT * FROM Pedido"
		' -1 when the Pedido table has any row; with no orders, the order and invoice-link deletes
		' further on are skipped.
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
		If rsConsulta.EOF Then
			intTemPedido = 0
		Else
			intTemPedido = -1
		End If
		rsConsulta.Close()
		
		'Pega último número de movimento
		' Acerto no nºMovimento
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioProximoMovimento Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioProximoMovimento).Top
		End If
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = True
		
		InicioProximoMovimento.Caption = "Início ProximoMovimento: " & CStr(TimeOfDay)
		' The movement sequence is reduced to one row holding its current maximum, and 1 when
		' there is no row.
		strSQL = "Select Max(nrMovimento) as Maximo FROM ProximoMovimento"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
		
		If Not rsConsulta.EOF Then
			dblNrLancamento = rsConsulta("Maximo").Value
		Else
			dblNrLancamento = 1
		End If
		rsConsulta.Close()
		
		'apaga registros anteriores da tabela nrMovimento
		strSQL = "DELETE * FROM ProximoMovimento"
		' Removes all rows so the INSERT below leaves exactly one.
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		strSQL = "INSERT INTO ProximoMovimento (nrMovimento) VALUES (" & dblNrLancamento & ")"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		
		
		If TypeOf picOK3 Is SUControls.SUPictureBox And TypeOf Me.FimProximoMovimento Is SUControls.SULabel Then
			CObj(Me.picOK3).Top = CObj(Me.FimProximoMovimento).Top
		End If
		DirectCast(Me.picOK3, SUControls.ISUControl).Visible = True
		Me.FimProximoMovimento.Caption = "Fim ProximoMovimento: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioRequisicao Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioRequisicao).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioRequisicao.Caption = "Início Requisicao: " & CStr(TimeOfDay)
		
		' Every table copy follows this pattern: CriaTabela empties the table in the current
		' database, then an INSERT ... SELECT run on the CMVELHO connection reads CMVELHO and
		' writes into the current database.
		CriaTabela("Requisicao")
		If glbPlataforma = 1 Then
			' On platform 1 the target is the current .mdb named through Jet's IN clause; on other
			' platforms it is the owner-qualified dbo table.
			strSQL = "INSERT INTO Requisicao IN '" & glbDatabase.Name & "'"
		Else
			strSQL = "INSERT INTO " & strOwner & ".dbo.Requisicao "
		End If
		strSQL = strSQL & " (cdAlmoxarifado, NrRequisicao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, inAplicacao, idOrigem, dsObservacao)"
		strSQL = strSQL & " SELECT cdAlmoxarifado, NrRequisicao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, inAplicacao, idOrigem, dsObservacao  FROM Requisicao "
		strSQL = strSQL & " WHERE  dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		' Passing glbDataBaseVelho and glbDataBaseODBCLimpeza makes the SELECT read the CMVELHO
		' copy, so only requisitions after the cutoff come back.
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK4 Is SUControls.SUPictureBox And TypeOf Me.FimRequisicao Is SUControls.SULabel Then
			CObj(Me.picOK4).Top = CObj(Me.FimRequisicao).Top
		End If
		DirectCast(Me.picOK4, SUControls.ISUControl).Visible = True
		Me.FimRequisicao.Caption = "Fim Requisicao: " & CStr(TimeOfDay)
		
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioRecibo Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioRecibo).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioRecibo.Caption = "Início Recibo: " & CStr(TimeOfDay)
		CriaTabela("Recibo")
		If glbPlataforma = 1 Then
			strSQL = "INSERT INTO Recibo IN '" & glbDatabase.Name & "'"
		Else
			strSQL = "INSERT INTO " & strOwner & ".dbo.Recibo "
		End If
		
		' SELECT * with no column list depends on Recibo having the same columns in the same order
		' in both databases.
		strSQL = strSQL & " SELECT * FROM Recibo "
		strSQL = strSQL & " WHERE  dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK5 Is SUControls.SUPictureBox And TypeOf Me.FimRecibo Is SUControls.SULabel Then
			CObj(Me.picOK5).Top = CObj(Me.FimRecibo).Top
		End If
		DirectCast(Me.picOK5, SUControls.ISUControl).Visible = True
		Me.FimRecibo.Caption = "Fim Recibo: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioNotaFiscal Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioNotaFiscal).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioNotaFiscal.Caption = "Início NotaFiscal: " & CStr(TimeOfDay)
		
		
		' Column names are read from INFORMATION_SCHEMA so the NotaFiscal copy can name every
		' column, which SET IDENTITY_INSERT requires.
		Dim strsqlColumns As String = "select column_name from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='NotaFiscal'"
		If Not supCreateRecordset(strsqlColumns, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsColunas) Then Exit Sub
		
		Dim myFields As String = String.Empty
		
		
		Do While Not rsColunas.EOF
			myFields = myFields & If(myFields = String.Empty, "", ", ") & rsColunas("column_name").Value
			rsColunas.MoveNext()
		Loop
		rsColunas.Close()
		
		' With no orders, only the invoices are rebuilt and orphaned items deleted, then control
		' jumps past the order cleanup to pula.
		If intTemPedido = False Then
			CriaTabela("NotaFiscal")
			' SET IDENTITY_INSERT lets the copied rows keep their identity values; this statement
			' is built in the dbo-qualified form with no platform branch.
			strSQL = String.Format("SET IDENTITY_INSERT {0}.dbo.NOTAFISCAL ON ", strOwner)
			strSQL = strSQL & String.Format("INSERT INTO {0}.dbo.NotaFiscal ({1}) ", strOwner, myFields)
			
			strSQL = strSQL & String.Format(" SELECT {0} FROM NotaFiscal ", myFields)
			strSQL = strSQL & " WHERE  dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
			If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
			
			' Items whose invoice header was not copied back are removed by matching all four key
			' columns.
			strSQL = "DELETE FROM ItemNota "
			strSQL = strSQL & " WHERE NOT EXISTS (SELECT * FROM NotaFiscal"
			strSQL = strSQL & " WHERE ItemNota.cdAlmoxarifado = NotaFiscal.cdAlmoxarifado"
			strSQL = strSQL & " AND ItemNota.cdFornecedor = NotaFiscal.cdFornecedor"
			strSQL = strSQL & " AND ItemNota.nrNota = NotaFiscal.nrNota"
			strSQL = strSQL & " AND ItemNota.nrSerie = NotaFiscal.nrSerie)"
			
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
			GoTo pula
		End If
		
		
		'Apaga pedidos
		' Acerto no nºmovimento
		strSQL = "DELETE FROM Pedido  "
		' Orders dated on or before the cutoff are removed, then items whose order no longer
		' exists.
		strSQL = strSQL & " WHERE  dtPedido <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		strSQL = "DELETE * FROM ItemPedido "
		strSQL = strSQL & " WHERE NOT EXISTS (SELECT * FROM Pedido"
		strSQL = strSQL & " WHERE ItemPedido.cdAlmoxarifado = Pedido.cdAlmoxarifado"
		strSQL = strSQL & " AND ItemPedido.nrPedido = Pedido.nrPedido)"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		'Apaga Notas pelo intervalo
		strSQL = "SELECT * FROM NotaFiscal  "
		' For each invoice on or before the cutoff, its order links and delivered items go first,
		' while the invoice rows still give the keys.
		strSQL = strSQL & " WHERE  dtMovimento <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rs) Then Exit Sub
		
		Do While Not rs.EOF
			
			strSQL = "DELETE *  FROM NotaFiscalPedido "
			strSQL = strSQL & " WHERE cdAlmoxarifado = " & rs("cdAlmoxarifado").Value
			strSQL = strSQL & " AND nrNota = '" & rs("nrnota").Value & "'"
			strSQL = strSQL & " AND nrSerie = '" & rs("nrSerie").Value & "'"
			strSQL = strSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
			
			strSQL = "DELETE * FROM ItemEntregue "
			strSQL = strSQL & " WHERE cdAlmoxarifado = " & rs("cdAlmoxarifado").Value
			strSQL = strSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
			strSQL = strSQL & " AND nrNota = '" & rs("nrnota").Value & "'"
			strSQL = strSQL & " AND nrSerie = '" & rs("nrSerie").Value & "'"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
			
			rs.MoveNext()
		Loop
		rs.Close()
		
		' Same invoice rebuild as in the no-order branch, now after the order tables have been
		' trimmed.
		CriaTabela("NotaFiscal")
		strSQL = String.Format("SET IDENTITY_INSERT {0}.dbo.NOTAFISCAL ON ", strOwner)
		strSQL = strSQL & String.Format("INSERT INTO {0}.dbo.NotaFiscal ({1}) ", strOwner, myFields)
		
		strSQL = strSQL & String.Format(" SELECT {0} FROM NotaFiscal ", myFields)
		strSQL = strSQL & " WHERE  dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		strSQL = "DELETE * FROM ItemNota "
		strSQL = strSQL & " WHERE NOT EXISTS (SELECT * FROM NotaFiscal"
		strSQL = strSQL & " WHERE ItemNota.cdAlmoxarifado = NotaFiscal.cdAlmoxarifado"
		strSQL = strSQL & " AND ItemNota.cdFornecedor = NotaFiscal.cdFornecedor"
		strSQL = strSQL & " AND ItemNota.nrNota = NotaFiscal.nrNota"
		strSQL = strSQL & " AND ItemNota.nrSerie = NotaFiscal.nrSerie)"
		
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
pula: 
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK6 Is SUControls.SUPictureBox And TypeOf Me.FimNotaFiscal Is SUControls.SULabel Then
			CObj(Me.picOK6).Top = CObj(Me.FimNotaFiscal).Top
		End If
		DirectCast(Me.picOK6, SUControls.ISUControl).Visible = True
		Me.FimNotaFiscal.Caption = "Fim NotaFiscal: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioSaldomensal Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioSaldomensal).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioSaldomensal.Caption = "Início SaldoMensal: " & CStr(TimeOfDay)
		
		' Tira todas as linhas da tabela SaldoMensal até a mskdtMovimento.Text - 1
		
		CriaTabela("SaldoMensal")
		' Keeps monthly balances from the month before the cutoff onward. For a 31/03/2024 cutoff
		' the bound is 202402, so February 2024 and later months are copied back from CMVELHO.
		If glbPlataforma = 1 Then
			strSQL = "INSERT INTO SaldoMensal IN '" & glbDatabase.Name & "'"
		Else
			strSQL = "INSERT INTO " & strOwner & ".dbo.SaldoMensal "
		End If
		strSQL = strSQL & " SELECT * FROM SaldoMensal "
		If glbPlataforma = 1 Then
			strSQL = strSQL & " WHERE Right(Format(MesAnoSaldo, '000000'), 4) & Left(Format(MesAnoSaldo, '000000'), 2) >= "
		Else
			strSQL = strSQL & " WHERE right(mesAnoSaldo,4) + left(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) >="
		End If
		
		strSQL = strSQL & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
		
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		' Zera Todos os Saldos das linhas Menores que Dt Movimento da tablea SaldoMensal
		' Devido a backup após virada mensal necessita zerar quantidade e valor nos saldos
		' com date minimo de hoje até a data que estou na limpeza
		strSQL = "UPDATE SaldoMensal SET sldQuantidade = 0, sldValor = 0 "
		' Zeroes quantity and value for months at or before 202402 in that example, so February
		' stays as a zero row while later months keep their figures.
		If glbPlataforma = 1 Then
			strSQL = strSQL & " WHERE RIGHT(Format(MesAnoSaldo, '000000'), 4) & LEFT(Format(MesAnoSaldo, '000000'), 2)"
		Else
			strSQL = strSQL & " WHERE RIGHT(mesAnoSaldo,4) + LEFT(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) "
		End If
		
		strSQL = strSQL & " <= " & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK7 Is SUControls.SUPictureBox And TypeOf Me.FimSaldomensal Is SUControls.SULabel Then
			CObj(Me.picOK7).Top = CObj(Me.FimSaldomensal).Top
		End If
		DirectCast(Me.picOK7, SUControls.ISUControl).Visible = True
		Me.FimSaldomensal.Caption = "Fim SaldoMensal: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioSaldomensalLocal Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioSaldomensalLocal).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioSaldomensalLocal.Caption = "Início SaldoMensal Local: " & CStr(TimeOfDay)
		
		' Per-location monthly balances go through the same copy and zeroing as SaldoMensal, with
		' the same month bound.
		CriaTabela("SaldoLocalFisicoMensal")
		If glbPlataforma = 1 Then
			strSQL = "INSERT INTO SaldoLocalFisicoMensal IN '" & glbDatabase.Name & "'"
		Else
			strSQL = "INSERT INTO " & strOwner & ".dbo.SaldoLocalFisicoMensal "
		End If
		strSQL = strSQL & " SELECT * FROM SaldoLocalFisicoMensal "
		If glbPlataforma = 1 Then
			strSQL = strSQL & " WHERE Right(Format(MesAnoSaldo, '000000'), 4) & Left(Format(MesAnoSaldo, '000000'), 2) >= "
		Else
			strSQL = strSQL & " WHERE right(mesAnoSaldo,4) + left(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) >="
		End If
		strSQL = strSQL & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		' Zera Todos os Saldos das linhas Menores que Dt Movimento da tablea SaldoLocalMensal
		' Devido a backup após virada mensal necessita zerar quantidade e valor nos saldos
		' com date minimo de hoje até a data que estou na limpeza
		strSQL = " UPDATE SaldoLocalFisicoMensal SET sldQuantidade = 0, sldValor = 0 "
		If glbPlataforma = 1 Then
			strSQL = strSQL & " WHERE Right(Format(MesAnoSaldo, '000000'), 4) & Left(Format(MesAnoSaldo, '000000'), 2)"
		Else
			strSQL = strSQL & " WHERE  right(mesAnoSaldo,4) + left(replicate('0', 6 - len(mesAnoSaldo)) + LTRIM(mesAnoSaldo),2) "
		End If
		
		strSQL = strSQL & " <= " & Format6(VBLibrary.VB6VariantMethods.DateAdd6("m", -1, mskdtMovimento.FormattedText), "yyyymm", 0, 0)
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK13 Is SUControls.SUPictureBox And TypeOf Me.FimSaldomensalLocal Is SUControls.SULabel Then
			CObj(Me.picOK13).Top = CObj(Me.FimSaldomensalLocal).Top
		End If
		DirectCast(Me.picOK13, SUControls.ISUControl).Visible = True
		Me.FimSaldomensalLocal.Caption = "Fim SaldoMensal Local: " & CStr(TimeOfDay)
		
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioMovimento Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioMovimento).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioMovimento.Caption = "Início Movimento: " & CStr(TimeOfDay)
		CriaTabela("Movimento")
		
		' The column list comes from funRetornaCamposTabela so the insert and the select name the
		' same columns in the same order.
		locCampos = funRetornaCamposTabela("Movimento")
		' VB turns Nothing & text into the text alone, so the concatenation starts from an empty
		' string.
		strSQL = Nothing
		If glbPlataforma = 1 Then
			strSQL = strSQL & " insert into Movimento IN '" & glbDatabase.Name & "'"
		Else
			strSQL = strSQL & " insert into " & strOwner & ".dbo.Movimento "
		End If
		strSQL = strSQL & " (" & locCampos & ") "
		' Only movements strictly after the cutoff return; those on or before it are replaced by
		' the opening movements inserted further on.
		strSQL = strSQL & " (select " & locCampos & " from Movimento "
		strSQL = strSQL & " where dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#)"
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK8 Is SUControls.SUPictureBox And TypeOf Me.FimMovimento Is SUControls.SULabel Then
			CObj(Me.picOK8).Top = CObj(Me.FimMovimento).Top
		End If
		DirectCast(Me.picOK8, SUControls.ISUControl).Visible = True
		Me.FimMovimento.Caption = "Fim Movimento: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioMovimentoLocal Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioMovimentoLocal).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioMovimentoLocal.Caption = "Início Movimento Local: " & CStr(TimeOfDay)
		
		CriaTabela("MovimentoLocalFisico")
		locCampos = funRetornaCamposTabela("MovimentoLocalFisico")
		strSQL = Nothing
		If glbPlataforma = 1 Then
			strSQL = strSQL & " insert into MovimentoLocalFisico IN '" & glbDatabase.Name & "'"
		Else
			strSQL = strSQL & " insert into " & strOwner & ".dbo.MovimentoLocalFisico "
		End If
		strSQL = strSQL & " (" & locCampos & ") "
		strSQL = strSQL & " (select " & locCampos & " from MovimentoLocalFisico "
		strSQL = strSQL & " where dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#)"
		If Not supCreateRecordset(strSQL, 0, Me.glbDataBaseVelho, Me.glbDataBaseODBCLimpeza, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		' Tira todas as linhas da tabela Inventário até a mskdtMovimento.Text - 1
		strSQL = "DELETE FROM Inventario  "
		' An inventory goes if either its start or its end date is on or before the cutoff; its
		' items and expiry rows are then deleted as orphans.
		strSQL = strSQL & " WHERE  (dtInicio <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
		strSQL = strSQL & " OR  dtfim <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#)"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		'Deleta Itens de Inventário sem cabeçalho
		strSQL = "DELETE FROM InventarioMaterial "
		strSQL = strSQL & " WHERE NOT EXISTS (SELECT * FROM Inventario"
		strSQL = strSQL & " WHERE InventarioMaterial.cdInventario = Inventario.cdInventario"
		strSQL = strSQL & " AND InventarioMaterial.cdAlmoxarifado = Inventario.cdAlmoxarifado)"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		'Deleta Movimento Vencimento Inventário sem cabeçalho
		strSQL = "DELETE FROM MovimentoVencimentoInventario "
		strSQL = strSQL & " WHERE NOT EXISTS (SELECT * FROM Inventario"
		strSQL = strSQL & " WHERE MovimentoVencimentoInventario.cdInventario = Inventario.cdInventario"
		strSQL = strSQL & " AND MovimentoVencimentoInventario.cdAlmoxarifado = Inventario.cdAlmoxarifado)"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK14 Is SUControls.SUPictureBox And TypeOf Me.FimMovimentoLocal Is SUControls.SULabel Then
			CObj(Me.picOK14).Top = CObj(Me.FimMovimentoLocal).Top
		End If
		DirectCast(Me.picOK14, SUControls.ISUControl).Visible = True
		Me.FimMovimentoLocal.Caption = "Fim Movimento Local: " & CStr(TimeOfDay)
		
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioMovimentoVencimento1 Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioMovimentoVencimento1).Top
		End If
		DirectCast(Me.picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioMovimentoVencimento1.Caption = "Início MovimentoVencimento: " & CStr(TimeOfDay)
		
		If Not glbPlataforma = 1 Then
			' Outside platform 1 expiry rows are cut by date directly, with the date given as a
			' quoted string.
			strSQL = "DELETE FROM MovimentoVencimento where dtmovimento <= '" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "'"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		Else
			
			' On platform 1 each expiry row is kept only when its warehouse, material and posting
			' number still match a Movimento row.
			strSQL = "SELECT * FROM MovimentoVencimento"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rs) Then Exit Sub
			parRegTotal = rs.RecordCount
			
			Do While Not rs.EOF
				strSQL = "SELECT * FROM MOVIMENTO "
				strSQL = strSQL & " WHERE nrLancamento = " & rs("nrLancamento").Value
				strSQL = strSQL & " AND cdMaterial = " & rs("cdMaterial").Value
				strSQL = strSQL & " AND cdAlmoxarifado = " & rs("cdAlmoxarifado").Value
				If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
				
				If rsConsulta.EOF Then
					strSQL = "DELETE FROM MovimentoVencimento "
					strSQL = strSQL & " WHERE nrLancamento = " & rs("nrLancamento").Value
					strSQL = strSQL & " AND cdMaterial = " & rs("cdMaterial").Value
					strSQL = strSQL & " AND cdAlmoxarifado = " & rs("cdAlmoxarifado").Value
					If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
				End If
				rsConsulta.Close()
				
				Me.lblRegistro.Caption = Val(lblRegistro.Caption) + 1 & " de " & parRegTotal
				rs.MoveNext()
			Loop
			rs.Close()
			Me.lblRegistro.Caption = ""
		End If
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK9 Is SUControls.SUPictureBox And TypeOf Me.FimMovimentoVencimento1 Is SUControls.SULabel Then
			CObj(Me.picOK9).Top = CObj(Me.FimMovimentoVencimento1).Top
		End If
		DirectCast(Me.picOK9, SUControls.ISUControl).Visible = True
		Me.FimMovimentoVencimento1.Caption = "Fim MovimentoVencimento: " & CStr(TimeOfDay)
		
		
		If glbPlataforma = 1 Then
			' Both Jet handles must be closed before CompactDatabase can open the file.
			glbUsuarioXXX.Close()
			glbDatabase.Close()
			
			If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioCompactacao Is SUControls.SULabel Then
				CObj(Me.picRelogio0).Top = CObj(Me.InicioCompactacao).Top
			End If
			DirectCast(picRelogio0, SUControls.ISUControl).Visible = True
			Me.InicioCompactacao.Caption = "Início Compactação: " & CStr(TimeOfDay)
			
			On Error Resume Next
			' Any earlier temporary file is removed and the error reset, so the check after
			' compaction sees only the compaction's own result.
			Kill(glbPathDatabase & "\CMtemp.mdb")
			Err.Number = 0
			dbeEngine = New DAODBEngine()
			' Compacts GartaTor.mdb into CMtemp.mdb, then copies the result over the original; a
			' failure in either step ends the application.
			dbeEngine.CompactDatabase(glbPathDatabase & "\GartaTor.mdb", glbPathDatabase & "\CMtemp.mdb", Nothing, Nothing, Nothing)
			
			If Err.Number <> 0 Then
				supSMsgBox("Erro na compactação do Banco de Dados !" & vbCr & CStr(Err.Number) & "-" & ErrorToString(), vbCritical)
				modGARTATOR.EncerraAplicacao()
				Exit Sub
			End If
			'Apaga banco de dados atual
			FileCopy(glbPathDatabase & "\CMtemp.mdb", glbPathDatabase & "\GartaTor.mdb")
			
			If Err.Number <> 0 Then
				supSMsgBox("Erro na cópia do Banco de Dados !" & vbCr & CStr(Err.Number) & "-" & ErrorToString(), vbCritical)
				modGARTATOR.EncerraAplicacao()
				Exit Sub
			End If
			
			On Error GoTo TrataErro
			DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
			If TypeOf Me.picOK10 Is SUControls.SUPictureBox And TypeOf Me.FimCompactacao Is SUControls.SULabel Then
				CObj(Me.picOK10).Top = CObj(Me.FimCompactacao).Top
			End If
			DirectCast(Me.picOK10, SUControls.ISUControl).Visible = True
			Me.FimCompactacao.Caption = "Fim Compactação: " & CStr(TimeOfDay)
			' The main database is reopened after the file swap; if supUsuarioDisponivel then
			' fails, the application ends.
			funAbreBancoDados()
			If supUsuarioDisponivel() = False Then
				glbDatabase.Close()
				modGARTATOR.EncerraAplicacao()
				Exit Sub
			End If
		End If
		If TypeOf Me.picRelogio0 Is SUControls.SUPictureBox And TypeOf Me.InicioImplantacao Is SUControls.SULabel Then
			CObj(Me.picRelogio0).Top = CObj(Me.InicioImplantacao).Top
		End If
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = True
		
		Me.InicioImplantacao.Caption = "Início Implantação: " & CStr(TimeOfDay)
		
		If glbPlataforma = 1 Then
			' Finds the latest year-month in SaldoMensal at or before the cutoff month, for
			' example 202403 for a 31/03/2024 cutoff when March rows exist.
			strSQL = "SELECT top 1 right(format(mesAnoSaldo,'000000'),4) & left(format(mesAnoSaldo,'000000'),2) as AnoMesSaldo, cdAlmoxarifado"
			strSQL = strSQL & " FROM SaldoMensal"
			strSQL = strSQL & " WHERE right(format(mesAnoSaldo,'000000'),4) & left(format(mesAnoSaldo,'000000'),2) <= " & Format6(mskdtMovimento.FormattedText, "yyyymm", 0, 0)
			strSQL = strSQL & " group by right(format(mesAnoSaldo,'000000'),4) & left(format(mesAnoSaldo,'000000'),2), cdAlmoxarifado"
			strSQL = strSQL & " order by  right(format(mesAnoSaldo,'000000'),4) & left(format(mesAnoSaldo,'000000'),2) DESC"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma) Then Exit Sub
		Else
			strSQL = "SELECT top 1 right(mesAnoSaldo,4) + left(replicate('0',6 - len(mesanosaldo)) + ltrim(mesanosaldo),2) as AnoMesSaldo,"
			strSQL = strSQL & " cdAlmoxarifado"
			strSQL = strSQL & " FROM SaldoMensal"
			strSQL = strSQL & " WHERE right(mesAnoSaldo,4) + left(replicate('0',6 - len(mesanosaldo))+ ltrim(mesanosaldo),2) <= " & Format6(mskdtMovimento.FormattedText, "yyyymm", 0, 0)
			strSQL = strSQL & " GROUP BY right(mesAnoSaldo,4) + left(replicate('0',6 - len(mesanosaldo))+ ltrim(mesanosaldo),2),CDALMOXARIFADO"
			strSQL = strSQL & " ORDER BY right(mesAnoSaldo,4) + left(replicate('0',6 - len(mesanosaldo))+ ltrim(mesanosaldo),2) DESC"
		End If
		
		' The result is read from glbSnapShot; an empty result means no monthly balance to open
		' from, and the application ends.
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma) Then Exit Sub
		
		If glbSnapShot.EOF Then
			supSMsgBox("Erro de Leitura da tabela de saldomensal", vbCritical)
			modGARTATOR.EncerraAplicacao()
			Exit Sub
		End If
		
		' Selects every warehouse's and material's balance for that one month; each platform
		' rebuilds the year-month its own way.
		strSQL = "SELECT * FROM SaldoMensal "
		If glbPlataforma = 1 Then
			strSQL = strSQL & " WHERE right(format(mesAnoSaldo,'000000'),4) & left(format(mesAnoSaldo,'000000'),2) = " & glbSnapShot("AnoMesSaldo").Value
		ElseIf glbPlataforma = 2 Then
			strSQL = strSQL & " WHERE right(mesAnoSaldo,4) + left(replicate('0',6 - len(mesanosaldo)) + ltrim(mesanosaldo),2) = " & glbSnapShot("AnoMesSaldo").Value
		Else
			strSQL = strSQL & " WHERE SUBSTR(TO_CHAR(mesAnoSaldo, '000000'), 4, 4) & SUBSTR(TO_CHAR(mesAnoSaldo, '000000'), 1, 3) = " & glbSnapShot("AnoMesSaldo").Value
		End If
		
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsSaldoMensal) Then Exit Sub
		
		' MoveLast and MoveFirst make RecordCount complete for the progress text.
		If Not rsSaldoMensal.EOF Then
			rsSaldoMensal.MoveLast(0)
			rsSaldoMensal.MoveFirst()
			parRegTotal = rsSaldoMensal.RecordCount
		End If
		
		If Not rsSaldoMensal.EOF Then
			' Posting numbers for the new opening movements start from
			' funProcuraProximoLancamento.
			dblNrLancamento = funProcuraProximoLancamento()
		End If
		
		Do While Not rsSaldoMensal.EOF
			' A material that already has a code 0 movement in its warehouse gets no second
			' opening entry.
			strSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & rsSaldoMensal("cdAlmoxarifado").Value
			strSQL = strSQL & " AND cdMaterial = " & rsSaldoMensal("cdMaterial").Value
			strSQL = strSQL & " AND cdOperacao = 0"
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
			
			If Not rsConsulta.EOF Then
				rsConsulta.Close()
			Else
				rsConsulta.Close()
				
				decCustoMedio = 0
				decQuantidade = 0
				decCustoMedio = rsSaldoMensal("vlCustoMedio").Value
				decQuantidade = rsSaldoMensal("sldQuantidade").Value
				' Faz a carga no Movimento
				
				strSQL = "INSERT INTO Movimento ("
				' The opening movement is dated at the cutoff with code 0, carries the month's
				' cost and quantity as both entry and balance, and has zeros for the other
				' quantities.
				strSQL = strSQL & "cdAlmoxarifado, "
				strSQL = strSQL & "cdOperacao, "
				strSQL = strSQL & "nrDocumento, "
				strSQL = strSQL & "cdFornecedor, "
				strSQL = strSQL & "cdMaterial, "
				strSQL = strSQL & "nrLancamento, "
				strSQL = strSQL & "dtMovimento, "
				strSQL = strSQL & "vlCustoMedio, "
				strSQL = strSQL & "qtdeRequisitada, "
				strSQL = strSQL & "qtdeFornecida, "
				strSQL = strSQL & "qtdeDevolvida, "
				strSQL = strSQL & "qtdeTransferida, "
				strSQL = strSQL & "qtdeComprada, "
				strSQL = strSQL & "vlFornecido, "
				strSQL = strSQL & "vlPrecoUnitario, "
				strSQL = strSQL & "nrNota, "
				strSQL = strSQL & "nrSerie, "
				strSQL = strSQL & "nrRequisicao, "
				strSQL = strSQL & "dtEmissao, "
				strSQL = strSQL & "cdOrgaoReduzido, "
				strSQL = strSQL & "cdAlmoxarifadoOrigem, "
				strSQL = strSQL & "cdAlmoxarifadoDestino, "
				strSQL = strSQL & "inIncideDesconto, "
				strSQL = strSQL & "inAplicacaoImediata, "
				strSQL = strSQL & "vlCustoItem, "
				strSQL = strSQL & "qtdeEntrada, "
				strSQL = strSQL & "qtdeSaida, "
				strSQL = strSQL & "sldQuantidade, "
				strSQL = strSQL & "sldValor, "
				strSQL = strSQL & "cdMotivo, "
				strSQL = strSQL & "inIncideIPI, "
				strSQL = strSQL & "perIPI, "
				strSQL = strSQL & "nrRecibo) "
				strSQL = strSQL & "VALUES ("
				strSQL = strSQL & rsSaldoMensal("cdAlmoxarifado").Value
				strSQL = strSQL & ", " & 0
				' Text columns get a single space as a quoted literal, and dtEmissao is Null.
				strSQL = strSQL & ", """ & supDuplicaAspas(" ") & """"
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & rsSaldoMensal("cdMaterial").Value
				strSQL = strSQL & ", " & dblNrLancamento
				strSQL = strSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(decCustoMedio)
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", """ & supDuplicaAspas(" ") & """"
				strSQL = strSQL & ", """ & supDuplicaAspas(" ") & """"
				strSQL = strSQL & ", """ & supDuplicaAspas(" ") & """"
				strSQL = strSQL & ",  Null" ' dtEmissao
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(decCustoMedio)
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(decQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(decQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
				' Balance value is cost times quantity formatted to two decimals, so 2.50 times 4
				' gives 10.00.
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6((decCustoMedio * decQuantidade), "0.00", 0, 0))
				' Val of the reason text gives the number stored in cdMotivo, so "007" is stored
				' as 7.
				strSQL = strSQL & ", " & CStr(Val(DirectCast(mskcdMotivo, SUControls.ISUControl).Text))
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", " & 0
				strSQL = strSQL & ", """ & supDuplicaAspas(" ") & """"
				strSQL = strSQL & ")"
				
				If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
				
				'        copiar para o local físico
				strSQL = "SELECT * FROM SaldoLocalFisicoMensal"
				' Each physical location's balance for the same month becomes a per-location
				' movement under the same posting number as its opening movement.
				strSQL = strSQL & " WHERE cdAlmoxarifado = " & rsSaldoMensal("cdAlmoxarifado").Value
				strSQL = strSQL & " AND cdMaterial = " & rsSaldoMensal("cdMaterial").Value
				strSQL = strSQL & " AND MesAnoSaldo = " & rsSaldoMensal("MesAnoSaldo").Value
				If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsConsulta) Then Exit Sub
				Do While Not rsConsulta.EOF
					strSQL = "INSERT INTO MovimentoLocalFisico ("
					strSQL = strSQL & "cdAlmoxarifado, "
					strSQL = strSQL & "cdMaterial, "
					strSQL = strSQL & "cdLocalFisicoReduzido, "
					strSQL = strSQL & "dtMovimento, "
					strSQL = strSQL & "nrLancamento, "
					strSQL = strSQL & "vlCusto, "
					strSQL = strSQL & "qtdeEntrada, "
					strSQL = strSQL & "qtdeSaida, "
					strSQL = strSQL & "sldQuantidade) "
					strSQL = strSQL & "VALUES ("
					strSQL = strSQL & rsConsulta("cdAlmoxarifado").Value
					strSQL = strSQL & ", " & rsConsulta("cdMaterial").Value
					strSQL = strSQL & ", " & rsConsulta("cdLocalFisicoReduzido").Value
					strSQL = strSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
					strSQL = strSQL & ", " & dblNrLancamento
					strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(decCustoMedio)
					strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(rsConsulta("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
					strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
					strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(rsConsulta("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
					strSQL = strSQL & ")"
					If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
					rsConsulta.MoveNext()
				Loop
				rsConsulta.Close()
			End If
			Me.lblRegistro.Caption = Val(lblRegistro.Caption) + 1 & " de " & parRegTotal
			' Incremented for every monthly balance row, including skipped ones, so some numbers
			' may go unused.
			dblNrLancamento = dblNrLancamento + 1
			rsSaldoMensal.MoveNext()
		Loop
		rsSaldoMensal.Close()
		' Acerto no nºmovimento
		strSQL = "UPDATE ProximoMovimento SET "
		' The sequence row receives the next unused number after the opening movements.
		strSQL = strSQL & "nrMovimento = " & dblNrLancamento
		If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
		
		' Lots are listed from the CMVELHO connection, so lots whose expiry rows were deleted from
		' the current database are still found.
		strSQL = "SELECT cdAlmoxarifado, cdMaterial, nrLote, dtValidade FROM MovimentoVencimento"
		strSQL = strSQL & " GROUP BY cdAlmoxarifado, cdMaterial, nrLote, dtValidade"
		If Not supCreateRecordset(strSQL, 0, glbDatabase, Me.glbDataBaseODBCLimpeza, TipoRecordset.snpShot, glbPlataforma, rsLote) Then Exit Sub
		
		Do While Not rsLote.EOF
			'Calcular Saldo de entrada de datas anteriores
			DoEvents6()
			strSQL = "SELECT * FROM MOVIMENTOVENCIMENTO"
			strSQL = strSQL & " WHERE cdAlmoxarifado = " & rsLote("cdAlmoxarifado").Value
			strSQL = strSQL & " AND CDMATERIAL = " & rsLote("cdMaterial").Value
			strSQL = strSQL & " AND NRLOTE = '" & rsLote("nrLote").Value & "'"
			strSQL = strSQL & " AND CDOPERACAO = 0"
			
			If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsImplantacao) Then Exit Sub
			
			' Only lots with no code 0 expiry row get a rebuilt opening balance.
			If rsImplantacao.EOF Then
				decQuantidade = 0
				strSQL = "SELECT CDOPERACAO, CDMATERIAL, CDALMOXARIFADO, NRLANCAMENTO, NRLOTE, QTDEMOVIMENTADA, DTMOVIMENTO "
				strSQL = strSQL & " FROM MOVIMENTOVENCIMENTO"
				strSQL = strSQL & " WHERE CDALMOXARIFADO = " & rsLote("cdAlmoxarifado").Value
				strSQL = strSQL & " AND CDMATERIAL = " & rsLote("cdMaterial").Value
				strSQL = strSQL & " AND NRLOTE = '" & rsLote("nrLote").Value & "'"
				strSQL = strSQL & " AND DTMOVIMENTO <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
				strSQL = strSQL & " ORDER BY dtMovimento, nrLancamento"
				
				If Not supCreateRecordset(strSQL, 0, glbDatabase, Me.glbDataBaseODBCLimpeza, TipoRecordset.snpShot, glbPlataforma, rsVencimento) Then Exit Sub
				
				Do While Not rsVencimento.EOF
					DoEvents6()
					' Rows with posting number 0 are ignored; codes 0, 3, 6, 7, 8 and 98 add and
					' all others subtract. Entries of 10 under code 0, 3 under code 1 and 2 under
					' code 98 give 10 - 3 + 2 = 9.
					If rsVencimento("nrLancamento").Value <> 0 Then
						If rsVencimento("cdOperacao").Value = 0 Or rsVencimento("cdOperacao").Value = 3 Or
							rsVencimento("cdOperacao").Value = 6 Or rsVencimento("cdOperacao").Value = 7 Or rsVencimento("cdOperacao").Value = 8 Or
							rsVencimento("cdOperacao").Value = 98 Then
							decQuantidade = decQuantidade + rsVencimento("qtdeMovimentada").Value
						Else
							decQuantidade = decQuantidade - rsVencimento("qtdeMovimentada").Value
						End If
					End If
					rsVencimento.MoveNext()
				Loop
				rsVencimento.Close()
				strSQL = "select nrlancamento from movimento "
				strSQL = strSQL & " where cdAlmoxarifado = " & rsLote("cdAlmoxarifado").Value
				strSQL = strSQL & " and cdmaterial = " & rsLote("cdMaterial").Value
				strSQL = strSQL & " and cdoperacao = 0"
				If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsLancamento) Then Exit Sub
				' The lot is tied to its material's opening movement; if none is found, the
				' posting number left in dblNrLancamento is reused.
				If rsLancamento.EOF = False Then dblNrLancamento = rsLancamento("nrLancamento").Value
				rsLancamento.Close()
				
				strSQL = "INSERT INTO MovimentoVencimento"
				strSQL = strSQL & "( cdAlmoxarifado"
				strSQL = strSQL & ", cdMaterial"
				strSQL = strSQL & ", nrLote"
				strSQL = strSQL & ", dtValidade"
				strSQL = strSQL & ", nrLancamento"
				strSQL = strSQL & ", sldQuantidade"
				strSQL = strSQL & ", dtMovimento"
				strSQL = strSQL & ", qtdeMovimentada"
				strSQL = strSQL & ", cdOperacao) VALUES"
				strSQL = strSQL & "( " & rsLote("cdAlmoxarifado").Value
				strSQL = strSQL & ", " & rsLote("cdMaterial").Value
				strSQL = strSQL & ", '" & rsLote("nrLote").Value & "'"
				' The lot's validity date is kept, while its movement date becomes the cutoff.
				strSQL = strSQL & ", #" & Format6(rsLote("dtValidade").Value, "MM/DD/YYYY", 0, 0) & "#"
				strSQL = strSQL & ", " & dblNrLancamento
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(decQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
				strSQL = strSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
				strSQL = strSQL & ", " & supConverteNumeroFormatoAmericano(Format6(decQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
				strSQL = strSQL & ", 0)"
				If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dynaSet, glbPlataforma) Then Exit Sub
			End If
			rsImplantacao.Close()
			rsLote.MoveNext()
		Loop
		rsLote.Close()
		DirectCast(picRelogio0, SUControls.ISUControl).Visible = False
		If TypeOf Me.picOK11 Is SUControls.SUPictureBox And TypeOf Me.FimImplantacao Is SUControls.SULabel Then
			CObj(Me.picOK11).Top = CObj(Me.FimImplantacao).Top
		End If
		DirectCast(Me.picOK11, SUControls.ISUControl).Visible = True
		Me.FimImplantacao.Caption = "Fim Implantação: " & CStr(TimeOfDay)
		Screen6.MousePointer = MousePointerConstants.vbDefault
		' Only the ODBC connection to CMVELHO is closed here. On platform 1 the Jet handle is
		' closed by the caller.
		If Not glbPlataforma = 1 Then
			Me.glbDataBaseODBCLimpeza.Close()
		End If
		supSMsgBox("Término da Limpeza do Banco de dados !", vbExclamation)
		
		Exit Sub
		
TrataErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Normalises the typed reason code and shows its description; an unknown code returns focus to
	''' the field.
	''' </summary>
	Public Sub mskcdMotivo_Leave()
		
		On Error GoTo GestErro
		
		If Not supValidaCampo(mskcdMotivo) Then Exit Sub
		If Not supCampoPreenchido(mskcdMotivo) Then Exit Sub
		
		' Round-tripping through Val drops leading zeros, so "007" becomes "7" before the lookup.
		DirectCast(mskcdMotivo, SUControls.ISUControl).Text = CStr(Val(DirectCast(mskcdMotivo, SUControls.ISUControl).Text))
		
		lbldsMotivo.Caption = funProcuraDsMotivo(CInt(DirectCast(mskcdMotivo, SUControls.ISUControl).Text))
		
		If lbldsMotivo.Caption = "" Then
			supSMsgBox("Motivo não cadastrado !", vbExclamation)
			supVoltaCampo(mskcdMotivo)
			Exit Sub
		End If
		
		Exit Sub
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' External routine from SETUPKIT.DLL, called only by RetornaEspacoLivre.
	''' </summary>
	Private Declare Function DiskSpaceFree Lib "SETUPKIT.DLL" Alias "DiskSpaceFree" () As Integer
	
	
	''' <summary>
	''' Validates the reference month, derives the cutoff as the last day of that month, and asks
	''' for confirmation when that date is later than today.
	''' </summary>
	Public Sub mskDataReferencia_Leave()
		
		On Error GoTo GestErro
		
		
		Dim strValidaData As String = ""
		
		If Not supValidaCampo(Me.mskDataReferencia) Then Exit Sub
		If Not subValidaData(mskDataReferencia, strValidaData) Then
			supVoltaCampo(Me.mskDataReferencia)
			Exit Sub
		End If
		
		
		' The mask text has no separator, so "032024" becomes "01032024", is shaped into
		' "01/03/2024", and the next line turns it into 31/03/2024.
		DirectCast(mskdtMovimento, SUControls.ISUControl).Text = Format6("01" & DirectCast(mskDataReferencia, SUControls.ISUControl).Text, "00/00/0000", 0, 0)
		DirectCast(mskdtMovimento, SUControls.ISUControl).Text = CStr(VBLibrary.VB6VariantMethods.DateAdd6("d", -1, VBLibrary.VB6VariantMethods.DateAdd6("m", 1, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))))
		If CDate6(mskdtMovimento.FormattedText) > Today Then
			If supFMsgBox("Data de movimento será maior que a data atual. " & vbCr & "Confirma?", vbQuestion + vbYesNo, 0) = vbNo Then
				supVoltaCampo(Me.mskDataReferencia)
				Exit Sub
			End If
		End If
		
		'verifica se o exercício de movimentação possui integração com o CP
		If fugVerificaIntegracaoCP(Year(DirectCast(mskdtMovimento, SUControls.ISUControl).Text)) Then
			' Here the CP integration only warns; sbbButtonBar_Grava runs the same check and
			' refuses the cleanup.
			supSMsgBox("Integração com o CP ativa no exercício selecionado, Limpeza de Movimentação não permitida.", vbExclamation)
		End If
		
		Me.sbbButtonBar.Buttons("Grava").Enabled = True
		
		Exit Sub
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Sub
	
	''' <summary>
	''' Makes parDrive current, then divides DiskSpaceFree's value by 1024 and formats it with a
	''' thousands separator.
	''' </summary>
	Private Function RetornaEspacoLivre(ByVal parDrive As String) As String
		
		On Error GoTo GestErro
		
		RetornaEspacoLivre = ""
		
		ChDrive(parDrive)
		
		RetornaEspacoLivre = Format6(DiskSpaceFree() / 1024, "0,000", 0, 0)
		
		Exit Function
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Function
	
	''' <summary>
	''' Returns -1 when the month/year mask holds a full value with a year from 1000 to 500 years
	''' past today; otherwise it clears parDataRetorno, shows M0006 and returns 0.
	''' </summary>
	Private Function subValidaData(ByVal parData As SUControls.ISUMask, ByRef parDataRetorno As String) As Short
		
		On Error Resume Next
		
		subValidaData = -1
		
		' The mask has one more character than the stored text because of its separator, so equal
		' lengths mean every digit was typed.
		If Len6(DirectCast(parData, SUControls.ISUControl).Text) + 1 = Len6(parData.Mask) Then
			If Err.Number Then GoTo Fim_Invalida
			' The year is the last four characters after "01/" is prefixed, so "03/0999" is
			' rejected.
			If Val(Right(String.Concat("01/", parData.FormattedText), 4)) < 1000 Then GoTo Fim_Invalida
			
			If Val(Right(String.Concat("01/", parData.FormattedText), 4)) > Year(Today) + 500 Then GoTo Fim_Invalida
			
			parDataRetorno = CStr(DateValue(Format6(DirectCast(parData, SUControls.ISUControl).Text, "##/##/####", 0, 0)))
			On Error Resume Next
			Exit Function
		End If
			
Fim_Invalida: 
		parDataRetorno = ""
		
		supSMsgBox("M0006 - Data inválida!", vbExclamation)
		subValidaData = 0
		
		Exit Function
GestErro: 
		On Error Resume Next
		Exit Function
		Resume
	End Function
	
	''' <summary>
	''' Returns True only when some warehouse has balances and none has a DataMovimento date earlier
	''' than the cutoff; each failure shows its own message.
	''' </summary>
	Private Function VerificaDados() As Short
		
		Dim rs As DAORecordset
		Dim rsDataMovimento As DAORecordset
		
		On Error GoTo GestErro
		
		VerificaDados = False
		' Only warehouses with at least one Saldo row are checked; when none has one there is
		' nothing to clean.
		If Not supCreateRecordset("SELECT DISTINCT Almoxarifado.* FROM Almoxarifado, Saldo " & " WHERE Almoxarifado.cdAlmoxarifado = Saldo.cdAlmoxarifado", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rs) Then Exit Function
		
		If rs.EOF Then
			supSMsgBox("Não há saldos implantados !", vbExclamation)
			rs.Close()
			Exit Function
		End If
		
		Do While rs.EOF = False
			If Not supCreateRecordset("SELECT * FROM DataMovimento WHERE cdAlmoxarifado = " & rs("cdAlmoxarifado").Value, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpShot, glbPlataforma, rsDataMovimento) Then Exit Function
			
			If rsDataMovimento.EOF = True Then
				supSMsgBox("Erro de leitura da tabela Data de Movimento do Almoxarifado " & rs("cdAlmoxarifado").Value & " !", vbCritical)
				rs.Close()
				rsDataMovimento.Close()
				Exit Function
			End If
			
			Do While Not rsDataMovimento.EOF
				' DateDiff gives the cutoff minus the warehouse date in days; 15/03/2024 against a
				' 31/03/2024 cutoff gives 16, which is positive, so the cleanup is refused.
				If VBLibrary.VB6VariantMethods.DateDiff6("d", rsDataMovimento("dtMovimento").Value, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
					supSMsgBox("Data Limite da Limpeza não pode ser maior que a data de Movimento do Almoxarifado " & rsDataMovimento("cdAlmoxarifado").Value & ", que é de " & Format6(rsDataMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & "!", vbCritical)
					rs.Close()
					rsDataMovimento.Close()
					Exit Function
				End If
				
				rsDataMovimento.MoveNext()
			Loop
			
			rsDataMovimento.Close()
			rs.MoveNext()
		Loop
		
		rs.Close()
		
		VerificaDados = True
		
		Exit Function
		
GestErro: 
		supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
	End Function
End Class
