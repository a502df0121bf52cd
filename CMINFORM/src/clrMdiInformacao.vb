' Opens the consultation, report and printing screens of an MDI window through one handler per
' menu item or button. Nearly every handler runs the same steps in order: supVerificaAutorizacao
' decides whether anything happens, then supLePermissoesFuncao and supLog run, and finally
' supAbreForm receives a lambda that shows the form. Errors are caught and shown through
' supSMsgBox(supRetornaErroTraduzido(Err)). Handlers pass a few shared values to the forms they
' open: the mnuMenu property, the global glbParametro, glbContextID and glbContextIDFuncao, and
' the Tag or text set on a form or holder just before Show. timDataHora_Timer runs separately from
' the menu and periodically sends a small query on non-SQL Server platforms.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum
Imports SULibrary
Imports CM.Comum
Imports VBLibrary
Imports SUControls

''' <summary>
''' Classe controladora do MDI de Informação
''' </summary>
Public Class clrMdiInformacao
	Inherits SUControlador

	''' <summary>
	''' Each table-print menu item owns one frmImprimeTabelas holder, created along with the
	''' controller. Its handler writes a table number into the holder's Tag just before Show.
	''' Because every item has its own field, one item's Tag never overwrites another's. The numbers
	''' match the Tags of the Consultar Cadastro handlers for the same table. Banco with 17 and
	''' Agencia with 18 have no matching consult handler in this class.
	''' </summary>
	Private frmImprimeTabelasAlmoxarifado As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasBairro As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasCategoria As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasBens As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasMaterial As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasObras As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasLocalFisico As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasLocalizacao As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasLogradouro As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasMovimentacao As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasMunicipio As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasPais As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasPosLogradouro As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasProjeto As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelaTpLogradouro As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelasUF As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelaUnidadeM As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelaBanco As New clsFormGenerico(Of frmImprimeTabelas)
	Private frmImprimeTabelaAgencia As New clsFormGenerico(Of frmImprimeTabelas)
	''' <summary>
	''' One frmRelatorioVariavel holder per report item. The handlers write these letters to
	''' glbParametro: A (mnuAcertoR_Click), N (mnuDevolucaoR_Click), D (mnuEntregaR_Click), P
	''' (mnuPedidoR_Click), E (mnuReciboR_Click), R (mnuRequisicaoR_Click), T
	''' (mnuTransferenciaR_Click) and O (mnuReeNotaRecebimento_Click). Each one writes its letter
	''' before calling supAbreForm.
	''' </summary>
	Private frmRelatorioVariavelDev As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelEntrega As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelPedido As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelRecibo As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelReq As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelTrans As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelAcerto As New clsFormGenerico(Of frmRelatorioVariavel)
	Private frmRelatorioVariavelReemissao As New clsFormGenerico(Of frmRelatorioVariavel)
	''' <summary>
	''' The annual and period balance variants go through these holders and reach the form through
	''' .Form. The monthly variant in mnuRBalancete_Click sets frmBalancete directly and has no
	''' holder.
	''' </summary>
	Private frmBalanceteAnual As New clsFormGenerico(Of frmBalancete)
	Private frmBalancetePeriodo As New clsFormGenerico(Of frmBalancete)
	''' <summary>
	''' Only mnuRInventarioAnual_Click uses this holder. mnuRInventario_Click calls
	''' frmInventarioMensal.Show directly instead of going through this field.
	''' </summary>
	Private frmInventarioAnual As New clsFormGenerico(Of frmInventarioMensal)

    ''' <summary>
    ''' The form goes straight to SUControlador. The field initializers above run right after
    ''' MyBase.New returns, so every holder exists before any handler can run.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The menu item the current click came from. Every handler except mnuCalculadora_Click and
    ''' timDataHora_Timer passes it to the authorization, permission, log or open helpers, and
    ''' several read its HelpContextID. The caller must set it to the clicked item before invoking a
    ''' handler.
    ''' </summary>
    Public Property mnuMenu As ISUMenu

#Region "Consultas"
    ''' <summary>
    ''' The extra parentheses around mnuMenu turn it into an expression. If supAbreForm takes its
    ''' parameter ByRef, no reassignment inside it can reach the property. The Show call sits in a
    ''' lambda, so supAbreForm decides whether and when frmConsultaMovimento appears.
    ''' </summary>
    Public Sub mnuConsultaMovimento_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm((mnuMenu), Sub()
                                       Call frmConsultaMovimento.Show()
                                   End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            ' A bare Catch takes every exception. Err holds the error, and supRetornaErroTraduzido
            ' builds the text passed to the message box.
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Same steps as the other consult items. On error, though, this is the only handler that
	''' passes False as a second argument to supRetornaErroTraduzido and shows the box with
	''' MsgBoxStyle.OkOnly.
	''' </summary>
	Public Sub mnuFichaMovimentacaoTCMCE_Click()
        Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub
            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call FrmFichaMovimentoTCMCE.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err, False), MsgBoxStyle.OkOnly)
        End Try
    End Sub

	''' <summary>
	''' This handler stores the item's HelpContextID in glbContextIDFuncao after logging. Because
	''' that happens before supAbreForm, the value is already in place when the lambda shows
	''' frmRelBaixaInservivel.
	''' </summary>
	Public Sub mnuRBaixaInservivel_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			glbContextIDFuncao = mnuMenu.HelpContextID
			supAbreForm((mnuMenu), Sub()
                                       Call frmRelBaixaInservivel.Show()
                                   End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			Call supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Every report handler here writes the same glbParametro global. Its value at any moment is
	''' whatever the most recently clicked report item wrote.
	''' </summary>
	Public Sub mnuReeNotaRecebimento_Click()
        Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            ' "O" is set before the form opens. mnuPedidoR_Click uses its own
            ' frmRelatorioVariavelPedido holder with "P".
            glbParametro = "O"
            Call supAbreForm(mnuMenu, Sub()
                                          frmRelatorioVariavelReemissao.Show()
                                      End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

	''' <summary>
	''' The configuration call runs inside the same lambda as Show, after it. A form opened by this
	''' item therefore always receives the Anual setting in the same step that shows it.
	''' </summary>
	Public Sub mnuRInventarioAnual_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     ' This item's own holder is configured as Anual after Show, as
                                     ' Form_Load sets Mensal. mnuRInventario_Click opens the default
                                     ' form without this call.
                                     Call frmInventarioAnual.Show()
                                     frmInventarioAnual.Form.Controlador.subConfiguraRelatorio(enuTipoRelatorioInventario.Anual)
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Like mnuRBaixaInservivel_Click, this handler writes glbContextIDFuncao between logging and
	''' opening. Here the name is qualified with [AS].Comum, and the form shown is
	''' frmRelSolicitaTransf.
	''' </summary>
	Public Sub mnuSolicitacaoTransf_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			[AS].Comum.glbContextIDFuncao = mnuMenu.HelpContextID
			supAbreForm((mnuMenu), Sub()
                                       Call frmRelSolicitaTransf.Show()
                                   End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' The authorization check runs before any error handler is active, so an exception inside
	''' supVerificaAutorizacao goes to the caller rather than to trata_Erro. After the gate, the
	''' HelpContextID goes to glbContextID rather than glbContextIDFuncao.
	''' </summary>
	Public Sub mnuTCEES_Configura_Click()
		If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

		' From here on, errors go to trata_Erro and are shown. A failure while setting context,
		' reading permissions, logging or calling subChamaConfiguraIAES is reported.
		On Error GoTo trata_Erro
		[AS].Comum.glbContextID = mnuMenu.HelpContextID
		supLePermissoesFuncao(mnuMenu)
		supLog(mnuMenu, "")
		subChamaConfiguraIAES()
		' Exit Sub keeps the normal path from falling through into trata_Erro and showing a
		' message when nothing failed.
		Exit Sub

trata_Erro:
		supSMsgBox(supRetornaErroTraduzido(Err))
	End Sub

	''' <summary>
	''' No form is opened through supAbreForm here. subChamaIAES is called directly once the
	''' context, permissions and log are done.
	''' </summary>
	Public Sub mnuTCEES_Geracao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			' Same glbContextID as the configuration item. Here errors are caught and shown
			' as well.
			[AS].Comum.glbContextID = mnuMenu.HelpContextID
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			subChamaIAES()

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Follows the glbContextIDFuncao variant of the pattern. The context is written after logging
	''' so it is set before frmRelatorioTCEROCM is shown.
	''' </summary>
	Public Sub mnuTCERO_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			[AS].Comum.glbContextIDFuncao = mnuMenu.HelpContextID
			supAbreForm((mnuMenu), Sub()
                                       Call frmRelatorioTCEROCM.Show()
                                   End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub
#End Region

	''' <summary>
	''' Button entry point that reuses mnuSobre_Click, including its authorization check against
	''' whatever mnuMenu currently holds. The inner handler catches its own errors, so this Catch
	''' only sees failures in the call itself.
	''' </summary>
	Public Sub cmdSobre_Click()
		Try

			Call mnuSobre_Click()

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try

	End Sub

	''' <summary>
	''' Button entry point that delegates to mnuVisualizacaoRelatorios_Click. The authorization, log
	''' and error display all happen there, against the current mnuMenu.
	''' </summary>
	Public Sub cmdVisualiza_Click()
		Try

			Call mnuVisualizacaoRelatorios_Click()

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try

	End Sub

#Region "Relatórios"
	''' <summary>
	''' glbParametro is written after logging and before supAbreForm. The lambda that shows
	''' frmRelatorioVariavelAcerto therefore runs with the new letter already in the global.
	''' </summary>
	Public Sub mnuAcertoR_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            glbParametro = "A"
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelAcerto.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

#End Region

	''' <summary>
	''' Starts the system calculator through supExecutaShell. This is the only menu handler here
	''' that never reads mnuMenu, so it skips authorization, permissions and logging.
	''' </summary>
	Public Sub mnuCalculadora_Click()
		' Objetivo: criar o menu calculadora 
		Dim vntRetorno As Short

		On Error GoTo trata_Erro

		' This replaces the handler set just above. A failing shell call no longer jumps to
		' trata_Erro: execution continues to the Err.Number test, which shows the file-not-found
		' message.
		On Error Resume Next

		' Clears any leftover error so the test after the call reflects only supExecutaShell.
		Err.Number = 0

		vntRetorno = supExecutaShell("CALC.EXE", 1)

		' Any nonzero error from the call is reported as CALC.EXE not being found, whatever the
		' real cause was.
		If Err.Number <> 0 Then
			supSMsgBox("O arquivo CALC.EXE não foi encontrado !", MsgBoxStyle.Exclamation)
		End If

		Exit Sub

trata_Erro:
		supSMsgBox(supRetornaErroTraduzido(Err))

	End Sub

#Region "Consultar Cadastro"
	''' <summary>
	''' Consult-table handlers build a new frmConsultaTabelas each time the lambda runs, so they
	''' hold no form field. The Tag string is the only thing that differs between them; "0" here
	''' matches the Tag mnuRAlmoxarifado_Click puts on its print holder. There is no Try block, so
	''' an exception from any step goes to the caller.
	''' </summary>
	Public Sub mnuCAlmoxarifado_Click()
		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "0"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Tag "1" is the same number mnuRBairro_Click writes on the Bairro print holder. Authorization
	''' failure simply skips the If body.
	''' </summary>
	Public Sub mnuCBairro_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "1"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Opens the dedicated frmConsultaBens with no Tag. mnuCCBens_Click instead opens the shared
	''' table form with "15".
	''' </summary>
	Public Sub mnuCBens_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaBens.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Shared table consult with Tag "2", the same value mnuRCategoria_Click uses for printing.
	''' </summary>
	Public Sub mnuCCategoria_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "2"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Tag "15", which mnuRCBens_Click also writes on frmImprimeTabelasBens.
	''' </summary>
	Public Sub mnuCCBens_Click()
		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "15"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Shared table form with Tag "3". mnuCMaterial_Click opens the separate frmConsultaMaterial
	''' screen instead.
	''' </summary>
	Public Sub mnuCCMaterial_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "3"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Tag "16" pairs with mnuRCObras_Click. mnuCObras_Click opens the separate frmConsultaObras.
	''' </summary>
	Public Sub mnuCCObras_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "16"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Standard authorized open of frmConsultaConsumoRequisitante. Errors are shown instead of
	''' being passed to the caller.
	''' </summary>
	Public Sub mnuCConsumoRequisitante_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaConsumoRequisitante.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Uses On Error instead of Try. The handler is already active before the authorization check,
	''' so, unlike mnuTCEES_Configura_Click, a failure there is also shown.
	''' </summary>
	Public Sub mnuCDevolucao_Click()
		On Error GoTo trata_Erro

		If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

		supLePermissoesFuncao(mnuMenu)
		supLog(mnuMenu, "")
        supAbreForm(mnuMenu, Sub()
                                 Call frmConsultaDevolucao.Show()
                             End Sub)
        ' Stops the successful path before it reaches trata_Erro.
        Exit Sub

		' =================================================
		' Trata o erro que ocorrer no bloco acima
trata_Erro:
		supSMsgBox(supRetornaErroTraduzido(Err))
		Exit Sub
		Resume
	End Sub

	''' <summary>
	''' Opens frmConsultaEstoqueMaximo. The report counterpart is mnuREstoqueMaximo_Click, which
	''' opens frmRelatorioEstoqueMaximo.
	''' </summary>
	Public Sub mnuCEstoqueMaximo_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaEstoqueMaximo.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaFasesProcesso after the standard gate, permission read and log.
	''' </summary>
	Public Sub mnuCFases_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaFasesProcesso.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Tag "4", also written by mnuRLocalFisico_Click on its print holder.
	''' </summary>
	Public Sub mnuCLocalFisico_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "4"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Tag "5", paired with mnuRLocalizacao_Click.
	''' </summary>
	Public Sub mnuCLocalizacao_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "5"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Tag "6", paired with mnuRLogradouro_Click.
	''' </summary>
	Public Sub mnuCLogradouro_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "6"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Dedicated frmConsultaMaterial screen, distinct from the shared table form that
	''' mnuCCMaterial_Click opens with Tag "3".
	''' </summary>
	Public Sub mnuCMaterial_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMaterial.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' This table consult, with Tag "8", sits inside Try, unlike the others of its kind. Its errors
	''' are shown in a message box instead of reaching the caller.
	''' </summary>
	Public Sub mnuCMotivoMovimentacao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "8"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Tag "9", the same number mnuRMunicipio_Click writes on frmImprimeTabelasMunicipio.
	''' </summary>
	Public Sub mnuCMunicipio_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "9"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Opens frmConsultaNotaCompra. The printed counterpart is mnuRNota_Click with
	''' frmRelatorioNotaCompra.
	''' </summary>
	Public Sub mnuCNota_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaNotaCompra.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens the dedicated frmConsultaObras rather than the shared table form.
	''' </summary>
	Public Sub mnuCObras_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaObras.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaFornecedor after the standard gate, permission read and log.
	''' </summary>
	Public Sub mnuConsultaFornecedor_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaFornecedor.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima        
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaMaterialFornecedor, while mnuConsultaMaterialFornecedor_Click opens
	''' frmConsultaFornecedorMaterial. Go by the Show call, not the handler name, to see which form
	''' a menu entry reaches.
	''' </summary>
	Public Sub mnuConsultaFornecedorMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMaterialFornecedor.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaFabricanteProduto. The sequence is the same as in the other consult items.
	''' </summary>
	Public Sub mnuConsultaFabricanteProduto_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaFabricanteProduto.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaHistoricoPreco. mnuRHistoricoPreco_Click is the matching printed report.
	''' </summary>
	Public Sub mnuConsultaHistoricoPreco_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaHistoricoPreco.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaMaterialAlmoxarifado after authorization, permission read and log.
	''' </summary>
	Public Sub mnuConsultaMaterialAlmoxarifado_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMaterialAlmoxarifado.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' The form shown is frmConsultaMaterialExclusivo1, with the trailing 1.
	''' </summary>
	Public Sub mnuConsultaMaterialExclusivo_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMaterialExclusivo1.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaFornecedorMaterial; see the note on mnuConsultaFornecedorMaterial_Click for
	''' the crossed form names.
	''' </summary>
	Public Sub mnuConsultaMaterialFornecedor_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaFornecedorMaterial.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try

	End Sub

	''' <summary>
	''' Opens frmConsultaMaterialVencimento. The printed side is mnuRMaterialVenc_Click.
	''' </summary>
	Public Sub mnuConsultaMaterialVencimento_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMaterialVencimento.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaMovimentoMaterial after the standard gate.
	''' </summary>
	Public Sub mnuConsultaMovimentoMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMovimentoMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaMovimentoRequisitante after the standard gate.
	''' </summary>
	Public Sub mnuConsultaMovimentoRequisitante_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaMovimentoRequisitante.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmConsultaRequisicao. The report counterparts are mnuRelRequisicao_Click and
    ''' mnuRelRequisiAgrupada_Click.
    ''' </summary>
    Public Sub mnuConsultaRequisicao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaRequisicao.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' The form shown is frmConsultaSaldoAlmoxarifado1, with the trailing 1.
	''' mnuRSAlmoxarifado_Click prints frmRelatorioSaldoAlmoxarifado.
	''' </summary>
	Public Sub mnuConsultaSaldoAlmoxarifado_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaSaldoAlmoxarifado1.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaSaldoMaterial. Printing goes through mnuRSMaterial_Click.
	''' </summary>
	Public Sub mnuConsultaSaldoMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaSaldoMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaSaldoVirtual. Printing goes through mnuRSVirtual_Click.
	''' </summary>
	Public Sub mnuConsultaSaldoVirtual_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaSaldoVirtual.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmConsultaSaldoLocalFisico. mnuRSaldoLocalFisico_Click is the report.
	''' </summary>
	Public Sub mnuConsultaSLocalFisico_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaSaldoLocalFisico.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Consult screen frmConsultaConsumoProjeto. The next handler opens the report version.
    ''' </summary>
    Public Sub mnuConsumoPr_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaConsumoProjeto.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Report screen frmRelatorioConsumoProjeto, reached through the same gate and log as the
	''' consult version above.
	''' </summary>
	Public Sub mnuConsumoPrR_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioConsumoProjeto.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Tag "10", matching mnuRPais_Click.
	''' </summary>
	Public Sub mnuCPais_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "10"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Opens frmConsultaPedido. The printed order report is mnuRPedido_Click.
	''' </summary>
	Public Sub mnuCPedido_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)

            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaPedido.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmConsultaPedidoMaterial; mnuRPedidoMaterial_Click is its report.
    ''' </summary>
    Public Sub mnuCPedidoMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaPedidoMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Tag "7", paired with mnuRPosicaoLogradouro_Click.
	''' </summary>
	Public Sub mnuCPosicaoLogradouro_Click()
		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "7"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Opens frmConsultaProdutoSemMovimento; its report is mnuRProdutoSMovimento_Click.
	''' </summary>
	Public Sub mnuCProdutoSemMovimento_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaProdutoSemMovimento.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Tag "11", paired with mnuRProjeto_Click.
	''' </summary>
	Public Sub mnuCProjeto_Click()

		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "11"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' The form shown is frmConsultaConsumoMedio.
	''' </summary>
	Public Sub mnuCSaldoMedio_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaConsumoMedio.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Another handler that wraps mnuMenu in parentheses before passing it to supAbreForm.
    ''' </summary>
    Public Sub mnuCSugestao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm((mnuMenu), Sub()
                                       Call frmConsultaSugestaoCompra.Show()
                                   End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Tag "12", matching the Tag mnuRTipoLogradouro_Click writes on frmImprimeTabelaTpLogradouro.
	''' </summary>
	Public Sub mnuCTipoLogradouro_Click()
		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "12"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
		End If
	End Sub

    ''' <summary>
    ''' Opens frmConsultaTransferencia; mnuTransferenciaR_Click is its variable report.
    ''' </summary>
    Public Sub mnuCTransferencia_Click()
        Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaTransferencia.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try

    End Sub

    ''' <summary>
    ''' Tag "13", matching mnuRUnidadeFederacao_Click.
    ''' </summary>
    Public Sub mnuCUnidadeFederacao_Click()

        If supVerificaAutorizacao(mnuMenu) Then
            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "13"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Tag "14", matching mnuRUnidadeMedida_Click. No Try here either.
    ''' </summary>
    Public Sub mnuCUnidadeMedida_Click()

        If supVerificaAutorizacao(mnuMenu) Then
            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Dim frmConsultaTabAli As New frmConsultaTabelas
                                     frmConsultaTabAli.Tag = "14"
                                     Call frmConsultaTabAli.Show()
                                 End Sub)
        End If
	End Sub
#End Region

	''' <summary>
	''' Opens frmCurvaABC after the standard gate, permission read and log.
	''' </summary>
	Public Sub mnuCurvaABC_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmCurvaABC.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Calls Show(1) on frmDefinicaoRelatorio directly instead of passing a lambda to supAbreForm,
	''' so that helper has no part in opening this form.
	''' </summary>
	Public Sub mnuDefinicaoRelatorios_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			frmDefinicaoRelatorio.Show(1)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Consult screen frmConsultaDemandaReprimida; mnuRDemandaReprimida_Click opens the report.
	''' </summary>
	Public Sub mnuDemandaReprimida_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmConsultaDemandaReprimida.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Writes "N" before opening the frmRelatorioVariavelDev holder.
	''' </summary>
	Public Sub mnuDevolucaoR_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			glbParametro = "N"
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelDev.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Writes "D" before opening the frmRelatorioVariavelEntrega holder.
	''' </summary>
	Public Sub mnuEntregaR_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            glbParametro = "D"
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelEntrega.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Like mnuDefinicaoRelatorios_Click, this calls Show(1) directly instead of going through
	''' supAbreForm.
	''' </summary>
	Public Sub mnuEquivalenciaFontes_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			Call frmEquivalenciaFontes.Show(1)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' On desktop, the label caption "Cadastro" is set inside the lambda before Show. Elsewhere the
	''' form is shown without touching the caption.
	''' </summary>
	Public Sub mnuEtqCad_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			If supAmbienteDesktop() Then
				supAbreForm(mnuMenu, Sub()
                                         frmRelatorioMaterialEtiqueta.lblChamada.Caption = "Cadastro"
                                         Call frmRelatorioMaterialEtiqueta.Show()
                                     End Sub)
			Else
				supAbreForm(mnuMenu, Sub()
                                         Call frmRelatorioMaterialEtiqueta.Show()
                                     End Sub)
            End If
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try

	End Sub

	''' <summary>
	''' The desktop branch bypasses supAbreForm entirely. It sets the caption to "NotaFiscal" and
	''' then lets glbSQL decide whether the form is shown.
	''' </summary>
	Public Sub mnuEtqNF_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			If supAmbienteDesktop() Then
                With frmRelatorioMaterialEtiqueta
                    .lblChamada.Caption = "NotaFiscal"
                    ' Only the exact string "Abrir" shows the form. Any other value, including an
                    ' empty one, takes the unload branch.
                    If glbSQL = "Abrir" Then
                        Call frmRelatorioMaterialEtiqueta.Show()
                    Else
                        ' The form has already been referenced to set its caption, so it is
                        ' unloaded through VB6Methods.Unload6 rather than left behind unseen.
                        VB6Methods.Unload6(frmRelatorioMaterialEtiqueta)
                    End If
                End With
            Else
				' Outside the desktop, supAbreForm opens the form without setting lblChamada.
				supAbreForm(mnuMenu, Sub()
                                         Call frmRelatorioMaterialEtiqueta.Show()
                                     End Sub)

			End If
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Sets Tag "0" on frmRelHistoricoRequisicao itself, not on a holder field, before showing it.
	''' </summary>
	Public Sub mnuHistoricoRequisicao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmRelHistoricoRequisicao.Tag = "0"
                                     Call frmRelHistoricoRequisicao.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' This holder, frmRelatorioVariavelPedido, is separate from frmRelatorioPedido, which
	''' mnuRPedido_Click opens.
	''' </summary>
	Public Sub mnuPedidoR_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            ' "P" goes with the order report holder. mnuReeNotaRecebimento_Click uses its own
            ' holder with "O".
            glbParametro = "P"
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelPedido.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Print-table handlers set the Tag on their own holder inside the lambda, right before Show;
	''' here "0", as in mnuCAlmoxarifado_Click. Unlike the consult handlers, the holder is a field,
	''' so the same holder is reused on every click.
	''' </summary>
	Public Sub mnuRAlmoxarifado_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasAlmoxarifado.Tag = "0"
                                     Call frmImprimeTabelasAlmoxarifado.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasBairro with Tag "1".
	''' </summary>
	Public Sub mnuRBairro_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasBairro.Tag = "1"
                                     Call frmImprimeTabelasBairro.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Monthly balance through the frmBalancete form itself. The menu's HelpContextID and the text
	''' "MENSAL" are written before Show, so the form already has them when it opens.
	''' </summary>
	Public Sub mnuRBalancete_Click()
        Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     frmBalancete.HelpContextID = mnuMenu.HelpContextID
                                     frmBalancete.txtTipo.Text = "MENSAL"
                                     Call frmBalancete.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Annual variant: the same two settings, with "ANUAL", go to the frmBalanceteAnual holder's
    ''' Form before Show.
    ''' </summary>
    Public Sub mnuRBalanceteAnual_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmBalanceteAnual.Form.HelpContextID = mnuMenu.HelpContextID
                                     frmBalanceteAnual.Form.txtTipo.Text = "ANUAL"
                                     Call frmBalanceteAnual.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Period variant with "PERIODO" on the frmBalancetePeriodo holder. The order is the same:
	''' HelpContextID, then type, then Show.
	''' </summary>
	Public Sub mnuRBalancetePeriodo_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmBalancetePeriodo.Form.HelpContextID = mnuMenu.HelpContextID
                                     frmBalancetePeriodo.Form.txtTipo.Text = "PERIODO"
                                     Call frmBalancetePeriodo.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioBens directly. The Tag-based bens table print is mnuRCBens_Click.
	''' </summary>
	Public Sub mnuRBens_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioBens.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasCategoria, Tag "2".
	''' </summary>
	Public Sub mnuRCategoria_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasCategoria.Tag = "2"
                                     Call frmImprimeTabelasCategoria.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasBens, Tag "15".
	''' </summary>
	Public Sub mnuRCBens_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasBens.Tag = "15"
                                     Call frmImprimeTabelasBens.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasMaterial, Tag "3".
	''' </summary>
	Public Sub mnuRCMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasMaterial.Tag = "3"
                                     Call frmImprimeTabelasMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasObras, Tag "16".
	''' </summary>
	Public Sub mnuRCObras_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasObras.Tag = "16"
                                     Call frmImprimeTabelasObras.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Writes a fixed HelpContextID of 405000000 on frmRelatorioConsumo before Show, instead of
	''' copying mnuMenu.HelpContextID as the balance handlers do.
	''' </summary>
	Public Sub mnuRConsumo_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     With frmRelatorioConsumo
                                         .HelpContextID = 405000000
                                         Call .Show()
                                     End With
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioConsumoComparativoMensal. Permissions are read and the access logged
	''' before the lambda is handed to supAbreForm.
	''' </summary>
	Public Sub mnuRConsumoMensal_Click()
        Try

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioConsumoComparativoMensal.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
    End Sub

    ''' <summary>
    ''' Same steps for frmRelatorioConsumoComparativoMensal2.
    ''' </summary>
    Public Sub mnuRConsumoMensalAlmox_Click()
        Try

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")

            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioConsumoComparativoMensal2.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Report screen frmRelatorioDemandaReprimida, reached after the standard gate.
	''' </summary>
	Public Sub mnuRDemandaReprimida_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioDemandaReprimida.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Writes "E" before opening the frmRelatorioVariavelRecibo holder.
	''' </summary>
	Public Sub mnuReciboR_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			glbParametro = "E"
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelRecibo.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelaAgencia with Tag "18", a number no consult handler here uses.
	''' </summary>
	Public Sub mnuRelatorioAgencia_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelaAgencia.Tag = "18"
                                     Call frmImprimeTabelaAgencia.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelaBanco with Tag "17".
	''' </summary>
	Public Sub mnuRelatorioBanco_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelaBanco.Tag = "17"
                                     Call frmImprimeTabelaBanco.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmLivroRazao after the standard gate, permission read and log.
	''' </summary>
	Public Sub mnuLivroRazao_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmLivroRazao.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmRelConsumoLote after the standard gate.
    ''' </summary>
    Public Sub mnuRelConsumoLote_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelConsumoLote.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelRequisicaoAgrupada after the standard gate.
	''' </summary>
	Public Sub mnuRelRequisiAgrupada_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelRequisicaoAgrupada.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' If-style gate without Try, so an exception from permissions, logging or opening reaches the
	''' caller.
	''' </summary>
	Public Sub mnuRelRequisicao_Click()
		If supVerificaAutorizacao(mnuMenu) Then
			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelRequisicao.Show()
                                 End Sub)
		End If
	End Sub

	''' <summary>
	''' Writes "R" before opening the frmRelatorioVariavelReq holder.
	''' </summary>
	Public Sub mnuRequisicaoR_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			glbParametro = "R"
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelReq.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Report frmRelatorioEstoqueMaximo, the printed side of mnuCEstoqueMaximo_Click.
	''' </summary>
	Public Sub mnuREstoqueMaximo_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioEstoqueMaximo.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmFolhaContagem after the standard gate.
	''' </summary>
	Public Sub mnuRFolha_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmFolhaContagem.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelFornecedorMaterial after the standard gate.
	''' </summary>
	Public Sub mnuRForMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelFornecedorMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioFornecedor after the standard gate.
	''' </summary>
	Public Sub mnuRFornecedor_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioFornecedor.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioHistoricoPreco after the standard gate.
	''' </summary>
	Public Sub mnuRHistoricoPreco_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioHistoricoPreco.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

    ''' <summary>
    ''' Monthly inventory through frmInventarioMensal itself, with no call to subConfiguraRelatorio.
    ''' </summary>
    Public Sub mnuRInventario_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmInventarioMensal.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub
    ''' <summary>
    ''' Holder frmImprimeTabelasLocalFisico, Tag "4".
    ''' </summary>
    Public Sub mnuRLocalFisico_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasLocalFisico.Tag = "4"
                                     Call frmImprimeTabelasLocalFisico.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasLocalizacao, Tag "5".
	''' </summary>
	Public Sub mnuRLocalizacao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasLocalizacao.Tag = "5"
                                     Call frmImprimeTabelasLocalizacao.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasLogradouro, Tag "6".
	''' </summary>
	Public Sub mnuRLogradouro_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasLogradouro.Tag = "6"
                                     Call frmImprimeTabelasLogradouro.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioMaterial directly, not the Tag "3" table print of mnuRCMaterial_Click.
	''' </summary>
	Public Sub mnuRMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub
	''' <summary>
	''' Opens frmRelatorioMaterialFornecedor after the standard gate.
	''' </summary>
	Public Sub mnuRMaterialF_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioMaterialFornecedor.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioVencimentoMaterial after the standard gate.
	''' </summary>
	Public Sub mnuRMaterialVenc_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVencimentoMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasMovimentacao, Tag "8".
	''' </summary>
	Public Sub mnuRMotivoMovimentacao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasMovimentacao.Tag = "8"
                                     Call frmImprimeTabelasMovimentacao.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasMunicipio, Tag "9".
	''' </summary>
	Public Sub mnuRMunicipio_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasMunicipio.Tag = "9"
                                     Call frmImprimeTabelasMunicipio.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioNotaCompra after the standard gate.
	''' </summary>
	Public Sub mnuRNota_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioNotaCompra.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioObras, separate from the Tag "16" table print.
	''' </summary>
	Public Sub mnuRObras_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioObras.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelasPais, Tag "10".
	''' </summary>
	Public Sub mnuRPais_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasPais.Tag = "10"
                                     Call frmImprimeTabelasPais.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioPedido directly. It writes no glbParametro, unlike mnuPedidoR_Click.
	''' </summary>
	Public Sub mnuRPedido_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioPedido.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioPedidoMaterial after the standard gate.
	''' </summary>
	Public Sub mnuRPedidoMaterial_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioPedidoMaterial.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmMovimentoPeriodo after the standard gate.
	''' </summary>
	Public Sub mnuRPeriodo_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmMovimentoPeriodo.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub
	''' <summary>
	''' Holder frmImprimeTabelasPosLogradouro, Tag "7".
	''' </summary>
	Public Sub mnuRPosicaoLogradouro_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasPosLogradouro.Tag = "7"
                                     Call frmImprimeTabelasPosLogradouro.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioProdutoSemMovimento after the standard gate.
	''' </summary>
	Public Sub mnuRProdutoSMovimento_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioProdutoSemMovimento.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

    ''' <summary>
    ''' Holder frmImprimeTabelasProjeto, Tag "11".
    ''' </summary>
    Public Sub mnuRProjeto_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasProjeto.Tag = "11"
                                     Call frmImprimeTabelasProjeto.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioSaldoLocalFisico after the standard gate.
	''' </summary>
	Public Sub mnuRSaldoLocalFisico_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioSaldoLocalFisico.Show()
                                 End Sub)

        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmRelatorioConsumoMedio after the standard gate.
    ''' </summary>
    Public Sub mnuRSaldoMedio_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioConsumoMedio.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioSaldoAlmoxarifado after the standard gate.
	''' </summary>
	Public Sub mnuRSAlmoxarifado_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioSaldoAlmoxarifado.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioSaldoMaterial after the standard gate.
	''' </summary>
	Public Sub mnuRSMaterial_Click()
		Try

            If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

            supLePermissoesFuncao(mnuMenu)
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioSaldoMaterial.Show()
                                 End Sub)
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
        End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioSugestaoCompra, the printed side of mnuCSugestao_Click.
	''' </summary>
	Public Sub mnuRSugestao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioSugestaoCompra.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelatorioSaldoVirtual after the standard gate.
	''' </summary>
	Public Sub mnuRSVirtual_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioSaldoVirtual.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelaTpLogradouro, Tag "12".
	''' </summary>
	Public Sub mnuRTipoLogradouro_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelaTpLogradouro.Tag = "12"
                                     Call frmImprimeTabelaTpLogradouro.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
    End Sub

    ''' <summary>
    ''' Holder frmImprimeTabelasUF, Tag "13".
    ''' </summary>
    Public Sub mnuRUnidadeFederacao_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelasUF.Tag = "13"
                                     Call frmImprimeTabelasUF.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Holder frmImprimeTabelaUnidadeM, Tag "14".
	''' </summary>
	Public Sub mnuRUnidadeMedida_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     frmImprimeTabelaUnidadeM.Tag = "14"
                                     Call frmImprimeTabelaUnidadeM.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Opens frmRelVencimentoPorLocal after the standard gate.
	''' </summary>
	Public Sub mnuRValLocal_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelVencimentoPorLocal.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' About window: authorization and log only, with no permission read. A new clsSobre is created
	''' on each call and displays the window itself.
	''' </summary>
	Public Sub mnuSobre_Click()
		Dim objSobre As New clsSobre

		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLog(mnuMenu, "")
			objSobre.MostraJanelaSobre()

			' Drops the local reference once the window has been shown. If an exception occurs
			' first, the Catch runs and this line is skipped.
			objSobre = Nothing

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Writes "T" before opening the frmRelatorioVariavelTrans holder.
	''' </summary>
	Public Sub mnuTransferenciaR_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			glbParametro = "T"
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioVariavelTrans.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Like mnuSobre_Click, this checks authorization and logs without reading permissions. It then
	''' hands off to a fresh clsImpressao.
	''' </summary>
	Public Sub mnuVisualizacaoRelatorios_Click()
		Dim objImpressao As New clsImpressao

		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLog(mnuMenu, "")
			objImpressao.ApresentaVisualizacaoRelatorio()

			objImpressao = Nothing

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' Timer tick that sends a small query at least three minutes apart on non-SQL Server
	''' platforms. It never reads mnuMenu.
	''' </summary>
	Public Sub timDataHora_Timer()
		' Static keeps the stamp between ticks. It starts as an empty string, so the first
		' qualifying tick only records Now and sends nothing.
		Static dtmUltimaAtualizacaoUsuario As Object = ""

		On Error GoTo trata_Erro
		' Any occurrence of "#DESENVOLVIMENTO" in the command line turns every tick into a no-op.
		If InStr(Command(), "#DESENVOLVIMENTO") > 0 Then Exit Sub

		' On SQL_SERVER the whole body is skipped, so the stamp is never set and no query is ever
		' sent.
		If glbPlataforma <> enuPlataforma.SQL_SERVER Then
			If dtmUltimaAtualizacaoUsuario = "" Then
				dtmUltimaAtualizacaoUsuario = Now
			Else
                ' "n" is minutes. Example: stamped at 10:00, a tick at 10:02 gives 2 and does
                ' nothing, while a tick at 10:03 gives 3 and sends the query. The difference is
                ' always taken from Now values, which include the date.
                If VB6VariantMethods.DateDiff6("n", dtmUltimaAtualizacaoUsuario, Now) >= 3 Then
					' Only OUTROS_BANCOS and POSTGRES send a query. On any other platform that
					' reaches here, only the stamp is reset below.
					If glbPlataforma = enuPlataforma.OUTROS_BANCOS Then
						' The recordset result is ignored, since the If body is empty; the call is
						' made only for its query.
						If supCreateRecordset("SELECT @@VERSION", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RecordsetInstantaneoSomenteLeitura, glbPlataforma) Then '0=odCVUseClient, Quanto utiliza a opção Usar Cursor do Cliente  - a conexão não cai depois de 20 min
						End If
					ElseIf glbPlataforma = enuPlataforma.POSTGRES Then
						' Runs the same statement on both glbDataBaseODBC and glbDataBaseODBCLC,
						' one after the other.
						glbDataBaseODBC.Execute("SELECT * FROM DUAL", 64)
						glbDataBaseODBCLC.Execute("SELECT * FROM DUAL", 64)
					End If

					' Reached only if the query succeeded. A failure jumps to trata_Erro and
					' leaves the old stamp in place, so the next tick tries again.
					dtmUltimaAtualizacaoUsuario = Now
                End If
			End If

		End If

		Exit Sub

' A failed query is reported as a message each time a tick fails.
trata_Erro:
		supSMsgBox(supRetornaErroTraduzido(Err))
		Exit Sub
		Resume

	End Sub
#Region "Concurso"

	''' <summary>
	''' Opens frmRelatorioTCERJ after the standard gate, permission read and log.
	''' </summary>
	Public Sub SuMenu5_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioTCERJ.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try

	End Sub

	''' <summary>
	''' Opens frmRelatorioTceRJ21 after the standard gate.
	''' </summary>
	Public Sub SuMenu2_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioTceRJ21.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

	''' <summary>
	''' The form shown here is frmRelatoriosTCERJ22, with "Relatorios" in the plural.
	''' </summary>
	Public Sub SuMenu3_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
			supAbreForm(mnuMenu, Sub()
                                     Call frmRelatoriosTCERJ22.Show()
                                 End Sub)

		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

    ''' <summary>
    ''' Opens frmRelatorioTCERJ2017 after the standard gate.
    ''' </summary>
    Public Sub mnuTCERJ_2017_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelatorioTCERJ2017.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try

	End Sub

	''' <summary>
	''' No form is opened through supAbreForm. After the gate, permission read and log, a temporary
	''' clsAnexoController runs subChamaAnexosTCERJ.
	''' </summary>
	Public Sub mnuAnexosTCERJ_2017_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")

			' The controller is created inside With and is not kept anywhere once the block ends.
			With New clsAnexoController
                .subChamaAnexosTCERJ()
            End With
        Catch '   : Trata o erro que ocorrer no bloco acima
            supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub
#End Region

#Region "CMCE"
	''' <summary>
	''' Opens frmRelConsumoCentroCusto after the standard gate, permission read and log.
	''' </summary>
	Public Sub mnuRelConsumoCentroC_Click()
		Try

			If Not supVerificaAutorizacao(mnuMenu) Then Exit Sub

			supLePermissoesFuncao(mnuMenu)
			supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub()
                                     Call frmRelConsumoCentroCusto.Show()
                                 End Sub)
		Catch '   : Trata o erro que ocorrer no bloco acima
			supSMsgBox(supRetornaErroTraduzido(Err))
		End Try
	End Sub

#End Region
End Class
