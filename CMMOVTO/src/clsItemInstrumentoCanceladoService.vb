Imports [AS].Comum

''' <summary>
''' Reads quantities cancelled on contract instrument items for the integration configured in
''' glbSistema.IntegracaoLC.
''' </summary>
Public Class clsItemInstrumentoCanceladoService
    ''' <summary>
    ''' Sums qtItemCancelado for one material. It counts only cancelled items whose contract
    ''' instrument has a Suspensao row and is linked to the given process through
    ''' IntegraInstrumentoPedido.
    ''' </summary>
    Public Shared Function RetornarQuantidadeCancelada(anoProcesso As Short, codigoTipoProcesso As Short, numeroProcesso As Integer, codigoMaterial As Integer) As Decimal
        ' Suspensao and ItemInstrumentoCancelado are read from the database named by
        ' IntegracaoLC.NomeBase. IntegraInstrumentoPedido has no prefix, so it is read from
        ' the current database. The IIP join matches the instrument, lot, item and material,
        ' so cancellations from other processes are excluded.
        Dim texto = String.Format("SELECT SUM(IIC.qtItemCancelado) AS qtItemCancelado
                                          FROM {0}..Suspensao S
                                          INNER JOIN {1}..ItemInstrumentoCancelado IIC ON IIC.dtAnoProcesso = S.dtAnoProcesso
                                                                                                                     AND IIC.nrProcesso = S.nrProcesso
                                                                                                                     AND IIC.dtAnoInstrumentoContratual = S.dtAnoInstrumentoContratual
                                                                                                                     AND IIC.tpInstrumentoContratual = S.tpInstrumentoContratual
                                                                                                                     AND IIC.nrInstrumentoContratual = S.nrInstrumentoContratual
                                          INNER JOIN IntegraInstrumentoPedido IIP ON IIP.dtAnoProcesso = {2}
                                                                                 AND IIP.cdTipoProcesso = {3}
                                                                                 AND IIP.nrProcesso = {4}
                                                                                 AND IIP.dtAnoInstrumentoContratual = IIC.dtAnoInstrumentoContratual
                                                                                 AND IIP.tpInstrumentoContratual = IIC.tpInstrumentoContratual
                                                                                 AND IIP.nrInstrumentoContratual = IIC.nrInstrumentoContratual
                                                                                 AND IIP.Lote = IIC.Lote
                                                                                 AND IIP.nrItem = IIC.nrItem
                                                                                 AND IIP.cdMaterial = IIC.cdMaterial
                                                                                 AND IIP.cdMaterial = {5}",
                                                        glbSistema.IntegracaoLC.NomeBase,
                                                        glbSistema.IntegracaoLC.NomeBase,
                                                        anoProcesso,
                                                        codigoTipoProcesso,
                                                        numeroProcesso,
                                                        codigoMaterial)

        Return clsSQL.LerValorAsDecimal(texto)
    End Function
End Class
