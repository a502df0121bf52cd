' Checks, before a transfer between two storerooms is saved, that the accounts behind its ledger
' entries are valid, but only when funNBCaspAtivo reports true for the movement's year. It looks
' up each storeroom's UG and, only when the two differ, builds a batch of validation-mode entries
' per material on the shared locEngrenagemCM engine. It then connects for that year and asks the
' engine to validate the batch. A failed check or a runtime error shows a message and yields
' False.
Option Strict Off
Option Explicit On

Imports CM.Comum

Imports [AS].Comum

Imports SULibrary

Public Module modCMMOVTO

	'     ARQUIVO CMMOVTO.BAS
	' -------------------------------------------------------------------------------
	'     INICIO CM
	' -------------------------------------------------------------------------------

	Public glbCotasConsumo As New clsCotasConsumo
	''' <summary>
	''' Returns True when the check does not apply or passes. parMaterial is read from index 1
	''' upward, so element 0 never produces entries.
	''' </summary>
	Public Function funValidaContasLancamentoContabilTransferencia(locEngrenagemCM As clsEngrenagemCM, pardtMovimento As Date, parcdAlmoxarifadoOrigem As Short, parcdAlmoxarifadoDestino As Short, parNrDocumento As String, ByRef parMaterial() As typMaterialRequisicao, Optional parEstorno As Boolean = False, Optional parMovimentoDeAnoAnterior As Boolean = False) As Boolean
		On Error GoTo TrataErro
		Dim i As Integer
		Dim locNBCasp As Boolean
		Dim locUGsDiferentes As Boolean
		Dim locUGOrigem, locUGDestino As Short
		Dim flgTemLancamentoContabil As Boolean
		' When the check is inactive for the year, no lookups or engine calls are made.
		locNBCasp = locEngrenagemCM.funNBCaspAtivo(Year(pardtMovimento))
		If locNBCasp = False Then
			funValidaContasLancamentoContabilTransferencia = True
			Exit Function
		End If

		' Setting False first makes every later Exit Function, including the error path, report
		' failure unless the final assignment is reached.
		funValidaContasLancamentoContabilTransferencia = False
		locUGOrigem = Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(parcdAlmoxarifadoOrigem)
		locUGDestino = Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(parcdAlmoxarifadoDestino)

		' With the same UG on both sides, no entries are built and the function returns True
		' without validating.
		locUGsDiferentes = locUGOrigem <> locUGDestino
		If locNBCasp And (locUGsDiferentes) Then

			' Read once before the loop, but only the same-year reversal branch below uses it.
			flgTemLancamentoContabil =
				locEngrenagemCM.funVerificaDocumentoContabilizado(parcdAlmoxarifadoOrigem, parNrDocumento, Enum_TipoOperacao.TransfSaida)

			' Clears the engine's pending entries so the batch holds only this transfer's entries.
			locEngrenagemCM.InicializaLancamentos()
			For i = 1 To VBLibrary.VB6ArrayMethods.UBound6(parMaterial, 1)
				' A normal movement, or a reversal of a prior-year movement, gets the regular
				' out/in pair. A same-year reversal gets the reversal pair, and only if the
				' document is not yet posted.
				If parEstorno = False Or (parEstorno And parMovimentoDeAnoAnterior = True) Then
					' Each entry uses a fixed 0.01 amount and Validacao execution. The last
					' argument is 1 for prior-year movements and 0 otherwise.
					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.TransferenciaEntradaSaida_Saida, parcdAlmoxarifadoOrigem,
																				   modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGOrigem, "", "0", -1, 0,
																				   enumTipoExecucao_DLL.Validacao,
																				   CShort(If(parMovimentoDeAnoAnterior, 1, 0)))

					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.TransferenciaEntradaSaida_Entrada, parcdAlmoxarifadoDestino,
														   modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGDestino, "", "0", -1, 0,
														   enumTipoExecucao_DLL.Validacao,
														   CShort(If(parMovimentoDeAnoAnterior, 1, 0)))
				Else
					If flgTemLancamentoContabil = False Then
						locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.TransferenciaSaidaEstorno_Saida, parcdAlmoxarifadoOrigem,
													   modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGOrigem, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)

						locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.TransferenciaSaidaEstorno_Entrada, parcdAlmoxarifadoDestino,
													   modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGDestino, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)
					End If
				End If
				' If the material has later movements at the origin, both average-price entries
				' are added for the origin's UG.
				If modCMLIB.funPossuiMovimentosFuturosMaterial(parcdAlmoxarifadoOrigem, parMaterial(i).cdMaterial, pardtMovimento) Then
					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.SAIDA_PRECO_MEDIO_COM_BASE, parcdAlmoxarifadoOrigem, modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGOrigem, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)

					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.SAIDA_PRECO_MEDIO_SEM_BASE, parcdAlmoxarifadoOrigem, modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGOrigem, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)
				End If
				' The same test and entries, applied to the destination storeroom and its UG.
				If modCMLIB.funPossuiMovimentosFuturosMaterial(parcdAlmoxarifadoDestino, parMaterial(i).cdMaterial, pardtMovimento) Then
					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.SAIDA_PRECO_MEDIO_COM_BASE, parcdAlmoxarifadoDestino, modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGDestino, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)

					locEngrenagemCM.InsereLancamento(enumOperacoesLancamentos_DLL.SAIDA_PRECO_MEDIO_SEM_BASE, parcdAlmoxarifadoDestino, modPROCURA.funProcuraClassificacaoMaterial(parMaterial(i).cdMaterial), 0.01D, pardtMovimento, locUGDestino, "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0S)
				End If
			Next i

			' Connects for the movement's year before validating. The connection is released here
			' only on failure, after which the engine's message is shown.
			locEngrenagemCM.Conectar(Year(pardtMovimento))
			If Not locEngrenagemCM.ValidaContasLancamentos Then
				locEngrenagemCM.Desconectar()
				supSMsgBox(locEngrenagemCM.MsgRetorno, vbExclamation)
				Exit Function
			End If
		End If


		funValidaContasLancamentoContabilTransferencia = True
		Exit Function
' Shows the translated error. The return value stays False.
TrataErro:
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Function
		Resume
	End Function
End Module
'     FINAL CM
' -------------------------------------------------------------------------------
'     FINAL (CMMOVTO.BAS)
' -------------------------------------------------------------------------------
