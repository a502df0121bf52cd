' Handles the money totals of an incoming nota in this controller, plus a few lookups and a
' pre-check of accounting entries. subRecalculaTotalProduto rebuilds the product, discount-base
' and IPI fields from the locMaterial lines and then calls subRecalculaTotalNota, which derives
' the nota total from those fields. The two Leave handlers compare what the user typed against the
' same sums. They reject a gap larger than glbvlArredondamentoNota and otherwise store the gap in
' txtVlArredondamentoNota. Both handlers share the class-level locDiferenca and locIndice fields.
' funValidaContasLancamentoContabil queues entries on glfEngrenagemCM for each material and then
' asks the engine to validate their accounts.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SUControls
Imports SULibrary.modSULIB
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary.modSUSQL
Imports CM.Comum.modRSDesenvolvimento
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrNota
	Inherits SULibrary.SUControlador
	
    '*agrupamentoNL
	
    Public Sub subRecalculaTotalNota()

		' Errors are not rethrown; like every handler here, the catch only shows the translated
		' error, so callers carry on as if it succeeded.
		Try
            ' Total = products − discount + IPI + freight + expenses, with unparseable fields
            ' counted as 0; e.g. 100.00 − 10.00 + 5.00 + 2.00 + 0 gives 97, then shown as "97.00".
            txtvlTotalNota.Text = CStr(TryParseDecimal(txtvlTotalProduto.Text, 0) - TryParseDecimal(txtvlDesconto.Text, 0) + TryParseDecimal(txtvlIPI.Text, 0) + TryParseDecimal(txtvlFrete.Text, 0) + TryParseDecimal(txtvlDespesa.Text, 0))
			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            txtvlTotalNota.Text = Format6(txtvlTotalNota.Text, "0.00")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub txtvlTotalNota_Leave()

		Try

			' Both guard calls exit silently, leaving any earlier rounding value in place.
			If Not supValidaCampo(txtvlTotalNota) Then
				Exit Sub
			End If

			If Not supNumericoPreenchido(txtvlTotalNota, True) Then
				Exit Sub
			End If

			' Val("") is 0, so a blank field becomes "0" and later sums and displays see a number
			' instead of an empty box.
			If String.IsNullOrEmpty(txtvlDesconto.Text) Then
				txtvlDesconto.Text = CStr(Val(txtvlDesconto.Text))
			End If

			If String.IsNullOrEmpty(txtvlIPI.Text) Then
				txtvlIPI.Text = CStr(Val(txtvlIPI.Text))
			End If

			If String.IsNullOrEmpty(txtvlFrete.Text) Then
				txtvlFrete.Text = CStr(Val(txtvlFrete.Text))
			End If

			If String.IsNullOrEmpty(txtvlDespesa.Text) Then
				txtvlDespesa.Text = CStr(Val(txtvlDespesa.Text))
			End If

            ' Recomputes the expected total with the same formula as subRecalculaTotalNota, but
            ' into the shared locDiferenca field rather than the text box.
            locDiferenca = TryParseDecimal(txtvlTotalProduto.Text, 0) - TryParseDecimal(txtvlDesconto.Text, 0) + TryParseDecimal(txtvlIPI.Text, 0) + TryParseDecimal(txtvlFrete.Text, 0) + TryParseDecimal(txtvlDespesa.Text, 0)

			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If CDbl(Format6(locDiferenca, "0.00")) <> CDbl(TryParseDecimal(txtvlTotalNota.Text, 0)) Then
				'UPGRADE_WARNING: Abs has a new behavior  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2F06ABC"'
                If Abs6(CDbl(TryParseDecimal(txtvlTotalNota.Text, 0)) - CDbl(Format6(locDiferenca, "0.00"))) > glbvlArredondamentoNota Then
                    ' Reached only when the typed total differs from the computed one by more than
                    ' glbvlArredondamentoNota; focus is sent back to the field and the rounding
                    ' box is left untouched.
                    supSMsgBox("Valor total da nota não confere.", MsgBoxStyle.Exclamation)
					supVoltaCampo(txtvlTotalNota)
					Exit Sub
				End If

				' Within tolerance the signed gap is kept, e.g. typed 97.01 against computed 97.00
				' stores "0.01"; an exact match skips this block and keeps the old value.
				txtVlArredondamentoNota.Clear()
				'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                txtVlArredondamentoNota.Text = Format6(CDbl(TryParseDecimal(txtvlTotalNota.Text, 0)) - CDbl(Format6(locDiferenca, "0.00")), "0.00")
			End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub subRecalculaTotalProduto()

		Try

			' A blank product total is turned into "0" before being overwritten below.
			If Trim(txtvlTotalProduto.Text) = "" Then
				txtvlTotalProduto.Text = CStr(Val(txtvlTotalProduto.Text))
			End If

			Dim locTotal As Decimal = 0
			Dim locBaseDesconto As Decimal = 0
			Dim locBaseIPI As Decimal = 0
			Dim locValorIPI As Decimal = 0
			Dim locIndice As Short

			' locMaterial is read from index 1 to UBound6, so slot 0 is never counted and an array
			' with no lines leaves every sum at 0.
			For locIndice = 1 To UBound6(locMaterial)

				locTotal += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0.0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0.0)
				' The running total is rounded to two decimals after each line, so rounding
				' accumulates per step rather than once at the end.
				locTotal = Format6(locTotal, "0.00")

				' Only lines whose inDesconto flag is "S" feed the discount base; the base is also
				' rounded after each addition.
				If CStr(locMaterial(locIndice).inDesconto.Value) = "S" Then
					locBaseDesconto += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0.0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0.0)
					locBaseDesconto = Format6(locBaseDesconto, "0.00")
				End If

                ' Lines with a nonzero perIPI add their full price × quantity to the IPI base,
                ' unrounded.
                If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
                    locBaseIPI += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0.0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0.0)
                End If

                ' IPI value is price × quantity × perIPI / 100 for every line, e.g. 200.00 at 10
                ' gives 20.00; lines with zero rate add nothing.
                locValorIPI += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0.0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0.0) * TryParseDecimal(locMaterial(locIndice).perIPI, 0) / 100

			Next 

			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			txtvlTotalProduto.Text = Format6(locTotal, "0.00")
			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			txtvlBaseDesconto.Text = Format6(locBaseDesconto, "0.00")
			' The typed discount is clamped to the discount base, so a discount of 50 with a base
			' of 30.00 becomes "30.00".
			If TryParseDecimal(txtvlDesconto.Text, 0) > TryParseDecimal(txtvlBaseDesconto.Text, 0) Then
				txtvlDesconto.Text = txtvlBaseDesconto.Text
			End If
			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			txtvlBaseIPI.Text = Format6(locBaseIPI, "0.00")
			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            txtvlIPI.Text = Format6(Format6(locValorIPI, "0.000"), "0.00")

			' Runs last so the nota total uses the product, discount and IPI values just written.
			subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub txtvlTotalProduto_Leave()

		Try


			' Shift+Tab out of this field moves focus to txtnrEmpenho on tab 1 of SSTabNota and
			' skips all validation.
			If funPressionadoShiftTab() Then

				supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)
				Exit Sub

			End If

			If Not supValidaCampo(txtvlTotalProduto) Then
				Exit Sub
			End If

			If Not supNumericoPreenchido(txtvlTotalProduto, True) Then
				Exit Sub
			End If

			' Must be reset here because locDiferenca is a class field that also holds the last
			' value computed in txtvlTotalNota_Leave.
			locDiferenca = 0

			' Unlike subRecalculaTotalProduto, each line total is rounded on its own before
			' summing, so the two sums can differ by a few cents.
			For locIndice = 1 To UBound6(locMaterial)
				'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                locDiferenca += Format6(TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0.0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0.0), "0.00")
            Next 

			'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If CDbl(Format6(locDiferenca, "0.00")) <> CDbl(TryParseDecimal(txtvlTotalProduto.Text, 0)) Then
				'UPGRADE_WARNING: Abs has a new behavior  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2F06ABC"'
                If Abs6(CDbl(TryParseDecimal(txtvlTotalProduto.Text, 0)) - CDbl(Format6(locDiferenca, "0.00"))) > glbvlArredondamentoNota Then
                    ' Fires only when the gap exceeds glbvlArredondamentoNota; focus returns to
                    ' the product total and the nota total is not recalculated.
                    supSMsgBox("Preço total do Material não confere com o calculado.", MsgBoxStyle.Exclamation)
					supVoltaCampo(txtvlTotalProduto)
					Exit Sub
				End If
				'UPGRADE_WARNING: New format() behavior has changed  Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                txtVlArredondamentoNota.Text = Format6(TryParseDecimal(txtvlTotalProduto.Text, 0) - locDiferenca, "0.00")
            End If


			' Reached on an exact match or a gap within tolerance, and refreshes the nota total
			' from the typed product value.
			subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Sums qtdeDevolvida over Movimento rows with operation code 4 that match the almoxarifado,
    ''' nota, series, supplier and material. It returns 0 when the recordset can't be opened,
    ''' Decimal.MinValue when no row matches, otherwise the sum.
    ''' </summary>
    Private Function funBuscaQtdDevoldidaMaterialNF(ByVal parNrAlmoxarifado As Short, ByVal parNrNota As String, ByVal parNrSerie As String, ByVal parcdFornecedor As Integer, ByVal parcdMaterial As Integer) As Decimal

		Dim locRsMovimento As DAORecordset
        'Seleciona todas materiais da nota original
        glbSQL = "SELECT qtdeDevolvida" &
            " FROM Movimento" &
            " WHERE cdAlmoxarifado = " & parNrAlmoxarifado
        glbSQL = glbSQL & " AND cdOperacao = 4 "
        ' Text values are wrapped in double quotes, with any embedded double quote doubled so the
        ' literal stays closed.
        glbSQL = glbSQL & " AND nrNota = " & Chr(34) & Replace(parNrNota, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        ' An empty series is matched as a single space.
        glbSQL = glbSQL & " AND nrSerie = " & Chr(34) & If(parNrSerie = "", " ", Replace(parNrSerie, Chr(34), Chr(34) & Chr(34))) & Chr(34)
        glbSQL = glbSQL & " AND cdFornecedor = " & parcdFornecedor
        glbSQL = glbSQL & " AND cdmaterial = " & parcdMaterial

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SemAlteracaoCursor, glbPlataforma, locRsMovimento) = False Then
			funBuscaQtdDevoldidaMaterialNF = 0
			Exit Function
		End If

		With locRsMovimento

			' Set before the EOF test, so this sentinel remains the result when the query returns
			' no rows.
			funBuscaQtdDevoldidaMaterialNF = Decimal.MinValue

			If Not (.EOF) Then

				Dim locQtdNota As Decimal = 0
				Do While Not (.EOF)

                    ' TryParseDecimal is applied to each field value, so a value it can't parse is
                    ' added through its default.
                    locQtdNota += TryParseDecimal(.Fields("qtdeDevolvida").Value)

					.MoveNext()
				Loop 

				funBuscaQtdDevoldidaMaterialNF = locQtdNota

			End If

			.Close()

		End With


	End Function

	Private Sub subLimpaForm()

		' Clears the whole form first; the button-bar clear runs only if the almoxarifado mask
		' still holds text afterwards.
		supLimpaForm(MyBase.Form)

		If mskcdAlmoxarifado.Text <> "" Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sbbButtonBar_Limpa(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sbbButtonBar_Limpa()
		End If


	End Sub

	Private Function funPrefeituraUtilizaAutorizacaoComprasGlobal() As Short

		Try

			' Or-ing the two funNrserie results gives a nonzero Short when either matches; on an
			' exception the function keeps its default of 0.
			funPrefeituraUtilizaAutorizacaoComprasGlobal = (funNrserie("03081005861") Or funNrserie("03081004831"))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

    Private Function funRetornaEmpenhoCP(ByVal parDtAnoEmpenho As Short, ByVal parnrPedidoEmpenho As Integer) As String

		Dim locRsRegistro As DAORecordset
		Dim locSQL As String

		' Reads from the LC database (glbDataBaseLC / glbDataBaseODBCLC) rather than the main one.
		locSQL = "SELECT nrEmpenho, dtAnoEmpenho "

		funRetornaEmpenhoCP = ""

		Try

			locSQL = locSQL & " FROM MOVIMENTOINTEGRACAOPEDIDOLCCP "

			locSQL = locSQL & " WHERE dtAnoEmpenho = " & parDtAnoEmpenho
			locSQL = locSQL & "   AND nrPedidoEmpenho = " & parnrPedidoEmpenho

			If supCreateRecordset(locSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.SemAlteracaoCursor, glbPlataformaLC, locRsRegistro) = False Then
				Exit Function
			End If

			With locRsRegistro

				If Not (.EOF) Then

                    ' Only the first row is used and the result is "nrEmpenho/dtAnoEmpenho". A
                    ' failed query, no row, or a null in either column all leave the result as "".
                    If IsNull(.Fields("nrEmpenho")) Or IsNull(.Fields("dtAnoEmpenho")) Then
                        funRetornaEmpenhoCP = ""
                    Else
						funRetornaEmpenhoCP = .Fields("nrEmpenho").Value & "/" & .Fields("dtAnoEmpenho").Value
					End If

				End If

				.Close()

			End With

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

    ''' <summary>
    ''' Returns True at once when glfIntegradoCP is off. Otherwise it queues one group of trial
    ''' entries per material, each with amount 0.01, then validates them. It returns False only when
    ''' the engine rejects the accounts or an exception occurs.
    ''' </summary>
    Private Function funValidaContasLancamentoContabil(ByRef parMaterial() As typMaterialRequisicao, ByVal parAplicacaoImediata As Boolean, ByVal pardtMovimento As Date, ByVal parExclusao As Boolean, ByVal parAjuste As Short) As Boolean

		Try
            Dim locNotaContabilizada As Boolean
            Dim locNotaContabilizadaCP As Boolean

            funValidaContasLancamentoContabil = False
            If glfIntegradoCP Then

                ' Clears previously queued entries so only this call's materials are validated.
                glfEngrenagemCM.InicializaLancamentos()

                '*agrupamentoNL
                Dim locCDAlmoxarifado As Short = mskcdAlmoxarifado.Text
                Dim locDescUG As String = ""
                Dim locCDUG As Integer
                ' locCDUG is the UG of the almoxarifado and is used only for the two reserve
                ' entries below; every other entry uses glfCDUG.
                locCDUG = funProcuraUGAlmoxarifado(locCDAlmoxarifado, locDescUG)

                Dim locIndice As Integer
                Dim locIndiceEmpenho As Integer
                Dim locJaTemEmpenho As Boolean
                For locIndice = 1 To UBound6(parMaterial)
                    locJaTemEmpenho = False
                    ' A material counts as already having an empenho when any non-empty empenho
                    ' linked to it exists as an integrated empenho for the movement year, glfCDUG
                    ' and the supplier.
                    For locIndiceEmpenho = 0 To locEmpenhoMaterial.Count - 1
                        If locEmpenhoMaterial(locIndiceEmpenho).nrEmpenho & "" <> "" And
                                locEmpenhoMaterial(locIndiceEmpenho).cdMaterial = parMaterial(locIndice).cdMaterial Then
                            If glfConsultaEmpenhos.ExisteEmpenhoIntegrado(Year(pardtMovimento), glfCDUG, Val(mskcdFornecedor.Text), locEmpenhoMaterial(locIndiceEmpenho).nrEmpenho) Then
                                locJaTemEmpenho = True
                            End If
                        End If
                    Next

                    ' Returns both flags: whether the nota is accounted, and through the ByRef
                    ' argument whether it is accounted on the CP side.
                    locNotaContabilizada = funVerificaNotaContabilizada(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, parMaterial(locIndice).cdMaterial, locNotaContabilizadaCP)

                    If parExclusao = False Then

                        ' On insert or edit, the entry for the material's stock entry is queued
                        ' only when no integrated empenho covers it.
                        If locJaTemEmpenho = False Then
                            glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Entrada_Movimentacao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                        End If

                        ' The immediate-application write-off entry is added when the nota is
                        ' accounted or no empenho exists.
                        If (locNotaContabilizada Or locJaTemEmpenho = False) Then
                            If parAplicacaoImediata Then
                                glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Baixa_material_requisicao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                            End If
                        End If

                    Else 'Na exclusão
                        ' With Option Strict Off this And works bitwise on the Short, so it holds
                        ' when the CP side is not accounted and parAjuste is nonzero.
                        If Not locNotaContabilizadaCP And parAjuste Then
                            glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Entrada_Movimentacao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                        ElseIf locNotaContabilizada = False And locNotaContabilizadaCP = False Then
                            glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Invalida_nota_fiscal_entrada, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                        End If

                        ' locNotaContabilizada is reused here to mean whether the requisition
                        ' write-off document is already accounted.
                        If parAplicacaoImediata Then
                            locNotaContabilizada = glfEngrenagemCM.funVerificaDocumentoContabilizado(mskcdAlmoxarifado.Text, txtnrRequisicao.Text, Global.CM.Comum.Enum_TipoOperacao.BaixaMaterial)
                            If (parAjuste) Then
                                glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Baixa_material_requisicao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                            ElseIf locNotaContabilizada = False Then
                                glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Invalida_requisicao_baixa, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, glfCDUG, "", If(chkAplicacaoImediata.Value <> 0, "1", "0"), -1, , , parAjuste)
                            End If
                        End If

                    End If

                    ' Without immediate application, materials that have movements after
                    ' pardtMovimento get both a reserve-undo entry and a general reserve-payment
                    ' entry.
                    If parAplicacaoImediata = False And
                    funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, parMaterial(locIndice).cdMaterial, pardtMovimento) Then
                        glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Desfazimento_Material_Reserva, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, locCDUG, "", If(chkAplicacaoImediata.Value = 1, "1", "0"), -1, , , parAjuste)
                        glfEngrenagemCM.InsereLancamento(Global.CM.Comum.enumTipoOrigem_DLL.Pagamento_reserva_material_geral, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(parMaterial(locIndice).cdMaterial), 0.01, pardtMovimento, locCDUG, "", If(chkAplicacaoImediata.Value = 1, "1", "0"), -1, , , parAjuste)
                    End If

                Next locIndice
                ' Connects for the movement's year before validating; the disconnect call sits
                ' only on the failure path.
                glfEngrenagemCM.Conectar(Year(pardtMovimento))
                If glfEngrenagemCM.ValidaContasLancamentos = False Then
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, MsgBoxStyle.Exclamation)
                    Exit Function
                End If
            End If
            ' Reached when integration is off or validation passed; an exception skips it and the
            ' function returns False.
            funValidaContasLancamentoContabil = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Function
End Class
