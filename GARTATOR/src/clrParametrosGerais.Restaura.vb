' Loads the general-parameters screen from the stored parameters. Each value is read with
' funLeParametro and placed in its field, and code fields get a looked-up description or report
' name. Numeric flags are turned into option and checkbox states. Some option groups are locked:
' either because the parameter already has a value, or because rows already exist in Requisicao or
' Localizacao. UnidadeFederacao is queried to describe the UF. Outside the desktop environment the
' method calls the mask change handlers and chkNotaRecebimento_Click itself. Any exception is
' caught at the end and shown as a translated critical message.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VisualBasic6_Support
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SULibrary
Imports SULibrary.modSUBotoes
Imports SULibrary.modSULIB
Imports SULibrary.modSUFuncoes
Imports SULibrary.modSUSQL
Imports CM.Comum.ModConstantesDesign
Imports CM.Comum.ModSEGURANCA

Partial Public Class clrParametrosGerais
	Inherits SUControlador

#Region "VB para ambiente WEB"

	'------------------------------------------------------------------------------------------------------------------
	Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
		'------------------------------------------------------------------------------------------------------------------

		'-------------------------------------------------------------
		' ** Declara variáveis locais
		'-------------------------------------------------------------
		Dim lcl_rst1 As DAORecordset
		' lcl_rst1 is reused for the Requisicao and Localizacao checks and is closed after each
		' one. lcl_rst_UnidadeFederacao is opened only when a UF sigla is stored.
		Dim lcl_rst_UnidadeFederacao As DAORecordset

		' Every step below runs inside this Try, so an exception anywhere stops the load where it
		' happened and goes to the message in the Catch.
		Try

			' Exibe em formato de ampulheta
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

			'-----------------------------------------------------------------------
			' Se estiver com Logística, habilita os parâmetros relacionados ao LC
			'-----------------------------------------------------------------------
			If glbinIntegradoLC Then
				' The purchase-selection frame and its two options can be edited only under
				' glbinIntegradoLC. Their values are still set later from
				' inTipoSelecaoAutorizacaoCompra in either case.
				FraSelecaoAutorizacaoCompra.Enabled = True
				optAutorizacaoCompra.Enabled = True
				OptPedidoCompra.Enabled = True
			Else
				FraSelecaoAutorizacaoCompra.Enabled = False
				optAutorizacaoCompra.Enabled = False
				OptPedidoCompra.Enabled = False
			End If

			' The three location fields are cleared first, so nothing from an earlier load is left
			' before the stored values are written.
			mskcdPais.Clear()
			mskcdUF.Clear()
			mskcdMunicipio.Clear()

			'--------------------------------------------------------------------------
			' ** Preenchimento do país, UF e Município de acordo com o segurança.config
			'--------------------------------------------------------------------------
			mskcdPais.Text = Val(funLeParametro("cdPais"))
			' The país code is kept in loccdPais as a Short. Val of an empty or non-numeric
			' parameter gives 0, so a missing cdPais loads as "0".
			loccdPais = CShort(Val(mskcdPais.Text))
			' The description is looked up from the numeric code just written to the field, not
			' from the raw parameter string.
			mskcdPais.Description = funProcuranmPais(CInt(Val(mskcdPais.Text)))

			mskcdUF.Text = Val(funLeParametro("cdUF"))
			loccdUF = CShort(Val(mskcdUF.Text))

			' The UF lookup is keyed by both país and UF, so the país field must already be loaded
			' when this line runs.
			mskcdUF.Description = funProcurasgUF(CInt(Val(mskcdPais.Text)), CInt(Val(mskcdUF.Text)), False)

			mskcdMunicipio.Text = Val(funLeParametro("cdMunicipio"))
			' The município description needs país, UF and município together. That is why the
			' three fields are filled in this order.
			mskcdMunicipio.Description = funProcuraNmMunicipio(CShort(Val(mskcdPais.Text)), CShort(Val(mskcdUF.Text)), CInt(Val(mskcdMunicipio.Text)))

			'-------------------------------------------------------------
			' Relatórios Padrões Requisição Geral e Ano
			'-------------------------------------------------------------
			mskcdRequisicao.Text = Val(funLeParametro("cdRequisicao"))
			' Each default report has the same shape: the stored code goes into the field via Val,
			' and its name is looked up with a type letter. For example, cdRequisicao "15" is
			' looked up as ("15", "R"), and a missing parameter looks up "0".
			lblnmRequisicao.Caption = funProcuraNmRelatorio(mskcdRequisicao.Text, "R")

			'-------------------------------------------------------------
			'Relatório Padrão Requisição de Bens
			'-------------------------------------------------------------
			mskcdRequisicaoBens.Text = Val(funLeParametro("cdRequisicaoBens"))
			' The goods requisition report is looked up with the same "R" type as the general
			' requisition report.
			lblnmRequisicaoBens.Caption = funProcuraNmRelatorio(mskcdRequisicaoBens.Text, "R")

			'-------------------------------------------------------------
			'Relatório Padrão Requisição de Obras e Servicos
			'-------------------------------------------------------------
			mskcdRequisicaoObras.Text = Val(funLeParametro("cdRequisicaoObras"))
			' The works and services requisition report also uses type "R".
			lblnmRequisicaoObras.Caption = funProcuraNmRelatorio(mskcdRequisicaoObras.Text, "R")

			'-------------------------------------------------------------
			' Relatório Padrão Recibo
			'-------------------------------------------------------------
			mskcdRecibo.Text = Val(funLeParametro("cdRecibo"))
			' The receipt report uses its own type letter "E".
			lblnmRecibo.Caption = funProcuraNmRelatorio(mskcdRecibo.Text, "E")

			'-------------------------------------------------------------
			' Relatório Padrão Devolução de Requisição
			'-------------------------------------------------------------
			mskcdDevRequisicao.Text = Val(funLeParametro("cdDevRequisicao"))
			' Requisition return reports are looked up with type "D".
			lblnmDevRequisicao.Caption = funProcuraNmRelatorio(mskcdDevRequisicao.Text, "D")

			'-------------------------------------------------------------
			' Relatório Padrão Devolução de Nota
			'-------------------------------------------------------------
			mskcdDevNota.Text = Val(funLeParametro("cdDevNota"))
			' Invoice return reports use type "N".
			lblnmDevNota.Caption = funProcuraNmRelatorio(mskcdDevNota.Text, "N")

			'-------------------------------------------------------------
			' Relatório Padrão de Transferência
			'-------------------------------------------------------------
			mskcdTransferencia.Text = Val(funLeParametro("cdTransferencia"))
			' Transfer reports use type "T".
			lblnmTransferencia.Caption = funProcuraNmRelatorio(mskcdTransferencia.Text, "T")

			'-------------------------------------------------------------
			' Relatório Padrão de Acerto
			'-------------------------------------------------------------
			mskcdAcerto.Text = Val(funLeParametro("cdAcerto"))
			' Adjustment reports use type "A".
			lblnmAcerto.Caption = funProcuraNmRelatorio(mskcdAcerto.Text, "A")

			'-------------------------------------------------------------
			' Relatório Padrão do Pedido Geral e Ano
			'-------------------------------------------------------------
			mskcdPedido.Text = Val(funLeParametro("cdPedido"))
			' All three order reports (general, goods, works) are looked up with type "P".
			lblnmPedido.Caption = funProcuraNmRelatorio(mskcdPedido.Text, "P")

			'-------------------------------------------------------------
			' Relatório Padrão do Pedido Bens
			'-------------------------------------------------------------
			mskcdPedidoBens.Text = Val(funLeParametro("cdPedidoBens"))
			' Same "P" lookup as the general order report.
			lblnmPedidoBens.Caption = funProcuraNmRelatorio(mskcdPedidoBens.Text, "P")

			'-------------------------------------------------------------
			' Relatório Padrão do Pedido Obras
			'-------------------------------------------------------------
			mskcdPedidoObras.Text = Val(funLeParametro("cdPedidoObras"))
			' Same "P" lookup as the other order reports.
			lblnmPedidoObras.Caption = funProcuraNmRelatorio(mskcdPedidoObras.Text, "P")

			'-------------------------------------------------------------
			' Relatório Padrão de Etiqueta de Material
			'-------------------------------------------------------------
			mskcdEtiquetaMaterial.Text = Val(funLeParametro("cdEtiquetaMaterial"))
			' Material label reports use type "Q".
			lblnmEtiquetaMaterial.Caption = funProcuraNmRelatorio(mskcdEtiquetaMaterial.Text, "Q")

			'-------------------------------------------------------------
			' Almoxarifado Padrão
			'-------------------------------------------------------------
			mskcdAlmoxarifado.Text = Val(funLeParametro("cdAlmoxarifadoPadrao"))

			'-------------------------------------------------------------
			' Órgão Padrão
			'-------------------------------------------------------------
			mskcdOrgao.Text = Val(funLeParametro("cdOrgaoPadrao"))

			'-------------------------------------------------------------
			' Projeto Padrão
			'-------------------------------------------------------------
			mskcdProjeto.Text = Val(funLeParametro("cdProjetoPadrao"))

			'----------------------------------------------------------------------------
			' ** Permite ou não a alteração da Máscara no segurança.config
			' ** continua na máscara declarada no segurança.config a mensagem ficara claro
			'     não permitindo alteração depois de lançado dados, pois pode prejudicar a
			'     leitura / navegação pela estrutura da máscara nos cadastros
			'----------------------------------------------------------------------------

			TxtConverteOrgao.Text = funLeParametro("dsMascaraLocalizacao")
			' Each mask text is loaded, and its editing field is enabled only when
			' funPermiteAltMas allows that structure. The names passed there ("Localizacao",
			' "Classificacao_Bens", ...) differ from the parameter keys read on the line above.
			txtOrgao.Enabled = funPermiteAltMas("Localizacao")

			TxtConverteBens.Text = funLeParametro("dsMascaraClassificacaoBens")
			' The goods classification mask follows the same load-then-permission pattern.
			txtBensPatr.Enabled = funPermiteAltMas("Classificacao_Bens")

			TxtConverteObras.Text = funLeParametro("dsMascaraClassificacaoObras")
			' The works classification mask follows the same pattern.
			txtObrasServico.Enabled = funPermiteAltMas("Classificacao_Obras")

			TxtConverteLocalFisico.Text = funLeParametro("dsMascaraLocalFisico")
			' The physical-location mask follows the same pattern.
			txtLocalFisico.Enabled = funPermiteAltMas("LocalFisico")

			' The material classification mask is loaded here, but its permission is set only
			' after the change handlers below.
			txtConverteMat.Text = funLeParametro("dsMascaraClassificacao")
			' ------------------------------------------------------------------------------------------------
			If Not supAmbienteDesktop() Then
				' Outside the desktop environment the five change handlers are called explicitly,
				' so each mask's dependent display is rebuilt from the text just loaded. On
				' desktop they are not called from here.
				txtConverteMat_Change()
				TxtConverteBens_Change()
				TxtConverteObras_Change()
				TxtConverteOrgao_Change()
				TxtConverteLocalFisico_Change()
			End If
			' ------------------------------------------------------------------------------------------------
			txtMaterialConsumo.Enabled = funPermiteAltMas("Classificacao")

			'---- Descrição do Almoxarifado Padrão ---------------------------
			If Val(mskcdAlmoxarifado.Text) = 0 Then
				' A code of zero shows "Nenhum" without any lookup. This covers a missing
				' parameter as well as non-numeric text.
				lbldsAlmoxarifado.Caption = "Nenhum"
			Else
				' The almoxarifado code is converted to Short for the lookup.
				lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
			End If

			'---- Descrição do Órgão Padrão --------------------------
			If Val(mskcdOrgao.Text) = 0 Then
				lblDsOrgao.Caption = "Nenhum"
			Else
				' The órgão description is resolved for glbdtAnoCorrente, so the same code can
				' show different text in other years.
				lblDsOrgao.Caption = funProcuraDsLocal(CInt(mskcdOrgao.Text), glbdtAnoCorrente)
			End If

			'---- Descrição do Projeto Padrão --------------------------
			If Val(mskcdProjeto.Text) = 0 Then
				lblDsProjeto.Caption = "Nenhum"
			Else
				' The projeto description is looked up by its Integer code.
				lblDsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))
			End If

			'------------------------------------------------------------
			' Se usuário definiu na primeira vez,
			' não permite alteração depois
			' ** atualiza a variável de trabalho para identificar se é ou não alteração
			' ** quando dá SAVE
			' ** gravação ou atualização do parâmetro 'inAlteracao'
			'------------------------------------------------------------
			If Not funLeParametro("inRequisicaoGeral") = "" Then

				' Once inRequisicaoGeral has any stored value, the choice is shown and then
				' locked. Any nonzero value means Geral and zero means per year. For example "-1"
				' selects Geral and "0" selects Ano.
				If Not Val(funLeParametro("inRequisicaoGeral")) = 0 Then
					optRequisicaoGeral.Value = True
					optRequisicaoAno.Value = False
				Else
					optRequisicaoGeral.Value = False
					optRequisicaoAno.Value = True
				End If

				' Both options are locked even when the value is zero, so the per-year choice is
				' just as final as Geral.
				optRequisicaoGeral.Enabled = False
				optRequisicaoAno.Enabled = False

			End If

			' ** Transferencia
			If Not funLeParametro("inTransferenciaGeral") = "" Then

				' The transfer group uses the same stored-means-locked rule. Here the lock comes
				' before the value, which makes no difference to the result.
				optTransferenciaGeral.Enabled = False
				optTransferenciaAno.Enabled = False

				' A nonzero value selects Geral, and zero selects per year.
				If Not Val(funLeParametro("inTransferenciaGeral")) = 0 Then
					optTransferenciaGeral.Value = True
					optTransferenciaAno.Value = False
				Else
					optTransferenciaGeral.Value = False
					optTransferenciaAno.Value = True
				End If
			End If

			' ** Pedido
			If Not funLeParametro("inPedidoGeral") = "" Then

				' The order group follows the same rule: locked as soon as inPedidoGeral is
				' non-empty.
				optPedidoGeral.Enabled = False
				optPedidoAno.Enabled = False

				If Not Val(funLeParametro("inPedidoGeral")) = 0 Then
					optPedidoGeral.Value = True
					optPedidoAno.Value = False
				Else
					optPedidoGeral.Value = False
					optPedidoAno.Value = True
				End If
			End If


			' ** Acerto
			If Not funLeParametro("inAcertoGeral") = "" Then
				' The adjustment group follows the same lock-and-select rule.
				optAcertoGeral.Enabled = False
				optAcertoAno.Enabled = False

				If Not Val(funLeParametro("inAcertoGeral")) = 0 Then
					optAcertoGeral.Value = True
					optAcertoAno.Value = False
				Else
					optAcertoGeral.Value = False
					optAcertoAno.Value = True
				End If
			End If

			' ** DevRequisicao
			If Not funLeParametro("inDevRequisicaoGeral") = "" Then
				' The requisition-return group follows the same lock-and-select rule.
				optDevRequisicaoGeral.Enabled = False
				optDevRequisicaoAno.Enabled = False

				If Not Val(funLeParametro("inDevRequisicaoGeral")) = 0 Then
					optDevRequisicaoGeral.Value = True
					optDevRequisicaoAno.Value = False
				Else
					optDevRequisicaoGeral.Value = False
					optDevRequisicaoAno.Value = True
				End If
			End If

			' ** DevNota
			If Not funLeParametro("inDevNotaGeral") = "" Then
				' The invoice-return group follows the same lock-and-select rule.
				optDevNotaGeral.Enabled = False
				optDevNotaAno.Enabled = False

				If Not Val(funLeParametro("inDevNotaGeral")) = 0 Then
					optDevNotaGeral.Value = True
					optDevNotaAno.Value = False
				Else
					optDevNotaGeral.Value = False
					optDevNotaAno.Value = True
				End If
			End If

			' ** Recibo
			If Not funLeParametro("inReciboGeral") = "" Then
				' The receipt group follows the same lock-and-select rule. Its option Enabled
				' states are overwritten again further down, based on optNaoExisteRequisicao.
				optReciboGeral.Enabled = False
				optReciboAno.Enabled = False

				If Not Val(funLeParametro("inReciboGeral")) = 0 Then
					optReciboGeral.Value = True
					optReciboAno.Value = False
				Else
					optReciboGeral.Value = False
					optReciboAno.Value = True
				End If
			End If

			'-------------------------------------------------------------
			'Nr. Ordem Nota Recebimento
			'-------------------------------------------------------------

			If Val(funLeParametro("inNrOrdemNotaRecebimento")) = -1 Then
				' Only -1 turns the receipt ordering on. The year field is set to the current
				' year, and that year's sequence is loaded into locNotaRecebimento.
				chkNotaRecebimento.Value = 1
				mskAno.Text = CStr(Year(Now))

				' A failed load only shows a warning. The grid below is still sized from whatever
				' locNotaRecebimento holds.
				If Not funCarregaNotaRecebimento(CShort(mskAno.Text)) Then
					Call supSMsgBox("Sequência da Ordem de Recebimento de Nota não localizado.", vbExclamation)
				End If

				' The grid row count is the upper bound of locNotaRecebimento's first dimension,
				' as filled by funCarregaNotaRecebimento.
				trgNotaRecebimento.Rows = VB6ArrayMethods.UBound6(locNotaRecebimento, 1)
				trgNotaRecebimento.Refresh(0)

				optImprimeNotaRecebimento.Enabled = True
				optFormataNotaRecebimento.Enabled = True
				optNaoImprimeNotaRecebimento.Enabled = True
			Else
				' With ordering off, the year field and all three printing options are disabled.
				mskAno.Enabled = False
				chkNotaRecebimento.Value = 0
				optImprimeNotaRecebimento.Enabled = False
				optFormataNotaRecebimento.Enabled = False
				optNaoImprimeNotaRecebimento.Enabled = False
			End If

			' ** Quando for DeskTop, deve ir à rotina após a
			' ** montagem inicial do Frame, pois faz a distribuição do conteúdo em função do seu tamanho
			If Not supAmbienteDesktop() Then
				' Outside desktop the checkbox handler runs here, right after the checkbox value
				' is set. On desktop it runs after the frame layout, as noted above.
				chkNotaRecebimento_Click()
			End If
			' ------------------------------------------------------------------------------------------------

			'-------------------------------------------------------------
			'Imprimir Nota Recebimento
			'-------------------------------------------------------------
			If Val(funLeParametro("inImprimeNotaRecebimento")) = 1 Then
				' The printing parameters use 1 = print, 2 = format, and anything else = do not
				' print. For example, a missing parameter gives Val 0 and selects
				' optNaoImprimeNotaRecebimento.
				optImprimeNotaRecebimento.Value = True
				optFormataNotaRecebimento.Value = False
				optNaoImprimeNotaRecebimento.Value = False
			ElseIf Val(funLeParametro("inImprimeNotaRecebimento")) = 2 Then
				optImprimeNotaRecebimento.Value = False
				optFormataNotaRecebimento.Value = True
				optNaoImprimeNotaRecebimento.Value = False
			Else
				optImprimeNotaRecebimento.Value = False
				optFormataNotaRecebimento.Value = False
				optNaoImprimeNotaRecebimento.Value = True
			End If

			'-------------------------------------------------------------
			'Imprimir Nota Compra
			'-------------------------------------------------------------
			If Val(funLeParametro("inImprimeNotaCompra")) = 1 Then
				' Purchase invoice printing has only two states: exactly 1 prints, and anything
				' else does not.
				optImprimeNotaCompraAp.Value = True
				optNaoImprimeNotaCompraAp.Value = False
			Else
				optImprimeNotaCompraAp.Value = False
				optNaoImprimeNotaCompraAp.Value = True
			End If

			'-------------------------------------------------------------
			'Código Nota Recebimento
			'-------------------------------------------------------------
			mskNotaRecebimento.Text = Val(funLeParametro("cdNotaRecebimento"))
			' The receipt note report is looked up with type "O".
			lblNotaRecebimento.Caption = funProcuraNmRelatorio(mskNotaRecebimento.Text, "O")

			'-------------------------------------------------------------
			'Nr. Processo Licitatório na Nota Compra
			'-------------------------------------------------------------
			If Not Val(funLeParametro("inNrProcessoNaNotaCompra")) = 0 Then
				' Any nonzero value checks this box. Several other flags below check only on
				' exactly -1.
				chkProcessoLicitatorio.Value = 1
			Else
				chkProcessoLicitatorio.Value = 0
			End If

			'-------------------------------------------------------------
			'Controle de Usuário x Órgão
			'-------------------------------------------------------------
			If Not Val(funLeParametro("inControlaUsuarioOrgao")) = 0 Then
				' The user-versus-órgão control is checked for any nonzero value.
				chkControlaUsuarioOrgao.Value = 1
			Else
				chkControlaUsuarioOrgao.Value = 0
			End If

			'---------------------------------------------------------------------
			' Se existir requisição, não pode alterar o controle geral no cadastro
			'---------------------------------------------------------------------
			glbSQL = "SELECT top 1 * FROM Requisicao "

			' TOP 1 only tests whether any requisition exists. If the query fails, the cursor is
			' reset and the method exits, leaving the remaining fields unloaded.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, lcl_rst1) Then
				Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
				Exit Sub
			End If

			' Any existing requisition locks the pending-requisition options. Their values are
			' still set from inRequisicaoPendente further down.
			If Not lcl_rst1.EOF Then
				optExisteRequisicao.Enabled = False
				optNaoExisteRequisicao.Enabled = False
			End If

			' The recordset is closed before lcl_rst1 is reused for the Localizacao query.
			lcl_rst1.Close()

			' Immediate delivery is checked only when the value is exactly -1. Its visibility is
			' decided later from the pending-requisition option.
			If Val(funLeParametro("inEntregaImediata")) = -1 Then
				chkHabilitaEntregaImediata.Value = 1
			Else
				chkHabilitaEntregaImediata.Value = 0
			End If

			'-------------------------------------------------------------
			'Exige Saldo do Material no Cadastro de Material
			'-------------------------------------------------------------
			If Val(funLeParametro("inExigeMaterialcomSaldo")) = -1 Then
				' The material-with-balance requirement is checked only on exactly -1.
				chkExigeMaterialComSaldo.Value = 1
			Else
				chkExigeMaterialComSaldo.Value = 0
			End If

			'---------------------------------------------------------------------
			' Se existir localizações, não pode alterar o controle geral no cadastro
			'---------------------------------------------------------------------
			glbSQL = "SELECT TOP 1 * FROM Localizacao "

			' If this query fails, the method exits here without loading the rest of the screen.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, lcl_rst1) Then Exit Sub

			' Any existing Localizacao row locks the órgão-per-year choice.
			If Not lcl_rst1.EOF Then
				optOrgaoAno.Enabled = False
				optNaoOrgaoAno.Enabled = False
			End If

			lcl_rst1.Close()

			' These values are assigned even when the options were locked above. The lock only
			' prevents the user from changing them.
			If Val(funLeParametro("inRequisicaoPendente")) = -1 Then
				optExisteRequisicao.Value = True
				optNaoExisteRequisicao.Value = False
			Else
				optExisteRequisicao.Value = False
				optNaoExisteRequisicao.Value = True
			End If

			' This must come after the pending-requisition value is set: the immediate-delivery
			' checkbox is shown and enabled only when pending requisitions are chosen.
			If optExisteRequisicao.Value = True Then
				chkHabilitaEntregaImediata.Visible = True
				chkHabilitaEntregaImediata.Enabled = True
			Else
				chkHabilitaEntregaImediata.Visible = False
				chkHabilitaEntregaImediata.Enabled = False
			End If

			'-------------------------------------------------------------
			' Mostra Valores
			'-------------------------------------------------------------
			txtVlArredondamentoNota.Text = funLeParametro("vlArredondamentoNota")


			' Aplicação is marked as existing only on exactly -1. This option also decides where
			' focus goes at the end.
			If Val(funLeParametro("inAplicacao")) = -1 Then
				optExiste.Value = True
				optNaoExiste.Value = False
			Else
				optExiste.Value = False
				optNaoExiste.Value = True
			End If

			' Órgão per year is selected only on exactly -1.
			If Val(funLeParametro("inControlaOrgaoAno")) = -1 Then
				optOrgaoAno.Value = True
				optNaoOrgaoAno.Value = False
			Else
				optOrgaoAno.Value = False
				optNaoOrgaoAno.Value = True
			End If

			' Requisition printing uses the same 1 = print, 2 = format, otherwise none mapping.
			If Val(funLeParametro("inImprimeRequisicao")) = 1 Then
				optImprimeRequisicao.Value = True
				optFormataRequisicao.Value = False
				optNaoImprimeRequisicao.Value = False
			ElseIf Val(funLeParametro("inImprimeRequisicao")) = 2 Then
				optImprimeRequisicao.Value = False
				optFormataRequisicao.Value = True
				optNaoImprimeRequisicao.Value = False
			Else
				optImprimeRequisicao.Value = False
				optFormataRequisicao.Value = False
				optNaoImprimeRequisicao.Value = True
			End If

			' Receipt printing uses the same three-way mapping.
			If Val(funLeParametro("inImprimeRecibo")) = 1 Then
				optImprimeRecibo.Value = True
				optFormataRecibo.Value = False
				optNaoImprimeRecibo.Value = False
			ElseIf Val(funLeParametro("inImprimeRecibo")) = 2 Then
				optImprimeRecibo.Value = False
				optFormataRecibo.Value = True
				optNaoImprimeRecibo.Value = False
			Else
				optImprimeRecibo.Value = False
				optFormataRecibo.Value = False
				optNaoImprimeRecibo.Value = True
			End If

			' Adjustment printing uses the same mapping.
			If Val(funLeParametro("inImprimeAcerto")) = 1 Then
				optImprimeAcerto.Value = True
				optFormataAcerto.Value = False
				optNaoImprimeAcerto.Value = False
			ElseIf Val(funLeParametro("inImprimeAcerto")) = 2 Then
				optImprimeAcerto.Value = False
				optFormataAcerto.Value = True
				optNaoImprimeAcerto.Value = False
			Else
				optImprimeAcerto.Value = False
				optFormataAcerto.Value = False
				optNaoImprimeAcerto.Value = True
			End If

			' Requisition-return printing uses the same mapping.
			If Val(funLeParametro("inImprimeDevRequisicao")) = 1 Then
				optImprimeDevolucaoReq.Value = True
				optFormataDevolucaoReq.Value = False
				optNaoImprimeDevolucaoReq.Value = False
			ElseIf Val(funLeParametro("inImprimeDevRequisicao")) = 2 Then
				optImprimeDevolucaoReq.Value = False
				optFormataDevolucaoReq.Value = True
				optNaoImprimeDevolucaoReq.Value = False
			Else
				optImprimeDevolucaoReq.Value = False
				optFormataDevolucaoReq.Value = False
				optNaoImprimeDevolucaoReq.Value = True
			End If

			' Invoice-return printing uses the same mapping.
			If Val(funLeParametro("inImprimeDevNota")) = 1 Then
				optImprimeDevolucaoNota.Value = True
				optFormataDevolucaoNota.Value = False
				optNaoImprimeDevolucaoNota.Value = False
			ElseIf Val(funLeParametro("inImprimeDevNota")) = 2 Then
				optImprimeDevolucaoNota.Value = False
				optFormataDevolucaoNota.Value = True
				optNaoImprimeDevolucaoNota.Value = False
			Else
				optImprimeDevolucaoNota.Value = False
				optFormataDevolucaoNota.Value = False
				optNaoImprimeDevolucaoNota.Value = True
			End If

			' Transfer printing uses the same mapping.
			If Val(funLeParametro("inImprimeTransferencia")) = 1 Then
				optImprimeTransferencia.Value = True
				optFormataTransferencia.Value = False
				optNaoImprimeTransferencia.Value = False
			ElseIf Val(funLeParametro("inImprimeTransferencia")) = 2 Then
				optImprimeTransferencia.Value = False
				optFormataTransferencia.Value = True
				optNaoImprimeTransferencia.Value = False
			Else
				optImprimeTransferencia.Value = False
				optFormataTransferencia.Value = False
				optNaoImprimeTransferencia.Value = True
			End If

			' Order printing uses the same mapping.
			If Val(funLeParametro("inImprimePedido")) = 1 Then
				optImprimePedido.Value = True
				optFormataPedido.Value = False
				optNaoImprimePedido.Value = False
			ElseIf Val(funLeParametro("inImprimePedido")) = 2 Then
				optImprimePedido.Value = False
				optFormataPedido.Value = True
				optNaoImprimePedido.Value = False
			Else
				optImprimePedido.Value = False
				optFormataPedido.Value = False
				optNaoImprimePedido.Value = True
			End If

			' Aplicação requisition printing uses the same mapping.
			If Val(funLeParametro("inImprimeAplicacaoRequisicao")) = 1 Then
				optImprimeReqAp.Value = True
				optFormataRequisicaoAp.Value = False
				optNaoImprimeReqAp.Value = False
			ElseIf Val(funLeParametro("inImprimeAplicacaoRequisicao")) = 2 Then
				optImprimeReqAp.Value = False
				optFormataRequisicaoAp.Value = True
				optNaoImprimeReqAp.Value = False
			Else
				optImprimeReqAp.Value = False
				optFormataRequisicaoAp.Value = False
				optNaoImprimeReqAp.Value = True
			End If

			' Aplicação receipt printing uses the same mapping.
			If Val(funLeParametro("inImprimeAplicacaoRecibo")) = 1 Then
				optImprimeReciboAp.Value = True
				optFormataReciboAp.Value = False
				optNaoImprimeReciboAp.Value = False
			ElseIf Val(funLeParametro("inImprimeAplicacaoRecibo")) = 2 Then
				optImprimeReciboAp.Value = False
				optFormataReciboAp.Value = True
				optNaoImprimeReciboAp.Value = False
			Else
				optImprimeReciboAp.Value = False
				optFormataReciboAp.Value = False
				optNaoImprimeReciboAp.Value = True
			End If

			' Without pending requisitions, both receipt printing groups are disabled. This
			' depends on the value set from inRequisicaoPendente and overrides any earlier
			' enabling.
			If optNaoExisteRequisicao.Value = True Then
				optImprimeReciboAp.Enabled = False
				optNaoImprimeReciboAp.Enabled = False
				optFormataReciboAp.Enabled = False
				optImprimeRecibo.Enabled = False
				optNaoImprimeRecibo.Enabled = False
				optFormataRecibo.Enabled = False
			Else
				optImprimeReciboAp.Enabled = True
				optNaoImprimeReciboAp.Enabled = True
				optFormataReciboAp.Enabled = True
				optImprimeRecibo.Enabled = True
				optNaoImprimeRecibo.Enabled = True
				optFormataRecibo.Enabled = True
			End If

			'------------------------------------------------------------
			'UnidadeFederacao Entidade Responsável
			'------------------------------------------------------------
			txtEntidade.Text = funLeParametro("Entidade")
			' The sigla is upper-cased before the lookup. The query filters by the loaded país
			' code and by the sigla, and supDuplicaAspas doubles any quote inside the
			' double-quoted literal.
			txtUF.Text = UCase(funLeParametro("UF"))
			If Not Trim(txtUF.Text) = "" Then
				glbSQL = "SELECT NmUF FROM UnidadeFederacao  "
				glbSQL = glbSQL & " WHERE CdPais = " & Val(mskcdPais.Text)
				glbSQL = glbSQL & " AND SgUF = """ & supDuplicaAspas(txtUF.Text) & """"

				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, lcl_rst_UnidadeFederacao) Then Exit Sub

				' When no UF matches, the description is left as it was.
				If Not lcl_rst_UnidadeFederacao.EOF Then
					txtUF.Description = lcl_rst_UnidadeFederacao("NmUF").Value
				End If

				lcl_rst_UnidadeFederacao.Close()
			End If


			' Município, endereço and CNPJ are shown as stored, with no lookup.
			txtMunicipio.Text = funLeParametro("Municipio")
			txtEndereco.Text = funLeParametro("Endereco")
			txtCNPJ.Text = funLeParametro("CNPJ")

			'-------------------------------------------------------------
			' Ordem de Busca no Cadastro de Matérial
			'-------------------------------------------------------------
			Select Case Val(funLeParametro("inOrdemSistema"))
				' This Select has no Case Else. A value outside 0 to 2 leaves the three options in
				' whatever state they already had.
				Case 0
					optNovoMaterial_000.Value = True
					optNovoMaterial_001.Value = False
					optNovoMaterial_002.Value = False
				Case 1
					optNovoMaterial_000.Value = False
					optNovoMaterial_001.Value = True
					optNovoMaterial_002.Value = False
				Case 2
					optNovoMaterial_000.Value = False
					optNovoMaterial_001.Value = False
					optNovoMaterial_002.Value = True
			End Select


			'-------------------------------------------------------------
			' Indicador de classificação
			'-------------------------------------------------------------

			Select Case Val(funLeParametro("inTipoConsultaFornecedor"))

				' Supplier search order follows the same rule: only 0, 1 or 2 change the options.
				Case 0
					optFantasia.Value = True
					optRazao.Value = False
					optCGCCPF.Value = False
				Case 1
					optFantasia.Value = False
					optRazao.Value = True
					optCGCCPF.Value = False
				Case 2
					optFantasia.Value = False
					optRazao.Value = False
					optCGCCPF.Value = True
			End Select

			'-------------------------------------------------------------
			' Habilita componentes
			'-------------------------------------------------------------

			'------------------------------------------------------------
			'País
			'------------------------------------------------------------
			mskcdPais.Enabled = True

			'------------------------------------------------------------
			'UF
			'------------------------------------------------------------
			mskcdUF.Enabled = True

			'------------------------------------------------------------
			'Município
			'------------------------------------------------------------
			mskcdMunicipio.Enabled = True

			'-------------------------------------------------------------
			'Permite Classificação Divergente x Grupo como Padrão
			'-------------------------------------------------------------
			If Val(funLeParametro("inPermiteClassificacaoDiferente")) = -1 Then
				' Divergent classification is allowed only on exactly -1.
				ChkPermiteClassificacaoDif.Value = 1
			Else
				ChkPermiteClassificacaoDif.Value = 0
			End If


			'-------------------------------------------------------------
			'Caminho das Notas Fiscais Eletrônicas
			'-------------------------------------------------------------
			mskNFe.Text = funLeParametro("PastaArmazenamentoNFe")

			' The NF-e and NFS-e folder paths are shown as stored text, with no check.
			mskNFSe.Text = funLeParametro("PastaArmazenamentoNFSe")
			'-------------------------------------------------------------
			'Validação das Notas Fiscais Eletrônicas
			'-------------------------------------------------------------
			If funLeParametro("inValidaNFe") = "-1" Then
				' This flag is compared as the string "-1", not through Val, so only that exact
				' text checks the box.
				chkValidaNFe.Value = 1
			Else
				chkValidaNFe.Value = 0
			End If

			' Only 0 or 1 change the purchase-selection options. This happens even when the frame
			' was disabled at the start.
			Select Case Val(funLeParametro("inTipoSelecaoAutorizacaoCompra"))

				Case 0
					OptPedidoCompra.Value = True
					optAutorizacaoCompra.Value = False
				Case 1
					OptPedidoCompra.Value = False
					optAutorizacaoCompra.Value = True
			End Select

			' The first tab is brought to the front before focus is placed.
			SSTab.Tab = 0

			' Focus goes to whichever aplicação option is selected.
			If optExiste.Value = True Then
				supVoltaCampo(optExiste)
			Else
				supVoltaCampo(optNaoExiste)
			End If

			' Volta ao normal
			Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

		Catch ex As Exception

			' The current Err is translated into a message and shown as critical. The cursor is
			' not reset on this path.
			Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub


#End Region


End Class
