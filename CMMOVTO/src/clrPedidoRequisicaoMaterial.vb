' Lets the user split a quantity of one material across the orders and requisitions that hold it,
' showing them in a grid and recording a delivered quantity per row. The caller sets Pedido,
' cdMaterial and qtdeMaterial, and the first paint of the form triggers the clear routine, which
' rebuilds glfDigMaterialPedidoRequisicao from them. The grid's Fetch reads that list and
' CellValidate writes back to it. Saving hands the list, Pedido and qtdeMaterial to
' subNotaFechaMaterialPedidoRequisicao and then closes the form.
Imports VBLibrary.VB6Methods
Imports SULibrary.modSULIB
Imports SULibrary
Imports [AS].Comum.modXLIB
Imports [AS].Comum
Imports SUControls
Imports SULibrary.modSUGRID

Public Class clrPedidoRequisicaoMaterial : Inherits SUControlador

#Region " declaração de variáveis e constantes "

    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar

    Public WithEvents lblMaterialQuantidade As SUControls.ISULabel

    Public WithEvents trgMaterialPedidoRequisicao As SUControls.ISUGrid

    ''' <summary>
    ''' Rows shown in the grid, in grid order; grid row N maps to index N - 1.
    ''' </summary>
    Private glfDigMaterialPedidoRequisicao As List(Of clsPedido) = New List(Of clsPedido)
    ''' <summary>
    ''' Set by Form_Load so that only the first Form_Paint runs supLimpaForm.
    ''' </summary>
    Private glfPrimeiraVez As Boolean = False
#End Region

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#Region " propriedades "

    ''' <summary>
    ''' The full order and requisition list for the material; it must be assigned before the form is
    ''' cleared or saved.
    ''' </summary>
    Public Property Pedido As List(Of clsPedido)

    Public Property cdMaterial As Integer

    Public Property qtdeMaterial As Decimal

#End Region

#Region " métodos PRIVADOS do formulário "

#Region " trg Visita Técnica "
    Public Sub trgMaterialPedidoRequisicao_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterialPedidoRequisicao.CellValidate

        Try

            ' Grid rows are 1-based and the list is 0-based, hence Row - 1.
            Dim loPedidoRequisicao = glfDigMaterialPedidoRequisicao(Row - 1)

            'Máscara de quantidade a separar
            If col = 7 Then

                'Verifica quantidade
                If TryParseDecimal(Value, 0) > 0 Then

                    'Busca quantidade do pedido/requisição que não tem PCD
                    For Each item In Pedido.FindAll(Function(x) x.cdMaterial = loPedidoRequisicao.cdMaterial _
                                                    And x.nrRequisicao = loPedidoRequisicao.nrRequisicao _
                                                    And x.nrPedido = loPedidoRequisicao.nrPedido _
                                                    And x.LoteAC = loPedidoRequisicao.LoteAC _
                                                    And x.nrItemAC = loPedidoRequisicao.nrItemAC _
                                                    And x.nrAutorizacao = loPedidoRequisicao.nrAutorizacao _
                                                    And x.dtAnoAutorizacao = loPedidoRequisicao.dtAnoAutorizacao)

                        ' Each Pedido entry matching on all seven keys is checked, and the first
                        ' whose received quantity is below the typed one rejects it. For example,
                        ' with qtdeRecebida 10 and 12 typed, the message shows, focus is sent back
                        ' with Shift+Tab, and qtdeEntregue keeps its old value.
                        If item.qtdeRecebida < TryParseDecimal(Value, 0) Then
                            'Quantidade ultrapassa a quantidade restante para este Pedido/Requisição.
                            supSMsgBox("Quantidade ultrapassa a quantidade restante para este Pedido/Requisição.", vbExclamation)
                            modRotinas.SendKeys("+{TAB}", False)
                            Exit Sub
                        End If

                    Next

                End If

                ' Reached when the check passes or the typed text yields zero or less, so such
                ' values are stored without a limit check.
                loPedidoRequisicao.qtdeEntregue = TryParseDecimal(Value, 0)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
#End Region

    Public Sub trgMaterialPedidoRequisicao_Enter()

        Try

            'Inicializa Grid
            supTGGotFocus(trgMaterialPedidoRequisicao)

            'Seta o foco para a última coluna
            trgMaterialPedidoRequisicao.ColumnIndex = trgMaterialPedidoRequisicao.Columns

        Catch exErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgMaterialPedidoRequisicao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterialPedidoRequisicao.Fetch

        Try

            Dim item As clsPedido = glfDigMaterialPedidoRequisicao(Row - 1)

            Select Case col

                Case 1
                    ' Material code is zero-padded to seven digits, so 42 shows as 0000042.
                    Value = item.cdMaterial.ToString("0000000")

                Case 2
                    ' The first eight characters of the name are dropped; a shorter name raises an
                    ' error that the Catch reports.
                    Value = item.nmMaterial.Substring(8)

                Case 3
                    Value = String.Format("{0}/{1}", item.nrAutorizacao, item.dtAnoAutorizacao)

                Case 4
                    Value = item.nrPedido

                Case 5
                    Value = item.nrRequisicao

                Case 6
                    ' Columns 6 and 7 format with the system mask, while Form_Load gives the
                    ' columns the read-only mill mask.
                    Value = Format6(item.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraSistema), 0, 0)

                Case 7
                    Value = Format6(item.qtdeEntregue, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraSistema), 0, 0)

            End Select

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgMaterialPedidoRequisicao_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

        Dim item As clsPedido = glfDigMaterialPedidoRequisicao(Row - 1)

        ' A tooltip with the batch and item appears only for rows tied to a numbered item.
        If item.nrItemAC > 0 Then

            Value = String.Format("Lote: {0}{1}{2}Item: {3}", item.LoteAC, funRetornaNmLote(item.dtAnoAutorizacao, item.nrAutorizacao, item.LoteAC), Environment.NewLine, item.nrItemAC)

        End If

    End Sub

#End Region

#Region " métodos PRIVADOS do Button Bar "

    Private Function ValidaCampos() As Boolean

        ' Any value other than True stops the save; as written it returns True unless an error
        ' occurs.
        ValidaCampos = False

        Try

            ValidaCampos = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Public Sub sbbButtonBar_Grava()

        Try

            If Not ValidaCampos() Then

                Exit Sub

            End If

            subNotaFechaMaterialPedidoRequisicao(Me.glfDigMaterialPedidoRequisicao, Me.Pedido, Me.qtdeMaterial)

            ' If closing the order fails, the Catch reports it and the form stays open.
            supFechaForm(Me.Form)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub sbbButtonBar_Limpa()

        Try

            ' The list and grid rows are emptied first so that reloading does not append to rows
            ' already shown.
            Me.glfDigMaterialPedidoRequisicao.Clear()
            Me.trgMaterialPedidoRequisicao.Rows = 0

            Me.trgMaterialPedidoRequisicao.Refresh(0)

            subNotaCarregaGridPedidoRequisicao(Me.trgMaterialPedidoRequisicao, Me.glfDigMaterialPedidoRequisicao, Me.Pedido, Me.cdMaterial, Me.qtdeMaterial, Me.lblMaterialQuantidade)

            'Seta a visibilidade do nro de autorização
            If Me.Pedido.Exists(Function(x) x.cdMaterial = cdMaterial And x.nrAutorizacao > 0) Then

                ' The authorization column shows only if some entry for this material has an
                ' authorization. The name column narrows from 45 to 35 to make room for it.
                Me.trgMaterialPedidoRequisicao.Column(3).Visible = True
                Me.trgMaterialPedidoRequisicao.Column(2).Width = 35

            Else

                Me.trgMaterialPedidoRequisicao.Column(3).Visible = False
                Me.trgMaterialPedidoRequisicao.Column(2).Width = 45

            End If

            sbbButtonBar.Buttons.Item("Grava").Enabled = True

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#Region " métodos PRIVADOS DO FORMULÁRIO "

    Public Sub Form_Load()

        Try

            glfPrimeiraVez = True

            supAtribuiIcone(Me.Form)

            supCentralizaForm(Me.Form)

            ' Quantity columns get the mask from glbMascaraQtdeMaterial, so their decimals follow
            ' that setting.
            trgMaterialPedidoRequisicao.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraMillReadOnly)
            trgMaterialPedidoRequisicao.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraMillReadOnly)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()

        ' Clearing is deferred to the first paint so the grid loads once the form is visible, and
        ' later repaints skip it.
        If glfPrimeiraVez Then

            glfPrimeiraVez = False

            supLimpaForm(Me.Form)

        End If

    End Sub

#End Region

End Class
