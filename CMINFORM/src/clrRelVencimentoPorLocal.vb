Imports SULibrary.modSULIB
Imports SUControls
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SULibrary
Imports SULibrary.modSUPRINT
Imports CM.Comum
Imports VBLibrary
Imports VisualBasic6_Support


''' <summary>
''' Screen controller for the lot-expiry report by physical location. It validates the filters,
''' builds the Jet SQL query and prints the grouped listing.
''' </summary>
Public Class clrRelVencimentoPorLocal
	Inherits SUControlador

	Private locdtInicial As String = ""
	Private locdtFinal As String = ""
	Private locCabecalho As String = ""
	Private locCdClassificacao As String = ""
	Private executandoLimpa As Boolean = False

	Public Sub chkinVencido_Leave()

		Try

			If Not supValidaCampo(chkinVencido) Then Exit Sub

			' Expired mode compares against today, so the date range is cleared and locked.
			If chkinVencido.Value = 1 Then

				'Se o material está vencido, não há necessidade de pedir as datas em tela ...
				mskdtInicial.Enabled = False
				mskdtFinal.Enabled = False
				mskdtInicial.Clear()
				mskdtFinal.Clear()

			Else

				mskdtInicial.Enabled = True
				mskdtFinal.Enabled = True

				'O mês e ano atuais serão sugeridos caso o usuário
				'não os informe ...
				If String.IsNullOrEmpty(mskdtInicial.Text) Then
					mskdtInicial.Text = "01/" & (VB6Methods.Format6(Now, "mm/yyyy", 0, 0))
				End If

				'Final do mês informado e não o dia atual ...
				If String.IsNullOrEmpty(mskdtFinal.Text) Then
					' The end date is the start date plus one month, minus one day. A start of
					' 01/02 gives 01/03 minus one day, the last day of February. This uses
					' FormattedText so the date is read in the mask's dd/mm/yyyy form.
					mskdtFinal.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicial.FormattedText)))
				End If

			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub chkSaldoZero_Click()

		Try

			' chkSomenteSaldoZero only makes sense while zero balances are included.
			If chkSaldoZero.Value = 1 Then

				'Caso esta opção seja selecionada o usuário pode optar por apresentar
				'somente os produtos com saldo zerado ...
				chkSomenteSaldoZero.Enabled = True

			Else

				'A opção que determina que apenas os itens com saldo zero devem ser
				'apresentados não pode estar selecionada neste caso ...
				chkSomenteSaldoZero.Enabled = False
				chkSomenteSaldoZero.Value = 0

			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdAlmoxarifado_ButtonClick()

		Try

			'Limita as opções de retorno em conformidade com a unidade gestora informada ...
			If Trim(mskUnidadeGestora.Text) <> "" Then
				glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
			End If

			'Consulta ao almoxarifado
			funConsultaTabela(16, "", False)

			If glbItemSelect <> "" Then

				mskcdAlmoxarifado.Text = glbItemSelect
				' TAB moves focus out of the field, so its Leave validation runs on the picked
				' code.
				SendKeys("{TAB}", False)

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdClasseReduzido_ButtonClick()

		Try

			'Consulta a classificação
			funConsultaTabela(6, "", False)

			If glbItemSelect <> "" Then

				mskcdClasseReduzido.Text = glbItemSelect
				SendKeys("{TAB}", False)

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try


	End Sub

	Public Sub mskCdLocalFisico_ButtonClick()

		Try

			'Consulta o local físico
			funConsultaTabela(18, "", False)

			If glbItemSelect <> "" Then

				mskCdLocalFisico.Text = glbItemSelect
				SendKeys("{TAB}", False)

			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdMaterial_ButtonClick()

		Try

			'Limita as opções de retorno aos itens de Material de Consumo ...
			glbSQL = "SELECT iif (Produto.tpMaterial = 1, 'Material de Consumo') as Tipo, "
			glbSQL &= " Produto.cdMaterial, Produto.daMaterial FROM Produto "
			If mskcdClasseReduzido.Text <> "" Then
				' Classificacao is joined only together with the join condition added below.
				' Leaving out either one breaks the query.
				glbSQL &= " , Classificacao "
			End If
			glbSQL &= " WHERE Produto.tpMaterial = 1"

			'Se a classe reduzida foi definida então também filtra as opções de retorno de acordo com ela.
			If mskcdClasseReduzido.Text <> "" Then
				If locCdClassificacao <> "" Then
					' locCdClassificacao is only filled for a synthetic class. The Jet "*"
					' wildcard then matches every classification whose code starts with it. An
					' analytic class is matched on its reduced code alone.
					glbSQL &= " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
				Else
					' CInt raises an error on a non-numeric code, and the Catch reports it.
					glbSQL &= " AND Classificacao.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
				End If
				glbSQL &= " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
			End If

			'Consulta material de consumo
			funConsultaTabela(44, "", False)

			If glbItemSelect <> "" Then

				mskcdMaterial.Text = glbItemSelect
				SendKeys("{TAB}", False)

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskUnidadeGestora_Leave()

		Try

			If supValidaCampo(mskUnidadeGestora) Then

				' An empty UG is accepted without a permission check.
				If Trim(mskUnidadeGestora.Text) = "" Then Exit Sub

				If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
					supVoltaCampo(mskUnidadeGestora)
				Else
					mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
					' Once validated, the UG stays locked until the form is cleared.
					mskUnidadeGestora.Enabled = False
					supVoltaCampo(mskcdAlmoxarifado)

				End If

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub sbbButtonBar_Imprime()

		On Error GoTo Erro

		'Declaração de Variáveis
		Dim snpMovimentoLoteLocal As DAORecordset
		Dim strdtSistema As String = ""
		Dim strAlmoxarifadoSemPermissao As String = ""

		' supValidaData also fills locdtInicial and locdtFinal, which the date filter below
		' formats. With the expired option checked, no dates are validated.
		If chkinVencido.Value = 0 Then

			'O intervalo de datas ainda é válido ???
			If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub
			If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

			If funComparaData(mskdtInicial, mskdtFinal) Then Exit Sub

		End If

		'Monta string com a data atual
		strdtSistema = CStr(Today)

		'Mouse em forma de AMPULHETA...
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

		'------------------------------------------------------------------------
		'Monta um SQL para captura dos dados a serem apresentados na listagem...
		'------------------------------------------------------------------------
		glbSQL = "SELECT MovimentoLoteLocal.nrLote, MovimentoLoteLocal.dtValidade, LocalFisico.dsLocalFisico, "
		glbSQL &= " SUM(MovimentoLoteLocal.qtdeMovimentada) as sldQuantidade, "
		glbSQL &= " MovimentoLoteLocal.cdMaterial, MovimentoLoteLocal.cdLocalFisicoReduzido, "
		glbSQL &= " MovimentoLoteLocal.cdAlmoxarifado FROM MovimentoLoteLocal, LocalFisico "
		If mskcdClasseReduzido.Text <> "" Then
			glbSQL &= ", Produto, Classificacao "
		End If
		' This always-true condition lets every later clause start with AND.
		glbSQL &= " WHERE MovimentoLoteLocal.cdAlmoxarifado > 0 "

		'(1) Filtra em função dos almoxarifados com permissão de acesso ...
		If mskCdLocalFisico.Text <> "" Then
			glbSQL &= " AND MovimentoLoteLocal.cdLocalFisicoReduzido = " & CInt(mskCdLocalFisico.Text)
		End If
		glbSQL &= " AND MovimentoLoteLocal.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido "

		If mskcdAlmoxarifado.Text <> "" Then
			glbSQL &= " AND MovimentoLoteLocal.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
		Else

			'Caso o usuário tenha especificado uma Unidade Gestora então
			'apresenta somente as informações pertinentes a esta UG.
			If (Trim(mskUnidadeGestora.Text) <> "") And (Val(mskUnidadeGestora.Text) <> 9999) Then
				glbSQL &= " AND MovimentoLoteLocal.cdAlmoxarifado IN (" & fugRetornaAlmoxarifadosPermitidosUG(CShort(mskUnidadeGestora.Text), strAlmoxarifadoSemPermissao) & ")"

				'O usuário não está habilitado a ver o estoque de nenhum almoxarifado desta Unidade Gestora ???
				If strAlmoxarifadoSemPermissao <> "" Then
					supSMsgBox(strAlmoxarifadoSemPermissao, vbExclamation)
					Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
					Exit Sub
				End If

			End If
		End If

		'(2) Filtra em função das classes de materiais ...
		If mskcdClasseReduzido.Text <> "" Then

			glbSQL &= " AND Produto.cdMaterial = MovimentoLoteLocal.cdMaterial "
			glbSQL &= " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
			If locCdClassificacao <> "" Then
				glbSQL &= " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
			Else
				glbSQL &= " AND Classificacao.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
			End If

			'... Material é de consumo ? bloqueado ? etc ...
			If chkBloqueado.Value = 0 Then
				' A NULL blocking flag counts as not blocked.
				glbSQL &= " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
			End If

			'(3) Filtra por material (se especificado) ...
		ElseIf mskcdMaterial.Text <> "" Then
			glbSQL &= " AND MovimentoLoteLocal.cdMaterial = " & CInt(mskcdMaterial.Text)

		End If

		'(4) Filtra por data de vencimento ...
		If chkinVencido.Value = 0 Then
			'Intervalo de datas
			If mskdtInicial.Text <> "" Then _
			   glbSQL = glbSQL & " AND MovimentoLoteLocal.dtValidade >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
			If mskdtFinal.Text <> "" Then _
			   glbSQL = glbSQL & " AND MovimentoLoteLocal.dtValidade <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
		Else
			' The comparison is strict, so a lot that expires today is not listed as expired.
			glbSQL &= " AND MovimentoLoteLocal.dtValidade < #" & VB6Methods.Format6(strdtSistema, "mm/dd/yyyy", 0, 0) & "# "
		End If

		' dsLocalFisico is selected without an aggregate, so it must stay in the GROUP BY.
		glbSQL &= " GROUP BY MovimentoLoteLocal.nrLote, MovimentoLoteLocal.dtValidade, MovimentoLoteLocal.cdAlmoxarifado, MovimentoLoteLocal.cdLocalFisicoReduzido, MovimentoLoteLocal.cdMaterial,LocalFisico.dsLocalFisico "

		'(5) Filtra o conteúdo do campo quantidade se necessário ...
		If chkSaldoZero.Value = 0 Then
			glbSQL &= " HAVING SUM(MovimentoLoteLocal.qtdeMovimentada) <> 0 "
		ElseIf chkSomenteSaldoZero.Value = 1 Then
			glbSQL &= " HAVING SUM(MovimentoLoteLocal.qtdeMovimentada) = 0 "
		End If

		' Both orderings put the physical location first. The group break in
		' subMontaRelatorioVencimento depends on all rows of one location arriving together.
		If optLocalFisicoNumerico.Value = True Then
			glbSQL &= " ORDER BY MovimentoLoteLocal.cdLocalFisicoReduzido,MovimentoLoteLocal.cdAlmoxarifado, MovimentoLoteLocal.dtValidade, MovimentoLoteLocal.nrLote "
		Else
			glbSQL &= " ORDER BY LocalFisico.dsLocalFisico, MovimentoLoteLocal.cdAlmoxarifado, MovimentoLoteLocal.dtValidade, MovimentoLoteLocal.nrLote "
		End If

		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dinaset, glbPlataforma, snpMovimentoLoteLocal) Then Exit Sub

		'Verifica existência de dados pertinentes à solicitação
		If snpMovimentoLoteLocal.EOF Then
			supSMsgBox("Não há dados a serem impressos.", vbExclamation)
			snpMovimentoLoteLocal.Close()
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
			' An empty result also resets the form.
			Call supLimpaForm(Form)
			Exit Sub
		End If

		'-----------------------------------------------
		'...inicializa formulário de impressão...
		'-----------------------------------------------
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		If Not supInicializaRelatorio(28, locCabecalho, Nothing) Then
			snpMovimentoLoteLocal.Close()
			Exit Sub
		End If

		'---------------------------------------------------------------------------
		'...emite relatório!!!
		'---------------------------------------------------------------------------
		Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

		Call subMontaRelatorioVencimento(snpMovimentoLoteLocal)

		'---------------------------------------------------------------------------
		'...ao terminar, fecha impressão e libera impressora...
		'---------------------------------------------------------------------------
		Call supFinalizaRelatorio(Nothing)

		Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

		Call sbbButtonBar_Limpa()


		Exit Sub

Erro:

		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Sub
		Resume

	End Sub

	''' <summary>
	''' executandoLimpa makes mskcdAlmoxarifado_Leave skip its validation while the fields are being
	''' reset. It is cleared on both the success path and the error path.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()

		'Preparando para limpar ...
		executandoLimpa = True

		Try

			'Limpeza dos campos da tela
			Call subInicializaCampos()

			supVoltaCampo(mskUnidadeGestora)

			executandoLimpa = False

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

			executandoLimpa = False

		End Try


	End Sub

	''' <summary>
	''' Set to false on the first paint, so supLimpaForm fills in the defaults only once.
	''' </summary>
	Private locPrimeiraVez As Boolean = True


	Public Sub Form_Load()

		Try

			'Componentes gráficos transparentes...
			Call supTornaLabelTransparente(Form)

			'Permissão dos botões disponíveis na tela ...
			Call supAtribuiPermissaoBotoes(Form)

			locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

			'Centraliza o formulário
			Call supCentralizaForm(Form)


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub Form_Paint()

		Try

			'A rotina LIMPA deve ser chamada durante o
			'carregamento do form para preencher a default.
			If locPrimeiraVez Then

				locPrimeiraVez = False

				'Chama a limpa
				Call supLimpaForm(Form)

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdAlmoxarifado_Leave()

		Dim strAlmoxarifadoSemPermissao As String = ""

		Try

			If executandoLimpa Then Exit Sub
			If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
			If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

			'Carrega a descrição do almoxarifado...
			lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

			'Almoxarifado não cadastrado ???
			If lbldsAlmoxarifado.Caption = "" Then
				supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Sub
			Else
				strAlmoxarifadoSemPermissao = ""
				If (Trim(mskUnidadeGestora.Text) <> "") Then
					' The almoxarifado is checked against the UG only when a UG was typed.
					If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, strAlmoxarifadoSemPermissao) Then
						supSMsgBox(strAlmoxarifadoSemPermissao, vbExclamation)
						supVoltaCampo(mskcdAlmoxarifado)
						Exit Sub
					End If
				End If

				'Checa a permissão de exibição dos dados do almoxarifado setado para o UG..
				If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
					supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
					supVoltaCampo(mskcdAlmoxarifado)
					Exit Sub
				End If
			End If

			' A valid almoxarifado is locked until the form is cleared.
			mskcdAlmoxarifado.Enabled = False
			lbldsAlmoxarifado.Enabled = False

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdClasseReduzido_Leave()

		Dim strRetorno As String = ""

		Try

			If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
			If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

			lbldsClassificacao.Caption = ""

			If mskcdClasseReduzido.Text <> "" Then

				strRetorno = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)

				If strRetorno = "" Then

					'Classe reduzida não existe ...
					supSMsgBox("Classificação não cadastrada!", vbExclamation)
					supVoltaCampo(mskcdClasseReduzido)
					Exit Sub

				Else

					' The lookup result starts with "S" for a synthetic class, then the code up to
					' the first space, then the description. For example, "S12.3 Desc" has its
					' first space at position 6, so Mid(2, 4) gives "12.3" and Right(10 - 6) gives
					' "Desc".
					If Left(strRetorno, 1) = "S" Then

						'Classificação sintética ???
						locCdClassificacao = Mid(strRetorno, 2, InStr(strRetorno, " ") - 2)
						lbldsClassificacao.Caption = Right(strRetorno, Len(strRetorno) - InStr(strRetorno, " "))

					Else

						'Classificação analítica ...
						locCdClassificacao = ""
						lbldsClassificacao.Caption = Right(strRetorno, Len(strRetorno) - InStr(strRetorno, " "))

					End If

					' A material chosen earlier may not belong to the new class, so it is cleared.
					mskcdMaterial.Clear()
					lbldsMaterial.Caption = ""

					mskcdClasseReduzido.Enabled = False
					lbldsClassificacao.Enabled = False

				End If
			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskcdLocalFisico_Leave()

		Try

			If Not supValidaCampo(mskCdLocalFisico) Then Exit Sub
			If String.IsNullOrEmpty(mskCdLocalFisico.Text) Then Exit Sub

			lbldsLocalFisico.Caption = funProcuraDsLocalFisico(mskCdLocalFisico.Text)

			If lbldsLocalFisico.Caption = "" Then

				supSMsgBox("Local Fisico não cadastrado !", vbExclamation)
				supVoltaCampo(mskCdLocalFisico)
				Exit Sub

			Else

				mskCdLocalFisico.Enabled = False
				lbldsLocalFisico.Enabled = False

				optLocalFisicoNumerico.Enabled = False
				optLocalFisicoAlfabetico.Enabled = False

			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskCdMaterial_Leave()

		Dim snpValida As DAORecordset

		Try

			If Not supValidaCampo(mskcdMaterial) Then Exit Sub
			If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

			If mskcdClasseReduzido.Text <> "" Then

				'Verifica se o material informado pertence a classificação selecionada ...
				glbSQL = "SELECT CDMaterial FROM Produto WHERE cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
				glbSQL &= " AND cdMaterial = " & CInt(mskcdMaterial.Text)
				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dinaset, glbPlataforma, snpValida) Then Exit Sub

				If snpValida.EOF Then
					supSMsgBox("O material não pertence a classificação definida.", vbExclamation)
					supVoltaCampo(mskcdMaterial)
					snpValida.Close()
					Exit Sub
				Else
					snpValida.Close()
				End If

			End If

			'Preenche label
			lbldsMaterial.Caption = funProcuradsMaterial(mskcdMaterial.Text)

			If lbldsMaterial.Caption = "" Then
				supSMsgBox("Material não cadastrado !", vbExclamation)
				supVoltaCampo(mskcdMaterial)
				Exit Sub
			Else
				' After a valid material, blocked items are included and the option is locked.
				chkBloqueado.Value = 1
				chkBloqueado.Enabled = False
			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskdtFinal_Enter()

		Try

			If chkinVencido.Value = 1 Then Exit Sub
			'... se estiver vazio então sugere o último dia do próximo mês ou
			'    então o mês da data inicial ...
			If String.IsNullOrEmpty(mskdtFinal.Text) Then

				Dim datFim As Date
				If String.IsNullOrEmpty(mskdtInicial.Text) Then
					datFim = "01/" & Month(Now()) & "/" & Year(Now())
				Else
					'Recupera a data diretamente para garantir o formato dd/mm/aaaa,
					'pois podem haver diferenças de configuração na estação em questão.
					datFim = mskdtInicial.FormattedText
				End If

				'Final do mês informado e não o dia atual ...
				mskdtFinal.Text = datFim.AddMonths(1).AddDays(-1)

			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskdtFinal_Leave()

		Try

			If chkinVencido.Value = 1 Then Exit Sub

			If supValidaCampo(mskdtFinal) Then
				If supValidaData(mskdtFinal, locdtFinal) Then
					If Trim(mskdtInicial.Text) <> "" Then
						'As duas datas são preenchidas ...
						funComparaData(mskdtInicial, mskdtFinal)

					End If
				End If
			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskdtInicial_Enter()

		Try

			' A date the user typed is never replaced.
			If mskdtInicial.Text <> "" Then Exit Sub

			If chkinVencido.Value = 1 Then Exit Sub

			'O mês e ano atuais serão sugeridos caso o usuário
			'não os informe ...
			mskdtInicial.Text = "01/" & (VB6Methods.Format6(Now, "mm/yyyy", 0, 0))

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Public Sub mskdtInicial_Leave()

		Try

			If chkinVencido.Value = 1 Then Exit Sub

			If supValidaCampo(mskdtInicial) Then
				If supValidaData(mskdtInicial, locdtInicial) Then
					If Trim(mskdtFinal.Text) <> "" Then
						'As duas datas são preenchidas ...
						funComparaData(mskdtInicial, mskdtFinal)

					End If
				End If
			End If

		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub

	Private Sub subInicializaCampos()

		Try

			'Inicializa lbls...

			'Carrega o cdAlmoxarifado definido como default para o usuário ...
			If glbcdAlmoxarifadoPadrao <> 0 Then
				mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
			Else
				mskcdAlmoxarifado.Clear()
			End If

			mskCdLocalFisico.Clear()

			lbldsLocalFisico.Caption = ""
			lbldsAlmoxarifado.Caption = ""

			mskcdClasseReduzido.Clear()
			locCdClassificacao = ""
			lbldsClassificacao.Caption = ""

			mskcdMaterial.Clear()
			lbldsMaterial.Caption = ""

			mskUnidadeGestora.Clear()

			' Dates the user has already entered survive a clear. Only empty date fields get the
			' defaults below.
			If String.IsNullOrEmpty(mskdtInicial.Text) Then mskdtInicial.Clear()
			If String.IsNullOrEmpty(mskdtFinal.Text) Then mskdtFinal.Clear()

			optLocalFisicoNumerico.Value = True
			optLocalFisicoAlfabetico.Value = False

			chkinVencido.Value = 0

			chkSaldoZero.Value = 0
			chkSomenteSaldoZero.Value = 0
			' chkSaldoZero was just unchecked, so the dependent option must be off and locked.
			chkSomenteSaldoZero.Enabled = False

			chkBloqueado.Value = 0
			chkBloqueado.Enabled = True

			mskCdLocalFisico.Enabled = True
			lbldsLocalFisico.Enabled = True

			sbbButtonBar.Buttons("Imprime").Enabled = True

			mskUnidadeGestora.Enabled = True

			mskcdAlmoxarifado.Enabled = True
			lbldsAlmoxarifado.Enabled = True

			mskcdClasseReduzido.Enabled = True
			lbldsClassificacao.Enabled = True

			optLocalFisicoNumerico.Enabled = True
			optLocalFisicoAlfabetico.Enabled = True

			chkinVencido.Enabled = True
			mskdtInicial.Enabled = True
			mskdtFinal.Enabled = True

			mskcdMaterial.Enabled = True
			lbldsMaterial.Enabled = True

			'O mês e ano atuais serão sugeridos caso o usuário
			'não os informe ...
			If String.IsNullOrEmpty(mskdtInicial.Text) Then
				mskdtInicial.Text = "01/" & (VB6Methods.Format6(Now, "mm/yyyy", 0, 0))
			End If

			'Final do mês informado e não o dia atual ...
			If String.IsNullOrEmpty(mskdtFinal.Text) Then
				mskdtFinal.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicial.FormattedText)))
			End If


		Catch excecao As Exception

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try


	End Sub

	''' <summary>
	''' Prints one detail line per row. The location header is repeated when the location changes or
	''' a page break happens. The column header, UG and almoxarifado are repeated when the
	''' almoxarifado changes, after a page break, or right after a location header. The recordset
	''' must be sorted by location first. It is closed at the end, including after a cancel.
	''' </summary>
	Public Sub subMontaRelatorioVencimento(ByVal snpParametro As DAORecordset)

		'Variáveis auxiliares para controle do cabeçalho e detalhes a serem
		'emitidos em relatório.
		'-----------------------------------------------------------------------
		Dim strLocalFisicoCol As String = ""
		Dim strDetalheCol As String = ""
		Dim strCabecalho As String = ""

		Dim strLocalFisicoAux As String = ""
		Dim strUGAutorizada As String = ""
		Dim strUGAlmoxarifado As String = ""
		' The fixed-length strings give each column a set width: 18, 24, 4, 20 and 10 characters.
		Dim strAlmoxarifado As New VB6FixedString(18)
		Dim strMaterial As New VB6FixedString(24)
		Dim strUnidadeMedida As New VB6FixedString(4)
		Dim strLote As New VB6FixedString(20)
		Dim strValidade As New VB6FixedString(10)
		Dim strQuantidade As String = ""

		Dim strAlmoxarifadoAux As New VB6FixedString(37)

		Try

			'...monta cabeçalho...
			strCabecalho = "       UG  Almoxarifado         MATERIAL                   UNID   LOTE                   VENCIMENTO       QUANTIDADE"

			'...move ponteiro de registro para o primeiro registro...
			snpParametro.MoveFirst()

			'---------------------------------------------------------
			'...cria relatório formatado...
			'---------------------------------------------------------
			strLocalFisicoCol = ""
			strAlmoxarifadoAux.Value = ""
			Dim vliCount As Short = 0

			' glbRelatorioCancelado ends the loop early. The recordset is still closed after the
			' loop.
			While Not snpParametro.EOF

				'...se ocorrer o cancelamento do relatório sai imediatamente.
				If glbRelatorioCancelado Then Exit While

				'Mantém a variável com o local físico atual ...
				strLocalFisicoAux = Space(2) & "Local Físico: " & snpParametro!cdLocalFisicoReduzido.Value & " - " & snpParametro!dsLocalFisico.Value

				'Procura a UG a que o almoxarifado percentence...
				strUGAlmoxarifado = ""
				' The UG is shown with four digits, so 12 prints as "0012".
				strUGAutorizada = VB6Methods.Format6(funProcuraUGAlmoxarifado(snpParametro!cdAlmoxarifado.Value, strUGAlmoxarifado), "0000", 0, 0)

				'Monta o almoxarifado...
				strAlmoxarifado.Value = snpParametro!cdAlmoxarifado.Value & " - " & funProcuraDsAlmoxarifado(snpParametro!cdAlmoxarifado.Value)

				strMaterial.Value = snpParametro!cdMaterial.Value & " - " & funProcuraDaProduto(snpParametro!cdMaterial.Value, 1, 0)

				'recupera o valor de unidade de medida autorizada...
				strUnidadeMedida.Value = funProcuraSgUnidadeMedidaMaterial(snpParametro!cdMaterial.Value)

				'Lote...
				strLote.Value = snpParametro!nrLote.Value

				'Validade...
				strValidade.Value = VB6Methods.Format6(snpParametro!dtValidade.Value, "dd/mm/yyyy", 0, 0)

				'Formata a quantidade.
				strQuantidade = VB6Methods.Format6(snpParametro!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara, 0, 0)

				strDetalheCol = New String(" ", 5)

				' glbSaltouPagina forces the location header to be printed again at the top of a
				' new page.
				If ((strLocalFisicoCol <> strLocalFisicoAux) Or (glbSaltouPagina)) Then

					strLocalFisicoCol = strLocalFisicoAux

					'limpa descrição da UG A.F. ...
					strUGAlmoxarifado = ""
					'...imprime linha em branco antes de um novo local
					supImprimeLinha(strUGAlmoxarifado, "")
					supImprimeLinha(strLocalFisicoAux, "<N>")
					' A value of -1 counts as true in the almoxarifado test below, so a new
					' location header is always followed by the column header and the UG and
					' almoxarifado columns. The counter goes back to 0 after each detail line.
					vliCount = -1
				End If

				'Verifica se o almoxarifado que está sendo processado é o mesmo
				'que foi processado como cabeçalho. Cabeçalho deve ser apresentado uma vez por página.
				If ((strAlmoxarifado.Value <> strAlmoxarifadoAux.Value) Or (glbSaltouPagina) Or (vliCount)) Then

					strDetalheCol &= strUGAutorizada
					strDetalheCol &= New String(" ", 2)
					strDetalheCol &= strAlmoxarifado.Value
					strAlmoxarifadoAux.Value = strAlmoxarifado.Value
					supImprimeLinha(strCabecalho, "<N>")
				Else
					strDetalheCol &= New String(" ", 33)
				End If

				'insere material...
				strDetalheCol &= New String(" ", 3)
				strDetalheCol &= strMaterial.Value
				strDetalheCol &= New String(" ", 3)

				'insere unidade de medida...
				strDetalheCol &= strUnidadeMedida.Value
				strDetalheCol &= New String(" ", 3)

				'insere lote...
				strDetalheCol &= strLote.Value
				strDetalheCol &= New String(" ", 3)

				'insere validade...
				strDetalheCol &= strValidade.Value

				'coloca tudo junto + espaços para alinhar o próximo campo na coluna X.
				strDetalheCol &= VB6Methods.String6(17 - VB6Methods.Len6(strQuantidade), " ")
				' The padding above right-aligns the quantity in 17 characters. A quantity of 8
				' characters gets 9 spaces.
				strDetalheCol &= strQuantidade

				strCabecalho = "       UG  Almoxarifado         MATERIAL                   UNID   LOTE                   VENCIMENTO       QUANTIDADE"

				supImprimeLinha(strDetalheCol, "")

				vliCount = 0

				'passa para o próximo registro da query...
				snpParametro.MoveNext()

			End While

			'fecha consulta utilizada para impressão...
			snpParametro.Close()

			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


		Catch excecao As Exception

			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

			Try
				snpParametro.Close()
			Catch
			End Try

		End Try


	End Sub

	Public Sub New(ByVal parForm As ISUForm)
		MyBase.New(parForm)
	End Sub

	Public Property mskcdAlmoxarifado As ISUMask
	Public Property mskdtInicial As ISUMask
	Public Property mskdtFinal As ISUMask
	Public Property chkinVencido As ISUCheckBox
	Public Property mskcdClasseReduzido As ISUMask
	Public Property chkSaldoZero As ISUCheckBox
	Public Property chkSomenteSaldoZero As ISUCheckBox
	Public Property mskUnidadeGestora As ISUMask
	Public Property mskCdLocalFisico As ISUMask
	Public Property mskcdMaterial As ISUMask
	Public Property sbbButtonBar As ISUButtonBar
	Public Property chkBloqueado As ISUCheckBox
	Public Property optLocalFisicoNumerico As ISUOptionButton
	Public Property lbldsAlmoxarifado As ISULabel
	Public Property lbldsClassificacao As ISULabel
	Public Property lbldsMaterial As ISULabel
	Public Property lbldsLocalFisico As ISULabel
	Public Property optLocalFisicoAlfabetico As ISUOptionButton

End Class
