Imports [AS].Comum
Imports CM.Comum
Partial Public Class clsInstrumentoCanceladoService
    Public Shared Function RetornaQuantidadeCancelada(ByVal codigoUnidadeGestora As Int16, _
                                                      ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                      ByVal pedido As List(Of clsPedido), _
                                                      ByVal codigoMaterial As Integer) As Decimal

        ' The returned text goes into the WHERE clause as it is, so it must be a complete
        ' condition.
        Dim listaInstrumentos As String = RetornaListaInstrumentosContratuais(codigoUnidadeGestora, tipoInstrumentoContratual, pedido)

        ' Only the material filter is added, so the sum covers every instrument that the list
        ' selects.
        Dim strSQL As String = _
            String.Format("SELECT SUM(qtItemCancelado) AS QuantidadeCancelada
                                          FROM InstrumentoCancelado
                                          WHERE {0}
                                            AND cdMaterial = {1}", _
                          listaInstrumentos, _
                          codigoMaterial)

        Return clsSQL.LerValorAsDecimal(strSQL)

    End Function

End Class
