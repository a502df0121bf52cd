' The rows of the cancellation of a future transfer's receipt (Cancelamento do Recebimento da
' Transferência) and of its link to each movement it made, as clsCancelTransfRepository writes,
' reads and deletes them (Grava, CarregaQuery30-32, MontaConsultaCancelamento, Estorna); missing
' in the first commit. One property per column, on AS.Comum.clsBaseDAO (ID is the key).
Imports [AS].Comum

Public Class clsDAO_CANCELAMENTO_TRANSFERENCIA
    Inherits clsBaseDAO

    Public Property ID_TRANSFERENCIAFUTURAENVIO As Integer
    Public Property NUMERO_DOCUMENTO As String
    Public Property DATA_MOVIMENTO As Date
    Public Property DATA_EMISSAO As Date
    Public Property DATA_CANCELAMENTO As Date
    Public Property CODIGO_USUARIO As Integer
    Public Property OBSERVACAO As String

    Public Sub New()
    End Sub

    ''' <summary>The row of that key (to delete it).</summary>
    Public Sub New(ByVal parID As Integer)
        ID = parID
    End Sub

    Public Sub New(ByVal parIdTransfEnvio As Integer, ByVal parNumeroDocumento As String, ByVal parDataMovimento As Date, ByVal parDataEmissao As Date,
                   ByVal parDataCancelamento As Date, ByVal parCodigoUsuario As Integer, ByVal parObservacao As String)
        ID_TRANSFERENCIAFUTURAENVIO = parIdTransfEnvio
        NUMERO_DOCUMENTO = parNumeroDocumento
        DATA_MOVIMENTO = parDataMovimento
        DATA_EMISSAO = parDataEmissao
        DATA_CANCELAMENTO = parDataCancelamento
        CODIGO_USUARIO = parCodigoUsuario
        OBSERVACAO = parObservacao
    End Sub

End Class

Public Class clsDAO_CANCELAMENTO_TRANSF_MOVIMENTO
    Inherits clsBaseDAO

    Public Property ID_CANCELAMENTO_TRANSFERENCIA As Integer
    Public Property ID_MOVIMENTO As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal parIdCancelamento As Integer, ByVal parIdMovimento As Integer)
        ID_CANCELAMENTO_TRANSFERENCIA = parIdCancelamento
        ID_MOVIMENTO = parIdMovimento
    End Sub

End Class
