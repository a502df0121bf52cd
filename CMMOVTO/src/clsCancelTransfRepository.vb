' Reads and writes the cancellation of pending stock transfers between stores. It lists pending
' transfers with a validity status and loads their materials and lots. Grava then writes a
' transfer back from the transfer store to the origin for each selected item, records the
' cancellation, links the generated receipt movements to it and clears the pending flag. Estorna
' undoes this. It reverses the movements, removes the link and cancellation rows, sets the pending
' flag again and recalculates. The CarregaQuery methods, the header loaders and
' MontaConsultaCancelamento read saved cancellations back for reports and lookups.
Imports System.Text
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Partial Public Class clsCancelTransfRepository


    ''' <summary>
    ''' Builds the list of pending transfers sent from almoxOrigem that can be offered for
    ''' cancellation. Zero or empty filters are skipped. Each row gets a status from
    ''' SetStatusTransferencia, and when somenteValidos is set only rows whose status is Ok are
    ''' kept.
    ''' </summary>
    Public Shared Function MontaListaTransferenciasCancelamento(almoxOrigem As Short,
                                                                almoxDestino As Short,
                                                                documentoTransf As String,
                                                                codigoMaterial As Integer,
                                                                dataMovimento As DateTime,
                                                                somenteValidos As Boolean,
                                                                idsTransfEnvio As String) As clsListaCancelTransf

        ' Created before the query so an empty result still returns an empty list rather than
        ' Nothing.
        Dim listaTransferenciaCancelamento As New clsListaCancelTransf()

        Using qry As New clsQuery

            ' DT_BLOQUEIO_ALMOX and the origin code are selected only so SetStatusTransferencia
            ' can read them from the current row.
            qry.Append("SELECT AO.cdAlmoxarifado AS CD_ALMOX_ORIGEM,")
            qry.Append("	   AD.cdAlmoxarifado AS CD_ALMOX_DESTINO,")
            qry.Append("	   AD.dsAlmoxarifado AS DS_ALMOX_DESTINO,")
            qry.Append("	   T.nrTransfEnvio AS NR_TRANSF,")
            qry.Append("	   T.dtEmissao AS DT_EMISSAO,")
            qry.Append("	   M.dtMovimento AS DT_MOVIMENTO,")
            qry.Append("	   AO.dtBloqueio as DT_BLOQUEIO_ALMOX,")
            qry.Append("	   T.ID AS ID_TRANSF_ENVIO")

            qry.Append("FROM TRANSFERENCIAFUTURAENVIO T ")
            qry.Append("INNER JOIN ALMOXARIFADO AO ON AO.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            qry.Append("INNER JOIN ALMOXARIFADO AD ON AD.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            ' The DISTINCT subquery collapses the per-material movement lines of one document into
            ' a single row per store, date and document. This keeps the join from repeating each
            ' transfer once per material.
            qry.Append(" LEFT JOIN (SELECT DISTINCT cdAlmoxarifado, dtMovimento, cdOperacao, nrDocumento FROM MOVIMENTO WHERE  cdOperacao = 5) AS M")
            qry.Append("   ON M.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            qry.Append("  AND M.nrDocumento = T.nrTransfEnvio ")

            ' Only transfers flagged -1 are listed. Grava sets the flag to 0 after cancelling and
            ' Estorna sets it back to -1, so a cancelled transfer leaves this list until its
            ' cancellation is reversed.
            qry.Append("WHERE T.idPendente = -1")

            qry.Append($" AND AO.cdAlmoxarifado = {almoxOrigem}")
            ' The date filter sits in WHERE on the left-joined M. A transfer with no matching
            ' movement row has a NULL date, the comparison is not true, and the row does not
            ' appear.
            qry.Append($" AND M.dtMovimento <= {clsSQL.DataToSQL(dataMovimento)}")

            ' A destination code of 0 means any destination.
            If almoxDestino <> 0 Then
                qry.Append($"AND AD.cdAlmoxarifado = {almoxDestino}")
            End If

            ' documentoTransf must not be Nothing here, because Equals is called on it; an empty
            ' string means no document filter.
            If Not documentoTransf.Equals(String.Empty) Then
                qry.Append($"AND T.nrTransfEnvio = {clsSQL.StringToSQL(documentoTransf)}")
            End If

            ' Material filter: the transfer is kept only if its own movement document contains at
            ' least one line for codigoMaterial. The correlation uses M's store, operation and
            ' document.
            If codigoMaterial <> 0 Then
                qry.Append(" AND EXISTS (SELECT ID FROM MOVIMENTO ")
                qry.Append("			  WHERE cdAlmoxarifado = M.cdAlmoxarifado")
                qry.Append("			    AND cdOperacao = M.cdOperacao")
                qry.Append("				AND nrDocumento = M.nrDocumento")
                qry.Append($"				AND cdMaterial = {codigoMaterial})")
            End If
            If Not idsTransfEnvio.Equals(String.Empty) Then
                ' Keeps only trimmed tokens made entirely of digits, so for example "12, 7a, ,30"
                ' becomes "12,30" before it is placed inside the IN list.
                Dim idsNumericos = idsTransfEnvio.Split(","c).Select(Function(idTexto) idTexto.Trim()).Where(Function(idTexto) idTexto.Length > 0 AndAlso idTexto.All(AddressOf Char.IsDigit))
                qry.Append($"AND T.ID in ({String.Join(",", idsNumericos)})")
            End If

            qry.Open()

            ' The callback runs once per result row with qry positioned on that row, so the Field
            ' reads and the status check all refer to the same transfer.
            qry.Iterate(
                Sub()
                    ' The status is computed for every row, even when somenteValidos later
                    ' discards it. Each call may run several further queries.
                    Dim status = SetStatusTransferencia(qry)

                    If somenteValidos Then
                        If status <> clsCancelTransfObject.enuStatusCancelTransf.Ok Then
                            Exit Sub
                        End If
                    End If

                    ' DT_MOVIMENTO is passed before DT_EMISSAO. The observation is empty because
                    ' no cancellation exists yet for a pending transfer.
                    listaTransferenciaCancelamento.Adiciona(
                        New clsCancelTransfObject(qry.Field("CD_ALMOX_ORIGEM").AsShort,
                                                  qry.Field("CD_ALMOX_DESTINO").AsShort,
                                                  qry.Field("DS_ALMOX_DESTINO").AsString,
                                                  qry.Field("NR_TRANSF").AsString,
                                                  qry.Field("DT_MOVIMENTO").AsDate,
                                                  qry.Field("DT_EMISSAO").AsDate,
                                                  qry.Field("ID_TRANSF_ENVIO").AsInteger,
                                                  status,
                                                  String.Empty))
                End Sub)

        End Using

        Return listaTransferenciaCancelamento

    End Function
    ''' <summary>
    ''' Loads the transfer linked to an already saved cancellation document. It is returned as a
    ''' one-item list, marked Ok and selected, so screens built for new cancellations can display
    ''' it.
    ''' </summary>
    Friend Shared Function RetornaTransferenciaCancelamentoGravado(codigoAlmox As Short, numeroDocumento As String) As clsListaCancelTransf

        Dim listaTransferenciaCancelamento As New clsListaCancelTransf()

        Using qry As New clsQuery

            qry.Append("SELECT AO.cdAlmoxarifado AS CD_ALMOX_ORIGEM,")
            qry.Append("	   AD.cdAlmoxarifado AS CD_ALMOX_DESTINO,")
            qry.Append("	   AD.dsAlmoxarifado AS DS_ALMOX_DESTINO,")
            qry.Append("	   T.nrTransfEnvio AS NR_TRANSF,")
            qry.Append("	   T.dtEmissao AS DT_EMISSAO,")
            qry.Append("	   M.dtMovimento AS DT_MOVIMENTO,")
            qry.Append("	   T.ID AS ID_TRANSF_ENVIO,")
            qry.Append("	   CT.OBSERVACAO ")

            qry.Append("FROM TRANSFERENCIAFUTURAENVIO T ")
            ' The inner join to CANCELAMENTO_TRANSFERENCIA restricts the result to transfers that
            ' have a cancellation record, and it supplies the stored observation.
            qry.Append("INNER JOIN CANCELAMENTO_TRANSFERENCIA CT ON CT.ID_TRANSFERENCIAFUTURAENVIO = T.ID")
            qry.Append("INNER JOIN ALMOXARIFADO AO ON AO.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            qry.Append("INNER JOIN ALMOXARIFADO AD ON AD.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            qry.Append($" LEFT JOIN (SELECT DISTINCT cdAlmoxarifado, dtMovimento, cdOperacao, nrDocumento FROM MOVIMENTO WHERE  cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}) AS M")
            qry.Append("   ON M.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            qry.Append("  AND M.nrDocumento = T.nrTransfEnvio ")

            ' The cancellation is identified by origin store plus cancellation document number,
            ' the same pair used by ExisteCancelamento and CarregaCancelamentoGravado.
            qry.Append($" WHERE AO.cdAlmoxarifado = {codigoAlmox}")

            qry.Append($"   AND CT.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")
            qry.Open()

            ' Reads the row the query is positioned on after Open, so exactly one entry is added
            ' regardless of how many rows match.
            Dim transf = New clsCancelTransfObject(qry.Field("CD_ALMOX_ORIGEM").AsShort,
                                                       qry.Field("CD_ALMOX_DESTINO").AsShort,
                                                       qry.Field("DS_ALMOX_DESTINO").AsString,
                                                       qry.Field("NR_TRANSF").AsString,
                                                       qry.Field("DT_MOVIMENTO").AsDate,
                                                       qry.Field("DT_EMISSAO").AsDate,
                                                       qry.Field("ID_TRANSF_ENVIO").AsInteger,
                                                       clsCancelTransfObject.enuStatusCancelTransf.Ok,
                                                       qry.Field("OBSERVACAO").AsString)
            ' Pre-selected so that listaTransf.Selecionados() includes it, as Grava and
            ' BloqueiaTabelas expect.
            transf.Selecionado = True
            listaTransferenciaCancelamento.Adiciona(transf)

        End Using

        Return listaTransferenciaCancelamento

    End Function
    ''' <summary>
    ''' Fills the snapshot matrix for report query 32 with one line per material and lot of a saved
    ''' cancellation. It does nothing when supUtilizaQuery(32) is false.
    ''' </summary>
    Friend Shared Sub CarregaQuery32(codigoAlmox As Short, numeroDocumento As String)

        If supUtilizaQuery(32) Then
            Dim strquery = New StringBuilder()

            strquery.AppendLine("SELECT P.cdMaterial, ")
            strquery.AppendLine("	   P.daMaterial AS dsMaterial,")
            strquery.AppendLine("	   UM.sgUnidadeMedida,")
            strquery.AppendLine("	   MV.nrLote AS dsLote,")
            strquery.AppendLine("	   MV.dtValidade,")
            strquery.AppendLine("	   MMV.DATA_FABRICACAO AS dtFabricacao,")
            ' Each COALESCE prefers the lot-level figure and falls back to the material-level one.
            ' A material without lot rows leaves MV NULL, so MT and MR (which filter on MV.nrLote)
            ' return NULL and the totals from MTM and MRM are used instead.
            strquery.AppendLine("	   COALESCE(MT.qtTransferida, MTM.qtdeTransferida) AS qtTransferida,")
            strquery.AppendLine("	   COALESCE(MR.qtRecebida, MRM.qtRecebida) AS qtRecebida,")
            ' The cancelled quantity is the lot quantity of the cancellation movement when a lot
            ' row exists; otherwise it is the movement's own transferred quantity through MCM.
            strquery.AppendLine("	   COALESCE(MV.qtdeMovimentada, MCM.qtCancelada) AS qtCancelada")
            strquery.AppendLine("FROM CANCELAMENTO_TRANSFERENCIA CT")
            strquery.AppendLine("INNER JOIN TRANSFERENCIAFUTURAENVIO T ON T.ID = CT.ID_TRANSFERENCIAFUTURAENVIO")
            strquery.AppendLine("INNER JOIN CANCELAMENTO_TRANSF_MOVIMENTO CTM ON CTM.ID_CANCELAMENTO_TRANSFERENCIA = CT.ID")
            strquery.AppendLine("INNER JOIN MOVIMENTO MC ON MC.ID = CTM.ID_MOVIMENTO")

            ' Left joins keep materials that have no lot or expiry records; their lot columns come
            ' back NULL.
            strquery.AppendLine(" LEFT JOIN MOVIMENTOVENCIMENTO MV ON MV.nrLancamento = MC.nrLancamento")
            strquery.AppendLine(" LEFT JOIN MATERIALVENCIMENTO MMV ")
            strquery.AppendLine("   ON MMV.cdAlmoxarifado = MV.cdAlmoxarifado ")
            strquery.AppendLine("  AND MMV.cdMaterial = MV.cdMaterial ")
            strquery.AppendLine("  AND MMV.nrLote = MV.nrLote")

            strquery.AppendLine("INNER JOIN PRODUTO P ON P.cdMaterial = MC.cdMaterial")
            strquery.AppendLine("INNER JOIN UNIDADEMEDIDA UM ON UM.cdUnidadeMedida = P.cdUnidadeMedida")


            ' MCM re-reads the quantity of the cancellation movement linked by this same CTM row,
            ' giving one value per link row.
            strquery.AppendLine("	OUTER APPLY (SELECT qtdeTransferida as qtCancelada FROM MOVIMENTO M")
            strquery.AppendLine("				  INNER JOIN CANCELAMENTO_TRANSF_MOVIMENTO CTM2 ON CTM2.ID_MOVIMENTO = M.ID")
            strquery.AppendLine("				  WHERE CTM2.ID = CTM.ID) AS MCM")

            ' MTM is the quantity originally sent for this material under the transfer document
            ' from the origin store.
            strquery.AppendLine("OUTER APPLY (SELECT qtdeTransferida FROM MOVIMENTO ")
            strquery.AppendLine("			  WHERE cdAlmoxarifado = T.cdAlmoxarifadoOrigem ")
            strquery.AppendLine("			    AND nrDocumento = T.nrTransfEnvio ")
            strquery.AppendLine("				AND cdMaterial = MC.cdMaterial")
            strquery.AppendLine($"				AND cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}) AS MTM")

            ' MRM sums what the destination store received for this material across every receipt
            ' whose source is this transfer document, so partial receipts add up.
            strquery.AppendLine("OUTER APPLY (SELECT SUM(qtdeTransferida) AS qtRecebida FROM MOVIMENTO M")
            strquery.AppendLine("			 INNER JOIN TRANSFERENCIAFUTURARECEBIMENTO TR ")
            strquery.AppendLine("				ON TR.cdAlmoxarifadoDestino = M.cdAlmoxarifado")
            strquery.AppendLine("				AND TR.nrTransfRecebimento = M.nrDocumento")
            strquery.AppendLine($"				AND M.cdOperacao = {CShort(enuOperacao.TransferenciaRecebimento)}")
            strquery.AppendLine("			 WHERE M.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            strquery.AppendLine("			   AND TR.nrTransfEnvio = T.nrTransfEnvio")
            strquery.AppendLine("			   AND M.cdMaterial = MC.cdMaterial) AS MRM")


            ' MT narrows the sent quantity to the same lot as the current cancellation lot row.
            strquery.AppendLine("OUTER APPLY (SELECT MV2.qtdeMovimentada AS qtTransferida FROM MOVIMENTO m")
            strquery.AppendLine("			  INNER JOIN MOVIMENTOVENCIMENTO MV2 ON MV2.nrLancamento = M.nrLancamento")
            strquery.AppendLine("			  INNER JOIN MATERIALVENCIMENTO MMV2 ")
            strquery.AppendLine("			     ON MMV2.cdAlmoxarifado= MV2.cdAlmoxarifado ")
            strquery.AppendLine("			    AND MMV2.cdMaterial = MV2.cdMaterial ")
            strquery.AppendLine("			    AND MMV2.nrLote = MV2.nrLote")
            strquery.AppendLine("			  WHERE M.cdAlmoxarifado = T.cdAlmoxarifadoOrigem ")
            strquery.AppendLine("			    AND M.nrDocumento = T.nrTransfEnvio ")
            strquery.AppendLine("				AND M.cdMaterial = MC.cdMaterial")
            strquery.AppendLine("				AND MV2.nrLote = MV.nrLote")
            strquery.AppendLine($"				AND M.cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}) AS MT")

            ' MR sums the received quantity per lot, matching receipts to the transfer document
            ' and to the current lot.
            strquery.AppendLine("OUTER APPLY (SELECT SUM(MV2.qtdeMovimentada) AS qtRecebida FROM MOVIMENTO M")
            strquery.AppendLine("			      INNER JOIN TRANSFERENCIAFUTURARECEBIMENTO TR ")
            strquery.AppendLine("			      	 ON TR.cdAlmoxarifadoDestino = M.cdAlmoxarifado")
            strquery.AppendLine("			    	AND TR.nrTransfRecebimento = M.nrDocumento")
            strquery.AppendLine($"				AND M.cdOperacao = {CShort(enuOperacao.TransferenciaRecebimento)}")
            strquery.AppendLine("			      INNER JOIN MOVIMENTOVENCIMENTO MV2 ON MV2.nrLancamento = M.nrLancamento")
            strquery.AppendLine("			      INNER JOIN MATERIALVENCIMENTO MMV2 ")
            strquery.AppendLine("			         ON MMV2.cdAlmoxarifado= MV2.cdAlmoxarifado ")
            strquery.AppendLine("			        AND MMV2.cdMaterial = MV2.cdMaterial ")
            strquery.AppendLine("			        AND MMV2.nrLote = MV2.nrLote")
            strquery.AppendLine("			      WHERE M.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            strquery.AppendLine("			        AND TR.nrTransfEnvio = T.nrTransfEnvio")
            strquery.AppendLine("			        AND M.cdMaterial = MC.cdMaterial")
            strquery.AppendLine("			        AND MV2.nrLote = MV.nrLote")
            strquery.AppendLine("			       ) AS MR")


            ' Filters on the transfer's origin store, not the cancellation's, together with the
            ' cancellation document number.
            strquery.AppendLine($"WHERE T.cdAlmoxarifadoOrigem = {codigoAlmox}")
            strquery.AppendLine($"  AND CT.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")
            ' Ordered by material so lots of one material are grouped in the report.
            strquery.AppendLine("  ORDER BY P.cdMaterial")


            ' A nonzero return from supCreateRecordsetMatrizSnapshot is passed to TrataBoolEx as
            ' the failure flag.
            TrataBoolEx(supCreateRecordsetMatrizSnapshot(strquery.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tcSNAP, glbPlataforma, UBoundGlbMatrizSnapShot) <> 0)
        End If

    End Sub
    ''' <summary>
    ''' Same as CarregaQuery32 but at material level, for report query 31: one line per cancelled
    ''' movement with sent, received and cancelled quantities and no lot columns.
    ''' </summary>
    Friend Shared Sub CarregaQuery31(codigoAlmox As Short, numeroDocumento As String)

        If supUtilizaQuery(31) Then
            Dim strquery = New StringBuilder()

            strquery.AppendLine("SELECT P.cdMaterial, ")
            strquery.AppendLine("	   P.daMaterial AS dsMaterial,")
            strquery.AppendLine("	   UM.sgUnidadeMedida,")
            strquery.AppendLine("	   MT.qtdeTransferida AS qtTransferida,")
            strquery.AppendLine("	   MR.qtRecebida,")
            strquery.AppendLine("	   MC.qtdeTransferida AS qtCancelada")
            strquery.AppendLine("FROM CANCELAMENTO_TRANSFERENCIA CT")
            strquery.AppendLine("INNER JOIN TRANSFERENCIAFUTURAENVIO T ON T.ID = CT.ID_TRANSFERENCIAFUTURAENVIO")
            strquery.AppendLine("INNER JOIN CANCELAMENTO_TRANSF_MOVIMENTO CTM ON CTM.ID_CANCELAMENTO_TRANSFERENCIA = CT.ID")
            strquery.AppendLine("INNER JOIN MOVIMENTO MC ON MC.ID = CTM.ID_MOVIMENTO")
            strquery.AppendLine("INNER JOIN PRODUTO P ON P.cdMaterial = MC.cdMaterial")
            strquery.AppendLine("INNER JOIN UNIDADEMEDIDA UM ON UM.cdUnidadeMedida = P.cdUnidadeMedida")
            ' MT is the sent quantity of the material on the original transfer document; a
            ' material missing from it yields NULL.
            strquery.AppendLine("OUTER APPLY (SELECT qtdeTransferida FROM MOVIMENTO ")
            strquery.AppendLine("			  WHERE cdAlmoxarifado = T.cdAlmoxarifadoOrigem ")
            strquery.AppendLine("			    AND nrDocumento = T.nrTransfEnvio ")
            strquery.AppendLine("				AND cdMaterial = MC.cdMaterial")
            strquery.AppendLine($"				AND cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}) AS MT")

            ' MR totals the quantities received at the destination for this material and transfer,
            ' across all receipt documents tied to it.
            strquery.AppendLine("OUTER APPLY (SELECT SUM(qtdeTransferida) AS qtRecebida FROM MOVIMENTO M")
            strquery.AppendLine("			 INNER JOIN TRANSFERENCIAFUTURARECEBIMENTO TR ")
            strquery.AppendLine("				ON TR.cdAlmoxarifadoDestino = M.cdAlmoxarifado")
            strquery.AppendLine("				AND TR.nrTransfRecebimento = M.nrDocumento")
            strquery.AppendLine($"				AND M.cdOperacao = {CShort(enuOperacao.TransferenciaRecebimento)}")
            strquery.AppendLine("			 WHERE M.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            strquery.AppendLine("			   AND TR.nrTransfEnvio = T.nrTransfEnvio")
            strquery.AppendLine("			   AND M.cdMaterial = MC.cdMaterial) AS MR")
            strquery.AppendLine($"WHERE T.cdAlmoxarifadoOrigem = {codigoAlmox}")
            strquery.AppendLine($"  AND CT.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")

            TrataBoolEx(supCreateRecordsetMatrizSnapshot(strquery.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tcSNAP, glbPlataforma, UBoundGlbMatrizSnapShot) <> 0)
        End If

    End Sub
    ''' <summary>
    ''' Loads the header for report query 30: both stores, the transfer document and dates, and the
    ''' cancellation's document, date and observation.
    ''' </summary>
    Friend Shared Sub CarregaQuery30(codigoAlmox As Short, numeroDocumento As String)

        If supUtilizaQuery(30) Then

            Dim strquery = New StringBuilder()

            strquery.AppendLine("SELECT AO.cdAlmoxarifado AS cdAlmoxarifadoOrigem,")
            strquery.AppendLine("	   Ao.dsAlmoxarifado AS dsAlmoxarifadoOrigem,")
            strquery.AppendLine("	   AD.cdAlmoxarifado AS cdAlmoxarifadoDestino,")
            strquery.AppendLine("	   AD.dsAlmoxarifado AS dsAlmoxarifadoDestino,")
            strquery.AppendLine("	   T.nrTransfEnvio AS nrDocumentoTransf,")
            strquery.AppendLine("	   T.dtEmissao AS dtEmissao,")
            strquery.AppendLine("	   M.dtMovimento AS dtMovimentoTransf,")
            strquery.AppendLine("	   CT.NUMERO_DOCUMENTO AS nrDocumentoCancel,")
            strquery.AppendLine("	   CT.DATA_MOVIMENTO AS dtMovimentoCancel,")
            strquery.AppendLine("	   CT.OBSERVACAO as dsObservacao")

            strquery.AppendLine("FROM TRANSFERENCIAFUTURAENVIO T ")
            strquery.AppendLine("INNER JOIN CANCELAMENTO_TRANSFERENCIA CT ON CT.ID_TRANSFERENCIAFUTURAENVIO = T.ID")
            strquery.AppendLine("INNER JOIN ALMOXARIFADO AO ON AO.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            strquery.AppendLine("INNER JOIN ALMOXARIFADO AD ON AD.cdAlmoxarifado = T.cdAlmoxarifadoDestino")
            ' The same DISTINCT movement subquery as the listing, here keyed by the
            ' TransferenciaEnvio operation, supplies the original transfer's movement date.
            strquery.AppendLine($" LEFT JOIN (SELECT DISTINCT cdAlmoxarifado, dtMovimento, cdOperacao, nrDocumento FROM MOVIMENTO WHERE  cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}) AS M")
            strquery.AppendLine("   ON M.cdAlmoxarifado = T.cdAlmoxarifadoOrigem")
            strquery.AppendLine("  AND M.nrDocumento = T.nrTransfEnvio ")

            strquery.AppendLine($" WHERE AO.cdAlmoxarifado = {codigoAlmox}")

            strquery.AppendLine($"   AND CT.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")

            TrataBoolEx(supCreateRecordsetMatrizSnapshot(strquery.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tcSNAP, glbPlataforma, UBoundGlbMatrizSnapShot) <> 0)

        End If

    End Sub
    ''' <summary>
    ''' Returns whether a cancellation with this document number exists for a transfer sent from
    ''' codigoAlmox.
    ''' </summary>
    Friend Shared Function ExisteCancelamento(codigoAlmox As Short, numeroDocumento As String) As Boolean

        Dim strquery = New StringBuilder()

        strquery.AppendLine("SELECT CT.ID")
        strquery.AppendLine("FROM TRANSFERENCIAFUTURAENVIO T ")
        strquery.AppendLine("INNER JOIN CANCELAMENTO_TRANSFERENCIA CT ON CT.ID_TRANSFERENCIAFUTURAENVIO = T.ID")
        strquery.AppendLine($"WHERE CT.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")
        strquery.AppendLine($" AND T.cdAlmoxarifadoOrigem = {codigoAlmox}")

        ' Only the presence of a row matters; the selected ID is not read.
        Return clsSQL.ConsultaTemRegistros(strquery.ToString())

    End Function
    ''' <summary>
    ''' Derives a transfer's status from the current row of qry. The checks run in a fixed order and
    ''' the first match wins. For example, a transfer dated before the store's block date reports
    ''' AlmoxarifadoBloqueado even if a later inventory also exists.
    ''' </summary>
    Private Shared Function SetStatusTransferencia(qry As clsQuery) As clsCancelTransfObject.enuStatusCancelTransf

        ' A movement dated before the origin store's block date is reported as blocked.
        If qry.Field("DT_MOVIMENTO").AsDate < qry.Field("DT_BLOQUEIO_ALMOX").AsDate Then
            Return clsCancelTransfObject.enuStatusCancelTransf.AlmoxarifadoBloqueado
        ElseIf clsInventarioRepository.InventarioPosteriorMovimento(qry.Field("CD_ALMOX_ORIGEM").AsShort, qry.Field("DT_MOVIMENTO").AsDate) Then
            Return clsCancelTransfObject.enuStatusCancelTransf.InventarioPosterior
        ElseIf PossuiAcertoInventarioPosterior(qry.Field("CD_ALMOX_ORIGEM").AsShort, qry.Field("NR_TRANSF").AsString) Then
            Return clsCancelTransfObject.enuStatusCancelTransf.AcertoInventarioPosterior
        ElseIf PossuiMaterialLocalFisico(qry.Field("CD_ALMOX_ORIGEM").AsShort, qry.Field("NR_TRANSF").AsString) Then
            Return clsCancelTransfObject.enuStatusCancelTransf.MaterialLocalFisico
        End If

        ' Reached only when none of the four checks matched.
        Return clsCancelTransfObject.enuStatusCancelTransf.Ok

    End Function


    ''' <summary>
    ''' Lists the materials sent on a transfer document from the origin store, ordered by material
    ''' code. Each entry carries the sent quantity, the quantity already received and the two
    ''' control flags used later to decide on lots and status.
    ''' </summary>
    Friend Shared Function MontaListaMateriaisTransferencia(codigoAlmoxarifadoOrigem As Short, numeroTransferencia As String) As List(Of clsCancelTransfMaterialObject)

        Dim listaMaterial As New List(Of clsCancelTransfMaterialObject)

        Using qry As New clsQuery

            qry.Append("SELECT P.cdMaterial, ")
            qry.Append("	   P.dsMaterial, ")
            qry.Append("	   UM.sgUnidadeMedida, ")
            qry.Append("	   P.inControleLocalFisico, ")
            qry.Append("	   P.inControleVencimento, ")
            qry.Append("	   M.qtdeTransferida")
            qry.Append(" FROM MOVIMENTO M")
            qry.Append(" INNER JOIN PRODUTO P ON P.cdMaterial = M.cdMaterial")
            qry.Append(" INNER JOIN UNIDADEMEDIDA UM ON UM.cdUnidadeMedida = P.cdUnidadeMedida")
            qry.Append($"WHERE M.nrDocumento = {clsSQL.StringToSQL(numeroTransferencia)}")
            qry.Append($"  AND M.cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}")
            qry.Append($"  AND M.cdAlmoxarifado = {codigoAlmoxarifadoOrigem}")
            qry.Append("  ORDER BY P.cdMaterial")

            qry.Open()

            qry.Iterate(
                Sub()

                    ' The received quantity is fetched with a separate repository call per
                    ' material row, so the cost grows with the number of lines on the document.
                    Dim qteRecebida = clsTransferenciaRepository.RetornaQuantidadeTransferenciaRecebida(codigoAlmoxarifadoOrigem,
                                                                             numeroTransferencia,
                                                                             qry.Field("cdMaterial").AsInteger)

                    ' The control flags are carried into the object;
                    ' MontaListaLotesMaterialTransferencia reads InControleVencimento to decide
                    ' whether to load lots.
                    listaMaterial.Add(New clsCancelTransfMaterialObject(qry.Field("cdMaterial").AsInteger,
                                                                        qry.Field("dsMaterial").AsString,
                                                                        qry.Field("sgUnidadeMedida").AsString,
                                                                        qry.Field("qtdeTransferida").AsDecimal,
                                                                        qteRecebida,
                                                                        qry.Field("inControleLocalFisico").AsBoolean,
                                                                        qry.Field("inControleVencimento").AsBoolean))
                End Sub)

        End Using

        Return listaMaterial

    End Function
    ''' <summary>
    ''' Returns the lots of one material for a transfer, taken from the receipt movements in the
    ''' transfer store that came from the given origin. Materials without expiry control return an
    ''' empty list without querying.
    ''' </summary>
    Friend Shared Function MontaListaLotesMaterialTransferencia(codigoAlmoxarifadoOrigem As Short,
                                                                numeroTransferencia As String,
                                                                material As clsCancelTransfMaterialObject) As List(Of clsCancelTransfMaterialLoteObject)

        Dim listaLotes As New List(Of clsCancelTransfMaterialLoteObject)

        If Not material.InControleVencimento Then
            Return listaLotes
        End If

        Using qry As New clsQuery

            ' Expiry and manufacture dates come from MATERIALVENCIMENTO, matched by material, lot
            ' and store.
            qry.Append("SELECT MV.nrLote, MV.qtdeMovimentada, v.dtValidade, V.DATA_FABRICACAO")
            qry.Append("FROM Movimento M")
            ' MovimentoVencimento is matched on launch number, operation, material and store, so
            ' each lot line belongs to exactly this movement.
            qry.Append("INNER JOIN MovimentoVencimento MV")
            qry.Append("	 ON M.nrLancamento = MV.nrLancamento")
            qry.Append("	AND M.CDOPERACAO = MV.CDOPERACAO")
            qry.Append("	AND M.CDMATERIAL = MV.CDMATERIAL")
            qry.Append("	AND M.CDALMOXARIFADO = MV.CDALMOXARIFADO")

            qry.Append(" INNER JOIN MATERIALVENCIMENTO V")
            qry.Append("	ON V.cdMaterial = MV.cdMaterial")
            qry.Append("   AND V.nrLote = MV.nrLote")
            qry.Append("   AND V.cdAlmoxarifado = MV.cdAlmoxarifado")

            qry.Append($" WHERE M.nrDocumento = {clsSQL.StringToSQL(numeroTransferencia)}")
            ' The movements are read in the transfer store, not in the origin;
            ' M.cdAlmoxarifadoOrigem ties them back to the origin.
            qry.Append($"	AND M.cdAlmoxarifado = {clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia()}")
            qry.Append($"	AND M.cdOperacao = {CShort(enuOperacao.TransferenciaRecebimento)}")
            qry.Append($"	AND M.cdAlmoxarifadoOrigem = {codigoAlmoxarifadoOrigem}")
            qry.Append($"	AND M.cdMaterial = {material.CodigoMaterial}")
            ' Lots with zero or negative movement quantity are left out.
            qry.Append("	AND MV.qtdeMovimentada > 0")

            qry.Open()

            qry.Iterate(
                Sub()
                    ' The received quantity is looked up per lot with its own repository call.
                    Dim qteRecebida = clsTransferenciaRepository.RetornaQuantidadeTransferenciaRecebidaLote(codigoAlmoxarifadoOrigem, numeroTransferencia, material.CodigoMaterial, qry.Field("nrLote").AsString)

                    listaLotes.Add(New clsCancelTransfMaterialLoteObject(qry.Field("nrLote").AsString,
                                                                         qry.Field("dtValidade").AsDate,
                                                                         qry.Field("DATA_FABRICACAO").AsDate,
                                                                         qry.Field("qtdeMovimentada").AsDecimal,
                                                                         qteRecebida))
                End Sub)

        End Using

        Return listaLotes

    End Function
    ''' <summary>
    ''' Converts the material list into the array form that the validation and write routines take.
    ''' Each material grows the array by one and fills the new last element, so the element created
    ''' by the initial declaration is not filled here. For two materials the array ends with upper
    ''' bound 2 and entries at indexes 1 and 2.
    ''' </summary>
    Public Shared Function MontaArrayMateriaisFromLista(listaMat As List(Of clsCancelTransfMaterialObject)) As typMaterialRequisicao()

        ' Declared with upper bound 0, giving one element before the loop.
        Dim arrayMateriais(0) As typMaterialRequisicao

        For Each materialCanc In listaMat
            VB6ArrayMethods.RedimPreserve6(arrayMateriais, 0, VB6ArrayMethods.UBound6(arrayMateriais, 1) + 1)
            With arrayMateriais(VB6ArrayMethods.UBound6(arrayMateriais, 1))
                .cdMaterial = materialCanc.CodigoMaterial.ToString()
                ' The quantity to return is stored as text, formatted with the decimal count of
                ' the global material quantity mask.
                arrayMateriais(VB6ArrayMethods.UBound6(arrayMateriais, 1)).qtdeMaterial = clsString.FmtMoeda(materialCanc.QuantidadeDevolver, modXLIB.glbMascaraQtdeMaterial.NrCasasDecimais)
            End With
        Next

        Return arrayMateriais

    End Function
    ''' <summary>
    ''' Flattens the lots of every material into one array, tagged with the transfer store and the
    ''' material code. As in MontaArrayMateriaisFromLista, the array grows by one per lot and fills
    ''' the new last element. A list with no lots returns only the declared element.
    ''' </summary>
    Private Shared Function MontaArrayLotesFromLista(listaMat As List(Of clsCancelTransfMaterialObject)) As glbTabMaterial()

        Dim arrayLotes(0) As glbTabMaterial
        ' Read once before the loops; every lot is recorded against the transfer store.
        Dim almoxTransf = clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia

        For Each materialCanc In listaMat

            For Each lote In materialCanc.ListaLotes
                ReDim Preserve arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1) + 1)
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).cdAlmoxarifado = almoxTransf
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).cdMaterial = materialCanc.CodigoMaterial
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).dtValidade = lote.DataValidade.ToString()
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).dtFabricacao = lote.DataFabricacao.ToString()
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).lote = lote.Lote
                ' Uses the same quantity formatting as the materials array, so both carry matching
                ' decimals.
                arrayLotes(VB6ArrayMethods.UBound6(arrayLotes, 1)).qtdeMaterial = clsString.FmtMoeda(lote.QuantidadeDevolver, modXLIB.glbMascaraQtdeMaterial.NrCasasDecimais)
            Next

        Next

        Return arrayLotes

    End Function
    ''' <summary>
    ''' Opens the lookup dialog listing saved cancellations of transfers sent from the given origin
    ''' store. The selected NUMERO_DOCUMENTO is returned through clsConsultaF2.
    ''' </summary>
    Friend Shared Sub MontaConsultaCancelamento(codigoAlmoxOrigem As Short)

        Dim sqlCons = "SELECT C.NUMERO_DOCUMENTO, 
                            	    C.DATA_MOVIMENTO, 
                            	    C.DATA_EMISSAO, 
                            	    TE.cdAlmoxarifadoDestino AS CD_ALMOX_DESTINO
                               FROM CANCELAMENTO_TRANSFERENCIA C 
                              INNER JOIN TRANSFERENCIAFUTURAENVIO TE ON TE.ID = C.ID_TRANSFERENCIAFUTURAENVIO
                              WHERE TE.cdAlmoxarifadoOrigem = " & CStr(codigoAlmoxOrigem)

        ' Retorno names the column whose value the dialog hands back; it must be one of the
        ' columns selected in sqlCons.
        Dim consulta As New clsConsultaF2 With {
            .TituloConsulta = "Cancelamento do Recebimento da Transferência",
            .Retorno = "NUMERO_DOCUMENTO",
            .SQL = sqlCons
        }

        ' Only the document number column is added with True as the last argument; the other three
        ' use False.
        consulta.AdicionaCampoLista("NUMERO_DOCUMENTO", "Número Documento", 20, True)
        consulta.AdicionaCampoLista("DATA_MOVIMENTO", "Data Movimento", 14, False)
        consulta.AdicionaCampoLista("DATA_EMISSAO", "Data Emissão", 14, False)
        consulta.AdicionaCampoLista("CD_ALMOX_DESTINO", "Almoxarifado Destino", 20, False)
        consulta.ExecutaConsulta()

    End Sub
    ''' <summary>
    ''' Loads the header of a saved cancellation. It returns Nothing when no cancellation matches
    ''' the origin store and document number, so callers must check for Nothing.
    ''' </summary>
    Friend Shared Function CarregaCancelamentoGravado(codigoAlmox As Short, numeroDocumento As String) As clsCancelTransfCabecalhoObject

        Using qry As New clsQuery

            qry.Append("SELECT C.NUMERO_DOCUMENTO, ")
            qry.Append("    C.DATA_MOVIMENTO, ")
            qry.Append("    C.DATA_EMISSAO, ")
            qry.Append("	C.ID AS ID_CANCELAMENTO,")
            qry.Append("	TE.cdAlmoxarifadoOrigem AS CD_ALMOX_ORIGEM,")
            qry.Append("    TE.cdAlmoxarifadoDestino AS CD_ALMOX_DESTINO,")
            qry.Append("	TE.nrTransfEnvio AS NR_TRANSF_ENVIO,")
            qry.Append("	TE.ID AS ID_TRANSFENVIO")


            qry.Append("FROM CANCELAMENTO_TRANSFERENCIA C ")
            qry.Append("INNER JOIN TRANSFERENCIAFUTURAENVIO TE ON TE.ID = C.ID_TRANSFERENCIAFUTURAENVIO")
            qry.Append($"WHERE TE.cdAlmoxarifadoOrigem ={codigoAlmox}")
            qry.Append($"  AND C.NUMERO_DOCUMENTO = {clsSQL.StringToSQL(numeroDocumento)}")

            qry.Open()

            ' Only the first matching row is used.
            If qry.HasRecords Then
                Return New clsCancelTransfCabecalhoObject(qry.Field("CD_ALMOX_ORIGEM").AsShort,
                                                          qry.Field("NUMERO_DOCUMENTO").AsString,
                                                          qry.Field("DATA_MOVIMENTO").AsDate,
                                                          qry.Field("DATA_EMISSAO").AsDate,
                                                          qry.Field("CD_ALMOX_DESTINO").AsShort,
                                                          qry.Field("NR_TRANSF_ENVIO").AsString,
                                                          qry.Field("ID_CANCELAMENTO").AsInteger,
                                                          qry.Field("ID_TRANSFENVIO").AsInteger)
            End If

        End Using

        Return Nothing

    End Function
    ''' <summary>
    ''' Records the cancellation of every selected transfer. For each one it writes a transfer from
    ''' the transfer store back to the origin, saves the cancellation and links the receipt
    ''' movements. It then clears the transfer's pending flag and adds the new document number to
    ''' listaDocumentosGravados. Stores and materials are locked once before the loop.
    ''' </summary>
    Friend Shared Sub Grava(menu As Object,
                            observacao As String,
                            dataMovimento As Date,
                            dataEmissao As Date,
                            listaTransf As clsListaCancelTransf,
                            nrlancamento As Long,
                            codigoAlmoxOrigem As Short,
                            ByRef listaDocumentosGravados As List(Of String),
                            prg As frmASGenericProgress,
                            setaRowIndex As Action(Of Integer))

        ' Locks both stores' control tables and all involved materials before any write, covering
        ' every selected transfer at once.
        BloqueiaTabelas(codigoAlmoxOrigem, listaTransf)

        Dim cmEngreg = New clsEngrenagemCM

        ' Called with the movement year before the engine is handed to the validation and write
        ' routines.
        cmEngreg.funNBCaspAtivo(CShort(Year(dataMovimento)))

        ' The transfer store is the source of the return movement and the origin store is its
        ' destination.
        Dim almoxarifadoRecebimento = clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia()
        Dim numeroLancamento = CDbl(nrlancamento)

        ' The progress total equals the number of selected transfers; each pass advances it by one
        ' at the start.
        prg.SetTotalProgress(listaTransf.Selecionados().Count)

        For Each transf In listaTransf.Selecionados()

            prg.IncProgressByOne()

            Dim numeroDocumento As String = String.Empty
            ' Both arrays are rebuilt per transfer from its own material and lot lists.
            Dim arrayMateriais() As typMaterialRequisicao = MontaArrayMateriaisFromLista(transf.ListaMateriais)
            Dim arrayLotes() As glbTabMaterial = MontaArrayLotesFromLista(transf.ListaMateriais)
            ' The physical-location arrays are passed with only their declared default element.
            Dim arrayLocalTransf(0) As typTranMaterialLocalFisico
            Dim arrayPropria(0) As typMaterialLocalFisico
            Dim arrayCedida(0) As typMaterialLocalFisico
            Dim mensagemErro As String

            ' Accounting accounts are checked for the transfer store to origin direction before
            ' the write is attempted.
            TrataBoolEx(funValidaContasLancamentoContabilTransferencia(cmEngreg,
                                                                       dataMovimento,
                                                                       almoxarifadoRecebimento,
                                                                       codigoAlmoxOrigem,
                                                                       String.Empty,
                                                                       arrayMateriais))

            ' numeroDocumento starts empty. The value it holds after this call is what is stored
            ' on the cancellation record and searched for in MOVIMENTO below.
            If Not funGravaTransferencia(almoxarifadoRecebimento,
                                         codigoAlmoxOrigem,
                                         dataMovimento.ToString,
                                         dataEmissao.ToString,
                                         numeroDocumento,
                                         arrayMateriais,
                                         arrayLotes,
                                         arrayCedida,
                                         arrayPropria,
                                         arrayLocalTransf,
                                         False,
                                         9999,
                                         numeroLancamento,
                                         "Cancelamento do Recebimento da Transferência",
                                         transf.CodigoAlmoxarifadoOrigem,
                                         mensagemErro, "", cmEngreg, 0) Then

                ' A failure without a message aborts silently; with a message, the failing row is
                ' reported first.
                If mensagemErro.Equals(String.Empty) Then
                    LancaSilentAbort()
                Else
                    ' Passes the position returned by FindIndex plus one to the caller's row
                    ' callback before the message is raised.
                    setaRowIndex(listaTransf.FindIndex(transf) + 1)
                    LancaMsgInterrupcao(mensagemErro)
                End If

            End If

            ' The cancellation record keeps the original transfer's ID, the new document number,
            ' both dates, the current time, the current user and the observation.
            Dim cancTransf = New clsDAO_CANCELAMENTO_TRANSFERENCIA(transf.IdTransfEnvio, numeroDocumento, dataMovimento, dataEmissao, Now(), glbCdUsuario, observacao)
            cancTransf.Grava()

            'associa o recebimento ao cancelamento
            Dim listaMovCanc As New List(Of clsBaseDAO)
            ' Finds the receipt movements created in the origin store under the new document, so
            ' each one can be linked to the cancellation.
            Using qry As New clsQuery

                qry.Append("SELECT ID FROM MOVIMENTO ")
                qry.Append($" WHERE cdAlmoxarifado = {codigoAlmoxOrigem}")
                qry.Append($"AND cdOperacao = {CShort(enuOperacao.TransferenciaRecebimento)}")
                qry.Append($"AND nrDocumento = {clsSQL.StringToSQL(numeroDocumento)}")

                qry.Open()
                qry.Iterate(
                    Sub()
                        listaMovCanc.Add(New clsDAO_CANCELAMENTO_TRANSF_MOVIMENTO(cancTransf.ID, qry.Field("ID").AsInteger))
                    End Sub)

            End Using
            ' The links are written together after the query is closed, using cancTransf.ID, which
            ' is read after Grava.
            clsBaseDAOServices.GravaLote(menu, listaMovCanc)

            ' Setting the flag to 0 removes the transfer from
            ' MontaListaTransferenciasCancelamento, which lists only flag -1.
            clsSQL.Executa("UPDATE TRANSFERENCIAFUTURAENVIO SET idPendente = 0 WHERE ID = " & transf.IdTransfEnvio)
            listaDocumentosGravados.Add(numeroDocumento)

            ' Cancellation is checked only after a transfer has been fully written, so the
            ' interruption happens between transfers.
            If prg.Cancelado Then
                LancaMsgInterrupcao("Gravação cancelada.")
            End If


        Next


    End Sub
    ''' <summary>
    ''' Reverses a saved cancellation. It records reversals of both movements and posts accounting
    ''' when both stores use different management units. It then deletes the links, movements and
    ''' cancellation record, sets the transfer's pending flag back to -1 and recalculates the
    ''' materials. The accounting entries are written last.
    ''' </summary>
    Friend Shared Sub Estorna(objTransf As clsCancelTransfCabecalhoObject,
                              listaTransf As clsListaCancelTransf,
                              dataEstorno As DateTime,
                              justificativaEstorno As String,
                              arrayMateriais() As typMaterialRequisicao,
                              arrayMatLocal() As typTranMaterialLocalFisico)

        Dim almoxRece = clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia
        Dim cmEngreg = New clsEngrenagemCM
        ' The accounting check uses the year of the original cancellation movement, not the
        ' reversal date.
        Dim possuiContab As Boolean = cmEngreg.funNBCaspAtivo(CShort(Year(objTransf.DataMovimento)))
        Dim possuiContabilizacao As Boolean

        'Monta contabilização
        If possuiContab Then
            ' Accounting entries are built only when NBCASP is active and the origin store and the
            ' transfer store belong to different management units.
            possuiContabilizacao = funProcuraUGAlmoxarifado(objTransf.CodigoAlmoxarifadoOrigem, "") <> funProcuraUGAlmoxarifado(almoxRece, "")
        Else
            possuiContabilizacao = False
        End If


        'Tabelas de controle
        BloqueiaTabelas(objTransf.CodigoAlmoxarifadoOrigem, listaTransf)

        'Estornos
        clsMovimentoEstornoRepository.GravaEstorno(almoxRece, enuOperacao.TransferenciaEnvio, objTransf.NumeroDocumento)
        ' Reversals are recorded on both sides under the cancellation document number: the send in
        ' the transfer store and the receipt in the origin store.
        clsMovimentoEstornoRepository.GravaEstorno(objTransf.CodigoAlmoxarifadoOrigem, enuOperacao.TransferenciaRecebimento, objTransf.NumeroDocumento)

        ' MontaContabilizacao runs before the movements are deleted below.
        If possuiContabilizacao Then
            'Contabilização
            MontaContabilizacao(objTransf, dataEstorno, arrayMateriais, almoxRece, cmEngreg)
        End If


        'EXCLUI ASSOCIAÇÃO ENTRE TRANSFERENCIA E CANCELAMENTO NA TABELA CANCELAMENTO_TRANSF_MOVIMENTO
        Dim listaMovCanc = supEnumeraSQL(Of clsDAO_CANCELAMENTO_TRANSF_MOVIMENTO)(New clsDAO_CANCELAMENTO_TRANSF_MOVIMENTO().MontaSqlConsulta("", " WHERE ID_CANCELAMENTO_TRANSFERENCIA = " & objTransf.Id), 0, glbDataBaseODBC).ToList
        ' Link rows are removed before the movements they point to and before the cancellation
        ' record.
        For Each movCac In listaMovCanc
            movCac.Exclui()
        Next

        'Exclusão da transferência no almoxarifado origem e no recebimento em transferencia
        TrataBoolEx(funExcluiTransferencia(arrayMateriais, arrayMatLocal, objTransf.CodigoAlmoxarifadoOrigem, almoxRece, objTransf.DataMovimento.ToString, objTransf.NumeroDocumento))


        'Exclusão do registro da tabela CANCELAMENTO_TRANSFERENCIA
        Dim cancTransf As New clsDAO_CANCELAMENTO_TRANSFERENCIA(objTransf.Id)
        ' Deleted only after its links are gone, since CANCELAMENTO_TRANSF_MOVIMENTO rows
        ' reference this ID.
        cancTransf.Exclui()

        'Atualiza ID_PENDENTE NO REGISTRO DE TRANSFERENCIAFUTURAENVIO
        clsSQL.Executa($"UPDATE TRANSFERENCIAFUTURAENVIO SET IDPENDENTE = -1 WHERE ID = {objTransf.idTransfEnvio}")

        ' Atualiza valores do material
        clsTransferenciaRepository.RecalculaMovimentos(arrayMateriais, objTransf.CodigoAlmoxarifadoOrigem, almoxRece, objTransf.DataMovimento, possuiContab, cmEngreg)


        ' This check uses possuiContab, not possuiContabilizacao, so ExecutaContabilizacao runs
        ' whenever NBCASP is active, even when no entries were built above.
        If possuiContab Then
            'Grava contabilização do cancelamento
            ExecutaContabilizacao(dataEstorno, justificativaEstorno, cmEngreg)
        End If

    End Sub

    ''' <summary>
    ''' Connects the accounting engine for the reversal year and writes its pending entries with the
    ''' justification and date. A failure with a message interrupts with that message; otherwise it
    ''' aborts silently.
    ''' </summary>
    Private Shared Sub ExecutaContabilizacao(dataEstorno As DateTime,
                                             justificativaEstorno As String,
                                             engrenagem As clsEngrenagemCM)

        ' Connected by year of the reversal date; Desconectar in Finally releases it whether or
        ' not writing fails.
        engrenagem.Conectar(CShort(Year(dataEstorno)))
        Try

            Dim mensagemErro As String = Nothing

            ' mensagemErro starts as Nothing and is compared with String.Empty only when writing
            ' fails.
            If Not engrenagem.GravaLancamentos(mensagemErro, True, justificativaEstorno, dataEstorno) Then
                If mensagemErro <> String.Empty Then
                    LancaMsgInterrupcao(mensagemErro)
                End If
                LancaSilentAbort()
            End If

        Finally
            engrenagem.Desconectar()
        End Try

    End Sub

    ''' <summary>
    ''' Locks the multi-user control tables of the origin and the transfer store, then the distinct
    ''' materials of all selected transfers in ascending code order.
    ''' </summary>
    Private Shared Sub BloqueiaTabelas(codigoAlmoxOrigem As Short,
                                       listaTransf As clsListaCancelTransf)

        ' The table name is built by appending the store code.
        TrataBoolEx(supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & codigoAlmoxOrigem, glbPlataforma))
        TrataBoolEx(supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia, glbPlataforma))

        Dim stringOrdenada As String = String.Empty
        ' Grouping removes repeated materials across transfers and the order gives a fixed
        ' ascending sequence. For example, materials 30 and 10 in one transfer and 10 and 20 in
        ' another yield "10,20,30".
        Dim consultaOrdenada = From t In listaTransf.Selecionados
                               From m In t.ListaMateriais
                               Group m By m.CodigoMaterial Into Group
                               Order By CodigoMaterial

        Dim primeiroMaterial As Boolean = True

        For Each consulta In consultaOrdenada

            If Not primeiroMaterial Then
                stringOrdenada = stringOrdenada & ","
            End If
            stringOrdenada = stringOrdenada & consulta.CodigoMaterial
            primeiroMaterial = False

        Next
        ' The material list is locked against the origin store only.
        TrataBoolEx(funBloqueioWith(codigoAlmoxOrigem, stringOrdenada, False))

    End Sub
    ''' <summary>
    ''' Returns true when some line of the transfer's send document in this store is followed, for
    ''' the same material, by a movement with operation code 8 or 9. That movement must have a date
    ''' on or after the send and a higher launch number.
    ''' </summary>
    Public Shared Function PossuiAcertoInventarioPosterior(codigoAlmoxarifado As Short, numeroDocumento As String) As Boolean

        Dim sqlconsulta As New StringBuilder

        sqlconsulta.AppendLine("SELECT nrLancamento")
        sqlconsulta.AppendLine("  FROM MOVIMENTO M")
        ' OUTER APPLY yields a NULL cdMaterial when no such later movement exists. The IS NOT NULL
        ' test below therefore keeps only send lines that have one, acting as an existence check.
        sqlconsulta.AppendLine("  OUTER APPLY ( SELECT cdMaterial FROM MOVIMENTO ")
        sqlconsulta.AppendLine("				  WHERE cdAlmoxarifado = M.cdAlmoxarifado")
        sqlconsulta.AppendLine("				    AND cdMaterial = M.cdMaterial")
        sqlconsulta.AppendLine("					AND dtMovimento >= M.dtMovimento")
        sqlconsulta.AppendLine("					AND nrLancamento > M.nrLancamento")
        sqlconsulta.AppendLine("					AND cdOperacao IN (8,9)) M2")

        sqlconsulta.AppendLine($" WHERE M.cdAlmoxarifado = {codigoAlmoxarifado}")
        sqlconsulta.AppendLine($"   AND M.cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}")
        sqlconsulta.AppendLine($"   AND M.nrDocumento = {clsSQL.StringToSQL(numeroDocumento)}")
        ' Without this filter every send line would match and the function would return true for
        ' any document with lines.
        sqlconsulta.AppendLine("   AND M2.cdMaterial IS NOT NULL")

        ' Only whether any row exists is used; the returned launch numbers are not read.
        Return clsSQL.ConsultaTemRegistros(sqlconsulta.ToString)

    End Function
    ''' <summary>
    ''' Returns true when any material on the transfer's send document in this store is under
    ''' physical-location control.
    ''' </summary>
    Private Shared Function PossuiMaterialLocalFisico(codigoAlmoxarifado As Short, numeroDocumento As String) As Boolean

        Dim sqlconsulta As New StringBuilder

        sqlconsulta.AppendLine("SELECT M.cdMaterial")
        sqlconsulta.AppendLine("  FROM MOVIMENTO M")
        sqlconsulta.AppendLine(" INNER JOIN PRODUTO P ON P.cdMaterial = M.cdMaterial")
        sqlconsulta.AppendLine($" WHERE M.cdAlmoxarifado = {codigoAlmoxarifado}")
        sqlconsulta.AppendLine($"   AND M.cdOperacao = {CShort(enuOperacao.TransferenciaEnvio)}")
        sqlconsulta.AppendLine($"   AND M.nrDocumento = {clsSQL.StringToSQL(numeroDocumento)}")
        ' The flag is compared with -1, the true value in this schema's boolean columns as also
        ' used by idPendente.
        sqlconsulta.AppendLine("    AND P.inControleLocalFisico = -1")

        Return clsSQL.ConsultaTemRegistros(sqlconsulta.ToString)

    End Function

End Class
