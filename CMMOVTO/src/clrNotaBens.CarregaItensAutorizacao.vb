' These handlers drive the item-loading checkbox and the authorization-year field, and set up the
' order grid trgPedido for either purchase orders or contractual instruments. Clicking the
' checkbox sets the shared flag glfQuestionaMaterial. When glfFormaCarregamento is 1, leaving the
' checkbox returns focus to the year field. Entering the year field fills it from the issue date.
Imports [AS].Comum

Partial Public Class clrNotaBens
    Inherits SULibrary.SUControlador

   Private Enum Enum_tabAbas
      Aba_Pedido = 0
      Aba_Produto = 1
      Aba_Totais = 2
   End Enum

    Public Property cmdCadFornecedor As SUControls.ISUCommandButton


    Public Sub chkCarregaItens_Click()
        ' A Value of 1 means checked, and only then is the flag set; any other value clears it.
        If chkCarregaItens.Value = 1 Then 'Tag esta na Service
            glfQuestionaMaterial = True
        Else
            glfQuestionaMaterial = False
        End If
    End Sub

    Public Sub chkCarregaItens_Leave()
        Select Case glfFormaCarregamento
            ' Loading mode 0 does nothing; only mode 1 sends focus back to the year field, and
            ' only after the checkbox validates.
            Case 0
            Case 1
                If SULibrary.modSULIB.supValidaCampo(chkCarregaItens) Then
                    SULibrary.modSULIB.supVoltaCampo(mskAnoAutorizacao)
                End If
        End Select
    End Sub

    Public Sub mskAnoAutorizacao_Enter()

        Try
            If SULibrary.modSULIB.supCampoPreenchido(Me.mskdtEmissao) Then
                ' The year of the parsed issue date overwrites whatever was typed. If the date
                ' cannot be parsed, the Catch shows the error.
                mskAnoAutorizacao.Text = CStr(Year(CDate(mskdtEmissao.Text)))
            End If

        Catch
            modTrataErrosCompat.ExibeException(Nothing)
        End Try
    End Sub

    Public Sub mskAnoAutorizacao_Leave()

        Try
            If SULibrary.modSULIB.supValidaCampo(mskAnoAutorizacao) Then
                If Not SULibrary.modSULIB.supCampoPreenchido(mskAnoAutorizacao) Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        Catch
            modTrataErrosCompat.ExibeException(Nothing)
        End Try
    End Sub

    Private Sub ConfiguraGridPedidoCompra()
        ' Column 1 is shown here but hidden for contracts. Column 4 is 41 wide here and 53 there.
        Me.trgPedido.Column(1).Visible = True

        Me.trgPedido.Column(2).Header = "Data"
        Me.trgPedido.Column(2).Alignment = SUControls.SUGridAlignment.SUAlignLeft
        Me.trgPedido.Column(3).Header = "Requisição"
        Me.trgPedido.Column(5).Header = "Qtde.Pedida"
        Me.trgPedido.Column(7).Header = "Pendente"

        Me.trgPedido.Column(4).Width = 41
        Me.trgPedido.Column(5).Width = 13
        Me.trgPedido.Column(6).Width = 13
        Me.trgPedido.Column(7).Width = 13
    End Sub

    Private Sub ConfiguraGridInstrumentoContratual()
        ' Column 7's header is not set here, so it keeps "Pendente" if the purchase-order layout
        ' ran first.
        Me.trgPedido.Column(1).Visible = False

        Me.trgPedido.Column(2).Header = "Ano"
        Me.trgPedido.Column(2).Alignment = SUControls.SUGridAlignment.suAlignCenter
        Me.trgPedido.Column(3).Header = "Autorização"
        Me.trgPedido.Column(3).Alignment = SUControls.SUGridAlignment.suAlignCenter
        Me.trgPedido.Column(4).Width = 53
        Me.trgPedido.Column(5).Header = "Qtde.Autorizada"
        Me.trgPedido.Column(5).Width = 13
        Me.trgPedido.Column(6).Width = 13
        Me.trgPedido.Column(7).Width = 13
    End Sub
End Class
