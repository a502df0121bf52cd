' Controller for entering a goods note: it validates header fields such as supplier, fiscal
' operation code (CFOP), management unit (UG), movement date and authorization number, and
' collects material lines for the note. Lookup buttons fill the global selection parameters, open
' a search, copy glbItemSelect into the field and send TAB, so focus moves on and the field's
' Leave handler validates it. Loading an authorization fills locPedido and the order grid
' trgPedido. Each material line typed in is merged into the locMaterial array, which the
' trgMaterial grid shows row for row. Item totals, commitment handling and order registration are
' then refreshed after each line is committed.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports System.Text
Imports VisualBasic6_Support

Partial Public Class clrNotaBens
    Inherits SUControlador

#Region "Declaração de Variáveis"
    ''' <summary>
    ''' Recordset fields kept at class level so several handlers can reach the same open query
    ''' results.
    ''' </summary>
    Private snpxRef As DAORecordset
    Private snpItemNota As DAORecordset
    Private snpMovimento As DAORecordset
    Private SnpRequisicao As DAORecordset
    Private snpItemPedido As DAORecordset
    Private snpItemEntregue As DAORecordset
    Private locPrimeiraVez As Int16
    Private locData As Object
    Private locnrLancamento As Integer
    Private locAplicacao As Int16
    Private glfFormaCarregamento As Int16
    Private locCustoMedio As Decimal
    Private locCustoItem As Decimal
    Private locvlDesconto As Decimal
    Private locvlIPI As Decimal
    Private locvlFrete As Decimal
    Private locvlDespesa As Decimal
    Private locQtdeMaterial As Decimal
    Private locqtdeReceber As Decimal
    Private locDiferenca As Decimal
    ''' <summary>
    ''' Class-level loop index; chkinDesconto_Leave relies on its value after the search loop ends,
    ''' so it must not be reused there in between.
    ''' </summary>
    Private locIndice As Int16
    Private locContador As Int16
    Private locIncluiMaterialFornecedor As Int16
    ''' <summary>
    ''' Material lines of the note; slot 0 is never filled, and slots 1 to UBound line up with
    ''' trgMaterial rows 1 to Rows.
    ''' </summary>
    Private locMaterial() As typMaterialRequisicao
    Private locMaterialDeletado() As typMaterialRequisicao
    Private glfPkNFe As Integer
    Private glfLimpa As Boolean
    ''' <summary>
    ''' Replaced by a new instance on each supplier lookup.
    ''' </summary>
    Private glfFornecedor As clsFornecedor
#End Region

    ''' <summary>
    ''' Set to True after an authorization is loaded; as an Int16, True is stored as -1.
    ''' </summary>
    Private glfQuestionaMaterial As Boolean
    Private glfCodigoUnidadeGestora As Int16
    ''' <summary>
    ''' Set to True once an authorization has been loaded without a typed order number, which also
    ''' locks the order field.
    ''' </summary>
    Private glfEntradaNota As Boolean

    ''' <summary>
    ''' Controls of the bound form; the handlers below read and write them directly.
    ''' </summary>
    Public Property mskcdFornecedor As SUControls.ISUMask
    Public Property mskdtMovimento As SUControls.ISUMask
    Public Property msknrNota As SUControls.ISUMask
    Public Property txtnrSerie As SUControls.ISUMask
    Public Property txtnrPedido As SUControls.ISUMask
    Public Property mskcdMaterial As SUControls.ISUMask
    Public Property txtnrEmpenho As SUControls.ISUMask
    Public Property txtqtdeMaterial As SUControls.ISUMask
    Public Property txtvlPrecoUnitario As SUControls.ISUMask
    Public Property chkinDesconto As SUControls.ISUCheckBox
    Public WithEvents trgPedido As SUControls.ISUGrid 'Grade do material do fornecedor
    Public Property txtPerIPI As SUControls.ISUMask
    Public Property txtsgUnidade As SUControls.ISUMask
    Public WithEvents trgMaterial As SUControls.ISUGrid
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property mskcdCFOP As SUControls.ISUMask
    Public WithEvents mskAnoAutorizacao As SUControls.ISUMask
    Public Property mskNrAutorizacao As SUControls.ISUMask
    Public Property mskcdUnidadeGestora As SUControls.ISUMask

#Region "Eventos"
    ''' <summary>
    ''' Commits the material line when focus leaves the discount box. If focus has gone back to the
    ''' code, quantity, price or IPI field, the user is still editing that line, so nothing is
    ''' stored.
    ''' </summary>
    Public Sub chkinDesconto_Leave()

        Dim locMensagem As String

        Try

            If Not supValidaCampo(Me.chkinDesconto) Then Exit Sub

            If Not ValidaCamposMaterial() Then Exit Sub

            If Me.Form.ActiveControl6 Is Me.mskcdMaterial Then
                Exit Sub
            End If

            If Me.Form.ActiveControl6 Is Me.txtqtdeMaterial Then
                Exit Sub
            End If

            If Me.Form.ActiveControl6 Is Me.txtvlPrecoUnitario Then
                Exit Sub
            End If

            If Me.Form.ActiveControl6 Is Me.txtPerIPI Then
                Exit Sub
            End If

            ' Searches slots 1..UBound for the same material code. A match overwrites that line
            ' and jumps to the totals. If there is no match, the loop ends with locIndice one past
            ' the last slot.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text Then
                    'Rotina de controle de empenho para itens, quando já existir é levado a qtde antiga
                    If Me.sbbButtonBar.Buttons("Exclui").Enabled AndAlso CDec(Me.txtqtdeMaterial.Text) <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                        locMaterial(locIndice).Refazer = True
                    End If
                    ' An existing commitment number for this material is kept unless the user
                    ' typed one or no commitment record exists for the material code.
                    If Not String.IsNullOrEmpty(txtnrEmpenho.Text) OrElse Not Me.locEmpenhoMaterial.Exists(Function(x) x.cdMaterial() = CDbl(mskcdMaterial.Text())) Then
                        locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
                    End If
                    locMaterial(locIndice).nmMaterial = Me.mskcdMaterial.Description
                    locMaterial(locIndice).NmUnidade = Me.txtsgUnidade.Text
                    locMaterial(locIndice).qtdeMaterial = Me.txtqtdeMaterial.Text

                    ' qtdeMaterialGravada keeps the first quantity ever stored for the line; later
                    ' edits change only qtdeMaterial.
                    If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                        locMaterial(locIndice).qtdeMaterialGravada = Me.txtqtdeMaterial.Text
                    End If

                    locMaterial(locIndice).vlPrecoUnitario = Me.txtvlPrecoUnitario.Text
                    locMaterial(locIndice).perIPI = Me.txtPerIPI.Text

                    locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = 1, "S", "N")

                    ' Grid row index equals array index, so the edited line is refreshed in place.
                    trgMaterial.RowIndex = locIndice
                    trgMaterial.Refresh(locIndice)

                    GoTo RecalculaTotal

                End If
            Next

            ' Grows the array by one slot. After the loop, locIndice already equals the new upper
            ' bound. Example: UBound 3, the loop ends with locIndice 4, and the array becomes
            ' 0..4. With UBound 0 the loop does not run, locIndice is 1 and the array becomes
            ' 0..1.
            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

            'Rotina de controle de empenho para itens, quando já existir é levado a qtde antiga
            If Me.sbbButtonBar.Buttons("Exclui").Enabled AndAlso CDec(Me.txtqtdeMaterial.Text) > 0 Then
                locMaterial(locIndice).Refazer = True
            End If

            If Not String.IsNullOrEmpty(txtnrEmpenho.Text) OrElse Not Me.locEmpenhoMaterial.Exists(Function(x) x.cdMaterial() = CDbl(mskcdMaterial.Text())) Then
                locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
            End If

            locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = Me.mskcdMaterial.Description
            locMaterial(locIndice).NmUnidade = Me.txtsgUnidade.Text
            locMaterial(locIndice).qtdeMaterial = Me.txtqtdeMaterial.Text
            If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                locMaterial(locIndice).qtdeMaterialGravada = Me.txtqtdeMaterial.Text
            End If
            locMaterial(locIndice).vlPrecoUnitario = Me.txtvlPrecoUnitario.Text
            locMaterial(locIndice).perIPI = Me.txtPerIPI.Text

            locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = 1, "S", "N")

            ' Rows equals the upper bound because slot 0 is not shown; the cursor moves to the new
            ' last row.
            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)

' Reached by both the update and the append paths, so totals, commitment data and order
' registration are updated once per committed line.
RecalculaTotal:
            subRecalculaTotalProduto()

            subEmpTrataAlteracao(Me.mskcdMaterial.Text, Me.mskcdMaterial.Description, Me.txtqtdeMaterial.Text, Me.txtnrEmpenho.Text, Me.locEmpenhoMaterial)

            ' locMensagem is passed uninitialised; a non-empty value coming back triggers the
            ' order/requisition dialog further down.
            subNotaRegistraProdutoSimples(Me.locPedido, mskcdMaterial.Text(), CDec(txtqtdeMaterial.Text()), locMensagem)

            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""
            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            txtvlPrecoUnitario.Clear()
            txtPerIPI.Clear()
            txtPerIPI.Enabled = True
            chkinDesconto.Value = 0

            ' Grava is enabled unless locAplicacao is -1. The next check can switch it off again,
            ' so the two checks must stay in this order.
            If locAplicacao <> -1 Then
                Me.sbbButtonBar.Buttons("Grava").Enabled = True
            End If

            ' When integration is on, orders are loaded and Exclui is enabled, saving stays
            ' blocked after the line edit.
            If glbinIntegradoLC <> 0 AndAlso locPedido.Count > 0 AndAlso sbbButtonBar.Buttons("Exclui").Enabled = True Then
                sbbButtonBar.Buttons("Grava").Enabled = False
            End If

            If Not String.IsNullOrEmpty(locMensagem) Then
                supSMsgBox(locMensagem, MsgBoxStyle.Information)
                ' The dialog gets the current grid row's material and quantity and edits a copy
                ' reference of locPedido; the result is assigned back after the modal closes.
                Dim locPedidoRequisicao As clrPedidoRequisicaoMaterial = supInicializaFormModal(Of frmPedidoRequisicaoMaterial, clrPedidoRequisicaoMaterial)()
                With locPedidoRequisicao
                    .Pedido = Me.locPedido
                    .cdMaterial = locMaterial(trgMaterial.RowIndex()).cdMaterial
                    .qtdeMaterial = locMaterial(trgMaterial.RowIndex()).qtdeMaterial
                    supAbreFormModal(locPedidoRequisicao, "", True)
                    Me.locPedido = .Pedido
                End With
            End If

            supVoltaCampo(Me.mskcdMaterial)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared lookup globals for the OperacaoFiscal table, ordered by code, and returns
    ''' the chosen cdCFOP.
    ''' </summary>
    Public Sub mskcdCFOP_ButtonClick()

        Try

            glbTituloConsulta = "Código de Operação Fiscal"
            glbNomeTabela = "OperacaoFiscal"
            glbCampo = "cdCFOP dsCFOP"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = ""
            glbRetorno = "cdCFOP"
            glbSQL = "Select cdCFOP, dsCFOP from OperacaoFiscal order by cdCFOP"

            ' Platform 1 uses an empty connect string; other platforms use the ODBC database's
            ' connection.
            If glbPlataforma = 1 Then
                glbConnect = ""
            Else
                glbConnect = glbDataBaseODBC.Connect
            End If

            supConsultaTabela("", Nothing)

            ' The selection global is reset to Null so a later lookup does not reuse it. TAB then
            ' triggers mskcdCFOP_Leave to validate the chosen code.
            If glbItemSelect <> "" Then
                Me.mskcdCFOP.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the CFOP field is empty or the code exists in OperacaoFiscal. It returns
    ''' False if the query cannot be opened, the code is missing (after a message and refocus) or an
    ''' error occurs.
    ''' </summary>
    Private Function ValidaCdCFOP() As Boolean

        Dim snpCFOP As DAORecordset
        Dim sbSql As New StringBuilder

        ValidaCdCFOP = False

        Try

            If Len(mskcdCFOP.Text) > 0 Then

                sbSql.Clear()
                sbSql.AppendLine("SELECT cdCFOP")
                sbSql.AppendLine("  FROM OperacaoFiscal")
                ' Val turns the text into a number before it goes into the SQL, so text that is
                ' not numeric is queried as 0.
                sbSql.AppendLine(String.Format(" WHERE cdCFOP = {0}", Val(mskcdCFOP.Text)))

                If Not supCreateRecordset(sbSql.ToString(), _
                                          0, _
                                          glbDatabase, _
                                          glbDataBaseODBC, _
                                          TipoRecordset.Leitura, _
                                          glbPlataforma, _
                                          snpCFOP) Then

                    Exit Function

                End If

                With snpCFOP

                    Try

                        If .EOF Then

                            supSMsgBox("Operação não cadastrada.", MsgBoxStyle.Exclamation)
                            supVoltaCampo(mskcdCFOP)
                            Exit Function

                        End If

                    Finally

                        ' Closing in Finally also covers the early Exit Function when no row is
                        ' found.
                        .Close()

                    End Try

                End With

            End If

            ValidaCdCFOP = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' The Boolean result of ValidaCdCFOP is ignored here; a failure only shows its message and
    ''' puts focus back on the field.
    ''' </summary>
    Public Sub mskcdCFOP_Leave()

        Try

            If Not supValidaCampo(mskcdCFOP) Then Exit Sub

            ValidaCdCFOP()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub mskcdFornecedor_ButtonClick()

        Try

            ' A new supplier object is created on every lookup; its ConsultaF2 leaves the chosen
            ' code in glbItemSelect.
            glfFornecedor = New clsFornecedor()
            glfFornecedor.ConsultaF2(Me.Form)

            If glbItemSelect <> "" Then
                Me.mskcdFornecedor.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub mskCdMaterial_ButtonClick()

        Try

            ' Material lookup for a purchase note, filtered by the typed supplier, the current
            ' management unit and the loaded orders.
            clsNotaCompraService.ConsultaF2Material(Me.Form, _
                                                    enumTipoNotaCompra.Compra, _
                                                    0, _
                                                    Me.mskcdFornecedor.Text(), _
                                                    enuTpInstrumentoContratual.Empenho, _
                                                    Me.glfCodigoUnidadeGestora, _
                                                    Me.locPedido)

            If glbItemSelect <> "" Then
                Me.mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            ' Errors here are shown through ExibeException instead of the translated-message box
            ' the other handlers use.
            ExibeException(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Moves to the next field on Enter, or once the code text has 14 characters, so a full code
    ''' advances focus without Enter.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try

            If KeyAscii = vbKeyReturn Then
                modRotinas.SendKeys("{TAB}", False)
            End If

            If Len(mskcdMaterial.Text) = 14 Then
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region "Funcoes"
    ''' <summary>
    ''' Returns True when the UG field passes. For state RJ, a blank UG is allowed only if the user
    ''' confirms loading a note without one. That path returns before the consolidated-code check.
    ''' Other states always require a value.
    ''' </summary>
    Private Function ValidaCdUnidadeGestora() As Boolean

        ValidaCdUnidadeGestora = False

        Try

            If glbPrefeitura.sgUF = "RJ" Then

                If Trim(Me.mskcdUnidadeGestora.Text) = "" Then

                    If supFMsgBox("Deseja carregar uma Nota de Bens Patrimoniais que não possui UG vinculada?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, 0) = MsgBoxResult.No Then

                        supSMsgBox("Este campo tem conteúdo obrigatório.", MsgBoxStyle.Exclamation)
                        supVoltaCampo(Me.mskcdUnidadeGestora)
                        Exit Function

                    End If

                    ' Confirmed blank UG for RJ: accepted with no range check.
                    Return True

                End If

            Else

                If Len(Trim(Me.mskcdUnidadeGestora.Text)) = 0 Then

                    supSMsgBox("Este campo tem conteúdo obrigatório.", MsgBoxStyle.Exclamation)
                    supVoltaCampo(Me.mskcdUnidadeGestora)
                    Exit Function

                End If

            End If

            ' Codes from 9990 up are rejected as consolidated units. For example, 9990 fails and
            ' 9989 passes. The text is compared as a number.
            If Me.mskcdUnidadeGestora.Text >= 9990 Then

                supSMsgBox("Não é permitido informar uma Unidade Gestora consolidada.", MsgBoxStyle.Exclamation)
                supVoltaCampo(Me.mskcdUnidadeGestora)
                Exit Function

            End If

            ValidaCdUnidadeGestora = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Validates the UG, then looks up its description for the year of the movement date. A UG
    ''' found that way locks the field; an unknown one sends focus back.
    ''' </summary>
    Public Sub mskcdUnidadeGestora_Leave()

        Try

            If Not supValidaCampo(mskcdUnidadeGestora) Then Exit Sub

            If Not ValidaCdUnidadeGestora() Then Exit Sub

            ' A blank UG can reach this point only through the RJ confirmation, and it skips the
            ' description lookup.
            If String.IsNullOrWhiteSpace(mskcdUnidadeGestora.Text()) Then Exit Sub

            Me.mskcdUnidadeGestora.Description = funProcuraDsUGVigentes(Year(mskdtMovimento.Text), Val(mskcdUnidadeGestora.Text))

            If Me.mskcdUnidadeGestora.Description <> "" Then
                Me.mskcdUnidadeGestora.Enabled = False
            Else
                supVoltaCampo(Me.mskcdUnidadeGestora)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Evento Enter para a mskdtMovimento
    ''' </summary>
    Public Sub mskdtMovimento_Enter()
        ' Each time focus enters, the date is reset from funProcuraDtMovimento(0), replacing
        ' anything typed before.
        mskdtMovimento.Text = funProcuraDtMovimento(0)
    End Sub

    ''' <summary>
    ''' Authorization lookup; needs the authorization year.
    ''' </summary>
    Public Sub mskNrAutorizacao_ButtonClick()
        Try

            If Not supCampoPreenchido(Me.mskAnoAutorizacao) Then Exit Sub

            ' When any loaded order has an order number, the order field must be filled before
            ' searching. If both conditions hold, the authorization is cleared and focus goes to
            ' the order field.
            If locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido())) = True And String.IsNullOrEmpty(Me.txtnrPedido.Text()) = True Then

                supSMsgBox("Este campo tem conteúdo obrigatório.", MsgBoxStyle.Exclamation)
                Me.mskNrAutorizacao.Clear()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supVoltaCampo(Me.txtnrPedido)
                Exit Sub

            Else

                ' Opens the authorization search for commitment-type instruments of this unit,
                ' supplier, order and year, and puts the result in the field.
                Me.mskNrAutorizacao.Text = funNotaNrAutorizacaoClickButton(0, _
                                                                           Me.glfCodigoUnidadeGestora, _
                                                                           Me.mskcdFornecedor.Text, _
                                                                           Me.txtnrPedido.Text, _
                                                                           enuTpInstrumentoContratual.Empenho, _
                                                                           "CONSUMOPORUG", _
                                                                           CShort(Val(Me.mskAnoAutorizacao.Text)), _
                                                                           True)

            End If

        Catch ex As Exception
            ExibeException(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Processes an authorization number when focus leaves it. After the year and number checks, it
    ''' validates the instrument, which may fill locPedido, and then branches on whether an order
    ''' number was typed.
    ''' </summary>
    Public Sub mskNrAutorizacao_Leave()

        Try

            If Not supValidaCampo(mskAnoAutorizacao) Then Exit Sub
            If Not supCampoPreenchido(Me.mskAnoAutorizacao) Then Exit Sub
            If Not supValidaCampo(mskNrAutorizacao) Then Exit Sub

            ' An empty authorization ends processing; with TAB pressed, focus skips ahead to the
            ' commitment field.
            If String.IsNullOrEmpty(mskNrAutorizacao.Text) Then

                If funPressionadoTab() Then supVoltaCampo(Me.txtnrEmpenho)
                Exit Sub

            End If

            ' The hourglass is set here and reset on every later exit, including the Catch.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            'Valida a existência da Autorização
            clsNotaCompraService.InstrumentoContratualEhValido(Me.glfCodigoUnidadeGestora, _
                                                               Nothing, _
                                                               Me.txtnrPedido, _
                                                               Me.mskAnoAutorizacao, _
                                                               enuTpInstrumentoContratual.Empenho, _
                                                               Me.mskNrAutorizacao, _
                                                               Me.mskcdFornecedor.Text, _
                                                               Me.mskcdFornecedor.Description, _
                                                               Me.mskdtMovimento.Text, _
                                                               enumTipoNotaCompra.Compra, _
                                                               False, _
                                                               Me.locPedido)

            ' With no order number, the loaded orders are shown in trgPedido and the order field
            ' is locked. The authorization field is cleared and refocused so another authorization
            ' can be added.
            If String.IsNullOrEmpty(Me.txtnrPedido.Text()) Then

                ConfiguraGridInstrumentoContratual()

                Me.trgPedido.Rows = locPedido.Count
                Me.trgPedido.Refresh(0)

                Me.txtnrPedido.Enabled = False

                glfEntradaNota = True

                Me.mskNrAutorizacao.Clear()

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                locIncluiMaterialFornecedor = True
                supVoltaCampo(Me.mskNrAutorizacao)

                Exit Sub

            End If

            'Verifica se o item não foi cadastrado, mas existe no SIAFEM
            If Not funNotaNrAutorizacaoLostFocus(Me.mskNrAutorizacao.Text, _
                                                 0, _
                                                 Me.txtnrPedido.Text, _
                                                 Me.mskcdFornecedor.Text, _
                                                 Me.locPedido, _
                                                 Me.msknrNota.Text, _
                                                 Me.txtnrSerie.Text, _
                                                 VB6SpecialMethods.ByVal6(Me.mskAnoAutorizacao.Text),
                                                 enuTpInstrumentoContratual.Empenho,
                                                 Me.mskdtMovimento.Text,
                                                 enumTipoNotaCompra.Compra) Then

                supVoltaCampo(Me.mskNrAutorizacao)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

            End If

            ' Success: authorization and order fields are cleared, the order grid is refreshed and
            ' focus goes to the order field for the next entry.
            locIncluiMaterialFornecedor = True
            Me.mskNrAutorizacao.Clear()
            Me.txtnrPedido.Clear()
            Me.trgPedido.Refresh(0)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supVoltaCampo(Me.txtnrPedido)

        Catch ex As Exception
            ' The pointer is reset before the error is shown so the hourglass does not stay set
            ' after a failure.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ExibeException(Nothing)
        End Try
    End Sub
#End Region


End Class
