Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports System.Windows.Forms
Imports Torravo.Financeiro
Partial Public Class clsIntegraInstrumentoPedidoService

    Public Shared Function Existe(ByVal codigoAlmoxarifado As Int16, _
                                  ByVal codigoMaterial As Integer, _
                                  ByVal tipoEntradaNotaCompra As Global.CM.Comum.enumTipoEntradaNotaCompra, _
                                  ByVal pedido As List(Of clsPedido)) As Boolean
        ' When LC integration is off, or the entry is not an integration entry, no check is done
        ' and every material passes.
        If Not (glbSistema.IntegracaoLC.Integrado And (tipoEntradaNotaCompra = Global.CM.Comum.enumTipoEntradaNotaCompra.Integracao)) Then
            Return True
        End If
        ' Find returns the first order holding this material, and any later order for it is
        ' ignored.
        Dim _pedido = pedido.Find(Function(x) x.cdMaterial = codigoMaterial)
        If _pedido Is Nothing Then
            ' Both failure paths show this same message before returning False, so callers need
            ' not show their own.
            clsMsg.Exclamacao(String.Format("Material não autorizado pelo Setor de Compras - {0}.", "GARMETIX LC"))
            Return False
        End If
        ' Only whether a row exists matters. The join matches the order to the instrument by
        ' process year, type and number.
        Dim strSQL As String = _
            String.Format("SELECT DISTINCT IIP.qtdePedida
                                                     FROM Pedido P
                                                     INNER JOIN IntegraInstrumentoPedido IIP ON IIP.dtAnoProcesso = P.dtAnoProcesso
                                                                                            AND IIP.cdTipoProcesso = P.cdTipoProcesso
                                                                                            AND IIP.nrProcesso = P.nrProcesso
                                                     WHERE P.cdAlmoxarifado = {0}
                                                       AND P.nrPedido = {1}
                                                       AND IIP.cdMaterial = {2}", _
                          codigoAlmoxarifado, _
                          clsSQL.StringToSQL(_pedido.nrPedido, False), _
                          codigoMaterial)
        Dim countRecord As Boolean
        countRecord = clsSQL.ConsultaTemRegistros(strSQL, Nothing)
        If Not countRecord Then
            clsMsg.Exclamacao(String.Format("Material não autorizado pelo Setor de Compras - {0}.", "GARMETIX LC"))
            Return False
        End If
        ' Reaching this line means a row was found, so the method always returns True here.
        Return countRecord
    End Function

#Region "Outros Método(s)"

    ''' <summary>
    ''' This has the same shape as the cancelled-quantity query but sums qtdeRecebida from
    ''' IntegraInstrumentoPedido.
    ''' </summary>
    Public Shared Function RetornaQuantidadeRecebida(ByVal codigoUnidadeGestora As Int16, _
                                                     ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                     ByVal pedido As List(Of clsPedido), _
                                                     ByVal codigoMaterial As Integer) As Decimal

        Dim listaInstrumentos As String = RetornaListaInstrumentosContratuais(codigoUnidadeGestora, tipoInstrumentoContratual, pedido)

        Dim strSQL As String = _
            String.Format("SELECT SUM(qtdeRecebida) AS QuantidadeRecebida
                                          FROM IntegraInstrumentoPedido
                                          WHERE {0}
                                            AND cdMaterial = {1}", _
                          listaInstrumentos, _
                          codigoMaterial)

        Return clsSQL.LerValorAsDecimal(strSQL)

    End Function

#End Region

End Class
