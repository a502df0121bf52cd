' Prints the fixed-width lines for three sections of the period movement report: lot balance
' adjustment (L), immediate application (B) and return to supplier (E), plus a footer about
' material in transit. Each section routine reads the row snpMovimento is currently on, so the
' caller has to move to each record before calling. The routines share the class fields locLinha,
' used as the line buffer, and locImprimeTitulo, which remembers the operation whose header was
' printed last. Every line goes out through supImprimeLinha, and errors are shown as a translated
' message box instead of being raised to the caller.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports [AS].Comum.modXLIB
Imports SULibrary.modSUBASE
Imports SULibrary.modSUPRINT
Imports SULibrary.modSUTRANSLATE
Imports SULibrary.modSULIB
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXDefinicoesComuns

Partial Public Class clrMovimentoPeriodo
	Inherits SULibrary.SUControlador
	
	
	'==============================================================================================
	'VARIAVEIS DO RELATORIO GERENCIAL
	'==============================================================================================
	
	Private Sub subAcertoLote()
		Dim strNomeMaterial As New VB6FixedString(22)
		Dim strUnidadeMedida As New VB6FixedString(7)
		Dim strDescricaoMotivo As New VB6FixedString(37)
		Dim strLinha As String
		
		On Error GoTo Erro_subAcertoLote
		' The whole lot adjustment section is skipped unless its checkbox is ticked, so no header
		' or detail line is printed for it.
		If ChkExibir_Ajuste_Saldo_Lotes.Value = False Then Exit Sub
		
		' With fewer than 3 lines left on the page, a form feed (character 12) is sent first, so a
		' header and its detail line are not started at the very bottom of a page.
		If glbLinhasRestantes < 3 Then
			strLinha = Chr6(12)
			supImprimeLinha(strLinha, "")
		End If
		
		' The header is printed again whenever the operation differs from the last one printed or
		' the page-skip flag is set, so each section and each new page opens with its title and
		' column captions.
		If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina = True Then
			strLinha = ""
			supImprimeLinha(strLinha, "")
			locLinha = locLinhaData & "*(L) - ACERTO DE INVENTÁRIO - AJUSTE DE SALDO ENTRE LOTES " & String6(60, "-")
			locImprimeTitulo = snpMovimento("Operacao").Value
			supImprimeLinha(locLinha, "<N>")
			strLinha = "       MATERIAL DESCRIÇÃO                 DOCTO.                   UNIDADE  MOTIVO                                                "
			supImprimeLinha(strLinha, "")
		End If
		
		' The detail line is built by appending fields in order, so each width below sets where
		' the next column starts.
		locLinha = Space(9)
		locLinha = locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)
		locLinha = locLinha & Space(1)
		strNomeMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
		locLinha = locLinha & Left(strNomeMaterial.Value, 25) & Space(1)
		
		'VERIFICA SE O CAMPO e PREENCHIDO DE PREFERENCIA A DIREITA
		If Len6(snpMovimento("nrDocumento").Value) < 9 Then
			locLinha = locLinha & Space(9 - Len6(snpMovimento("nrDocumento").Value)) & snpMovimento("nrDocumento").Value
		Else
			locLinha = locLinha & snpMovimento("nrDocumento").Value
		End If
		
		locLinha = locLinha & Space(19)
		strUnidadeMedida.Value = funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value)
		locLinha = locLinha & strUnidadeMedida.Value
		locLinha = locLinha & Space(2)
		strDescricaoMotivo.Value = funProcuraDsMotivo(snpMovimento("cdMotivo").Value)
		locLinha = locLinha & strDescricaoMotivo.Value
		supImprimeLinha(locLinha, "")
		Exit Sub
		
Erro_subAcertoLote: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Sub
	
	''' <summary>
	''' Prints two lines per movement: a document line with órgão, project and emission date, then
	''' an item line with material, invoice, quantity, unit and average cost.
	''' </summary>
	Private Sub subAplicacao()
		On Error GoTo Erro_subAplicacao
		Dim strNomeMaterial As New VB6FixedString(20)
		Dim intProjeto As Short
		Dim strLinha As String
		
		
		If glbLinhasRestantes < 3 Then
			strLinha = Chr6(12)
			supImprimeLinha(strLinha, "")
		End If
		
		If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina = True Then
			strLinha = ""
			supImprimeLinha(strLinha, "")
			locLinha = locLinhaData & "*(B) APLICAÇÃO IMEDIATA ........" & String6(86, "-")
			locImprimeTitulo = snpMovimento("Operacao").Value
			supImprimeLinha(locLinha, "<N>")
			
			strLinha = "            NRO ÓRGÃO                                               PROJETO                                          DATA EMISSÃO"
			supImprimeLinha(strLinha, "")
			
			strLinha = "                                                 MATERIAL DESCRIÇÃO            NRO. NOTA         Q.FORNEC. UN         CUSTO MÉDIO"
			supImprimeLinha(strLinha, "")
		End If
		
		'DADOS PARA A LINHA DE MOVIMENTO UTILIZANDO A FUNCAO SUPMONTALINHA
		locLinha = Space(132)
		supMontaLinha(locLinha, snpMovimento("nrDocumento").Value, 15, "D", 1)
		' The first character of the location text is dropped by Mid(..., 2) before it is placed.
		supMontaLinha(locLinha, Mid(funProcuraLocalizacao_CM(snpMovimento("cdOrgaoReduzido").Value, Year(snpMovimento("dtMovimento").Value), "TODOS"), 2), 60, "E", 17)
		
		
		'BUSCA O PROJETO DA REQUISIÇÃO DO ALMOXARIFADO
		intProjeto = 0
		intProjeto = funProcuracdProjetoRequisicao(snpMovimento("cdAlmoxarifado").Value, snpMovimento("nrDocumento").Value)
		
		'BUSCA O NOME DO PROJETO DO ALMOXARIFADO
		supMontaLinha(locLinha, intProjeto & "-" & funProcuraDsProjeto(intProjeto), 45, "E", 69)
		
		supMontaLinha(locLinha, Format6(snpMovimento("dtEmissao").Value, "dd/mm/yyyy", 0, 0), 10, "E", 120)
		supImprimeLinha(locLinha, "")
		
		' The 44 leading spaces indent the item line so that it starts under the MATERIAL caption
		' of the second header line.
		locLinha = Space(44)
		locLinha = locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)
		locLinha = locLinha & Space(1)
		strNomeMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
		locLinha = locLinha & strNomeMaterial.Value
		locLinha = locLinha & Space(3)
		locLinha = locLinha & Space(15 - Len6(snpMovimento("nrnota").Value)) & snpMovimento("nrnota").Value
		locLinha = locLinha & Space(1)
		' The quantity is formatted with the material quantity display mask and right-aligned in
		' 16 columns.
		locLinha = locLinha & Space(16 - Len6(Format6(snpMovimento("qtdeFornecida").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Exibicao), 0, 0))) & Format6(snpMovimento("qtdeFornecida").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Exibicao), 0, 0)
		locLinha = locLinha & Space(1)
		' The unit code is padded to at least 4 characters. Math.Max keeps the padding from going
		' negative, so a longer code is printed in full.
		locLinha = locLinha & funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) & String6(Math.Max(0, 4 - Len6(funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value))), " ")
		' The cost is formatted with 8 decimals and takes exactly 18 columns: 12.5 becomes
		' "12.50000000" (11 characters) with 7 leading spaces, and text over 18 characters is cut
		' to its first 18.
		If Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)) > 18 Then
			locLinha = locLinha & Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 18)
		Else
			locLinha = locLinha & Space(18 - Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0))) & Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)
		End If
		supImprimeLinha(locLinha, "")
		Exit Sub
		
Erro_subAplicacao: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		' After the message is shown the line being built is not printed.
		Exit Sub
	End Sub
	
	''' <summary>
	''' Prints one line per return to supplier, with document, emission date, supplier, invoice,
	''' series, material, quantity, unit and cost side by side.
	''' </summary>
	Private Sub subDevNota()
		Dim strNomeMaterial As New VB6FixedString(16)
		Dim strNmFantasiaFornecedor As New VB6FixedString(29)
		
		On Error GoTo Erro_subDevNota
		Dim strLinha As String
		
		
		If glbLinhasRestantes < 3 Then
			strLinha = Chr6(12)
			supImprimeLinha(strLinha, "")
		End If
		
		If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina = True Then
			strLinha = ""
			supImprimeLinha(strLinha, "")
			locLinha = locLinhaData & "*(E) DEVOLUÇÃO AO FORNECEDOR ..." & String6(86, "-")
			locImprimeTitulo = snpMovimento("Operacao").Value
			supImprimeLinha(locLinha, "<N>")
			
			strLinha = "            NRO  EMISSÃO  FORNECEDOR                     NOTA SÉRIE MATER. DESCRIÇÃO                 QUANTIDADE UN    CUSTO MÉDIO"
			supImprimeLinha(strLinha, "")
		End If
		
		' The document number is right-aligned in 14 columns. The emission date is appended as
		' stored, with no format applied.
		locLinha = String6(14 - Len6(snpMovimento("nrDocumento").Value), " ") & snpMovimento("nrDocumento").Value
		locLinha = locLinha & String6(1, " ")
		locLinha = locLinha & snpMovimento("dtEmissao").Value
		locLinha = locLinha & String6(1, " ")
		' The supplier is printed as a 3-digit code, a hyphen and at most 23 characters of its
		' trade name.
		locLinha = locLinha & Format6(snpMovimento("cdFornecedor").Value, "000", 0, 0) & "-"
		strNmFantasiaFornecedor.Value = funProcuranmFantasia(snpMovimento("cdFornecedor").Value)
		locLinha = locLinha & Mid(strNmFantasiaFornecedor.Value, 1, 23)
		locLinha = locLinha & String6(1, " ")
		' The padding for the invoice number is computed from its trimmed length, but the value is
		' appended untrimmed.
		locLinha = locLinha & String6(Math.Max(0, 7 - Len6(Trim(snpMovimento("nrnota").Value))), " ") & snpMovimento("nrnota").Value
		locLinha = locLinha & String6(1, " ")
		locLinha = locLinha & Left(snpMovimento("nrSerie").Value, 5)
		locLinha = locLinha & String6(1, " ")
		locLinha = locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)
		locLinha = locLinha & String6(1, " ")
		strNomeMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
		locLinha = locLinha & Mid(strNomeMaterial.Value, 1, 21)
		locLinha = locLinha & String6(1, " ")
		locLinha = locLinha & String6(16 - Len6(Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Exibicao), 0, 0)), " ") & Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Exibicao), 0, 0)
		locLinha = locLinha & String6(1, " ")
		locLinha = locLinha & funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) & String6(Math.Max(0, 4 - Len6(funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value))), " ")
		' The same 8-decimal cost is fitted to 13 columns here: 1234.5 gives "1234.50000000",
		' which fills exactly 13 characters with no padding.
		If Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)) > 13 Then
			locLinha = locLinha & Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 13)
		Else
			locLinha = locLinha & String6(13 - Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)), " ") & Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)
		End If
		supImprimeLinha(locLinha, "")
		Exit Sub
		
Erro_subDevNota: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Sub
	
	''' <summary>
	''' The transit footer is printed only when the flag for a transfer warehouse is set.
	''' </summary>
	Private Sub subAddRodape()
		If glfTemAlmoxarifadoTransferencia = True Then
			' This locLinha is a local variable that hides the class field of the same name, so
			' printing the footer leaves the shared line buffer untouched.
			Dim locLinha As String = " *Em Trânsito - Indica que o Material está pendente de Recebimento, ou, em Trânsito."
			supImprimeLinha(locLinha, "<N>")
		End If
	End Sub
End Class
