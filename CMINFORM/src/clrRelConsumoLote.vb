' Drives a report screen that lists consumption-material movements by lot, for materials with
' expiry control. The field handlers look up and validate the managing unit, warehouse, material
' and lot codes, and lock the unit, warehouse and material fields once they pass. The date
' handlers fill default dates and check them on leaving. sbbButtonBar_Imprime turns the filled
' filters into one SQL query, sorted in the order subImprimeRelatorioLotes breaks on, and hands
' the open recordset to that routine, which prints headers and subtotals per warehouse, product,
' lot and requester. Lookups exchange data through globals: glbSQL or glbCondicaoSQL go in, and
' glbItemSelect comes out.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Public Class clrRelConsumoLote
	Inherits SULibrary.SUControlador
	''' <summary>
	''' These two fields are passed to supValidaData with the masks; the print header and the date
	''' filters in the query read them, not the mask text.
	''' </summary>
	Dim locdtInicial As String = ""
	Dim locdtFinal As String = ""
	''' <summary>
	''' Set to False on the first Form_Paint so supLimpaForm runs only once per instance.
	''' </summary>
	Dim locPrimeiraVez As Boolean = True
	
	''' <summary>
	''' Each control below is supplied from outside through its property. The handlers use them
	''' without Nothing checks, so all must be set before any event arrives.
	''' </summary>
	Private _mskcdAlmoxarifado As SUControls.ISUMask
	Public Property mskcdAlmoxarifado() As SUControls.ISUMask
		Get
			mskcdAlmoxarifado = Me._mskcdAlmoxarifado
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._mskcdAlmoxarifado = Value
		End Set
	End Property
	Private _mskdtInicial As SUControls.ISUMask
	Public Property mskdtInicial() As SUControls.ISUMask
		Get
			mskdtInicial = Me._mskdtInicial
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._mskdtInicial = Value
		End Set
	End Property
	Private _mskdtFinal As SUControls.ISUMask
	Public Property mskdtFinal() As SUControls.ISUMask
		Get
			mskdtFinal = Me._mskdtFinal
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._mskdtFinal = Value
		End Set
	End Property
	Private _chkinVencido As SUControls.ISUCheckBox
	Public Property chkinVencido() As SUControls.ISUCheckBox
		Get
			chkinVencido = Me._chkinVencido
		End Get
		Set(ByVal Value As SUControls.ISUCheckBox)
			Me._chkinVencido = Value
		End Set
	End Property
	
	Private _mskCdUnidadeGestora As SUControls.ISUMask
	Public Property mskCdUnidadeGestora() As SUControls.ISUMask
		Get
			mskCdUnidadeGestora = Me._mskCdUnidadeGestora
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._mskCdUnidadeGestora = Value
		End Set
	End Property
	
	Private _msknrLote As SUControls.ISUMask
	Public Property msknrLote() As SUControls.ISUMask
		Get
			msknrLote = Me._msknrLote
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._msknrLote = Value
		End Set
	End Property
	
	Private _mskcdMaterial As SUControls.ISUMask
	Public Property mskcdMaterial() As SUControls.ISUMask
		Get
			mskcdMaterial = Me._mskcdMaterial
		End Get
		Set(ByVal Value As SUControls.ISUMask)
			Me._mskcdMaterial = Value
		End Set
	End Property
	
	Private _sbbButtonBar As SUControls.ISUButtonBar
	Public Property sbbButtonBar() As SUControls.ISUButtonBar
		Get
			sbbButtonBar = Me._sbbButtonBar
		End Get
		Set(ByVal Value As SUControls.ISUButtonBar)
			Me._sbbButtonBar = Value
		End Set
	End Property
	
	Private _optMaterialNumerico As SUControls.ISUOptionButton
	Public Property optMaterialNumerico() As SUControls.ISUOptionButton
		Get
			optMaterialNumerico = Me._optMaterialNumerico
		End Get
		Set(ByVal Value As SUControls.ISUOptionButton)
			Me._optMaterialNumerico = Value
		End Set
	End Property
	
	Private _optMaterialAlfaNumerico As SUControls.ISUOptionButton
	Public Property optMaterialAlfaNumerico() As SUControls.ISUOptionButton
		Get
			optMaterialAlfaNumerico = Me._optMaterialAlfaNumerico
		End Get
		Set(ByVal Value As SUControls.ISUOptionButton)
			Me._optMaterialAlfaNumerico = Value
		End Set
	End Property
	''' <summary>
	''' Only runs the generic field validation; its result changes nothing, since both paths end the
	''' Sub.
	''' </summary>
	Public Sub chkinVencido_Leave()
		On Error GoTo Trata_Erro
		
		
		If Not supValidaCampo(Me.chkinVencido) Then Exit Sub
		Exit Sub
		
        '   Ocorreu algum erro
Trata_Erro: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
		Exit Sub
		Resume
	End Sub
	
	Public Sub mskcdAlmoxarifado_ButtonClick()
		Try
			
			
			'------------------------------------------------------------------
			'   Limpa a condicao SQL para nao entrar lixo no select do form
			'------------------------------------------------------------------
			glbCondicaoSQL = mskCdUnidadeGestora.Text
			
			' Lookup 16 receives the current unit code through glbCondicaoSQL, so an empty unit
			' field passes an empty condition. The chosen code comes back in glbItemSelect, which
			' is empty when nothing was picked.
			funConsultaTabela(16)
			If glbItemSelect <> "" Then
				mskcdAlmoxarifado.Text = glbItemSelect
				' The Tab keystroke moves focus off the field as if the user left it, so the
				' checks for the new code can run.
				SendKeys("{TAB}")
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskCdUnidadeGestora_ButtonClick()
		
		Try
			'------------------------------------------------------------------
			'   Limpa a condicao SQL para nao entrar lixo no select do form
			'------------------------------------------------------------------
			
			glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
			
			' glbCondicaoSQL carries an OR clause for unit codes above 9990 into lookup 78.
			funConsultaTabela(78)
			If glbItemSelect <> "" Then
				' The selected code is taken from supRetiraRetorno. Unlike the Leave handler, this
				' path sets only the description: there is no permission check and the field is
				' not locked.
				mskCdUnidadeGestora.Text = supRetiraRetorno()
				
				mskCdUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskCdUnidadeGestora.Text))
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskCdUnidadeGestora_Leave()
		
		Try
			
			If Not supValidaCampo(mskCdUnidadeGestora) Then Exit Sub
			
			
			' An empty unit means no unit filter, and the field stays editable.
			If mskCdUnidadeGestora.Text = "" Then Exit Sub
			
			
			' A unit that glbCdUsuario may not use is cleared and focus goes back. A permitted one
			' gets its description and is locked until subInicializaCampos re-enables it.
			If Not fugValidaPermissaoUG(CInt(glbCdUsuario), CInt(mskCdUnidadeGestora.Text), True) Then
				mskCdUnidadeGestora.Clear()
				supVoltaCampo(mskCdUnidadeGestora)
			Else
				
				mskCdUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskCdUnidadeGestora.Text))
				mskCdUnidadeGestora.Enabled = False
			End If
			
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub msknrLote_ButtonClick()
		
		Try
			
			' A lot only exists per material, so the lookup needs the material code first.
			If mskcdMaterial.Text = "" Then
				supSMsgBox("É preciso informar um material.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdMaterial)
				Exit Sub
			End If
			
			glbSQL = " SELECT nrLote, dtValidade, DATA_FABRICACAO, sldQuantidade "
			glbSQL = glbSQL & " FROM MaterialVencimento "
			' The material code is inserted unquoted, so the field must hold a number for the
			' query to be valid.
			glbSQL = glbSQL & " WHERE MaterialVencimento.cdMaterial = " & mskcdMaterial.Text
			
			'------------------------------------------------------------------
			'   Permite somente que seja selecionado um item do select
			'------------------------------------------------------------------
			funConsultaTabela(999)
			If glbItemSelect <> "" Then
				' The chosen row arrives as columns joined by '@', and the lot is the text before
				' the first '@'; a selection starting 'A12@' gives 'A12'.
				msknrLote.Text = VB.Left(glbItemSelect, InStr(1, glbItemSelect, "@") - 1)
				
				SendKeys("{TAB}")
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskcdMaterial_ButtonClick()
		
		
		Try
			
			
			'------------------------------------------------------------------
			'   Limpa o select para nao entrar lixo no form
			'------------------------------------------------------------------
			glbSQL = "SELECT ('Material de Consumo') as Tipo, "
			' Offers only consumption materials (tpMaterial = 1) that have at least one row in
			' MaterialVencimento, matching the type check in mskCdMaterial_Leave.
			glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial FROM Produto "
			glbSQL = glbSQL & " WHERE Produto.tpMaterial = 1" 'Somete material de consumo
			glbSQL = glbSQL & " AND Produto.cdMaterial IN (SELECT cdMaterial FROM MaterialVencimento) "
			glbSQL = glbSQL & " GROUP BY Produto.cdMaterial, Produto.daMaterial "
			
			'------------------------------------------------------------------
			'   Permite somente que seja selecionado um item do select
			'------------------------------------------------------------------
			funConsultaTabela(44)
			
			If CStr(glbItemSelect) <> "" Then
				mskcdMaterial.Text = CStr(glbItemSelect)
				SendKeys("{TAB}")
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
		End Try
	End Sub
	
	''' <summary>
	''' Validates the date range, builds the report query from whichever filters are filled, opens
	''' it and prints it between supInicializaRelatorio and supFinalizaRelatorio. On success the
	''' form is reset with sbbButtonBar_Limpa. Every early stop jumps to firsexi at the end.
	''' </summary>
	Public Sub sbbButtonBar_Imprime()
		Dim snpRelatorio As DAORecordset
		Dim locdtHoje, vrsParametroCabec As String
		locdtHoje = ""
		vrsParametroCabec = ""
		
		Try
			'   Valida o intervalo de datas do relatório (os valores inseridos
			'   pelo usuário)
			
			If Not supValidaData(Me.mskdtInicial, Me.locdtInicial) Then GoTo firsexi
			If Not supValidaData(Me.mskdtFinal, Me.locdtFinal) Then GoTo firsexi
			' A True result from funComparaData on the pair stops the print.
			If funComparaData(Me.mskdtInicial, Me.mskdtFinal) Then GoTo firsexi
			
			' Today's date, held as a string, is the cutoff for the expired filter.
			locdtHoje = VB.Today
			
			' Header parameters are packed as <@value@> groups: client name, start date, end date.
			vrsParametroCabec = "<@" & glbGenericas.NomeCliente & "@><@" & locdtInicial & "@><@" & locdtFinal & "@>"
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
			
			glbSQL = " SELECT V.DATA_FABRICACAO, Produto.dsMaterial, Movimento.vlCustoMedio, Movimento.cdOrgaoReduzido, MovimentoVencimento.*, "
			' Valor is computed per movement row as average cost times moved quantity; the
			' printing routine adds it or subtracts it according to the operation code.
			glbSQL = glbSQL & " (Movimento.vlCustoMedio * MovimentoVencimento.qtdeMovimentada) as Valor, ALMOXARIFADO.cdUnidadeGestora "
			glbSQL = glbSQL & "  FROM MovimentoVencimento INNER JOIN Produto"
			glbSQL = glbSQL & "    ON Produto.cdMaterial = MovimentoVencimento.cdMaterial "
			glbSQL = glbSQL & " INNER JOIN Movimento "
			glbSQL = glbSQL & "    ON MovimentoVencimento.nrLancamento = Movimento.nrLancamento "
			
			'   Data de Fabricação
			glbSQL = glbSQL & " INNER JOIN ALMOXARIFADO "
			glbSQL = glbSQL & "    ON ALMOXARIFADO.cdAlmoxarifado = Movimento.cdAlmoxarifado"
			' Joining MaterialVencimento on warehouse, material, lot and validity brings in the
			' lot's manufacture date.
			glbSQL = glbSQL & " INNER JOIN MATERIALVENCIMENTO AS V"
			glbSQL = glbSQL & "    ON MovimentoVencimento.cdAlmoxarifado = V.cdAlmoxarifado"
			glbSQL = glbSQL & "   AND MovimentoVencimento.cdMaterial = V.cdMaterial"
			glbSQL = glbSQL & "   AND MovimentoVencimento.nrLote = V.nrLote"
			glbSQL = glbSQL & "   AND MovimentoVencimento.dtValidade = V.dtValidade"
			
			' Only operations 1, 2 and 3 are read. subImprimeRelatorioLotes counts 1 and 2 as
			' delivered and any other code as returned.
			glbSQL = glbSQL & " WHERE MovimentoVencimento.cdOperacao IN (1,2,3) "
			
			' Each optional filter is appended only when its field has text, and codes are
			' inserted unquoted.
			If Me.mskCdUnidadeGestora.Text <> "" Then
				glbSQL = glbSQL & " And ALMOXARIFADO.cdUnidadeGestora = " & Me.mskCdUnidadeGestora.Text
			End If
			
			If Me.mskcdAlmoxarifado.Text <> "" Then
				glbSQL = glbSQL & " And MovimentoVencimento.cdAlmoxarifado = " & Me.mskcdAlmoxarifado.Text
			End If
			
			If Me.mskcdMaterial.Text <> "" Then
				
				glbSQL = glbSQL & " And MovimentoVencimento.cdMaterial = " & Me.mskcdMaterial.Text
				
				' The lot filter applies only together with a material. Single quotes are doubled
				' so the lot text stays inside its SQL string literal.
				If Me.msknrLote.Text <> "" Then
					glbSQL = glbSQL & " And MovimentoVencimento.nrLote = '" & Replace(Me.msknrLote.Text, "'", "''") & "'"
				End If
				
			End If
			
			If Me.mskdtInicial.Text <> "" Then
				' Dates go into # literals as mm/dd/yyyy, month first, whereas the screen fields
				' are typed day first.
				glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
			End If
			
			If Me.mskdtFinal.Text <> "" Then
				glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
			End If
			
			' With expired checked, only lots whose validity is on or before today are kept; the
			' date range still applies if it is filled.
			If Me.chkinVencido.Value = System.Windows.Forms.CheckState.Checked Then
				glbSQL = glbSQL & " AND MovimentoVencimento.dtValidade <= #" & Format6(locdtHoje, "mm/dd/yyyy", 0, 0) & "#"
			End If
			
			' The sort must match the break order in subImprimeRelatorioLotes: warehouse,
			' material, lot, requester, operation. The alphabetic option swaps only the material
			' key for its description.
			If optMaterialNumerico.Value = True Then
				glbSQL = glbSQL & " ORDER BY MovimentoVencimento.cdAlmoxarifado, MovimentoVencimento.cdMaterial,MovimentoVencimento.nrLote, Movimento.cdOrgaoReduzido, Movimento.cdOperacao "
			Else
				glbSQL = glbSQL & " ORDER BY MovimentoVencimento.cdAlmoxarifado, Produto.daMaterial, MovimentoVencimento.nrLote, Movimento.cdOrgaoReduzido, Movimento.cdOperacao "
			End If
			
			
			' Opens forward-only; the printing routine reads each row once, in sequence.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpRelatorio) Then GoTo firsexi
			
			' An empty result stops here, which also guarantees subImprimeRelatorioLotes a first
			' row to read before its loop.
			If snpRelatorio.EOF Then
				supSMsgBox("Não há registros para esta seleção.", MB_ICONEXCLAMATION)
				snpRelatorio.Close()
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				
				GoTo firsexi
			End If
			
			
			' The pointer is normal while supInicializaRelatorio runs and returns to the hourglass
			' while the rows print.
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			
			' A False result ends the print before any row is printed.
			If supInicializaRelatorio(58, vrsParametroCabec) = False Then GoTo firsexi
			
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
			
			'   Imprime os itens
			subImprimeRelatorioLotes(snpRelatorio)
			
			'   Finaliza o formato próprio do relatório
			supFinalizaRelatorio()
			
			'   Reestabelece status normal do ponteiro do mouse
			VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			' After printing, the filters are cleared and focus returns to the unit field.
			sbbButtonBar_Limpa()
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
		End Try
		
firsexi: 
	End Sub
	
	Public Sub sbbButtonBar_Limpa()
		
		
		' Together with Form_Load, this is the only path that re-enables the code fields locked by
		' the Leave handlers.
		Try
			
			'   Inicializa campos, checks e combos do form
			subInicializaCampos()
			'   Volta foco para o primeiro campo da tela
			supVoltaCampo(Me.mskCdUnidadeGestora)
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub Form_Load()
		
		' Sets up appearance and button permissions, then sets field defaults through
		' subInicializaCampos.
		Try
			
			'------------------------------------------------------------------
			'   Inicializações diversas
			'------------------------------------------------------------------
			'   Torna todos os labels do form transparentes
			supTornaLabelTransparente(Me.Form)
			'   Centraliza form
			supCentralizaForm(Me.Form)
			'   Coloca todas as opções de permissões disponíveis
			'   para todos os botões do form
			supAtribuiPermissaoBotoes(Me.Form)
			'   Inicializa campos, checks e combos do form
			subInicializaCampos()
			
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
		End Try
	End Sub
	
	Public Sub Form_Paint()
		
		Try
			
			'   Se for a primeira vez que esta tela é exibida, limpa o form
			If locPrimeiraVez Then
				' Clearing the flag first keeps later repaints from wiping fields the user has
				' since filled.
				locPrimeiraVez = False
				supLimpaForm(Me.Form)
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskcdAlmoxarifado_Leave()
		Dim vrserror As String
		
		Try
			
			vrserror = ""
			If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
			If mskcdAlmoxarifado.Text = "" Then Exit Sub
			
			If mskCdUnidadeGestora.Text <> "" Then
				' The warehouse is checked against the unit only when a unit is filled; the
				' function fills vrserror with the message to show.
				If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskCdUnidadeGestora.Text), vrserror) Then
					supSMsgBox(vrserror, MB_ICONEXCLAMATION)
					supVoltaCampo(mskcdAlmoxarifado)
					Exit Sub
				End If
			End If
			
			
			' CShort requires the code to fit in a 16-bit integer; a larger value raises an error
			' that the Catch reports. An empty description means the code was not found.
			mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
			If mskcdAlmoxarifado.Description = "" Then
				supSMsgBox("Almoxarifado não cadastrado.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Sub
			End If
			' Access is checked last; only after all checks pass is the field locked.
			If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
				supSMsgBox("Acesso não permitido a este almoxarifado.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Sub
			End If
			
			mskcdAlmoxarifado.Enabled = False
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskCdMaterial_Leave()
		
		Try
			
			Dim snpVer As DAORecordset
			
			
			If Not supValidaCampo(mskcdMaterial) Then Exit Sub
			If mskcdMaterial.Text = "" Then Exit Sub
			
			'   Teste de tipo de material de consumo
			glbSQL = " SELECT daMaterial FROM Produto WHERE cdMaterial = " & mskcdMaterial.Text
			' Only consumption materials (tpMaterial = 1) match, so no row means the code is
			' unknown or of another type.
			glbSQL = glbSQL & " AND tpMaterial = 1"
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpVer) Then Exit Sub
			
			If snpVer.EOF Then
				supSMsgBox("Material de consumo não cadastrado.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdMaterial)
				snpVer.Close()
				Exit Sub
			End If
			
			
			' The code must also pass funProcurainVencimento before it is accepted.
			If Not funProcurainVencimento(CInt(mskcdMaterial.Text)) Then
				supSMsgBox("Material de possui controle de Vencimento.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdMaterial)
				Exit Sub
			End If
			
			' The description is read before Close, while the row is still current; then the field
			' is locked.
			mskcdMaterial.Description = snpVer("daMaterial").Value
			mskcdMaterial.Enabled = False
			snpVer.Close()
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
		End Try
	End Sub
	
	Public Sub mskdtFinal_Enter()
		
		Try
			
			' With expired checked, no default end date is filled.
			If Me.chkinVencido.Value = System.Windows.Forms.CheckState.Checked Then Exit Sub
			If Me.mskdtFinal.Text = "" Then
				' An empty end date becomes one month after the start date minus one day, using
				' day 1 of the current month when the start is empty. A start on day 1 gives the
				' last day of that month; a start on day 15 gives day 14 of the next month.
				Me.mskdtFinal.Text = CDate(If(mskdtInicial.Text = "", "01/" & Month(Now) & "/" & Year(Now), mskdtInicial.FormattedText)).AddMonths(1).AddDays(-1)
			End If
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskdtFinal_Leave()
		
		Try
			
			' With expired checked, date checks are skipped on leaving. Every path ends at
			' firsexi, so the outcome of each check changes nothing after it.
			If Me.chkinVencido.Value = System.Windows.Forms.CheckState.Checked Then GoTo firsexi
			
			If Not supValidaCampo(Me.mskdtFinal) Then GoTo firsexi
			
			If Not supValidaData(Me.mskdtFinal, Me.locdtFinal) Then GoTo firsexi
			
firsexi: 
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskdtInicial_Enter()
		
		Try
			
			If Me.mskdtInicial.Text <> "" Then Exit Sub
			' An empty start date defaults to day 1 of the current month, written day first.
			Me.mskdtInicial.Text = "01/" & Format6(VB.Now, "mm/yyyy", 0, 0)
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub mskdtInicial_Leave()
		
		Try
			
			' Same sequence as mskdtFinal_Leave, for the start date and locdtInicial.
			If Me.chkinVencido.Value = System.Windows.Forms.CheckState.Checked Then GoTo firsexi
			If Not supValidaCampo(Me.mskdtInicial) Then GoTo firsexi
			If Not supValidaData(Me.mskdtInicial, Me.locdtInicial) Then GoTo firsexi
			
firsexi: 
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
	End Sub
	
	Public Sub msknrLote_Leave()
		
		Try
			
			Dim snpLote As DAORecordset
			
			If Not supValidaCampo(msknrLote) Then Exit Sub
			If msknrLote.Text = "" Then Exit Sub
			
			'   Lote sem material
			If mskcdMaterial.Text = "" Then
				' A lot typed without a material is cleared, and focus moves to the material
				' field.
				msknrLote.Clear()
				supSMsgBox("É preciso informar o material.", MB_ICONEXCLAMATION)
				supVoltaCampo(mskcdMaterial)
				Exit Sub
			End If
			
			glbSQL = " SELECT nrLote FROM MaterialVencimento "
			glbSQL = glbSQL & " WHERE MaterialVencimento.cdMaterial = " & mskcdMaterial.Text
			' The lot must exist for that material in MaterialVencimento. Unlike the other code
			' fields, the lot field is not locked after it passes.
			glbSQL = glbSQL & " AND MaterialVencimento.nrLote = '" & Replace(msknrLote.Text, "'", "''") & "'"
			
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpLote) Then Exit Sub
			
			
			If snpLote.EOF Then
				supSMsgBox("Lote não cadastrado.", MB_ICONEXCLAMATION)
				supVoltaCampo(msknrLote)
			End If
			
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
		End Try
	End Sub
	
	''' <summary>
	''' Prints the rows as a control-break listing: unit and warehouse lines per warehouse, a
	''' product line per material, a lot line with column titles per lot, and one summary line per
	''' requester (cdOrgaoReduzido) with delivered, returned, average cost and value. The recordset
	''' must be sorted by warehouse, material, lot and requester and hold at least one row, since
	''' the first row is read before the loop.
	''' </summary>
	Public Sub subImprimeRelatorioLotes(ByVal snpParametro As DAORecordset)
		On Error GoTo Trata_Erro
		'   As variáveis abaixo whstoram o valores anteriores de cada quebra
		Dim vrslnOrgao As Integer
		Dim vrslnCodigoMaterial As Integer
		Dim vrsdsProduto As String
		Dim vrsdtMovimento As String
		Dim vrsnrLote As String
		Dim vrsqtdEntregue, vrsqtdDevolvido As Decimal
		Dim vrsvlTotalProduto As Decimal
		Dim vrsvlTotal As Decimal
		' The in-flags are Shorts used as booleans: -1 marks a change seen on the current row and
		' 0 marks none, so And, Or and Not act bitwise on them.
		Dim vrslnAlmoxarifado, vrsinAlmoxarifado, vrsinProduto As Short
		Dim vrsinLote As Short
		Dim vrsinRelatorio As Short
		Dim vrsvlCustoMedio As Decimal
		
		
		'------------------------------------------------------------------------
		'   Inicialização de variáveis
		'------------------------------------------------------------------------

		vrsnrLote = ""
		' Starting from the first row's requester avoids printing an empty summary line before any
		' data.
		vrslnOrgao = snpParametro("cdOrgaoReduzido").Value
		vrsdsProduto = ""
		vrsdtMovimento = ""
		' vrsinRelatorio is -1 only on the first row. Not -1 is 0, which masks out the
		' header-change part of the break tests below.
		vrsinRelatorio = -1
		
		While Not snpParametro.EOF
			
			' vrslnAlmoxarifado starts at 0, so the first row marks a new warehouse unless its code is 0.
			If vrslnAlmoxarifado <> snpParametro("cdAlmoxarifado").Value Then
				vrsinAlmoxarifado = -1
			End If
			
			If vrslnCodigoMaterial <> snpParametro("cdMaterial").Value Then
				vrsinProduto = -1
			End If
			
			If vrsnrLote <> snpParametro("nrLote").Value Then
				vrsinLote = -1
			End If
			
			' A requester summary prints when the requester changes, or when warehouse, product or
			' lot changed on any row but the first. It describes the rows accumulated so far, so
			' it prints before the new headers below.
			If (vrslnOrgao <> snpParametro("cdOrgaoReduzido").Value) Or ((vrsinAlmoxarifado Or vrsinProduto Or vrsinLote) And Not vrsinRelatorio) Then
				
				
				' Average cost is net value over net quantity, or over 1 when the net is zero. For
				' example, delivered 10 worth 50 and returned 2 worth 10 gives a total of 40, a
				' net of 8 and an average of 5.00.
				vrsvlCustoMedio = vrsvlTotal / If(vrsqtdEntregue - vrsqtdDevolvido = 0, 1, vrsqtdEntregue - vrsqtdDevolvido)
				
				'   Use o campo dsLocal para MasCaracterística
				vrsdsProduto = Space(10) & Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 40) & String6(40 - Len6(Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 40)), " ")
				vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsqtdEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)), " ") & Format6(vrsqtdEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)
				vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsqtdDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)), " ") & Format6(vrsqtdDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)
				vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsvlCustoMedio, "#,##0.00", 0, 0)), " ") & Format6(vrsvlCustoMedio, "#,##0.00", 0, 0)
				vrsdsProduto = vrsdsProduto & String6(11 - Len6(Format6(vrsvlTotal, "#,##0.00", 0, 0)), " ") & Format6(vrsvlTotal, "#,##0.00", 0, 0)
				supImprimeLinha(vrsdsProduto)
				
				vrslnOrgao = snpParametro("cdOrgaoReduzido").Value
				vrsqtdEntregue = 0
				vrsqtdDevolvido = 0
				' The requester's value is folded into the product total before the counters
				' restart with the current row.
				vrsvlTotalProduto = vrsvlTotalProduto + vrsvlTotal
				vrsvlTotal = 0
				
				' The current row starts the new group: operations 1 and 2 add quantity and value
				' to delivered, and any other code adds to returned and subtracts the value.
				If snpParametro("cdOperacao").Value = 1 Or snpParametro("cdOperacao").Value = 2 Then
					vrsqtdEntregue = vrsqtdEntregue + snpParametro("qtdeMovimentada").Value
					vrsvlTotal = vrsvlTotal + snpParametro("Valor").Value
				Else
					vrsqtdDevolvido = vrsqtdDevolvido + snpParametro("qtdeMovimentada").Value
					vrsvlTotal = vrsvlTotal - snpParametro("Valor").Value
				End If
				vrsdtMovimento = snpParametro("dtMovimento").Value
			Else
				If snpParametro("cdOperacao").Value = 1 Or snpParametro("cdOperacao").Value = 2 Then
					vrsqtdEntregue = vrsqtdEntregue + snpParametro("qtdeMovimentada").Value
					vrsvlTotal = vrsvlTotal + snpParametro("Valor").Value
				Else
					vrsqtdDevolvido = vrsqtdDevolvido + snpParametro("qtdeMovimentada").Value
					vrsvlTotal = vrsvlTotal - snpParametro("Valor").Value
				End If
				vrsdtMovimento = snpParametro("dtMovimento").Value
			End If
			
			' The product total prints when the warehouse or product changed, never on the first
			' row. It must follow the requester subtotal above, because that subtotal was just
			' added into vrsvlTotalProduto.
			If (vrsinAlmoxarifado Or vrsinProduto) And Not vrsinRelatorio Then
				Call supImprimeLinha("")
				' 94 minus the amount's length in spaces, plus the 18-character label, ends the
				' amount at column 112, under the TOTAL column of the summary lines.
				vrsdsProduto = String6(94 - Len6(Format6(vrsvlTotalProduto, "#,##0.00", 0, 0)), " ") & "TOTAL DO PRODUTO: " & Format6(vrsvlTotalProduto, "#,##0.00", 0, 0)
				Call supImprimeLinha(vrsdsProduto)
				vrsvlTotalProduto = 0
			End If
			
			If vrsinAlmoxarifado Then
				Call supImprimeLinha("")
				supImprimeLinha("UNIDADE GESTORA: " & Format6(snpParametro("cdUnidadeGestora").Value, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(snpParametro("cdUnidadeGestora").Value), "<N>")
				supImprimeLinha("ALMOXARIFADO: " & snpParametro("cdAlmoxarifado").Value & " - " & funProcuraDsAlmoxarifado(snpParametro("cdAlmoxarifado").Value), "<N>")
				
				vrslnAlmoxarifado = snpParametro("cdAlmoxarifado").Value
			End If
			
			
			' A new warehouse repeats the product header even when the material code is the same.
			If vrsinProduto Or vrsinAlmoxarifado Then
				Call supImprimeLinha("")
				vrsdsProduto = "PRODUTO: " & String6(6 - Len6(snpParametro("cdMaterial").Value), "0") & snpParametro("cdMaterial").Value
				
				vrsdsProduto = vrsdsProduto & " - " & snpParametro("dsMaterial").Value
				
				supImprimeLinha(vrsdsProduto, "<N>")
				vrslnCodigoMaterial = snpParametro("cdMaterial").Value
				vrsinProduto = 0
			End If
			
			If vrsinLote Then
				
				' A page break comes first if fewer than 4 lines remain, keeping the blank line,
				' the lot line and the column titles together.
				If glbLinhasRestantes < 4 Then Call supNovaPagina()
				
				Call supImprimeLinha("")
				' The lot text is padded to 30 characters before the validity and manufacture
				' dates.
				vrsdsProduto = Space(4) & "LOTE: " & snpParametro("nrLote").Value & String6(30 - Len6(snpParametro("nrLote").Value), " ")
				vrsdsProduto = vrsdsProduto & "Validade: " & snpParametro("dtValidade").Value
				
				vrsdsProduto = vrsdsProduto & Space(4) & "Fabricação: " & snpParametro("DATA_FABRICACAO").Value
				
				supImprimeLinha(vrsdsProduto, "<N>")
				
				vrsdsProduto = "          REQUISITANTE                                     ENTREGUE        DEVOLVIDO      CUSTO MÉDIO      TOTAL"
				Call supImprimeLinha(vrsdsProduto)
				
				
				vrsnrLote = snpParametro("nrLote").Value
				vrsinLote = 0
				
			End If
			
			' vrsinAlmoxarifado is cleared only after this row's headers printed; vrsinProduto and
			' vrsinLote were already cleared where their headers printed.
			snpParametro.MoveNext()
			vrsinRelatorio = False
			vrsinAlmoxarifado = 0
			
			
		End While
		
		
		
		
		' After the loop, the last requester summary and the last product total always print, in
		' the same layout, since no further row can trigger them.
		vrsvlCustoMedio = vrsvlTotal / If(vrsqtdEntregue - vrsqtdDevolvido = 0, 1, vrsqtdEntregue - vrsqtdDevolvido)
		
		'   Use campo dsLocal para MasCaracterística
		vrsdsProduto = Space(10) & Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 35) & String6(35 - Len6(Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 35)), " ")
		vrsdsProduto = Space(10) & Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 40) & String6(40 - Len6(Left(funProcuraDsLocal(vrslnOrgao, Year(vrsdtMovimento)), 40)), " ")
		vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsqtdEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)), " ") & Format6(vrsqtdEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)
		vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsqtdDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)), " ") & Format6(vrsqtdDevolvido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tp_mstQuantidade), 0, 0)
		vrsdsProduto = vrsdsProduto & String6(17 - Len6(Format6(vrsvlCustoMedio, "#,##0.00", 0, 0)), " ") & Format6(vrsvlCustoMedio, "#,##0.00", 0, 0)
		vrsdsProduto = vrsdsProduto & String6(11 - Len6(Format6(vrsvlTotal, "#,##0.00", 0, 0)), " ") & Format6(vrsvlTotal, "#,##0.00", 0, 0)
		Call supImprimeLinha(vrsdsProduto)
		vrsvlTotalProduto = vrsvlTotalProduto + vrsvlTotal
		
		supImprimeLinha("")
		vrsdsProduto = String6(94 - Len6(Format6(vrsvlTotalProduto, "#,##0.00", 0, 0)), " ") & "TOTAL DO PRODUTO: " & Format6(vrsvlTotalProduto, "#,##0.00", 0, 0)
		Call supImprimeLinha(vrsdsProduto)
		Exit Sub
		
		'   Ocorreu algum erro
Trata_Erro: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
		Exit Sub
		Resume
		
	End Sub
	
	'   Inicializa campos, checks e combos
	Private Sub subInicializaCampos()
		
		' Only the code fields, sort options and expired check are reset; the date fields keep
		' their last values.
		Try
			
			
			'   Limpa os campos
			mskcdAlmoxarifado.Clear()
			mskcdMaterial.Clear()
			msknrLote.Clear()
			mskCdUnidadeGestora.Clear()
			'   Habilita os campos para inserção
			mskcdAlmoxarifado.Enabled = True
			mskcdMaterial.Enabled = True
			msknrLote.Enabled = True
			mskCdUnidadeGestora.Enabled = True
			
			' The default sort is by material code; both options are set explicitly to opposite
			' values.
			optMaterialNumerico.Value = True
			optMaterialAlfaNumerico.Value = False
			
			
			chkinVencido.Value = System.Windows.Forms.CheckState.Unchecked
			
			'   Ocorreu algum erro
		Catch excpError As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
			
			
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Passes the form to the SUControlador base; Form_Load and Form_Paint work on Me.Form from
	''' that base.
	''' </summary>
	Public Sub New(ByVal parForm As SUControls.ISUForm)
		MyBase.New(parForm)
	End Sub
End Class
