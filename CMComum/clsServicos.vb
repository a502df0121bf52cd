' Part of CMComum, the product's shared code: the service classes the transfer screens of the
' Movimentações module call without an instance — checks of a storeroom and of the movement dates
' (clsAlmoxarifadoServices, clsMovimentoServices), the transfer storeroom (clsAlmoxarifadoRepository),
' the reversal of the movements of a document (clsMovimentoEstornoRepository) and the version of the
' integration with the purchasing system (clsIntegracaoService).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    ''' <summary>Operação de um documento a estornar (cdOperacao do movimento).</summary>
    Public Enum enuOperacao
        TransferenciaEnvio = 5
        TransferenciaRecebimento = 6
    End Enum

    Public Class clsAlmoxarifadoServices

        ''' <summary>
        ''' Consiste o almoxarifado do campo: cadastrado e com acesso do usuário; a descrição vai para o
        ''' campo. Se não, informa o usuário.
        ''' </summary>
        Public Shared Function ValidaAlmoxarifado(ByVal parCampo As Object) As Boolean
            Return funValida(parCampo, False)
        End Function

        ''' <summary>
        ''' Consiste o almoxarifado do campo como origem de uma transferência futura: cadastrado, com
        ''' acesso do usuário e que não seja o próprio almoxarifado de transferência.
        ''' </summary>
        Public Shared Function ValidaAlmoxarifadoTransferenciaFutura(ByVal parCampo As Object) As Boolean
            Return funValida(parCampo, True)
        End Function

        Private Shared Function funValida(ByVal parCampo As Object, ByVal parRecusaTransferencia As Boolean) As Boolean
            Dim vlAlmoxarifado As New clsAlmoxarifado
            Dim vlMensagem As String = ""
            vlAlmoxarifado.Inicializa(CallByName(parCampo, "Text", CallType.Get))
            If vlAlmoxarifado.EOF() Then
                supSMsgBox("Almoxarifado não cadastrado.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not modCMLIB.funPermissaoAlmoxarifado(vlAlmoxarifado.cdAlmoxarifado) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If parRecusaTransferencia AndAlso vlAlmoxarifado.EhAlmoxarifaTransferencia(vlMensagem) Then
                supSMsgBox(vlMensagem, MsgBoxStyle.Exclamation)
                Return False
            End If
            CallByName(parCampo, "Description", CallType.Let, vlAlmoxarifado.dsAlmoxarifado)
            Return True
        End Function

    End Class

    Public Class clsMovimentoServices

        ''' <summary>
        ''' Consiste a data do movimento do campo: uma data, não posterior a hoje e não anterior ao
        ''' bloqueio do almoxarifado. Se não, informa o usuário.
        ''' </summary>
        Public Shared Function ValidaDtMovimento(ByVal parCampo As Object, ByVal parcdAlmoxarifado As String) As Boolean
            Dim vlData As Object = funData(CallByName(parCampo, "Text", CallType.Get))
            If vlData Is Nothing Then
                supSMsgBox("Data do movimento inválida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If CDate(vlData) > Today Then
                supSMsgBox("A data do movimento não pode ser posterior à data de hoje.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return modCMLIB.funVerificaDtBloqueio(parcdAlmoxarifado, vlData, True)
        End Function

        ''' <summary>Consiste a data de emissão do campo: uma data, não posterior à data do movimento. Se não, informa o usuário.</summary>
        Public Shared Function ValidaDtEmissao(ByVal parCampo As Object, ByVal pardtMovimento As String) As Boolean
            Dim vlEmissao As Object = funData(CallByName(parCampo, "Text", CallType.Get))
            If vlEmissao Is Nothing Then
                supSMsgBox("Data de emissão inválida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Dim vlMovimento As Object = funData(pardtMovimento)
            If vlMovimento IsNot Nothing AndAlso CDate(vlEmissao) > CDate(vlMovimento) Then
                supSMsgBox("A data de emissão não pode ser posterior à data do movimento.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

    End Class

    Public Class clsAlmoxarifadoRepository

        ''' <summary>O almoxarifado de transferência (inTransferencia = -1), que guarda o material das transferências futuras; 0 quando não há.</summary>
        Public Shared Function CodigoAlmoxarifadoTransferencia() As Short
            Return CShort(funInteiro(funValor("SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1 ORDER BY cdAlmoxarifado LIMIT 1")))
        End Function

    End Class

    Public Class clsMovimentoEstornoRepository

        ''' <summary>
        ''' Estorna os movimentos da operação do documento no almoxarifado: copia-os para
        ''' MovimentoEstorno com a justificativa e a data do estorno (modCMLIB.glbJustificativaEstorno e
        ''' glbDtEstorno), na transação aberta pelo chamador. Os movimentos ficam: quem chama
        ''' contabiliza o estorno a partir deles e os exclui devolvendo os saldos.
        ''' </summary>
        Public Shared Sub GravaEstorno(ByVal parcdAlmoxarifado As Short, ByVal parOperacao As enuOperacao, ByVal parnrDocumento As String)
            ' só as colunas que as duas tabelas têm
            Dim vlEstorno As New List(Of String)(modCMLIB.funRetornaCamposTabela("MovimentoEstorno").ToLower().Split({", "}, StringSplitOptions.RemoveEmptyEntries))
            Dim vlCampos As String = String.Join(", ", modCMLIB.funRetornaCamposTabela("Movimento").Split({", "}, StringSplitOptions.RemoveEmptyEntries).
                                                 Where(Function(c) vlEstorno.Contains(c.ToLower()) AndAlso c.ToLower() <> "dsjustificativaestorno" AndAlso c.ToLower() <> "dtestorno"))
            Dim vlDtEstorno As Object = funData(modCMLIB.glbDtEstorno)
            supExecutaParametros("INSERT INTO MovimentoEstorno (" & vlCampos & ", dsJustificativaEstorno, dtEstorno) SELECT " & vlCampos & ", @p0, @p1" &
                                 " FROM Movimento WHERE cdAlmoxarifado = @p2 AND cdOperacao = @p3 AND nrDocumento = @p4",
                                 modCMLIB.glbJustificativaEstorno, If(vlDtEstorno, CObj(Today)), parcdAlmoxarifado, CInt(parOperacao), Trim(If(parnrDocumento, "")))
        End Sub

    End Class

    Public Class clsIntegracaoService

        ''' <summary>Marca uma nova versão dos dados trocados com o sistema de compras (IntegraParametrosLCCM.nrVersao).</summary>
        Public Shared Sub AtualizaVersaoIntegracaoLCCM()
            supExecutaParametros("UPDATE IntegraParametrosLCCM SET nrVersao = COALESCE(nrVersao, 0) + 1")
        End Sub

    End Class

End Namespace
