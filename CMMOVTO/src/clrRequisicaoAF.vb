' Runs the material requisition entry screen: the user fills a header (warehouse, movement date,
' requisition number, issue date, requesting unit, project) and then adds materials with
' quantities to a grid. Each header field is checked in its Leave handler and then locked, and
' sbbButtonBar_Limpa is the only place that unlocks them again. Entering an existing requisition
' number loads it for viewing, and Estorna is offered only when no blocking condition is found.
' Grid rows live in locMaterial, with lot and physical-location side arrays that are moved into
' the global arrays glbLoteMaterial and glbLocalFisico around the lot and location dialogs and
' copied back afterwards. Fuel materials also need a tank with a capacity check, and integrated
' years validate accounting entries through glfEngrenagemCM.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports System.Text

Partial Public Class clrRequisicaoAF
	Inherits SUControlador

	'-------------------------------------------------------------------------------------------------------------------------------------------------
	'Objetivos: CLASSE DIGITACAO DE REQUISICAO
	'-------------------------------------------------------------------------------------------------------------------------------------------------

	Private snpxRef As DAORecordset
	Private snpMovto As DAORecordset
	Private snpSaldo As DAORecordset
	Private snpMaterial As DAORecordset
	''' <summary>
	''' Filled by txtnrRequisicao_Leave with the items of an existing requisition. In the
	''' non-pending path it is left open, because txtqtdePedida_Leave later calls FindFirst on it to
	''' find the nrLancamento of a material being changed.
	''' </summary>
	Private snpMovimento As DAORecordset
	''' <summary>
	''' Holds the header row of the requisition whose number was typed. Each exit path of
	''' txtnrRequisicao_Leave that has finished with it closes it first.
	''' </summary>
	Private SnpRequisicao As DAORecordset
	Private snpSaldoMensal As DAORecordset
	Private snpProdutoOrgao As DAORecordset
	''' <summary>
	''' Saved physical-location balances for one warehouse and material, read by mskCdMaterial_Leave
	''' to seed locMaterialLocalFisico with zero requested quantities.
	''' </summary>
	Private snpSaldoLocalFisico As DAORecordset
	Private snpMaterialVencimento As DAORecordset
	Private snpMovimentoVencimento As DAORecordset
	Private snpMovimentoLocalFisico As DAORecordset
	Private snpItemMaterialAF As DAORecordset
	Private snpMaterialAF As DAORecordset
	Private snpMovimentoAF As DAORecordset
	Private snpMovimentoTanqueAF As DAORecordset
	Private snpAlimentaAF As DAORecordset

	''' <summary>
	''' True when the current material is released for AF and has individual control.
	''' ValidaQtdePedida then rejects fractional quantities.
	''' </summary>
	Private glfControleIndividual As Boolean
	''' <summary>
	''' Declared Short but used as a Boolean: it is set to True (-1) for fuel materials and to 0
	''' otherwise. ValidaCdTanqueCombustivel compares it with True, and the other checks compare it
	''' with 0.
	''' </summary>
	Private glfCombustivel As Short

	Private snpIntensRequisicao As DAORecordset
	''' <summary>
	''' Tank capacity, current tank balance and tank material are filled by reference through
	''' funProcuraTanqueCombustivel. The fuel capacity check in txtqtdePedida_Leave reads them, and
	''' the material is compared with the typed material.
	''' </summary>
	Private glfCapacidadeTanque As Integer
	Private glfSaldoTanque As Integer
	Private glfMaterialTanque As Integer

	''' <summary>
	''' Pool of candidate free item codes built by funMontaMtzCodDisponiveis. funProxCodigoLivre
	''' reads it from slot 1 upward and writes 0 into any slot it has used or rejected.
	''' </summary>
	Private locMtzNrLivres() As Short
	''' <summary>
	''' Short used as a Boolean flag: Form_Load sets it and the first Form_Paint clears it, so the
	''' form is wiped exactly once after it is shown.
	''' </summary>
	Private locPrimeiraVez As Short
	Private locData As Date
	''' <summary>
	''' Scratch result of funProcuraLocalizacao_CM. A leading "S" marks a synthetic unit, and the
	''' text after the first space becomes the displayed description.
	''' </summary>
	Private locString As String = ""
	''' <summary>
	''' Shared loop counter for several methods. txtqtdePedida_Leave declares its own local
	''' locIndice, so inside that method this field is not touched.
	''' </summary>
	Private locIndice As Short
	Private locContador As Short
	''' <summary>
	''' Short used as a Boolean. While a pending requisition is loaded it becomes True as soon as
	''' any item row has a supplied quantity above zero.
	''' </summary>
	Private locEntrega As Short
	Private locnrLancamento As Integer
	''' <summary>
	''' Grid rows. Slot 0 is unused and UBound equals the row count, so trgMaterial.Rows is kept
	''' equal to UBound and grid row n reads locMaterial(n).
	''' </summary>
	Private locMaterial() As typMaterialRequisicao
	''' <summary>
	''' Materials removed from the grid, each stored once with its nrLancamento so the removal can
	''' still be matched to the saved movement.
	''' </summary>
	Private locMaterialDeletado() As typMaterialRequisicao
	''' <summary>
	''' Lot and expiry entries for every material in the grid. Entries are blanked in place
	''' (cdMaterial Nothing) instead of removed, so lookups must match on cdMaterial rather than
	''' trust positions.
	''' </summary>
	Private locMaterialVencimento() As glbTabMaterial
	''' <summary>
	''' Physical-location quantities for every material in the grid. Slot 0 is unused, and an entry
	''' whose cdMaterial was set to 0 counts as removed.
	''' </summary>
	Private locMaterialLocalFisico() As typMaterialLocalFisico
	Private locEvento As Integer
	''' <summary>
	''' Also declared locally in txtqtdePedida_Leave. Only mskCdMaterial_Leave writes this field.
	''' </summary>
	Private locControleLocalFisico As Short
	''' <summary>
	''' Lot and location matrix handed by reference to funOperacaoMatrizLoteLocal before and after
	''' the lot dialog.
	''' </summary>
	Private locLoteLocal() As glbTabMaterial
	''' <summary>
	''' Set at the end of txtnrRequisicao_Leave from glfEngrenagemCM for the movement year. It gates
	''' the accounting validation, the edit-mode checks that test Estorna, and the service teardown
	''' in Form_Unload.
	''' </summary>
	Private glfIntegradoCP As Boolean
	Private glfEngrenagemCM As New clsEngrenagemCM
	Private glfHistorico As String = ""
	Private glfMensagem As String = ""
	Private glfStrMensagem As String = ""

	''' <summary>
	''' Controls are supplied through these WithEvents fields, and the handlers below follow the
	''' control_Event naming so the form can route events to them.
	''' </summary>
	Public WithEvents mskcdAlmoxarifado As ISUMask
	Public WithEvents mskdtMovimento As ISUMask
	Public WithEvents txtnrRequisicao As ISUMask
	Public WithEvents mskdtEmissao As ISUMask
	Public WithEvents mskcdLocalReduzido As ISUMask
	Public WithEvents mskcdProjeto As ISUMask
	Public WithEvents mskcdMaterial As ISUMask
	Public WithEvents txtqtdePedida As ISUMask
	Public WithEvents trgMaterial As ISUGrid
	Public WithEvents txtsldQuantidade As ISUMask
	Public WithEvents mskCdTanqueCombustivel As ISUMask
	Public WithEvents sbbButtonBar As ISUButtonBar
	Public WithEvents lbldsLocal As ISULabel
	Public WithEvents lbldaMaterial As ISULabel
	Public WithEvents lbldsProjeto As ISULabel
	Public WithEvents lbldsAlmoxarifado As ISULabel
	Public WithEvents lblDsTanqueCombustivel As ISULabel
	Public WithEvents picResto As ISUPictureBox

	''' <summary>
	''' The form is passed straight to the base controller. All other set-up happens in Form_Load
	''' and on the first Form_Paint.
	''' </summary>
	Public Sub New(ByVal parForm As ISUForm)
		MyBase.New(parForm)
	End Sub

	''' <summary>
	''' Lookup pattern shared by the button handlers: the lookup leaves its choice in glbItemSelect,
	''' and an empty value means nothing was picked. A chosen value is copied into the field and a
	''' Tab is sent so focus moves on and the field's Leave validation runs.
	''' </summary>
	Public Sub mskcdAlmoxarifado_ButtonClick()

		Try


			funConsultaTabela(62, "", False)

			If glbItemSelect <> "" Then
				mskcdAlmoxarifado.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try


	End Sub

	Public Sub mskcdLocalReduzido_ButtonClick()
		Try


			' The year of the movement date is passed through glbParametro before lookup 53, so
			' the movement date has to be filled before this button is used.
			glbParametro = Year(mskdtMovimento.FormattedText)

			funConsultaTabela(53, "", False)

			If glbItemSelect <> "" Then
				mskcdLocalReduzido.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	Public Sub mskcdMaterial_ButtonClick()
		Try


			' Material lookup uses the paged variant bound to this form instead of
			' funConsultaTabela, but it still returns its choice through glbItemSelect.
			sugConsultaTabelaPaginada(Me.Form, 49, True)

			If glbItemSelect <> "" Then
				mskcdMaterial.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
		Try


			' A fourteenth typed character also moves on without Enter.
			If KeyAscii = vbKeyReturn Then
				modRotinas.SendKeys("{TAB}", False)
			End If
			If VB6Methods.Len6(mskcdMaterial.Text) = 14 Then
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Public Sub mskcdProjeto_ButtonClick()
		Try


			funConsultaTabela(19, "", False)

			If glbItemSelect <> "" Then
				mskcdProjeto.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
		Select Case parEvento
			' Any other button-bar event name is ignored here.
			Case "Estorna"  'Exclusão no caso desta aplicação.
				cmdEstornoClick()
		End Select

	End Sub
	Public Sub txtnrRequisicao_ButtonClick()
		Try


			' glbSQL is prepared before lookup 20 so the list shows only this warehouse's
			' requisitions with idOrigem 0. Those with idOrigem 1 are refused later in
			' txtnrRequisicao_Leave.
			glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
			glbSQL &= " AND idOrigem = 0"

			funConsultaTabela(20, "", False)

			If glbItemSelect <> "" Then
				txtnrRequisicao.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Public Sub mskCdTanqueCombustivel_ButtonClick()

		Try


			funConsultaTabela(48, "", False)

			If glbItemSelect <> "" Then
				mskCdTanqueCombustivel.Text = glbItemSelect
				modRotinas.SendKeys("{TAB}", False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	Public Sub sbbButtonBar_Imprime()

		'------------------------------------------------------------------------------------------------------
		'Objetivo: comando imprimir
		'------------------------------------------------------------------------------------------------------

		Try


			' The print layout follows glbinImprimeRequisicao. For the variable layout the
			' requisition number is passed twice, and the year comes from the movement date. With
			' neither setting nothing prints.
			If glbinImprimeRequisicao = TipoImpressaoMovimento.Variavel Then
				subImprimeVariavel("R", glbcdRequisicao, mskcdAlmoxarifado.Text, txtnrRequisicao.Text, txtnrRequisicao.Text, " ", "", "", Year(mskdtMovimento.FormattedText), True, "")
			ElseIf glbinImprimeRequisicao = TipoImpressaoMovimento.Fixo Then
				funFDImprimeRequisicaoMaterialAF(txtnrRequisicao.Text, mskcdAlmoxarifado.Text, False)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub sbbButtonBar_Limpa()

		'------------------------------------------------------------------------------------------------------
		'Objetivo: comando limpar
		'------------------------------------------------------------------------------------------------------

		Try


			' All three action buttons stay disabled until a requisition number is validated or
			' the first item is added, which enables Grava for new requisitions.
			sbbButtonBar.Buttons("Grava").Enabled = False
			sbbButtonBar.Buttons("Estorna").Enabled = False
			sbbButtonBar.Buttons("Imprime").Enabled = False

			mskcdProjeto.Enabled = True
			lbldsProjeto.Enabled = True

			mskcdLocalReduzido.Enabled = True
			lbldsLocal.Enabled = True

			mskdtMovimento.Enabled = True
			trgMaterial.Enabled = True
			mskcdMaterial.Enabled = True
			lbldaMaterial.Enabled = True
			txtqtdePedida.Enabled = True

			mskdtMovimento.Clear()
			' Default warehouse and unit codes are pre-filled when the globals are nonzero. Their
			' descriptions stay empty until each field's Leave validation runs.
			If glbcdAlmoxarifadoPadrao <> 0 Then
				mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
			Else
				mskcdAlmoxarifado.Clear()
			End If
			lbldsAlmoxarifado.Caption = ""
			txtnrRequisicao.Clear()
			mskdtEmissao.Clear()
			mskcdLocalReduzido.Clear()
			If glbcdOrgaoPadrao <> 0 Then
				mskcdLocalReduzido.Text = glbcdOrgaoPadrao
			End If
			lbldsLocal.Caption = ""
			mskcdProjeto.Clear()
			lbldsProjeto.Caption = ""
			mskcdMaterial.Clear()
			lbldaMaterial.Caption = ""
			txtqtdePedida.Clear()
			mskCdTanqueCombustivel.Clear()
			mskCdTanqueCombustivel.Enabled = False
			lblDsTanqueCombustivel.Enabled = False
			lblDsTanqueCombustivel.Caption = ""
			glfSaldoTanque = 0
			glfCapacidadeTanque = 0
			mskcdMaterial.Enabled = True
			lbldaMaterial.Enabled = True

			' Every item array is reset to a single unused slot 0, so UBound returns 0, which the
			' rest of the class reads as empty.
			VB6ArrayMethods.Redim6(locMaterialDeletado, 0, 0)
			VB6ArrayMethods.Redim6(locMaterial, 0, 0)

			trgMaterial.Rows = 0
			trgMaterial.Refresh()

			' The global lot and location arrays are reset as well, because the lot and location
			' dialogs read them on the next item.
			ReDim locMaterialVencimento(0)
			ReDim glbLoteMaterial(0)
			ReDim glbLoteLocal(0)
			ReDim locLoteLocal(0)
			ReDim locMaterialLocalFisico(0)

			sbbButtonBar.Buttons("Grava").Enabled = False
			sbbButtonBar.Buttons("Estorna").Enabled = False
			sbbButtonBar.Buttons("Imprime").Enabled = False

			mskdtMovimento.Enabled = True
			mskcdAlmoxarifado.Enabled = True
			lbldsAlmoxarifado.Enabled = True
			txtnrRequisicao.Enabled = True
			mskdtEmissao.Enabled = True
			mskcdLocalReduzido.Enabled = True
			lbldsLocal.Enabled = True
			mskcdProjeto.Enabled = True
			lbldsProjeto.Enabled = True
			picResto.Enabled = False

			' The cursor goes back to the warehouse field, which is the first field in the order
			' that ValidaCampos checks.
			supVoltaCampo(mskcdAlmoxarifado)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub Form_Load()

		Try


			Me.Form.Text = String.Format("Digitação da Requisição - {0}", "GARMETIX AF")

			' Form_Paint uses this flag to clear the form once the form has been shown.
			locPrimeiraVez = True

			supAtribuiPermissaoBotoes(Me.Form)
			supTornaLabelTransparente(Me.Form)
			supCentralizaForm(Me.Form)

			funMudaHelp(Me.Form)
			' Both quantity boxes use the input mask, and grid column 3 uses the GRID mask that
			' trgMaterial_Fetch also applies when formatting that column.
			txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara)
			txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara)
			trgMaterial.Column(3).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.GRID)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	Public Sub Form_Paint()

		Try


			' Paint events repeat, so the flag is cleared before clearing the form to stop later
			' repaints from wiping user input.
			If locPrimeiraVez = True Then
				locPrimeiraVez = False
				supLimpaForm(Me.Form)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	Public Sub Form_Unload(ByRef Cancel As Short)

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: validacao do retorno
		'Parametros de Entrada: inCancel - indicador de retorno do form (Solicitacao ou Cancelamento de Descarga)
		'                       inDescarga - forma como ocorreu a descarga
		'Parametros de Saida: ---
		'----------------------------------------------------------------------------------------------------------

		Try


			' The accounting service is released only when this requisition's year turned on
			' integration. The engine reference is then dropped.
			If glfIntegradoCP Then
				glfEngrenagemCM.Destroi_Servico()
				glfEngrenagemCM = Nothing
			End If

			' Only recordset fields that were ever assigned are closed; a field still Nothing was
			' never opened.
			If snpxRef IsNot Nothing Then
				snpxRef.Close()
			End If
			If snpMovto IsNot Nothing Then
				snpMovto.Close()
			End If
			If snpSaldo IsNot Nothing Then
				snpSaldo.Close()
			End If
			If snpMaterial IsNot Nothing Then
				snpMaterial.Close()
			End If
			If snpMovimento IsNot Nothing Then
				snpMovimento.Close()
			End If
			If SnpRequisicao IsNot Nothing Then
				SnpRequisicao.Close()
			End If
			If snpSaldoMensal IsNot Nothing Then
				snpSaldoMensal.Close()
			End If
			If snpProdutoOrgao IsNot Nothing Then
				snpProdutoOrgao.Close()
			End If
			If snpSaldoLocalFisico IsNot Nothing Then
				snpSaldoLocalFisico.Close()
			End If
			If snpMaterialVencimento IsNot Nothing Then
				snpMaterialVencimento.Close()
			End If
			If snpMovimentoVencimento IsNot Nothing Then
				snpMovimentoVencimento.Close()
			End If
			If snpMovimentoLocalFisico IsNot Nothing Then
				snpMovimentoLocalFisico.Close()
			End If

		Catch ex As Exception
			supTrataErro(Err, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Collects codes missing from ItemdeMaterial by walking the sorted existing codes from the
	''' smallest one upward. Example: with codes 3, 4 and 6 the walk stores 5, then 7, 8 and onward
	''' once the recordset ends. Codes below the smallest existing code are never collected, and an
	''' empty table starts from 1.
	''' </summary>
	Private Function funMontaMtzCodDisponiveis(ByVal parNumChaves As Short) As Boolean

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Montar uma Matriz com CodMaterial disponiveis para ser alocado
		'Parametros de Entrada: parNumChaves - quantidade de chaves/codMaterial que serão buscadas nesta montagem.
		'Parametros de Saida: Retorna TRUE/ FALSE
		'----------------------------------------------------------------------------------------------------------

		Dim snpDisponibilidadeCod As DAORecordset

		funMontaMtzCodDisponiveis = False

		Try


			funMontaMtzCodDisponiveis = False

			glbSQL = "SELECT CdItemMaterial FROM ItemdeMaterial ORDER BY CdItemMaterial"

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpDisponibilidadeCod) Then
				GoTo Saida
			End If

			' The pool is erased and rebuilt from scratch, so codes rejected by funProxCodigoLivre
			' do not survive a rebuild.
			VB6ArrayMethods.Erase6(locMtzNrLivres)
			ReDim locMtzNrLivres(parNumChaves - 1)

			Dim contador As Short = 0

			Dim nConteudoFixo As Integer
			' The first existing code seeds the counter. Each pass moves both the recordset and
			' the counter only on a match, so every gap value between existing codes is stored.
			If Not snpDisponibilidadeCod.EOF Then

				nConteudoFixo = snpDisponibilidadeCod("CdItemMaterial").Value
			Else
				nConteudoFixo = 1
			End If

			' The loop stops when contador reaches parNumChaves - 1. With parNumChaves 100 it
			' stores 99 codes in slots 0 to 98.
			While contador <> parNumChaves - 1
				If snpDisponibilidadeCod.EOF Then
					locMtzNrLivres(contador) = nConteudoFixo
					contador = contador + 1
				ElseIf snpDisponibilidadeCod("CdItemMaterial").Value = nConteudoFixo Then
					snpDisponibilidadeCod.MoveNext()
				Else
					locMtzNrLivres(contador) = nConteudoFixo
					contador = contador + 1
				End If
				nConteudoFixo = nConteudoFixo + 1
			End While
			snpDisponibilidadeCod.Close()

			funMontaMtzCodDisponiveis = True

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Private Function funPossuiOutrosMovimentos(ByVal parItem As String) As Boolean

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Verifica se o material possui outros movimentos (Transferencia/Inventario/Reclassificacao/Integracao)
		'Parametros de Entrada: parItem
		'Parametros de Saida: Retorna TRUE/ FALSE
		'----------------------------------------------------------------------------------------------------------

		Dim snpMovitoMaterial As DAORecordset

		funPossuiOutrosMovimentos = False

		Try


			If Val(parItem) = 0 Then GoTo Saida

			' TOP 1 with a descending sort returns the highest movement type among the listed
			' items. The function is True when that highest type is anything other than 1, and
			' False when there are no movements or the list is empty.
			glbSQL = "SELECT TOP 1 MovtoMaterial.CdTpMovto"
			glbSQL &= " FROM MovtoMaterial"
			glbSQL &= " WHERE ((MovtoMaterial.CdItemMaterial In (" & parItem & ")))"
			glbSQL &= " ORDER BY MovtoMaterial.CdTpMovto DESC"

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovitoMaterial) Then
				GoTo Saida
			End If

			If Not snpMovitoMaterial.EOF Then
				' parItem is placed straight into the IN list, so callers pass a comma-separated
				' list of numeric item codes.
				If snpMovitoMaterial("CdTpMovto").Value <> 1 Then
					funPossuiOutrosMovimentos = True
				End If
			End If

			snpMovitoMaterial.Close()

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Private Function funPossuiSaldo(ByVal parCodigo As Integer, ByVal parQuantidade As Decimal) As Boolean

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Verifica se o material possui Saldo
		'Parametros de Entrada: parCodigo
		'Parametros de Saida: Retorna TRUE/ FALSE
		'----------------------------------------------------------------------------------------------------------

		Dim snpMovitoMaterial As DAORecordset

		funPossuiSaldo = False

		Try


			If Val(parCodigo) = 0 Then GoTo Saida

			glbSQL = "SELECT Material.CdMaterial, Material.QtSaldo"
			glbSQL &= " FROM Material"
			glbSQL &= " WHERE Material.CdMaterial=" & parCodigo

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovitoMaterial) Then
				GoTo Saida
			End If

			If Not snpMovitoMaterial.EOF Then
				' True only when the stored balance covers the whole quantity. Example: balance 10
				' with a request of 10 passes, and 10.5 fails. A missing material or a zero code
				' returns False.
				If snpMovitoMaterial("QtSaldo").Value >= parQuantidade Then
					funPossuiSaldo = True
				End If
			End If

			snpMovitoMaterial.Close()

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Private Function funPossuiSaldoTanque(ByVal parCodigo As Integer, ByVal parTanque As Short, ByVal parQuantidade As Decimal) As Boolean

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Verifica se o material possui Saldo
		'Parametros de Entrada: parCodigo
		'Parametros de Saida: Retorna TRUE/ FALSE
		'----------------------------------------------------------------------------------------------------------

		Dim snpMovitoMaterial As DAORecordset

		funPossuiSaldoTanque = False

		Try


			If Val(parCodigo) = 0 Then GoTo Saida

			' The join requires the tank to hold this material, so a tank holding a different
			' material gives no row and the function returns False.
			glbSQL = "SELECT Material.CdMaterial, TanqueCombustivel.CdTqCombustivel, TanqueCombustivel.QtSaldoRestante"
			glbSQL &= " FROM Material, TanqueCombustivel"
			glbSQL &= " WHERE Material.CdMaterial = TanqueCombustivel.CdMaterial"
			glbSQL &= " AND Material.CdMaterial=" & parCodigo
			glbSQL &= " AND TanqueCombustivel.CdTqCombustivel=" & parTanque

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovitoMaterial) Then
				GoTo Saida
			End If

			If Not snpMovitoMaterial.EOF Then
				' QtSaldoRestante must be at least the requested quantity. Example: remaining 300
				' with a request of 300 returns True.
				If snpMovitoMaterial("QtSaldoRestante").Value >= parQuantidade Then
					funPossuiSaldoTanque = True
				End If
			End If

			snpMovitoMaterial.Close()

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	Private Function funProcuraItemMaterial(ByVal parCodigo As Short) As String

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Procura a descricao do Item de Material
		'Parametros de Entrada: parCodigo
		'Parametros de Saida: Retorna a descricao do item
		'----------------------------------------------------------------------------------------------------------

		Dim snpItemMaterial As DAORecordset

		funProcuraItemMaterial = ""

		Try


			If Val(parCodigo) = 0 Then GoTo Saida

			glbSQL = "SELECT dsItemMaterial FROM ItemdeMaterial WHERE CdItemMaterial = " & parCodigo

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpItemMaterial) Then
				GoTo Saida
			End If

			' An empty result means the code is not in ItemdeMaterial. funProxCodigoLivre relies
			' on that to treat a code as free.
			If Not snpItemMaterial.EOF Then
				funProcuraItemMaterial = snpItemMaterial("dsItemMaterial").Value
			End If

			snpItemMaterial.Close()

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	''' <summary>
	''' Returns the next counter value and stores it back. Example: with a maximum NrContador of 41,
	''' the row is updated to 42 and 42 is returned. An empty table or a null maximum inserts 1 and
	''' returns 1. A failed query returns 0.
	''' </summary>
	Private Function funProxChaveMovto() As Integer

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Buscar no banco de dados a proxima chave ( MovimentoLocalFisico)
		'Parametros de Entrada: 
		'Parametros de Saida: 
		'----------------------------------------------------------------------------------------------------------

		Dim snpProxChave As DAORecordset

		funProxChaveMovto = 0

		Try


			'*** Insere o ContadorRegistro caso ainda nao exista ***
			If Not supCreateRecordset("SELECT MAX(NrContador) AS PROXIMO FROM ContadorRegistro", Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpProxChave) Then
				GoTo Saida
			End If

			If snpProxChave.EOF OrElse IsNull(snpProxChave("Proximo")) Then
				If Not supCreateRecordset("INSERT INTO ContadorRegistro (nrContador) VALUES (1)", Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Execute, glbPlataforma) Then
					GoTo Saida
				End If
				funProxChaveMovto = 1
				GoTo Saida
			End If

			'*** Atualiza o ContadorRegistro incrementando a ProximaChave ***
			If Not supCreateRecordset("UPDATE ContadorRegistro SET nrContador = " & snpProxChave("Proximo").Value + 1, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Execute, glbPlataforma) Then
				GoTo Saida
			End If

			funProxChaveMovto = snpProxChave("Proximo").Value + 1

Saida:  '*** Rotina de Saida ***
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	''' <summary>
	''' Gives the first pooled code that is still missing from ItemdeMaterial. When the pool runs
	''' dry it is rebuilt once with funMontaMtzCodDisponiveis(100) and the search restarts. A second
	''' failure returns 0.
	''' </summary>
	Private Function funProxCodigoLivre()

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Pega a Próxima Chave disponível
		'Parametros de Saida: Retorna a próxima chave
		'----------------------------------------------------------------------------------------------------------

		Dim contador As Short

		Try


			Dim tentativas As Short = 0
SaidaFunProxChave:
			funProxCodigoLivre = 0

			'pesquisa no vetor de chaves na memoria
			For contador = 1 To VB6ArrayMethods.UBound6(locMtzNrLivres, 1)

				If locMtzNrLivres(contador) = 0 Then
				Else
					' A code found in ItemdeMaterial since the pool was built is zeroed so it is
					' not tested again.
					If funProcuraItemMaterial(locMtzNrLivres(contador)) = "" Then
						funProxCodigoLivre = locMtzNrLivres(contador)
						GoTo Saida
					End If
					locMtzNrLivres(contador) = 0
				End If
			Next

			'Caso as chaves na memoria estejam esgotadas quando se tenta incrementadaMente uma chave de preferencia colocar um codigo aleatorio
			If tentativas = 0 Then
				tentativas = 1
				If funMontaMtzCodDisponiveis(100) Then
					GoTo SaidaFunProxChave
				End If
			Else
				funProxCodigoLivre = 0
			End If

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	Private Function ValidaCampos() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar a tela
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try

			' Order matters: the issue date is compared with the movement date, and the unit
			' lookup uses the movement date's year. Each validator handles its own message and
			' focus, and the first failure stops the chain with the result False.
			If Not ValidaCdAlmoxarifado() Then Exit Function
			If Not ValidaDtMovimento() Then Exit Function
			If Not ValidaDtEmissao() Then Exit Function
			If Not ValidaCdLocalReduzido() Then Exit Function
			If Not ValidaCdProjeto() Then Exit Function

			ValidaCampos = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	Private Function ValidaCdAlmoxarifado() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar o codigo do almoxarifado
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Verifica preenchimento do campo
			If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Function

			' Pending requisitions skip the inventory check, so a warehouse under inventory can
			' still be used for them.
			If Not glbinRequisicaoPendente Then
				If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
					supVoltaCampo(mskcdAlmoxarifado)
					Exit Function
				End If
			End If

			' Atribui e pesquisa descricao do almoxarifado
			lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

			'Verifica existência do almoxarifado
			If lbldsAlmoxarifado.Caption = "" Then
				supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Function
			End If

			' Verifica permissao de acesso ao almoxarifado
			If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
				supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Function
			End If


			'Verifica se o almoxarifado refere-se a uma transferencia
			If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
				supVoltaCampo(mskcdAlmoxarifado)
				Exit Function
			End If

			ValidaCdAlmoxarifado = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	Public Sub mskcdAlmoxarifado_Leave()
		Try

			If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
			If Not ValidaCdAlmoxarifado() Then Exit Sub

			' Once valid the warehouse is locked. Requisition lookups and the SQL in
			' txtnrRequisicao_Leave depend on it not changing, and sbbButtonBar_Limpa is what
			' unlocks it.
			mskcdAlmoxarifado.Enabled = False
			lbldsAlmoxarifado.Enabled = False
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Private Function ValidaCdLocalReduzido() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do setor
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			'Verifica preenchimento do campo
			If Not supCampoPreenchido(mskcdLocalReduzido) Then Exit Function

			'Atribui e pesquisa descricao do setor e ja valida existência na localizacao
			lbldsLocal.Caption = String.Empty
			' The unit lookup needs the movement date's year, so the movement date must already be
			' valid when this runs, as ValidaCampos arranges.
			If Not String.IsNullOrWhiteSpace(mskcdLocalReduzido.Text) Then
				locString = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(mskdtMovimento.FormattedText), "TODOS")
				If String.IsNullOrWhiteSpace(locString) Then
					supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation + vbOKOnly)
					supVoltaCampo(mskcdLocalReduzido)
					Exit Function
				End If
				' A result starting with "S" is refused as a synthetic unit, and only
				' non-synthetic units can request material.
				If Left(locString, 1) = "S" Then
					supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation + vbOKOnly)
					supVoltaCampo(mskcdLocalReduzido)
					Exit Function
				End If
				' The description is everything after the first space. Example: "A Setor Norte"
				' has 13 characters with the space at position 2, so Right keeps 11 characters,
				' "Setor Norte".
				lbldsLocal.Caption = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))
			End If

			ValidaCdLocalReduzido = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	Public Sub mskcdLocalReduzido_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar o codigo do setor
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try

			If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub
			If Not ValidaCdLocalReduzido() Then Exit Sub

			mskcdLocalReduzido.Enabled = False
			lbldsLocal.Enabled = False

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	''' <summary>
	''' Entering the material field clears the previous tank so it cannot carry over to a different
	''' material.
	''' </summary>
	Public Sub mskcdMaterial_Enter()
		Try

			mskCdTanqueCombustivel.Clear()
			lblDsTanqueCombustivel.Caption = ""

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub

	Private Function ValidaCamposMaterial() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar a tela de digitacao do material
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If Not ValidaCdMaterial() Then Exit Function
			' The tank is checked only when mskCdMaterial_Leave enabled the tank field, which
			' happens for fuel materials released for AF.
			If mskCdTanqueCombustivel.Enabled AndAlso Not ValidaCdTanqueCombustivel() Then Exit Function
			If Not ValidaQtdePedida() Then Exit Function

			ValidaCamposMaterial = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Private Function ValidaCdMaterial() As Boolean
		Dim nrProduto As String
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do produto
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Dim _builder As StringBuilder = New StringBuilder()
		Try


			' Verifica preenchimento do codigo
			If Not supCampoPreenchido(mskcdMaterial) Then Exit Function

			' Verifica tamanho e o conteudo do codigo
			If VB6Methods.Len6(mskcdMaterial.Text) > 6 OrElse Not VB6Methods.IsNumeric6(mskcdMaterial.Text) OrElse (mskcdMaterial.Text - Int(mskcdMaterial.Text)) <> 0 Then

				'Tratamento de nr Fabricante
				nrProduto = funProcuraCdMaterialFabrica(mskcdMaterial.Text)
				' The branch above runs when the text is longer than 6 characters, is not numeric
				' or has a fraction. The value is treated as a manufacturer number and swapped for
				' the internal code, so a 14-character code typed in the field ends up as the
				' material code.
				If Not String.IsNullOrWhiteSpace(nrProduto) Then
					mskcdMaterial.Text = nrProduto
				Else
					supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
					supVoltaCampo(mskcdMaterial)
					Exit Function
				End If

			End If

			'  Verifica existencia do codigo do produto
			lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), enuGrupoContasTipo.Despesa)

			' The description lookup doubles as the existence check, and an empty description
			' rejects the code.
			If String.IsNullOrWhiteSpace(lbldaMaterial.Caption) Then
				supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdMaterial)
				Exit Function
			End If

			' funVerificaMaterial shows its own message, so only the focus is handled here.
			If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
				supVoltaCampo(mskcdMaterial)
				Exit Function
			End If

			'Verifica se o material esta cadastrado no cadastro nacional do Sistema AF
			If Not funProcuraMaterialAF(mskcdMaterial.Text) Then
				supSMsgBox(String.Format("Material não cadastrado no {0}.", "GARMETIX AF"), vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdMaterial)
				Exit Function
			End If

			'Verifica se o material é exclusivo de outro órgão.
			_builder.Clear()
			' A material listed in ProdutoOrgao is exclusive. The second query then requires a row
			' for this requesting unit too, while a material without any ProdutoOrgao row passes.
			_builder.AppendLine("SELECT cdMaterial")
			_builder.AppendLine("  FROM ProdutoOrgao")
			_builder.AppendLine(" WHERE cdMaterial = {0}", funCodigoNumerico(mskcdMaterial.Text))

			If Not supCreateRecordset(_builder.ToString(), Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpProdutoOrgao) Then
				Exit Function
			End If

			Try


				' The first recordset is closed before the variable is reused for the second
				' query, and the Finally block then closes whichever one is current.
				If Not snpProdutoOrgao.EOF Then

					snpProdutoOrgao.Close()

					_builder.Clear()
					_builder.AppendLine("SELECT cdMaterial")
					_builder.AppendLine("  FROM ProdutoOrgao")
					_builder.AppendLine(" WHERE cdMaterial = {0}", funCodigoNumerico(mskcdMaterial.Text))
					_builder.AppendLine("   AND cdLocalReduzido = {0}", funCodigoNumerico(mskcdLocalReduzido.Text))

					If Not supCreateRecordset(_builder.ToString(), Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpProdutoOrgao) Then
						supVoltaCampo(mskcdMaterial)
						Exit Function
					End If

					If snpProdutoOrgao.EOF Then

						supSMsgBox("Material é exclusivo e não pode ser requisitado por este órgão.", vbExclamation + vbOKOnly)
						supVoltaCampo(mskcdMaterial)
						Exit Function

					End If

				End If

			Finally
				snpProdutoOrgao.Close()
			End Try

			' When an existing requisition is open in edit mode (Estorna enabled, no integration),
			' materials with expiry control cannot be changed.
			If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True And funProcurainVencimento(mskcdMaterial.Text) = True Then
				supSMsgBox("Material tem controle de vencimento. Não pode ser alterado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdMaterial)
				Exit Function
			End If

			ValidaCdMaterial = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Public Sub mskCdMaterial_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do produto
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Focus moving into the grid skips validation so a row can be picked without an error
			' about the half-typed material.
			If Not supValidaCampo(mskcdMaterial) Then Exit Sub

			If Me.Form.ActiveControl6 Is trgMaterial Then Exit Sub

			' An empty material field with rows already in the grid means data entry is finished.
			' Focus goes to the button bar only when Grava is available.
			If String.IsNullOrEmpty(mskcdMaterial.Text) And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
				If sbbButtonBar.Buttons("Grava").Enabled = True Then
					supVoltaCampo(sbbButtonBar)
				End If
				Exit Sub
			End If

			'Verifica se o material esta cadastrado
			If Not ValidaCdMaterial() Then Exit Sub

			' The field version of the physical-location flag is set here, while
			' txtqtdePedida_Leave reads the flag again into its own local variable.
			locControleLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)

			' With glbDtAnterior set, the balance shown is the one as of the movement date rather
			' than the current balance, and the same choice is made in ValidaQtdePedida.
			If glbDtAnterior <> 0 Then
				txtsldQuantidade.Text = VB6Methods.Format6(funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
			Else
				txtsldQuantidade.Text = VB6Methods.Format6(funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
			End If

			If Not glbinRequisicaoPendente Then 'Verificação de requisição pendente (localização pode ser recuperada da requisição pendente.)

				Dim inRecupera As Boolean = False

				' Locations are loaded once per material. If locMaterialLocalFisico already holds
				' the material, for example from a loaded requisition, the saved split is kept.
				If VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) > 0 Then
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
						If mskcdMaterial.Text = locMaterialLocalFisico(locIndice).cdMaterial Then
							inRecupera = True
						End If
					Next
				End If

				If inRecupera = False Then

					glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
					glbSQL &= " AND cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text)

					If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpSaldoLocalFisico) Then
						Exit Sub
					End If

					' Each saved location becomes an entry with its balance and a requested
					' quantity of zero, so the location dialog starts from the balances with
					' nothing allocated.
					Do While Not snpSaldoLocalFisico.EOF
						ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
						snpSaldoLocalFisico.MoveNext()

					Loop

				End If

			End If

			' Verificacao de controle individual para Sistema Destino AF
			If glbParInIntegradoAF Then

				' The product's AF material type is joined to read the individual-control flag and
				' the type code that marks fuel.
				glbSQL = "SELECT Produto.cdMaterial, Produto.inLiberaAF, TipoMaterial.inControleIndividual, TipoMaterial.cdTpMaterial "
				glbSQL &= " FROM Produto, TipoMaterial"
				glbSQL &= " WHERE Produto.cdTpMaterialAF = TipoMaterial.CdTpMaterial"
				glbSQL &= " AND Produto.CdMaterial=" & funCodigoNumerico(mskcdMaterial.Text)

				If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpAlimentaAF) Then
					Exit Sub
				End If

				' Individual control and fuel flags are read only for materials released for AF;
				' for other materials both flags are cleared.
				glfControleIndividual = False
				glfCombustivel = 0
				' InLiberaAF is read only when a row exists, so a product without an AF type keeps
				' both flags cleared.
				If Not snpAlimentaAF.EOF AndAlso snpAlimentaAF("InLiberaAF").Value Then
					glfControleIndividual = funControleIndividual(mskcdMaterial.Text)

					' Type 2 enables the tank field and sends the cursor there. glfCombustivel
					' then holds True, which the tank and capacity checks test.
					If snpAlimentaAF("CdTpMaterial").Value = 2 Then 'combustivel
						mskCdTanqueCombustivel.Enabled = True
						lblDsTanqueCombustivel.Enabled = True
						supVoltaCampo(mskCdTanqueCombustivel)
						glfCombustivel = True
					Else
						'não funciona no Web
						If supAmbienteDesktop() Then
							' On desktop the disable is queued with BeginInvoke so it runs after
							' the current focus change. Elsewhere it runs straight away, which the
							' inline note says the web cannot do the other way.
							CObj(Me.Form).BeginInvoke(Sub()
														  'tratamento Simples
														  mskCdTanqueCombustivel.Enabled = False
													  End Sub)
						Else
							mskCdTanqueCombustivel.Enabled = False
						End If

						lblDsTanqueCombustivel.Enabled = False
						glfCombustivel = 0
					End If

				End If
				snpAlimentaAF.Close()

			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Private Function ValidaCdProjeto() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do projeto
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			'Verifica preenchimento do campo
			If Not supNumericoPreenchido(mskcdProjeto, True) Then Exit Function

			' The description lookup also checks existence, and a blank description rejects the
			' project.
			lbldsProjeto.Caption = funProcuraDsProjeto(mskcdProjeto.Text)

			If String.IsNullOrWhiteSpace(lbldsProjeto.Caption) Then
				supSMsgBox("Projeto não cadastrado.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskcdProjeto)
				Exit Function
			End If

			ValidaCdProjeto = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Public Sub mskcdProjeto_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do projeto
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If Not supValidaCampo(mskcdProjeto) Then Exit Sub
			If Not ValidaCdProjeto() Then Exit Sub

			mskcdProjeto.Enabled = False
			lbldsProjeto.Enabled = False
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Private Function ValidaCdTanqueCombustivel() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do tanque de combustivel
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Verifica se o material selecionado é combustivel
			If Not glfCombustivel = True Then Exit Function

			' Verifica preenchimento do codigo
			If Not supCampoPreenchido(mskCdTanqueCombustivel) Then Exit Function

			'  Verifica existencia do codigo do tanque cadastrado
			lblDsTanqueCombustivel.Caption = funProcuraTanqueCombustivel(mskCdTanqueCombustivel.Text, glfCapacidadeTanque, glfSaldoTanque, glfMaterialTanque)

			' The tank lookup fills capacity, balance and tank material by reference. The check
			' returns False without a message when the material is not fuel.
			If String.IsNullOrWhiteSpace(lblDsTanqueCombustivel.Caption) Then
				supSMsgBox(String.Format("Tanque de Combustível não cadastrado no {0}.", "GARMETIX AF"), vbExclamation + vbOKOnly)
				supVoltaCampo(mskCdTanqueCombustivel)
				Exit Function
			End If

			' The tank must hold the same material as the requisition line, and its material code
			' is compared with the typed text.
			If glfMaterialTanque <> mskcdMaterial.Text Then
				supSMsgBox(String.Format("Combustível não está neste Tanque no {0}.", "GARMETIX AF"), vbExclamation + vbOKOnly)
				supVoltaCampo(mskCdTanqueCombustivel)
				Exit Function
			End If

			ValidaCdTanqueCombustivel = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Public Sub mskCdTanqueCombustivel_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o codigo do tanque de combustivel
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If Not supValidaCampo(mskCdTanqueCombustivel) Then Exit Sub

			' The result is not used, since ValidaCamposMaterial checks the tank again before the
			' item is accepted.
			ValidaCdTanqueCombustivel()


		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Sub
	Public Sub mskdtEmissao_Enter()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Atribuir a mesma data de movimento se nao esta preenchido
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Without a warehouse there is no movement date to copy. Otherwise an empty issue date
			' defaults to the movement date.
			If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

			' Atribui a mesma data de movimento se nao esta preenchido
			If String.IsNullOrEmpty(mskdtEmissao.Text) Then
				mskdtEmissao.Text = mskdtMovimento.Text
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Private Function ValidaDtEmissao() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar a data do documento
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Verifica validade
			If Not supCampoPreenchido(mskdtEmissao) Then Exit Function
			' supValidaData also receives locData, shared with the movement-date checks.
			If Not supValidaData(mskdtEmissao, locData) Then Exit Function

			'data de emissão não pode ser maior que a data do movimento
			If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
				' DateDiff counts days from the issue date to the movement date, so a negative
				' result means the issue date is later. Example: issued on day 10, moved on day 8
				' gives -2 and is refused, while the same day gives 0 and is accepted.
				supSMsgBox("Data de Emissão não pode ser maior que a Data de Movimento.", vbExclamation + vbOKOnly)
				supVoltaCampo(mskdtEmissao)
				Exit Function
			End If

			ValidaDtEmissao = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Public Sub mskdtEmissao_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar o campo de data de Emissão
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub
			If Not supValidaCampo(mskdtEmissao) Then Exit Sub

			' The movement date must be filled and valid before the issue date can be compared
			' with it. Otherwise the issue date is left unlocked.
			If Not (supCampoPreenchido(mskdtMovimento)) OrElse Not supValidaData(mskdtMovimento, locData) Then
				Exit Sub
			End If

			If Not ValidaDtEmissao() Then
				Exit Sub
			End If

			mskdtEmissao.Enabled = False
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub mskdtMovimento_Enter()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Buscar a data de movimento do almoxarifado
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

			' Each entry reloads the warehouse's movement date, overwriting whatever was typed
			' before.
			mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Private Function ValidaDtMovimento() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		'Objetivo: Validar a data do movimento
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			'Verifica preenchimento do campo
			If Not supCampoPreenchido(mskdtMovimento) Then Exit Function
			' Ranges are checked in order: a valid date, not later than the system date, then
			' funVerificaDtMovimento for this warehouse.
			If Not supValidaData(mskdtMovimento, locData) Then Exit Function

			'data do movimento nao pode ser maior que a data do sistema
			If funDataMaior(mskdtMovimento) Then Exit Function

			If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText)) Then
				supVoltaCampo(mskdtMovimento)
				Exit Function
			End If

			ValidaDtMovimento = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function
	Public Sub mskdtMovimento_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar o campo de data
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub
			If Not supValidaCampo(mskdtMovimento) Then Exit Sub
			If Not ValidaDtMovimento() Then Exit Sub


			mskdtMovimento.Enabled = False
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub

	Public Sub trgMaterial_DblClick()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Atribuir as informacoes da linha selecionada
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Row 0 has no item behind it, since locMaterial starts at slot 1.
			If trgMaterial.RowIndex = 0 Then Exit Sub

			mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
			lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
			txtqtdePedida.Text = locMaterial(trgMaterial.RowIndex).qtdePedida
			' The tank code is loaded only while the current material is fuel.
			If Not glfCombustivel = 0 Then
				mskCdTanqueCombustivel.Text = locMaterial(trgMaterial.RowIndex).cdTanqueCombustivel
			End If
			supVoltaCampo(mskcdMaterial)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' TAB's: -    BUTTONS: -
		' Objetivo: Carrega os dados na grid
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' Row maps straight to the locMaterial slot. Column 4 uses the "#" format so a zero
			' tank code shows as blank.
			Select Case col
				Case 1
					Value = VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
				Case 2
					Value = locMaterial(Row).nmMaterial
				Case 3
					Value = VB6Methods.Format6(locMaterial(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.GRID), 0, 0)
				Case 4
					Value = VB6Methods.Format6(locMaterial(Row).cdTanqueCombustivel, "#", 0, 0)
			End Select

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Tratar o delete de itens na grid e atribuir dados da linha na tela
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Try


			' On Delete, the row's lot entries are blanked in place rather than
			' removed, so UBound of locMaterialVencimento does not shrink. The material is
			' recorded once in locMaterialDeletado together with its nrLancamento.
			If KeyCode = vbKeyDelete And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then

				If VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0 Then
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
						If CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) = locMaterialVencimento(locIndice).cdMaterial Then
							locMaterialVencimento(locIndice).cdMaterial = Nothing
							locMaterialVencimento(locIndice).lote = ""
							locMaterialVencimento(locIndice).dtValidade = ""
							locMaterialVencimento(locIndice).qtdeMaterial = ""
						End If
					Next
				End If

				If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
						If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
							GoTo RecalculaGrid
						End If
					Next
				End If
				VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
				locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
				locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).nrLancamento = locMaterial(trgMaterial.RowIndex).nrLancamento
RecalculaGrid:
				'Move os itens abaixo do item deletado, para cima na matriz, reordenando-a'
				locMaterial(trgMaterial.RowIndex).cdMaterial = ""
				locMaterial(trgMaterial.RowIndex).nmMaterial = ""
				locMaterial(trgMaterial.RowIndex).qtdePedida = ""
				' Rows below the deleted one are cloned one place up and the array shrinks by one.
				' Example: with 4 rows, deleting row 2 copies rows 3 and 4 into 2 and 3, then
				' UBound becomes 3.
				For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
					locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
				Next
				' The grid row count follows the new UBound, so Fetch never reads the removed
				' slot.
				VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)

				'Remove a ultima linha da grid'
				trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)

				'Refaz a grid'
				For locIndice = 1 To trgMaterial.Rows
					trgMaterial.Refresh(locIndice)
				Next

				'Deleta as informacoes dos objetos de texto, atribui foco ao material, caso apresente erro, nao permite excluir'
				trgMaterial.RowIndex = trgMaterial.Rows
				mskcdMaterial.Clear()
				lbldaMaterial.Caption = ""
				txtqtdePedida.Clear()
				supVoltaCampo(mskcdMaterial)
			ElseIf KeyCode = vbKeyReturn Then
				' Enter loads the selected row into the edit fields the same way a double-click
				' does, but without the tank code.
				mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
				lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
				txtqtdePedida.Text = locMaterial(trgMaterial.RowIndex).qtdePedida
				supVoltaCampo(mskcdMaterial)
			End If

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	Public Sub txtnrRequisicao_Leave()
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Validar o NUMERO DE CONSUMO
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Dim J As Short
		Dim resultrecebimento As Short

		Try


			If Not supValidaCampo(txtnrRequisicao) Then Exit Sub
			If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

			' Unless numbering is general, a bare number gets the movement year appended. Example:
			' "15" typed with a movement year of Y becomes "15/Y". Text that already has a slash
			' is left alone.
			If Not glbinRequisicaoGeral And Val(txtnrRequisicao.Text) > 0 Then
				If InStr(txtnrRequisicao.Text, "/") = 0 Then
					txtnrRequisicao.Text &= "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
				End If
			End If

			glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
			' Double quotes in the typed number are doubled so the value stays inside the quoted
			' literal.
			glbSQL &= " AND nrRequisicao = """ & Replace(txtnrRequisicao.Text, """", """""") & """"

			If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, SnpRequisicao) Then
				Exit Sub
			End If

			If Not SnpRequisicao.EOF Then
				' idOrigem 1 marks a requisition owned by another system. It is refused outright
				' and the form is cleared.
				If SnpRequisicao("idOrigem").Value = 1 Then
					supSMsgBox("Alteração não permitida." & vbCr & String.Format("Esta requisição é de responsabilidade do {0} SP.", "GARMETIX"), vbExclamation + vbOKOnly)
					SnpRequisicao.Close()
					sbbButtonBar_Limpa()
					Exit Sub
				ElseIf SnpRequisicao("inAplicacao").Value = "I" Then
					supSMsgBox("A Requisição se destina a Aplicação Imediata." & vbCr & "A alteração ou exclusão não são permitidas.", vbExclamation + vbOKOnly)
					resultrecebimento = -1
				End If

				' Operation 3 rows with this requisition number count as a return against it.
				glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
				glbSQL &= " AND cdOperacao = 3"
				glbSQL &= " AND nrRequisicao = """ & Replace(txtnrRequisicao.Text, """", """""") & """"

				If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpxRef) Then
					Exit Sub
				End If

				If Not snpxRef.EOF Then
					supSMsgBox("Existe devolução para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation + vbOKOnly)
					resultrecebimento = -1
				End If
				snpxRef.Close()

				' This query quotes with single quotes, so single quotes are doubled instead of
				' double quotes.
				glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
				glbSQL &= " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"

				If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpxRef) Then
					Exit Sub
				End If

				If Not snpxRef.EOF Then
					supSMsgBox("Existe pedido de compra para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation + vbOKOnly)
					resultrecebimento = -1
				End If
				snpxRef.Close()

				If glbParInIntegradoAF Then
					'Verifica se a requisição pertence ao Sistema AF
					If Not funSistemaDestinoReciboEntrega("AF", txtnrRequisicao.Text, mskcdAlmoxarifado.Text) Then
						supSMsgBox(String.Format("Esta requisição se destina ao Sistema {0}.", "GARMETIX CM") & vbCrLf & "Utilize a opção Digitação de Requisições\Requisição de Material de Consumo.", vbExclamation + vbOKOnly)
						SnpRequisicao.Close()
						supLimpaForm(Me.Form)
						Exit Sub
					End If
				End If


				' 0 means no blocking condition was found. The user must confirm and Estorna is
				' offered; in every case each edit field is then locked so only printing and, when
				' allowed, Estorna remain.
				If resultrecebimento = 0 Then
					If supFMsgBox("Requisição já cadastrada, não sendo permitida sua alteração. " & vbCr & "Deseja continuar?", vbQuestion + vbYesNo) <> vbYes Then
						SnpRequisicao.Close()
						supLimpaForm(Me.Form)
						Exit Sub
					End If
					sbbButtonBar.Buttons("Grava").Enabled = False
					sbbButtonBar.Buttons("Estorna").Enabled = True
					supVoltaCampo(sbbButtonBar)
				End If
				sbbButtonBar.Buttons("Imprime").Enabled = True
				mskcdProjeto.Enabled = False
				lbldsProjeto.Enabled = False
				mskcdLocalReduzido.Enabled = False
				lbldsLocal.Enabled = False
				mskdtMovimento.Enabled = False
				mskcdMaterial.Enabled = False
				lbldaMaterial.Enabled = False
				mskCdTanqueCombustivel.Enabled = False
				lblDsTanqueCombustivel.Enabled = False
				txtqtdePedida.Enabled = False
				trgMaterial.Enabled = False
				txtnrRequisicao.Enabled = False
				mskdtEmissao.Enabled = False

				sbbButtonBar.Buttons("Grava").Enabled = False
				' Estorna follows resultrecebimento, so any blocking condition leaves only Imprime
				' enabled.
				sbbButtonBar.Buttons("Estorna").Enabled = (resultrecebimento = 0)
				sbbButtonBar.Buttons("Imprime").Enabled = True

				'Requisição cadastrada, atribuir as variaveis
				sbbButtonBar.Buttons("Imprime").Enabled = True
				mskcdProjeto.Text = SnpRequisicao("cdProjeto").Value
				lbldsProjeto.Caption = funProcuraDsProjeto(mskcdProjeto.Text)
				mskcdLocalReduzido.Text = SnpRequisicao("cdLocalReduzido").Value
				locString = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(SnpRequisicao("dtMovimento").Value), "TODOS")
				lbldsLocal.Caption = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))
				mskdtMovimento.Text = SnpRequisicao("dtMovimento").Value

				' Without glbDtAnterior the stored movement date must still pass
				' funVerificaDtMovimento. Otherwise the loaded requisition is dropped.
				If Not glbDtAnterior Then
					If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, VB6Methods.CDate6(SnpRequisicao("dtMovimento").Value)) Then
						supLimpaForm(Me.Form)
						Exit Sub
					End If
				End If


				mskdtEmissao.Text = SnpRequisicao("dtRequisicao").Value
				SnpRequisicao.Close()

				'Requisição cadastrada, Movimento

				glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
				' Operations 1 and 2 with a blank nrRecibo are the item movements of this
				' requisition. In the non-pending path this recordset stays open for FindFirst in
				' txtqtdePedida_Leave.
				glbSQL &= " AND (cdOperacao = 1 or cdOperacao = 2)"
				glbSQL &= " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
				glbSQL &= " AND nrRecibo = ' '"

				If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimento) Then
					Exit Sub
				End If
				' locIndice follows the slot appended to locMaterial on each row, which holds as
				' long as locMaterial was empty on entry.
				locIndice = 0
				J = 0
				ReDim locMaterialVencimento(0)
				Do While Not snpMovimento.EOF
					locIndice += 1
					' Each movement row becomes one grid row, and the grid is resized and
					' refreshed for every row read.
					VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
					locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
					locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, enuGrupoContasTipo.Despesa)
					locMaterial(locIndice).qtdePedida = snpMovimento("qtdeRequisitada").Value
					locMaterial(locIndice).cdTanqueCombustivel = snpMovimento("CdTqCombustivel").Value
					locMaterial(locIndice).qtdePedida = snpMovimento("qtdeRequisitada").Value
					trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
					trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
					trgMaterial.Refresh()

					If Not glbinRequisicaoPendente Then 'Verificação de requisição pendente (localização pode ser recuperada da requisição pendente.)

						'Busca os dados do movimento para carregar o vetor de local fisico'
						glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
						glbSQL &= " AND cdMaterial = " & snpMovimento("cdMaterial").Value
						glbSQL &= " AND nrLancamento = " & snpMovimento("nrLancamento").Value

						If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
							Exit Sub
						End If

						' J counts location entries across all materials of the requisition, so
						' each material's entries follow the previous one's.
						Do While Not snpMovimentoLocalFisico.EOF
							J += 1
							ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
							locMaterialLocalFisico(J).cdAlmoxarifado = mskcdAlmoxarifado.Text
							locMaterialLocalFisico(J).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
							locMaterialLocalFisico(J).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
							locMaterialLocalFisico(J).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
							locMaterialLocalFisico(J).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
							locMaterialLocalFisico(J).sldQuantidade = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico("cdAlmoxarifado").Value, snpMovimentoLocalFisico("cdMaterial").Value, snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
							locMaterialLocalFisico(J).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

							snpMovimentoLocalFisico.MoveNext()
						Loop
						snpMovimentoLocalFisico.Close()

						'Busca os dados do movimento para carregar o vetor de vencimento'
						locnrLancamento = snpMovimento("nrLancamento").Value

						' The lot rows for this movement line are matched through nrLancamento and
						' appended after any lots already loaded.
						glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
						glbSQL &= " AND cdMaterial = " & snpMovimento("cdMaterial").Value
						glbSQL &= " AND nrLancamento = " & locnrLancamento

						If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoVencimento) Then
							supVoltaCampo(txtqtdePedida)
							Exit Sub
						End If

						Dim locCont As Short
						If Not snpMovimentoVencimento.EOF Then
							' locCont starts at the current upper bound so new lots are written to
							' the freshly added slots.
							locCont = VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
							Do While Not snpMovimentoVencimento.EOF
								locCont = locCont + 1
								ReDim Preserve locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1)
								locMaterialVencimento(locCont).lote = snpMovimentoVencimento("nrLote").Value
								locMaterialVencimento(locCont).dtValidade = snpMovimentoVencimento("dtValidade").Value
								locMaterialVencimento(locCont).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
								locMaterialVencimento(locCont).cdMaterial = snpMovimentoVencimento("cdMaterial").Value
								locMaterialVencimento(locCont).cdAlmoxarifado = snpMovimentoVencimento("cdAlmoxarifado").Value
								snpMovimentoVencimento.MoveNext()
							Loop
						End If
						snpMovimentoVencimento.Close()

					End If

					snpMovimento.MoveNext()

				Loop
				trgMaterial.Refresh()
				'Requisição pendente
				If glbinRequisicaoPendente Then
					' For pending requisitions the items are read again, this time without the
					' nrRecibo filter, only to test whether anything has been supplied.
					glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
					glbSQL &= " AND (cdOperacao = 1 or cdOperacao = 2)"
					glbSQL &= " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
					If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimento) Then
						Exit Sub
					End If
					' verificação de entrada para requisição pendente
					locEntrega = 0
					Do While Not snpMovimento.EOF
						' Once True, locEntrega stays True. Example: supplied quantities 0, 3, 0
						' give False, True, True, so any partly served item locks the requisition.
						If snpMovimento("qtdeFornecida").Value > 0 Or locEntrega = True Then
							locEntrega = True
						Else
							locEntrega = False
						End If
						snpMovimento.MoveNext()
					Loop
					snpMovimento.Close()
					' A requisition already served in whole or in part is locked for printing
					' only.
					If locEntrega = True Then
						supSMsgBox("Requisição já foi atendida no todo ou em parte." & vbCr & "Só pode ser impressa.", vbExclamation + vbOKOnly)
						sbbButtonBar.Buttons("Imprime").Enabled = True
						sbbButtonBar.Buttons("Grava").Enabled = False
						sbbButtonBar.Buttons("Estorna").Enabled = False
						mskcdMaterial.Enabled = False
						txtqtdePedida.Enabled = False
						mskcdAlmoxarifado.Enabled = False
						mskdtMovimento.Enabled = False
						txtnrRequisicao.Enabled = False
						mskdtEmissao.Enabled = False
						picResto.Enabled = False
						trgMaterial.Enabled = False
						trgMaterial.Refresh()
						Exit Sub
					End If
				End If 'fim do tratamento de requisição pendente
				' Pending UI work is processed before the form is prepared for item entry.
				VB6Methods.DoEvents6()
			Else

				'NrRequisicao não cadastrada, validar o numero do consumo
				If Not funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then
					' A new number must pass the numbering-per-year rule before item entry opens.
					supVoltaCampo(txtnrRequisicao)
					Exit Sub
				End If

			End If

			' Atribui as informações iniciais da digitação do material
			txtnrRequisicao.Enabled = False
			' The item area opens for both new and loaded requisitions, and integration is decided
			' from the year of the movement date.
			picResto.Enabled = True
			mskCdTanqueCombustivel.Enabled = False
			txtsldQuantidade.Enabled = False
			glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(mskdtMovimento.Text))
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub

	Private Function ValidaQtdePedida() As Boolean
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		' Objetivo: Verificar se o valor digitado na quantidade pedida do material possui saldo suficiente no movimento
		'-------------------------------------------------------------------------------------------------------------------------------------------------
		Dim locCont As Short 'Contador para verificar se o material que esta sendo incluido esta duplicado, ou seja, a mesma requisicao demandando dois itens iguais
		Dim locQtdeNaLista As Decimal 'Quantidade do material duplicado que esta sendo requisitado

		Try


			'datado
			If Not supNumericoPreenchido(txtqtdePedida, False) Then Exit Function 'verifica campo preenchido

			If glbParInIntegradoAF Then
				' With individual control the quantity must be whole. Example: 3 passes, while 2.5
				' leaves a nonzero difference after CShort and is refused.
				If glfControleIndividual AndAlso (TryParseDecimal(txtqtdePedida.Text, 0) - CShort(txtqtdePedida.Text)) <> 0 Then
					supSMsgBox(String.Format("O Material possui controle individual no {0}. A quantidade informada deve ser um valor inteiro.", "GARMETIX AF"), vbExclamation + vbOKOnly)
					supVoltaCampo(txtqtdePedida)
					Exit Function
				End If
			End If

			'Verifica se na requisicao ja existe esta requisicao, e atribui a quantidade igual a variavel'
			locQtdeNaLista = 0

			' Pending requisitions skip the balance check entirely.
			If glbinRequisicaoPendente = False Then
				' In edit mode the quantity this material already has on the requisition is added
				' back to the balance, because it was taken from stock earlier.
				If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
						If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
							locQtdeNaLista = locMaterial(locIndice).qtdePedida
						End If
					Next
				End If

				'datado
				If glbDtAnterior <> 0 Then
					' A request is refused only when it exceeds the balance plus the quantity
					' already listed. Example: balance 10 and 4 listed, so 14 is accepted and 15
					' is refused.
					If CDec(TryParseDecimal(txtqtdePedida.Text, 0)) - (locQtdeNaLista + (funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText), 0))) > 0 Then
						supSMsgBox("Não há saldo suficiente para a entrega.", vbExclamation + vbOKOnly)
						supVoltaCampo(txtqtdePedida)
						Exit Function
					End If
				Else
					If CDec(TryParseDecimal(txtqtdePedida.Text, 0)) - (locQtdeNaLista + (funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text))) > 0 Then
						supSMsgBox("Não há saldo suficiente para a entrega.", vbExclamation + vbOKOnly)
						supVoltaCampo(txtqtdePedida)
						Exit Function
					End If
				End If
			End If


			ValidaQtdePedida = True
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Function
	Public Sub txtqtdePedida_Leave()
		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Validar o campo da Quantidade
		'----------------------------------------------------------------------------------------------------------
		Dim locIndice As Short
		Dim locIndice1 As Short
		Dim locControleLocalFisico As Short
		Dim locControleVencimento As Short
		Try

			' All item checks (material, tank, quantity) run again here, because this is where the
			' item is committed to the grid.
			If Not supValidaCampo(txtqtdePedida) Then Exit Sub

			If Not ValidaCamposMaterial() Then Exit Sub


			' Local variables hide the class fields with the same names, so loops in this method
			' leave the shared locIndice alone.
			locControleLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)
			locControleVencimento = funProcurainVencimento(mskcdMaterial.Text)

			If glbinRequisicaoPendente = False Then

				If locControleVencimento Then

					' Mode 1 prepares locLoteLocal for this material before the lot dialog. Mode 0
					' is called afterwards.
					If Not funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

					ReDim glbLoteMaterial(0)


					' This material's lots are moved into glbLoteMaterial for the dialog and
					' blanked in locMaterialVencimento. The dialog's result is appended again
					' below, so lots are not duplicated.
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
						If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then
							ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
							glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
							glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
							glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial
							locMaterialVencimento(locIndice).cdMaterial = Nothing
							locMaterialVencimento(locIndice).lote = ""
							locMaterialVencimento(locIndice).dtValidade = ""
							locMaterialVencimento(locIndice).qtdeMaterial = ""
						End If
					Next

					' In edit mode with no lots in memory, the saved lots are read back through
					' the movement's nrLancamento so the dialog starts from what was recorded.
					If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then

						If VB6ArrayMethods.UBound6(glbLoteMaterial, 1) = 0 Then

							' FindFirst relies on snpMovimento still being open from
							' txtnrRequisicao_Leave.
							snpMovimento.FindFirst(" cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text))

							If Not snpMovimento.NoMatch Then
								locnrLancamento = snpMovimento("nrLancamento").Value

								glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
								glbSQL &= " AND cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text)
								glbSQL &= " AND nrLancamento = " & locnrLancamento

								If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoVencimento) Then
									Exit Sub
								End If

								If Not snpMovimentoVencimento.EOF Then
									ReDim glbLoteMaterial(0)
									locIndice = 0
									Do While Not snpMovimentoVencimento.EOF
										locIndice = locIndice + 1
										ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
										glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
										glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
										glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
										glbLoteMaterial(locIndice).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value
										snpMovimentoVencimento.MoveNext()
									Loop
									snpMovimentoVencimento.Close()
								End If

								' The row is flagged Refazer so its saved movement is rebuilt.
								For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
									If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
										locMaterial(locIndice).Refazer = True
									End If
								Next
							End If

							If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

						End If

					End If

					' The dialog parameters are built as warehouse@material followed by five zero
					' fields, joined with "@".
					glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0

					glbdtMovimento = mskdtMovimento.FormattedText

					' A cancelled or failed lot dialog leaves the item uncommitted and sends the
					' cursor back to the quantity.
					If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, txtqtdePedida.Text, locControleLocalFisico, True) Then
						supVoltaCampo(txtqtdePedida)
						Exit Sub
					End If

					If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

					' The lots returned by the dialog in glbLoteMaterial are copied back under
					' this warehouse and material.
					For locIndice = 1 To VB6ArrayMethods.UBound6(glbLoteMaterial, 1)
						ReDim Preserve locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1)
						locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
						locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text
						locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
						locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
						locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
					Next
				End If

				'datado

				If locControleLocalFisico Then

					' The location entries follow the same pattern: they are moved into
					' glbLocalFisico for the dialog and blanked in locMaterialLocalFisico.
					ReDim glbLocalFisico(0)
					For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
						If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
							ReDim Preserve glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1) + 1)
							glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
							glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
							glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
							glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade
							glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior
							locMaterialLocalFisico(locIndice).cdMaterial = 0
							locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
							locMaterialLocalFisico(locIndice).dsLocalFisico = ""
							locMaterialLocalFisico(locIndice).qtdeMaterial = ""
							locMaterialLocalFisico(locIndice).sldQuantidade = ""
							locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
						End If
					Next

					If locControleLocalFisico And locControleVencimento Then

						' When a material has both lot and location control, locations come from
						' the lot-location matrix and no location dialog is shown.
						If Not funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, glbLoteLocal, glbLocalFisico) Then Exit Sub

					Else
						Dim frmLocalFisico As clrDigitacaoLocalFisico
						' The location dialog opens in change mode for an existing requisition and
						' in exit mode otherwise, with the requested quantity preset.
						frmLocalFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

						glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0
						If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then
							frmLocalFisico.txtTipo.Text = "ALTERAMATERIAL"
						Else
							frmLocalFisico.txtTipo.Text = "SAIDA"
						End If
						frmLocalFisico.QtdeMaterial = CDec(txtqtdePedida.Text)

						If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then

							' In edit mode with no locations in memory, the saved location split
							' is reloaded from MovimentoLocalFisico for this line.
							If VB6ArrayMethods.UBound6(glbLocalFisico, 1) = 0 Then

								snpMovimento.FindFirst(" cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text))

								If Not snpMovimento.NoMatch Then
									locnrLancamento = snpMovimento("nrLancamento").Value

									glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
									glbSQL &= " AND cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text)
									glbSQL &= " AND nrLancamento = " & locnrLancamento

									If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
										Exit Sub
									End If

									If Not snpMovimentoLocalFisico.EOF Then
										ReDim glbLocalFisico(0)
										locIndice = 0
										Do While Not snpMovimentoLocalFisico.EOF
											locIndice = locIndice + 1
											ReDim Preserve glbLocalFisico(VB6ArrayMethods.UBound6(glbLocalFisico, 1) + 1)
											glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
											glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
											glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
											glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
											glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
											snpMovimentoLocalFisico.MoveNext()
										Loop
										snpMovimentoLocalFisico.Close()
									End If
								End If
							End If
						End If


						' The modal dialog is expected to leave its result in glbLocalFisico, and
						' the parameter string is cleared afterwards.
						supAbreFormModal(frmLocalFisico, "", True)
						glbParametro = ""
					End If

					' Each chosen location is checked against later movements before it is stored.
					For locIndice = 1 To VB6ArrayMethods.UBound6(glbLocalFisico, 1)

						'Verifica se o material possui movimento Local Fisico FUTURO
						glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & funCodigoNumerico(mskcdAlmoxarifado.Text)
						glbSQL &= " AND cdMaterial = " & funCodigoNumerico(mskcdMaterial.Text)
						glbSQL &= " AND cdLocalFisicoReduzido = " & funCodigoNumerico(glbLocalFisico(locIndice).cdLocalFisicoReduzido)
						' The movement date is written as a #mm/dd/yyyy# literal so only rows
						' after this date are matched.
						glbSQL &= " AND dtMovimento >#" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
						glbSQL &= " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
						' A later row fails when its balance minus the net change (new minus
						' previous quantity) would drop below zero. Example: later balance 5, new
						' 8 and previous 2 give 5 - 6 = -1, so the item is refused.
						glbSQL &= " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior))) & ")) < 0"

						If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpxRef) Then
							Exit Sub
						End If

						If Not snpxRef.EOF Then
							supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & mskcdMaterial.Text & " - " & funProcuraDaProduto(mskcdMaterial.Text, enuGrupoContasTipo.Despesa) & vbCr & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " & funProcuraDsLocalFisico(snpxRef("cdLocalFisicoReduzido").Value) & vbCr & "ficaria negativo em " & VB6Methods.Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation + vbOKOnly)
							snpxRef.Close()
							supVoltaCampo(txtqtdePedida)
							Exit Sub
						End If
						snpxRef.Close()

						' Locations that pass are appended back to locMaterialLocalFisico with
						' their previous quantities kept.
						ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
						locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior

					Next

				Else

					' Without location control the material's default location takes the whole
					' quantity. An existing entry is updated in place, and the jump skips the
					' append below.
					For locIndice1 = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
						If locMaterialLocalFisico(locIndice1).cdMaterial = mskcdMaterial.Text Then
							locMaterialLocalFisico(locIndice1).cdAlmoxarifado = mskcdAlmoxarifado.Text
							locMaterialLocalFisico(locIndice1).cdMaterial = mskcdMaterial.Text
							locMaterialLocalFisico(locIndice1).cdLocalFisicoReduzido = Trim(VB6Methods.Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
							locMaterialLocalFisico(locIndice1).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(locIndice1).cdLocalFisicoReduzido)
							locMaterialLocalFisico(locIndice1).qtdeMaterial = VB6Methods.Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
							locMaterialLocalFisico(locIndice1).sldQuantidade = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(locIndice1).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
							locMaterialLocalFisico(locIndice1).qtdeMaterialAnterior = VB6Methods.Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
							GoTo ValidaCombustivel
						End If
					Next

					' Reached only when no entry for this material existed, so each material keeps
					' a single default-location entry.
					ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(VB6Methods.Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = VB6Methods.Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).sldQuantidade = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
					locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = VB6Methods.Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

				End If
			End If

' Pending requisitions jump straight to this label because the lot and location handling above is
' skipped for them.
ValidaCombustivel:
			'Caso seja combustivel, faz validacao
			If Not glfCombustivel = 0 Then
				' Refused when the request alone exceeds the capacity, or when the request plus
				' the tank's current balance does. Example: capacity 1000, balance 700. A request
				' of 400 gives 1100 and is refused; 300 gives exactly 1000 and is accepted. The
				' quantity is read with TryParseDecimal, as in ValidaQtdePedida.
				If TryParseDecimal(txtqtdePedida.Text, 0) > glfCapacidadeTanque Or (TryParseDecimal(txtqtdePedida.Text, 0)) + (glfSaldoTanque) > glfCapacidadeTanque Then
					glbSQL = "A quantidade de Combustível solicitada excede a capacidade do tanque!" & vbCr & vbCr
					glbSQL &= "Tanque: " & mskCdTanqueCombustivel.Text & "-" & lblDsTanqueCombustivel.Caption & vbCr
					glbSQL &= "Capacidade: " & VB6Methods.Format6(glfCapacidadeTanque, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0) & "    "
					glbSQL &= "Saldo atual: " & VB6Methods.Format6(glfSaldoTanque, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0) & vbCr & vbCr
					glbSQL &= "Solicitada:     " & VB6Methods.Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
					supSMsgBox(glbSQL, vbExclamation + vbOKOnly)
					supVoltaCampo(txtqtdePedida)
					Exit Sub
				End If
			End If

			' Verificar se existe o mesmo item de material na colecao, e substitui seus dados
			For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
				' An existing row for the material is replaced rather than duplicated. In edit
				' mode a changed quantity marks it Refazer.
				If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
					If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then
						' The comparison uses the decimal value, so "5" and "5.00" count as the
						' same quantity and the row is not marked.
						If CDec(txtqtdePedida.Text) <> locMaterial(locIndice).qtdePedida Then
							locMaterial(locIndice).Refazer = True
						End If
					End If
					locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
					locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
					If Not glfCombustivel = 0 Then
						locMaterial(locIndice).cdTanqueCombustivel = mskCdTanqueCombustivel.Text
					Else
						locMaterial(locIndice).cdTanqueCombustivel = 0
					End If
					trgMaterial.RowIndex = locIndice
					trgMaterial.Refresh(locIndice)
					supVoltaCampo(mskcdMaterial)
					GoTo Saida
				End If
			Next

			' Adiciona um elemento na matriz
			VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
			' After the search loop locIndice equals the old UBound + 1, which is the slot just
			' added. Example: with 3 rows the new item goes to slot 4.
			If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled = True Then
				locMaterial(locIndice).Refazer = True
			End If
			locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
			locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
			locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
			If Not glfCombustivel = 0 Then
				locMaterial(locIndice).cdTanqueCombustivel = mskCdTanqueCombustivel.Text
			Else
				locMaterial(locIndice).cdTanqueCombustivel = 0
			End If
			trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
			trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
			trgMaterial.Refresh()

' Grava becomes available only for new requisitions. In edit mode Estorna is the action, so Grava
' stays off.
Saida:
			' Inicializa as variaveis
			mskcdMaterial.Clear()
			lbldaMaterial.Caption = ""
			txtqtdePedida.Clear()
			txtsldQuantidade.Clear()
			If Not sbbButtonBar.Buttons("Estorna").Enabled = True Then
				sbbButtonBar.Buttons("Grava").Enabled = True
			End If
			mskCdTanqueCombustivel.Clear()
			lblDsTanqueCombustivel.Caption = ""

			mskCdTanqueCombustivel.Enabled = False
			lblDsTanqueCombustivel.Enabled = False
			supVoltaCampo(mskcdMaterial)

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try

	End Sub
	''' <summary>
	''' Fills the accounting engine with one entry per material using amount 0.01 and the movement
	''' date, then validates the accounts on a connection for that year. Only integrated,
	''' non-pending requisitions are checked; all others return True.
	''' </summary>
	Private Function funValidaContasLancamentoContabil(ByRef parMaterial() As typMaterialRequisicao, pardtMovimento As Date, parEstorno As Boolean, parMovimentoDeAnoAnterior As Boolean) As Boolean

		'----------------------------------------------------------------------------------------------------------
		'Objetivo: Validar a existencia de conta mascara no Sistema Destino
		'Parametros de Entrada: parMaterial ( Matriz de Material com os itens da Requisição)
		'Parametros de Saida: 
		'----------------------------------------------------------------------------------------------------------

		Dim cdUgAlmoxarifado As Integer = 0
		Dim dsClassificacao As String = ""
		Dim nrIndice As Integer
		Dim inDocumentoContabilizado As Boolean = False

		funValidaContasLancamentoContabil = False

		Try


			' Verificar o indicador sobre integracao com a contabilidade
			If glfIntegradoCP And Not glbinRequisicaoPendente Then

				'E INICIALIZADO A CLASSE PARA CARREGAR DINAMICAMENTE OS DADOS PARA AS SPS RESPETIVAS
				glfEngrenagemCM.InicializaLancamentos()

				' obtem codigo da unidade gestora
				cdUgAlmoxarifado = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem)

				' The check for an already accounted document is made only for estornos, and it
				' selects which entry code is used below.
				If parEstorno Then
					inDocumentoContabilizado = glfEngrenagemCM.funVerificaDocumentoContabilizado(mskcdAlmoxarifado.Text, txtnrRequisicao.Text, 1)
				End If

				' verifica contas de cada item
				For nrIndice = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)

					' obtem a classe do material
					dsClassificacao = funProcuraClassificacaoMaterial(parMaterial(nrIndice).cdMaterial)

					' A new requisition uses code 1. A previous-year estorno uses code 1 with
					' extra arguments, and an estorno of a document not yet accounted uses code 8.
					' An estorno of an accounted document from the current year adds no entry.
					If Not parEstorno Then

						glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, dsClassificacao, _
														 0.01D, pardtMovimento, cdUgAlmoxarifado)

					ElseIf parMovimentoDeAnoAnterior Then

						glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, dsClassificacao, _
														 0.01D, pardtMovimento, cdUgAlmoxarifado, "", "0", -1, 0, 1, 1)

					ElseIf Not inDocumentoContabilizado Then

						glfEngrenagemCM.InsereLancamento(8, mskcdAlmoxarifado.Text, dsClassificacao, _
														 0.01D, pardtMovimento, cdUgAlmoxarifado)
					End If

					' Backdated movements with later movements of the same material add codes 16
					' and 17 as well.
					If glbDtAnterior And funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, parMaterial(nrIndice).cdMaterial, pardtMovimento) Then

						glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, dsClassificacao, _
														 0.01D, pardtMovimento, cdUgAlmoxarifado)

						glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, dsClassificacao, _
														 0.01D, pardtMovimento, cdUgAlmoxarifado)

					End If

				Next

				' com conexao conforme exercicio do movimento
				glfEngrenagemCM.Conectar(Year(pardtMovimento))

				' valida as contas nessa conexao
				If Not glfEngrenagemCM.ValidaContasLancamentos Then
					' On failure the connection is closed before the engine's message is shown,
					' and the function returns False.
					glfEngrenagemCM.Desconectar()
					supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
					GoTo Saida
				End If

			End If

			' Reached both when validation passes and when integration does not apply.
			funValidaContasLancamentoContabil = True

Saida:  '*** Rotina de Saida ***

		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
		End Try
	End Function

	''' <summary>
	''' Turns a typed code into canonical integer text for SQL. Example: " 007 " gives "7" and "-3"
	''' gives "-3", while "1.5" or "abc" throw a FormatException, which the caller's Catch reports
	''' as an error message.
	''' </summary>
	Private Shared Function funCodigoNumerico(ByVal parTexto As String) As String
		Dim nrCodigo As Long
		If Not Long.TryParse(Trim(parTexto), System.Globalization.NumberStyles.AllowLeadingWhite Or System.Globalization.NumberStyles.AllowTrailingWhite Or System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, nrCodigo) Then
			Throw New FormatException("Código inválido: " & parTexto)
		End If
		' InvariantCulture keeps the output free of group separators, so the text is plain digits
		' with an optional sign.
		Return nrCodigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
	End Function

End Class
