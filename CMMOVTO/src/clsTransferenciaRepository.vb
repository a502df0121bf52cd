' Data helpers for transfers between almoxarifados. Two functions sum the quantity already
' received for a sent transfer: one by material, and one by material and lot. A third opens an F2
' lookup of pending sent transfers between two almoxarifados. A fourth recalculates movements of
' each listed material on both sides of a transfer while showing a progress window. Numeric
' parameters are formatted straight into the SQL text, and string parameters go through
' StringToSQL first.
Imports Torravo.FI.Comum
Imports SULibrary
Imports SULibrary.BasicasSQL
Imports [AS].Comum.clsSQL
Imports System.Text
Imports [AS].Comum
Imports VBLibrary

Public Class clsTransferenciaRepository

#Region "Métodos"

#Region "Friend"

    ''' <summary>
    ''' Links the sent transfer to its receipt rows through TRANSFERENCIAFUTURARECEBIMENTO, then
    ''' adds qtdeEntrada from MOVIMENTO for that material and operation 6; LerValorAsDecimal turns
    ''' the single SUM column into the result.
    ''' </summary>
    Friend Shared Function RetornaQuantidadeTransferenciaRecebida(pCodigoAlmoxarifadoOrigem As Short, _
                                                                pNumeroTransferencia As String, _
                                                                pCodigoMaterial As Integer) As Decimal

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT SUM(M.qtdeEntrada) AS QUANTIDADE")
        strSQL.AppendLine("FROM TRANSFERENCIAFUTURARECEBIMENTO R")
        ' A receipt is matched to movements by its destination almoxarifado and its receipt number
        ' used as nrDocumento.
        strSQL.AppendLine("INNER JOIN MOVIMENTO M ON M.cdAlmoxarifado = R.cdAlmoxarifadoDestino")
        strSQL.AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "      AND M.nrDocumento = R.nrTransfRecebimento")
        strSQL.AppendLine(String.Format(vbTab & vbTab & vbTab & vbTab & vbTab & "  AND M.cdOperacao = {0} ", 6))
        strSQL.AppendLine(String.Format("WHERE R.cdAlmoxarifadoOrigem = {0}", pCodigoAlmoxarifadoOrigem))
        strSQL.AppendLine(String.Format("  AND M.cdMAterial = {0}", pCodigoMaterial))
        ' Only this string value is passed through StringToSQL; the short and integer values are
        ' written into the text directly.
        strSQL.AppendLine(String.Format("  AND R.nrTransfEnvio = {0}", StringToSQL(pNumeroTransferencia, False)))

        Return LerValorAsDecimal(strSQL.ToString)

    End Function

    ''' <summary>
    ''' Counts only one lot by summing V.QTDEMOVIMENTADA from MOVIMENTOVENCIMENTO instead of
    ''' M.qtdeEntrada. Each vencimento row is tied to its movement by almoxarifado, launch number,
    ''' operation and material.
    ''' </summary>
    Friend Shared Function RetornaQuantidadeTransferenciaRecebidaLote(pCodigoAlmoxarifadoOrigem As Short, _
                                                                pNumeroTransferencia As String, _
                                                                pCodigoMaterial As Integer, _
                                                                pLote As String) As Decimal

        Dim strSQL As New StringBuilder
        strSQL.AppendLine(" SELECT SUM(V.QTDEMOVIMENTADA) AS QTDEENTRADA")
        strSQL.AppendLine(" FROM TRANSFERENCIAFUTURARECEBIMENTO R ")
        strSQL.AppendLine(" INNER JOIN MOVIMENTO M ")
        strSQL.AppendLine("    ON M.cdAlmoxarifado = R.cdAlmoxarifadoDestino")
        strSQL.AppendLine("   AND M.nrDocumento = R.nrTransfRecebimento")
        strSQL.AppendLine(" INNER JOIN MOVIMENTOVENCIMENTO  V")
        strSQL.AppendLine("    ON M.CDALMOXARIFADO = V.CDALMOXARIFADO")
        strSQL.AppendLine("   AND M.NRLANCAMENTO = V.NRLANCAMENTO")
        strSQL.AppendLine("   AND M.CDOPERACAO = V.CDOPERACAO")
        strSQL.AppendLine("   AND M.CDMATERIAL = V.CDMATERIAL")
        strSQL.AppendLine(String.Format("  WHERE R.cdAlmoxarifadoOrigem = {0}", pCodigoAlmoxarifadoOrigem))
        strSQL.AppendLine(String.Format(" " & vbTab & "AND R.nrTransfEnvio = {0}", StringToSQL(pNumeroTransferencia, False)))
        strSQL.AppendLine(String.Format(" " & vbTab & "AND M.CDOPERACAO = {0}", 6))
        strSQL.AppendLine(String.Format(" " & vbTab & "AND M.CDMATERIAL = {0}", pCodigoMaterial))
        strSQL.AppendLine(String.Format(" " & vbTab & "AND V.NRLOTE = {0}", StringToSQL(pLote, False)))

        Return LerValorAsDecimal(strSQL.ToString)

    End Function

    ''' <summary>
    ''' Builds the list of sent transfers from the origin to the destination and passes it to
    ''' clsConsultaF2. The lookup is set to return nrTransfEnvio and to show the number and the
    ''' emission date; this sub itself returns no value.
    ''' </summary>
    Public Shared Sub MontaConsultaTrasnferenciaPendente(pCdAlmoxarifadoOrigem As Short, _
                                                         pCdAlmoxarifadoDestino As Short)

        ' -------------------------------------------------------------------------------------------------------------------
        ' POPULA LISTA DE TRANSFERENCIAS A RECEBER
        ' -------------------------------------------------------------------------------------------------------------------
        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT nrTransfEnvio, dtEmissao")
        strSQL.AppendLine("  FROM TRANSFERENCIAFUTURAENVIO ")
        strSQL.AppendLine(String.Format(" WHERE cdAlmoxarifadoOrigem = {0}", pCdAlmoxarifadoOrigem))
        strSQL.AppendLine(String.Format("   AND cdAlmoxarifadoDestino = {0}", pCdAlmoxarifadoDestino))

        Dim objConsulta As New clsConsultaF2

        With objConsulta

            .TituloConsulta = "Transferência"
            .Retorno = "nrTransfEnvio"
            .SQL = strSQL.ToString

            .AdicionaCampoLista("nrTransfEnvio", _
                                         "Número da Transferência", 0, False, False)

            .AdicionaCampoLista("dtEmissao", _
                                 "Data de Emissão", 0, False, False)

            .ExecutaConsulta(clsConsultaF2.enuTipoConsultaF2.SQL)

        End With

    End Sub

    ''' <summary>
    ''' For each material in the array, recalculates movements from pDataMovimento, first in the
    ''' saída almoxarifado and then in the entrada one. When pIntegradoCP is set, adjustment entries
    ''' are inserted after each recalculation, so each material gets two InsereLancamentosAcerto
    ''' calls. Any failure ends the work through LancaSilentAbort.
    ''' </summary>
    Public Shared Sub RecalculaMovimentos(pArrayMateriais() As Global.CM.Comum.typMaterialRequisicao, _
                                          pCodigoAlmoxarifadoSaida As Short, _
                                          pCodigoAlmoxarifadoEntrada As Short, _
                                          pDataMovimento As Date, _
                                          pIntegradoCP As Boolean, _
                                          ByRef pEngrenagem As Global.CM.Comum.clsEngrenagemCM)

        ' After a failed recalculation, this is checked for text to show before aborting.
        Dim strMensagem As String
        Dim objProgresso As clsProgresso = Global.CM.Comum.modRECALC.subCriaJanelaProgresso()

        ' The progress maximum is the array's upper bound; CShort fails above 32767 entries.
        objProgresso.ValorMaximo = CShort(VB6ArrayMethods.UBound6(pArrayMateriais, 1))
        objProgresso.MostraJanela()

        Try

            ' The loop starts at index 1, so slot 0 is never processed.
            For intIndice As Integer = 1 To VB6ArrayMethods.UBound6(pArrayMateriais, 1)

                ' A blank material code marks the end of the filled entries, and all later slots
                ' are ignored.
                If pArrayMateriais(intIndice).cdMaterial = "" Then
                    Exit For
                End If

                If Global.CM.Comum.modRECALC.funRecalculaMovimento(pCodigoAlmoxarifadoSaida, CInt(pArrayMateriais(intIndice).cdMaterial), pDataMovimento, strMensagem, pIntegradoCP, "Estorno Recebimento Transferência") = False Then
                    If strMensagem <> "" Then
                        LancaMsgInterrupcao(strMensagem, Nothing)
                    End If
                    LancaSilentAbort(Nothing)
                End If

                If pIntegradoCP Then
                    pEngrenagem.InsereLancamentosAcerto(CInt(pArrayMateriais(intIndice).cdMaterial), pArrayMateriais(intIndice).nrLancamento)
                End If

                ' When the entrada side fails, the code calls supRollback and hides the progress
                ' window before showing any message and aborting.
                If Global.CM.Comum.modRECALC.funRecalculaMovimento(pCodigoAlmoxarifadoEntrada, CInt(pArrayMateriais(intIndice).cdMaterial), pDataMovimento, strMensagem, pIntegradoCP, "Estorno Recebimento Transferência") = False Then
                    supRollback()
                    objProgresso.EscondeJanela()
                    If strMensagem <> "" Then
                        LancaMsgInterrupcao(strMensagem, Nothing)
                    End If
                    LancaSilentAbort(Nothing)
                End If

                If pIntegradoCP Then
                    pEngrenagem.InsereLancamentosAcerto(CInt(pArrayMateriais(intIndice).cdMaterial), pArrayMateriais(intIndice).nrLancamento)
                End If

                ' Progress advances only after both almoxarifados have been recalculated for this
                ' entry.
                objProgresso.Valor = CShort(intIndice)

            Next

        Finally
            ' The Finally block hides the window even when LancaSilentAbort or a message ends the
            ' loop early.
            objProgresso.EscondeJanela()
        End Try

        objProgresso.EscondeJanela()

    End Sub

#End Region

#End Region

End Class
