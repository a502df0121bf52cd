' Links the items of a purchase note to the purchase authorizations and contracts in the
' integration tables, and keeps their received quantities in step. The lookup function loads the
' shared query settings (glbSQL, glbCampo, glbRetorno and related fields) before it opens the
' shared search window, then reads the user's choice back from glbItemSelect. The validation
' functions check several things: that an authorization belongs to the purchase order and the
' supplier, that the note date is not earlier than the instrument date, and that prices and
' quantities stay inside what was authorized. They also fill the clsPedido entries with authorized
' quantities. The grid helpers then let the user split a material's quantity across those entries.
' funIntLicitacaoNota adds a saved note's quantity to IntegraInstrumentoPedido.qtdeRecebida, and
' funIntLicitacaoExcluiNota takes it back out; both call supRollback when an update fails.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VisualBasic6_Support

''' <summary>
''' All state these routines share lives in globals such as glbSQL, glbItemSelect and the database
''' handles. Each lookup or update therefore overwrites the glbSQL left by the call before it.
''' </summary>
Module modLCCM
    ''' <summary>
    ''' Opens the search window for authorizations or contracts of a supplier and returns the chosen
    ''' number as text. parTipoNota selects one of three setups. "CONSUMOPORUG" also shows the UG
    ''' and hands the chosen UG back through parCodigoUnidadeGestora. "CONSUMO" lists authorizations
    ''' with their process. Any other value lists contracts linked to the order. The result stays
    ''' Nothing when there are no rows, when nothing is picked, or when an error message is shown.
    ''' </summary>
    Public Function funNotaNrAutorizacaoClickButton(parcdAlmoxarifado As Short, ByRef parCodigoUnidadeGestora As Short, _
                                             parcdFornecedor As Integer, parTxtnrPedido As String, parTpInstrumentoContratual As Short, _
                                             Optional parTipoNota As String = "OUTROS", Optional parAnoAutorizacao As Short = 0, _
                                             Optional codigoUnidadeGestoraNotaCompra As Short = -1) As String

        On Error GoTo TrataErro

        If parTipoNota = "CONSUMOPORUG" Then
            'opcao que considera quando a nota se refere a uma UG intermediador ou almoxarifado de centralizado
            glbTituloConsulta = "Consulta Autorizações de Compras"
            glbNomeTabela = "AUTORIZACAOCOMPRA"
            glbCampo = "cdUnidadeGestora dtAnoInstrumentoContratual nrInstrumentoContratual nrProcesso nmFornecedor"
            glbNomeColunas = "[UG] [Ano] [Autorização] [Processo] [Fornecedor]"
            glbTamanhoColunas = "[06] [06] [10] [13] [30]"
            ' Two return fields are configured here. The two supRetiraRetorno calls below read
            ' them in this order: the UG code first, then the authorization number.
            glbRetorno = "cdUnidadeGestora nrInstrumentoContratual"
            Dim rs As DAORecordset
            If parTxtnrPedido = "" Then
                glbSQL = ""
                ' The UG code is left-padded to four digits for display, so 12 becomes '0012'.
                ' CShort later turns the returned text back into 12.
                glbSQL = glbSQL & " SELECT DISTINCT RIGHT('0000' + CAST(AC.cdUnidadeGestora AS VARCHAR(4)),4) AS cdUnidadeGestora, AC.dtAnoInstrumentoContratual, AC.nrInstrumentoContratual, "
                glbSQL = glbSQL & "        CAST(AC.nrProcesso AS VARCHAR(8)) + '/'+ CAST(AC.dtAnoProcesso AS VARCHAR(4)) AS nrprocesso, F.nmFornecedor "
                glbSQL = glbSQL & " FROM AutorizacaoCompra AC "
                glbSQL = glbSQL & " INNER JOIN Fornecedor F ON F.cdFornecedor = AC.cdFornecedor "
                ' Without an order number, the list covers every authorization of the supplier.
                ' The year filter is added only when parAnoAutorizacao is above 0, and the UG
                ' filter only when parCodigoUnidadeGestora is not -1.
                glbSQL = glbSQL & String.Format(" WHERE AC.cdFornecedor = {0}", parcdFornecedor)
                If parAnoAutorizacao > 0 Then
                    glbSQL = glbSQL & String.Format(" AND AC.dtAnoInstrumentoContratual = {0}", parAnoAutorizacao)
                End If
                ' The instrument type is always filtered in this path, which the order-based path
                ' below does not do.
                glbSQL = glbSQL & String.Format(" AND AC.tpInstrumentoContratual = {0}", parTpInstrumentoContratual)
                If parCodigoUnidadeGestora <> -1 Then
                    glbSQL = glbSQL & String.Format(" AND AC.cdUnidadeGestora = {0}", parCodigoUnidadeGestora)
                End If
                glbSQL = glbSQL & " ORDER BY AC.dtAnoInstrumentoContratual DESC, AC.nrInstrumentoContratual DESC "

                ' This first run of glbSQL only proves that the list is not empty. The same text
                ' is then handed to the search window.
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                    Exit Function
                End If

                ' An empty list shows the notice and returns Nothing without opening the window.
                If rs.EOF Then
                    supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                    rs.Close()
                    Exit Function
                End If
            Else
                ' With an order number, the order's process key (year, type and number) is read
                ' first. Doubling single quotes keeps a quote inside the order number from ending
                ' the SQL literal.
                glbSQL = "SELECT dtPedido, dtAnoProcesso, cdTipoProcesso, nrProcesso"
                glbSQL = glbSQL & " FROM Pedido"
                glbSQL = glbSQL & " WHERE Pedido.cdAlmoxarifado = " & parcdAlmoxarifado
                glbSQL = glbSQL & " AND Pedido.nrPedido = '" & Replace(parTxtnrPedido, "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then Exit Function

                If rs.EOF Then
                    supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                    rs.Close()
                    Exit Function
                End If

                ' The second query lists the contract links of that process and supplier. It is
                ' only built here and is not checked for rows; the search window runs it.
                glbSQL = "SELECT RIGHT('0000' + CAST(cdUnidadeGestora AS VARCHAR(4)),4) AS cdUnidadeGestora, dtAnoInstrumentoContratual, nrInstrumentoContratual, CAST(IntegraInstrumentoPedido.NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(IntegraInstrumentoPedido.DTANOPROCESSO AS VARCHAR(4))AS NRPROCESSO, nmFornecedor"
                glbSQL = glbSQL & " FROM IntegraInstrumentoPedido, Fornecedor"
                glbSQL = glbSQL & " WHERE IntegraInstrumentoPedido.cdFornecedor = Fornecedor.cdFornecedor"
                ' A null process year is written as 0 so the statement stays well formed. Such a
                ' process then matches only link rows stored with year 0.
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.dtAnoProcesso = " & If(IsNull(rs("dtAnoProcesso")), "0", rs("dtAnoProcesso").Value)
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdTipoProcesso = " & rs("cdTipoProcesso").Value
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.nrProcesso = " & rs("nrProcesso").Value
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdFornecedor =" & parcdFornecedor
                If parCodigoUnidadeGestora <> -1 Then
                    glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdunidadegestora = " & parCodigoUnidadeGestora
                End If

                ' Grouping by every selected column collapses the link table's per-material rows
                ' into one line per authorization.
                glbSQL = glbSQL & " GROUP BY cdUnidadeGestora, dtAnoInstrumentoContratual, nrInstrumentoContratual,CAST(IntegraInstrumentoPedido.NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(IntegraInstrumentoPedido.DTANOPROCESSO AS VARCHAR(4)), nmFornecedor"
                glbSQL = glbSQL & " ORDER BY dtAnoInstrumentoContratual, nrInstrumentoContratual"
            End If
            ' rs served only for the empty check, so it is closed before the search window opens.
            rs.Close()

            ' The search window connects through glbConnect, so that value is taken from the ODBC
            ' handle just before the call.
            glbConnect = glbDataBaseODBC.Connect
            Call supConsultaTabela2("", glbSQL, 0.0F, Nothing)

            ' An empty glbItemSelect means the user closed the window without choosing anything.
            If glbItemSelect <> "" Then
                ' The call order matters: the first value read is the UG, which is written back to
                ' the caller by reference, and the second value read is the authorization number,
                ' which is returned.
                parCodigoUnidadeGestora = CShort(supRetiraRetorno())
                funNotaNrAutorizacaoClickButton = supRetiraRetorno()
                ' glbItemSelect is cleared so the next lookup does not pick up this choice. The
                ' TAB key press then moves focus past the field.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        ElseIf parTipoNota = "CONSUMO" Then
            glbTituloConsulta = "Consulta Autorizações de Compras"
            glbNomeTabela = "AUTORIZACAOCOMPRA"
            glbCampo = "dtAnoInstrumentoContratual nrInstrumentoContratual nrProcesso nmFornecedor"
            glbNomeColunas = "[Ano] [Autorização] [Processo] [Fornecedor]"
            glbTamanhoColunas = "[06] [10] [13] [30]"
            glbRetorno = "nrInstrumentoContratual"
            Dim rs As DAORecordset
            If parTxtnrPedido = "" Then
                glbSQL = "SELECT DTANOINSTRUMENTOCONTRATUAL, NRINSTRUMENTOCONTRATUAL, CAST(NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(DTANOPROCESSO AS VARCHAR(4))AS NRPROCESSO, NMFORNECEDOR"
                glbSQL = glbSQL & " FROM AUTORIZACAOCOMPRA AS I, FORNECEDOR AS F"
                glbSQL = glbSQL & " WHERE I.CDFORNECEDOR = F.CDFORNECEDOR"
                glbSQL = glbSQL & " AND F.CDFORNECEDOR = " & parcdFornecedor
                If parAnoAutorizacao > 0 Then
                    glbSQL = glbSQL & " AND I.DTANOINSTRUMENTOCONTRATUAL = " & parAnoAutorizacao
                End If

                If codigoUnidadeGestoraNotaCompra >= 0 Then
                    glbSQL = glbSQL & " AND I.cdUnidadeGestora = " & codigoUnidadeGestoraNotaCompra
                End If

                ' Grouping on the formatted process text yields one line per authorization and
                ' process.
                glbSQL = glbSQL & " GROUP BY DTANOINSTRUMENTOCONTRATUAL, NRINSTRUMENTOCONTRATUAL, CAST(NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(DTANOPROCESSO AS VARCHAR(4)), NMFORNECEDOR"
                glbSQL = glbSQL & " ORDER BY DTANOINSTRUMENTOCONTRATUAL desc, NRINSTRUMENTOCONTRATUAL desc"
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then Exit Function
                If rs.EOF Then
                    supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                    rs.Close()
                    Exit Function
                End If
            Else
                glbSQL = "SELECT dtPedido, dtAnoProcesso, cdTipoProcesso, nrProcesso"
                glbSQL = glbSQL & " FROM Pedido"
                glbSQL = glbSQL & " WHERE Pedido.cdAlmoxarifado = " & parcdAlmoxarifado
                glbSQL = glbSQL & " AND Pedido.nrPedido = '" & Replace(parTxtnrPedido, "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then Exit Function
                If rs.EOF Then
                    supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                    rs.Close()
                    Exit Function
                End If

                ' The order-based path of this branch applies no UG filter at all.
                glbSQL = "SELECT dtAnoInstrumentoContratual, nrInstrumentoContratual, CAST(IntegraInstrumentoPedido.NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(IntegraInstrumentoPedido.DTANOPROCESSO AS VARCHAR(4))AS NRPROCESSO, nmFornecedor"
                glbSQL = glbSQL & " FROM IntegraInstrumentoPedido, Fornecedor"
                glbSQL = glbSQL & " WHERE IntegraInstrumentoPedido.cdFornecedor = Fornecedor.cdFornecedor"
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.dtAnoProcesso = " & If(IsNull(rs("dtAnoProcesso")), "0", rs("dtAnoProcesso").Value)
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdTipoProcesso = " & rs("cdTipoProcesso").Value
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.nrProcesso = " & rs("nrProcesso").Value
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdFornecedor =" & parcdFornecedor

                glbSQL = glbSQL & " GROUP BY dtAnoInstrumentoContratual, nrInstrumentoContratual,CAST(IntegraInstrumentoPedido.NRPROCESSO AS VARCHAR(8)) + '/'+ CAST(IntegraInstrumentoPedido.DTANOPROCESSO AS VARCHAR(4)), nmFornecedor"
                glbSQL = glbSQL & " ORDER BY dtAnoInstrumentoContratual, nrInstrumentoContratual"
            End If
            rs.Close()

            glbConnect = glbDataBaseODBC.Connect
            ' Unlike the other two branches, supConsultaTabela receives no SQL text as an
            ' argument.
            Call supConsultaTabela("", Nothing)

            If glbItemSelect <> "" Then
                funNotaNrAutorizacaoClickButton = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Else
            ' Any other parTipoNota lists the contracts tied to the order. parTxtnrPedido is
            ' always used here, so an empty value searches for an order numbered with an empty
            ' string and ends at the notice unless such an order exists.
            glbTituloConsulta = "Consulta Contratos"
            glbNomeTabela = "InstrumentoContratual"
            glbCampo = "dtAnoInstrumentoContratual nrInstrumentoContratual nmFornecedor"
            glbNomeColunas = "[Ano] [Autorização] [Fornecedor]"
            glbTamanhoColunas = "[06] [12] [60]"
            glbRetorno = "nrInstrumentoContratual"
            Dim rs As DAORecordset
            glbSQL = "SELECT dtPedido, dtAnoProcesso, cdTipoProcesso, nrProcesso"
            glbSQL = glbSQL & " FROM Pedido"
            glbSQL = glbSQL & " WHERE Pedido.cdAlmoxarifado = " & parcdAlmoxarifado
            glbSQL = glbSQL & " AND Pedido.nrPedido = '" & Replace(parTxtnrPedido, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then Exit Function
            If rs.EOF Then
                supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                rs.Close()
                Exit Function
            End If

            ' No process column is selected here, so grouping gives one line per contract year,
            ' number and supplier.
            glbSQL = "SELECT dtAnoInstrumentoContratual, nrInstrumentoContratual, nmFornecedor"
            glbSQL = glbSQL & " FROM IntegraInstrumentoPedido, Fornecedor"
            glbSQL = glbSQL & " WHERE IntegraInstrumentoPedido.cdFornecedor = Fornecedor.cdFornecedor"
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.dtAnoProcesso = " & If(IsNull(rs("dtAnoProcesso")), "0", rs("dtAnoProcesso").Value)
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdTipoProcesso = " & rs("cdTipoProcesso").Value
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.nrProcesso = " & rs("nrProcesso").Value
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdFornecedor =" & parcdFornecedor

            glbSQL = glbSQL & " GROUP BY dtAnoInstrumentoContratual, nrInstrumentoContratual, nmFornecedor"
            glbSQL = glbSQL & " ORDER BY dtAnoInstrumentoContratual, nrInstrumentoContratual"
            rs.Close()

            ' On platform 1, glbConnect is left empty instead of taking the ODBC connect string.
            If glbPlataforma = 1 Then glbConnect = "" Else glbConnect = glbDataBaseODBC.Connect
            Call supConsultaTabela2("", glbSQL, 0.0F, Nothing)

            If glbItemSelect <> "" Then
                funNotaNrAutorizacaoClickButton = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        End If
        Exit Function
TrataErro:
        ' Any runtime error shows the translated message, and the function returns Nothing.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function
        Resume
    End Function

    ''' <summary>
    ''' Takes a deleted note's quantity back off IntegraInstrumentoPedido.qtdeRecebida by spreading
    ''' parqtdeMaterial over the matching link rows in the order they are read. Returns -1 in two
    ''' cases: when integration is off and there is nothing to undo, or when all updates ran.
    ''' Returns 0 when a read or update fails, after calling supRollback.
    ''' </summary>
    Function funIntLicitacaoExcluiNota(parcdAlmoxarifado As Short, parnrPedido As String, parcdMaterial As Integer, parqtdeMaterial As Decimal, _
                                       pardtAnoAutorizacao As Short, parnrAutorizacao As Integer, parcdFornecedor As Integer, Optional parLote As Integer = 0, Optional parNrItem As Integer = 0) As Short

        Dim rs As DAORecordset
        ' Quantity still to be taken off; it goes down as each row is reduced.
        Dim locQuantidadeAjuste As Decimal

        On Error GoTo TrataErro

        ' 0 is the failure result. Only the integration check and the successful end set -1.
        funIntLicitacaoExcluiNota = 0
        If Not glbinIntegradoLC Then
            funIntLicitacaoExcluiNota = -1
            Exit Function
        End If

        ' From here on, errors go to VerificaErro, which can retry the statement or roll back,
        ' instead of going to the plain message handler.
        On Error GoTo VerificaErro

        ' With an order number, rows are found through the order's process key and the material.
        ' The authorization filter is added only when a year other than 0 is given.
        If VB6Methods.Len6(parnrPedido) > 0 Then
            glbSQL = "SELECT DISTINCT IntegraInstrumentoPedido.qtdePedida, IntegraInstrumentoPedido.qtdeRecebida, "
            glbSQL = glbSQL & " IntegraInstrumentoPedido.nrProcesso, IntegraInstrumentoPedido.dtAnoProcesso, "
            glbSQL = glbSQL & " IntegraInstrumentoPedido.cdTipoProcesso, IntegraInstrumentoPedido.dtAnoInstrumentoContratual, "
            glbSQL = glbSQL & " IntegraInstrumentoPedido.nrInstrumentoContratual, IntegraInstrumentoPedido.cdFornecedor, "
            glbSQL = glbSQL & " IntegraInstrumentoPedido.cdMaterial"
            glbSQL = glbSQL & " FROM Pedido, IntegraInstrumentoPedido"
            glbSQL = glbSQL & " WHERE Pedido.nrProcesso = IntegraInstrumentoPedido.nrProcesso"
            glbSQL = glbSQL & " AND Pedido.dtAnoProcesso = IntegraInstrumentoPedido.dtAnoProcesso"
            glbSQL = glbSQL & " AND Pedido.cdTipoProcesso = IntegraInstrumentoPedido.cdTipoProcesso"
            glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado=" & parcdAlmoxarifado
            glbSQL = glbSQL & " AND Pedido.nrPedido='" & Replace(parnrPedido, "'", "''") & "'"
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdMaterial=" & parcdMaterial
            If pardtAnoAutorizacao <> 0 Then
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.dtAnoInstrumentoContratual = " & pardtAnoAutorizacao
                glbSQL = glbSQL & " AND nrInstrumentoContratual = " & parnrAutorizacao
            End If
        Else
            ' Without an order number, rows are found by authorization, supplier and material. Lot
            ' and item filters are added when parNrItem is above 0.
            glbSQL = "SELECT I.dtAnoInstrumentoContratual, I.nrInstrumentoContratual, I.dtAnoProcesso, I.cdTipoProcesso, I.nrProcesso,"
            glbSQL = glbSQL & " I.cdFornecedor, I.cdMaterial, I.qtdePedida, I.qtdeRecebida"
            glbSQL = glbSQL & " FROM IntegraInstrumentoPedido I"
            glbSQL = glbSQL & " WHERE I.dtAnoInstrumentoContratual = " & pardtAnoAutorizacao
            glbSQL = glbSQL & "   AND I.nrInstrumentoContratual = " & parnrAutorizacao
            glbSQL = glbSQL & "   AND I.cdFornecedor = " & parcdFornecedor
            glbSQL = glbSQL & "   AND I.cdMaterial = " & parcdMaterial
            If parNrItem > 0 Then
                glbSQL = glbSQL & "   AND I.Lote = " & parLote
                glbSQL = glbSQL & "   AND I.nrItem = " & parNrItem
            End If
        End If

        ' If the read fails, the result stays 0 and the pending work is rolled back.
        If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
            funIntLicitacaoExcluiNota = 0
            GoTo Desfaz
        End If

        ' Starts at the full note quantity. Example: deleting 5 over two rows received 3 and 4
        ' (both ordered 10) empties row one, leaving 2 to take off. Row two then drops to 2, and
        ' the remainder becomes 0.
        locQuantidadeAjuste = parqtdeMaterial

        While Not (rs.EOF)

            ' Once the remainder reaches 0, the remaining rows are still read but are left
            ' unchanged.
            If locQuantidadeAjuste > 0 Then

                ' This compares the row's ordered quantity with the full note quantity
                ' parqtdeMaterial, not with what is still left. When the ordered quantity is
                ' smaller and the received amount fits in the remainder, the row is zeroed and
                ' its received amount comes off the remainder.
                If rs("qtdePedida").Value < parqtdeMaterial AndAlso rs("qtdeRecebida").Value <= locQuantidadeAjuste Then

                    locQuantidadeAjuste = locQuantidadeAjuste - rs("qtdeRecebida").Value

                    ' The WHERE clause repeats the row's full key so that only this link row
                    ' changes. Lot and item are included only when they were part of the
                    ' selection.
                    glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = 0"
                    glbSQL = glbSQL & " WHERE dtAnoProcesso = " & rs("dtAnoProcesso").Value
                    glbSQL = glbSQL & " AND cdTipoProcesso = " & rs("cdTipoProcesso").Value
                    glbSQL = glbSQL & " AND nrProcesso = " & rs("nrProcesso").Value
                    glbSQL = glbSQL & " AND dtAnoInstrumentoContratual = " & rs("dtAnoInstrumentoContratual").Value
                    glbSQL = glbSQL & " AND nrInstrumentoContratual = " & rs("nrInstrumentoContratual").Value
                    glbSQL = glbSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
                    glbSQL = glbSQL & " AND cdMaterial = " & rs("cdMaterial").Value
                    If parNrItem > 0 Then
                        glbSQL = glbSQL & " AND Lote = " & parLote
                        glbSQL = glbSQL & " AND nrItem = " & parNrItem
                    End If

                    ' Called without a recordset argument, supCreateRecordset runs the UPDATE. A
                    ' False result closes the list and rolls back.
                    If Not supCreateRecordset(glbSQL, 0, _
                                          glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                        rs.Close()
                        GoTo Desfaz
                    End If
                Else
                    ' Received amount that would remain on this row if the whole remainder were
                    ' taken from it.
                    Dim locQuantidadeOriginal As Decimal = rs("qtdeRecebida").Value - locQuantidadeAjuste

                    ' Zero or less means the row cannot cover the remainder, so it is emptied and
                    ' the shortfall carries to the next row. Example: received 3 with a remainder
                    ' of 5 gives -2, so the row becomes 0 and the remainder becomes 2.
                    If locQuantidadeOriginal <= 0 Then

                        locQuantidadeAjuste = locQuantidadeOriginal * -1

                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = 0"
                        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & rs("dtAnoProcesso").Value
                        glbSQL = glbSQL & " AND cdTipoProcesso = " & rs("cdTipoProcesso").Value
                        glbSQL = glbSQL & " AND nrProcesso = " & rs("nrProcesso").Value
                        glbSQL = glbSQL & " AND dtAnoInstrumentoContratual = " & rs("dtAnoInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND nrInstrumentoContratual = " & rs("nrInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
                        glbSQL = glbSQL & " AND cdMaterial = " & rs("cdMaterial").Value
                        If parNrItem > 0 Then
                            glbSQL = glbSQL & "   AND Lote = " & parLote
                            glbSQL = glbSQL & "   AND nrItem = " & parNrItem
                        End If

                        If Not supCreateRecordset(glbSQL, 0, _
                                              glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                            rs.Close()
                            GoTo Desfaz
                        End If

                    Else
                        ' The row covers what is left and keeps the difference. Example: received
                        ' 8 with a remainder of 5 leaves 3 on the row and ends the spreading.
                        locQuantidadeAjuste = 0

                        ' The new quantity is formatted with the edit mask of
                        ' glbMascaraQtdeMaterial, then passed through
                        ' supConverteNumeroFormatoAmericano before it is put into the SQL text.
                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = " & _
                            supConverteNumeroFormatoAmericano(VB6Methods.Format6(locQuantidadeOriginal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Edicao), 0, 0))

                        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & rs("dtAnoProcesso").Value
                        glbSQL = glbSQL & " AND cdTipoProcesso = " & rs("cdTipoProcesso").Value
                        glbSQL = glbSQL & " AND nrProcesso = " & rs("nrProcesso").Value
                        glbSQL = glbSQL & " AND dtAnoInstrumentoContratual = " & rs("dtAnoInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND nrInstrumentoContratual = " & rs("nrInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
                        glbSQL = glbSQL & " AND cdMaterial = " & rs("cdMaterial").Value
                        If parNrItem > 0 Then
                            glbSQL = glbSQL & "   AND Lote = " & parLote
                            glbSQL = glbSQL & "   AND nrItem = " & parNrItem
                        End If

                        If Not supCreateRecordset(glbSQL, 0, _
                                              glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                            rs.Close()
                            GoTo Desfaz
                        End If
                    End If
                End If
            End If
            rs.MoveNext()
        End While
        ' The integration version is updated once after the loop, not once per row, and only when
        ' every update succeeded.
        clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()
        rs.Close()
        funIntLicitacaoExcluiNota = -1

        Exit Function

VerificaErro:
        ' Restores the normal mouse pointer before the error is examined.
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' A result of 1 retries the failing statement and 2 leaves with 0. Any other result falls
        ' through into Desfaz and rolls back.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                Exit Function
        End Select

Desfaz:
        ' Errors raised by the rollback itself are ignored, so the function still leaves with its
        ' current result of 0.
        On Error Resume Next
        supRollback()
        Exit Function

TrataErro:
        ' Reached only from the integration check before VerificaErro takes over. The result stays
        ' 0.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function
        Resume
    End Function

    ''' <summary>
    ''' Adds a saved note's quantity to IntegraInstrumentoPedido.qtdeRecebida, filling the matching
    ''' link rows in the order they are read. Returns -1 when integration is off or all updates ran.
    ''' Returns 0 in two cases: after a failed read or update, which also rolls back, or after a
    ''' runtime error, which only shows a message.
    ''' </summary>
    Function funIntLicitacaoNota(parcdAlmoxarifado As Short, parnrPedido As String, parcdMaterial As Integer, parqtdeMaterial As Decimal, _
                                 pardtAnoAutorizacao As Integer, parnrAutorizacao As Integer, parcdFornecedor As Integer, Optional parLote As Integer = 0, Optional parNrItem As Integer = 0) As Short

        Dim rs As DAORecordset
        Dim locAjusteQuantidade As Decimal

        On Error GoTo TrataErro

        funIntLicitacaoNota = 0
        If Not (glbinIntegradoLC) Then
            funIntLicitacaoNota = -1
            Exit Function
        End If

        ' From here on, runtime errors show a message about writing the integration data and
        ' return 0 with no rollback. Only a failed supCreateRecordset goes to Desfaz.
        On Error GoTo TrataErroLC

        ' With an order number, rows come through the order's process key. The authorization,
        ' year, lot and item filters are added only when parnrAutorizacao is not 0.
        If VB6Methods.Len6(parnrPedido) > 0 Then
            glbSQL = "SELECT DISTINCT qtdePedida, qtdeRecebida, IntegraInstrumentoPedido.nrProcesso, "
            glbSQL = glbSQL & " IntegraInstrumentoPedido.dtAnoProcesso, IntegraInstrumentoPedido.cdTipoProcesso,"
            glbSQL = glbSQL & " dtAnoInstrumentoContratual, nrInstrumentoContratual, cdFornecedor, cdMaterial"
            glbSQL = glbSQL & " FROM Pedido, IntegraInstrumentoPedido"
            glbSQL = glbSQL & " WHERE Pedido.nrProcesso = IntegraInstrumentoPedido.nrProcesso"
            glbSQL = glbSQL & " AND Pedido.dtAnoProcesso = IntegraInstrumentoPedido.dtAnoProcesso"
            glbSQL = glbSQL & " AND Pedido.cdTipoProcesso = IntegraInstrumentoPedido.cdTipoProcesso"
            glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado = " & parcdAlmoxarifado
            glbSQL = glbSQL & " AND Pedido.nrPedido = '" & Replace(parnrPedido, "'", "''") & "'"
            glbSQL = glbSQL & " AND IntegraInstrumentoPedido.cdMaterial=" & parcdMaterial
            If Val(parnrAutorizacao) <> 0 Then
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.nrInstrumentoContratual = " & parnrAutorizacao
                glbSQL = glbSQL & " AND IntegraInstrumentoPedido.dtAnoInstrumentoContratual = " & pardtAnoAutorizacao
                If parNrItem > 0 Then
                    glbSQL = glbSQL & " AND IntegraInstrumentoPedido.Lote = " & parLote
                    glbSQL = glbSQL & " AND IntegraInstrumentoPedido.NrItem = " & parNrItem
                End If

            End If
        Else
            ' Without an order number, rows are matched by authorization year and number, supplier
            ' and material. Lot and item filters are added when parNrItem is above 0.
            glbSQL = "SELECT I.dtAnoInstrumentoContratual, I.nrInstrumentoContratual, I.dtAnoProcesso, I.cdTipoProcesso, I.nrProcesso,"
            glbSQL = glbSQL & " I.cdFornecedor, I.cdMaterial, I.qtdePedida, I.qtdeRecebida"
            glbSQL = glbSQL & " FROM IntegraInstrumentoPedido I"
            glbSQL = glbSQL & " WHERE I.dtAnoInstrumentoContratual = " & pardtAnoAutorizacao
            glbSQL = glbSQL & "   AND I.nrInstrumentoContratual = " & parnrAutorizacao
            If parNrItem > 0 Then
                glbSQL = glbSQL & "   AND I.Lote = " & parLote
                glbSQL = glbSQL & "   AND I.NrItem = " & parNrItem
            End If
            glbSQL = glbSQL & "   AND I.cdFornecedor = " & parcdFornecedor
            glbSQL = glbSQL & "   AND I.cdMaterial = " & parcdMaterial
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
            funIntLicitacaoNota = 0
            GoTo Desfaz
        End If

        ' Starts at the note quantity; each row absorbs what it can until nothing is left.
        locAjusteQuantidade = parqtdeMaterial

        While Not (rs.EOF)
            ' Rows after the remainder reaches 0 are skipped. The test is <> 0 rather than > 0, so
            ' a negative remainder is also applied.
            If locAjusteQuantidade <> 0 Then
                ' Rows already received up to their ordered quantity are passed over.
                If rs("qtdePedida").Value > rs("qtdeRecebida").Value Then
                    ' When the ordered amount is below the remainder, the row is raised to its
                    ' full qtdePedida.
                    If rs("qtdePedida").Value < locAjusteQuantidade Then
                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = " & funConvNumAmericano(rs("qtdePedida").Value)
                        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & rs("dtAnoProcesso").Value
                        glbSQL = glbSQL & " AND cdTipoProcesso = " & rs("cdTipoProcesso").Value
                        glbSQL = glbSQL & " AND nrProcesso = " & rs("nrProcesso").Value
                        glbSQL = glbSQL & " AND dtAnoInstrumentoContratual = " & rs("dtAnoInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND nrInstrumentoContratual = " & rs("nrInstrumentoContratual").Value
                        ' Lot and item are added to the key only when they also narrowed the
                        ' selection above.
                        If parNrItem > 0 Then
                            glbSQL = glbSQL & " AND Lote = " & parLote
                            glbSQL = glbSQL & " AND NrItem = " & parNrItem
                        End If

                        glbSQL = glbSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
                        glbSQL = glbSQL & " AND cdMaterial = " & rs("cdMaterial").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                            rs.Close()
                            GoTo Desfaz
                        End If
                        ' The remainder is reduced by the amount added to this row. Example:
                        ' remainder 10 on a row ordered 6 and received 2 gives a row of 6 and a
                        ' remainder of 6.
                        locAjusteQuantidade = locAjusteQuantidade - (rs("qtdePedida").Value - rs("qtdeRecebida").Value)
                    Else
                        ' Otherwise the whole remainder goes onto this row. Example: a remainder
                        ' of 3 on a row ordered 6 and received 2 sets the row to 5 and ends the
                        ' spreading.
                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = " & funConvNumAmericano(rs("qtdeRecebida").Value + locAjusteQuantidade)
                        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & rs("dtAnoProcesso").Value
                        glbSQL = glbSQL & " AND cdTipoProcesso = " & rs("cdTipoProcesso").Value
                        glbSQL = glbSQL & " AND nrProcesso = " & rs("nrProcesso").Value
                        glbSQL = glbSQL & " AND dtAnoInstrumentoContratual = " & rs("dtAnoInstrumentoContratual").Value
                        glbSQL = glbSQL & " AND nrInstrumentoContratual = " & rs("nrInstrumentoContratual").Value
                        If parNrItem > 0 Then
                            glbSQL = glbSQL & " AND Lote = " & parLote
                            glbSQL = glbSQL & " AND NrItem = " & parNrItem
                        End If
                        glbSQL = glbSQL & " AND cdFornecedor = " & rs("cdFornecedor").Value
                        glbSQL = glbSQL & " AND cdMaterial = " & rs("cdMaterial").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                            rs.Close()
                            GoTo Desfaz
                        End If
                        locAjusteQuantidade = 0
                    End If
                End If
            End If

            rs.MoveNext()
        End While
        ' The integration version is updated once, after every row update has succeeded.
        clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()
        rs.Close()
        funIntLicitacaoNota = -1
        Exit Function
TrataErroLC:
        ' Shows the error number with the translated text. The function leaves with 0, and no
        ' rollback is attempted.
        Call supSMsgBox("Ocorreu o seguinte erro ao tentar gravar no Licitações e Contratos." & Chr(13) & "Erro " & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbCritical + vbOKOnly)
        Exit Function
        Resume

Desfaz:
        On Error Resume Next
        ' Errors raised by the rollback itself are ignored; the result stays 0.
        supRollback()
        Exit Function

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function

    End Function

    'FazButton
    Public Function funNotaNrAutorizacaoLostFocus(parnrAutorizacao As Integer, parcdAlmoxarifado As Short, parnrPedido As String, parcdFornecedor As Integer,
                                                  parPedido As List(Of clsPedido), parNrNota As String, parNrSerie As String, ByRef parAnoAutorizacao As Short,
                                                  parTpInstrumentoContratual As Short, pardtMovimento As String, parTpNotaFiscal As Short) As Boolean

        ' Quantity that this same note already records for the material in ItemEntregue, read for
        ' each matching entry.
        Dim qtdeEntregue As Decimal
        Dim rs As DAORecordset
        Dim rsPedido As DAORecordset
        Dim rsAutorizacao As DAORecordset
        Dim rs1 As DAORecordset
        Dim inAutorizacaoCompraPorValor As Boolean
        ' Instrument date as text. It stays empty when no instrument is found, and then the date
        ' check is skipped.
        Dim dtInstrumentoContratual As String = String.Empty
        Dim UnidadeGestoraDescricao As String = String.Empty
        Dim sql As New System.Text.StringBuilder

        ' Validates the authorization number typed on the note against the purchase order and the
        ' supplier. On success it writes the authorization data into the matching parPedido
        ' entries. A number of 0 means no authorization was given and passes at once. Each
        ' rejection shows a message and returns False.
        If parnrAutorizacao = 0 Then
            funNotaNrAutorizacaoLostFocus = True
            Exit Function
        End If

        funNotaNrAutorizacaoLostFocus = False

        ' Nested Try/Finally blocks close each recordset even when a check leaves early through
        ' Exit Function.
        Try

            sql.Clear()
            sql.AppendLine("SELECT dtPedido")
            sql.AppendLine("     , dtAnoProcesso")
            sql.AppendLine("     , cdTipoProcesso")
            sql.AppendLine("     , nrProcesso")
            sql.AppendLine("  FROM Pedido")
            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", parcdAlmoxarifado)
            sql.AppendLine("   AND nrPedido = {0}", fugAjustaCampoSQL(parnrPedido, enuContainerDataType.Texto, False))

            If Not supCreateRecordset(sql.ToString, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsPedido) Then
                Exit Function
            End If

            Try
                If rsPedido.EOF Then
                    supSMsgBox("Não existem dados a serem consultados.", vbOKOnly + vbExclamation)
                    Exit Function
                End If

                sql.Clear()
                sql.AppendLine("SELECT dtAnoInstrumentoContratual")
                sql.AppendLine("     , nrInstrumentoContratual")
                sql.AppendLine("     , nmFornecedor")
                sql.AppendLine("  FROM IntegraInstrumentoPedido")
                sql.AppendLine(" INNER JOIN Fornecedor")
                sql.AppendLine("    ON IntegraInstrumentoPedido.cdFornecedor = Fornecedor.cdFornecedor")
                ' The authorization must appear among the order's process links for this supplier.
                ' ORDER BY puts the earliest year first, and that year is the one taken when
                ' parAnoAutorizacao is 0.
                sql.AppendLine(" WHERE IntegraInstrumentoPedido.dtAnoProcesso = {0}", rsPedido("dtAnoProcesso").Value)
                sql.AppendLine("   AND IntegraInstrumentoPedido.cdTipoProcesso = {0}", rsPedido("cdTipoProcesso").Value)
                sql.AppendLine("   AND IntegraInstrumentoPedido.nrProcesso = {0}", rsPedido("nrProcesso").Value)
                sql.AppendLine("   AND IntegraInstrumentoPedido.cdFornecedor = {0}", parcdFornecedor)
                sql.AppendLine("   AND IntegraInstrumentoPedido.nrInstrumentoContratual = {0}", parnrAutorizacao)
                sql.AppendLine(" GROUP BY dtAnoInstrumentoContratual")
                sql.AppendLine("        , nrInstrumentoContratual")
                sql.AppendLine("        , nmFornecedor")
                sql.AppendLine(" ORDER BY dtAnoInstrumentoContratual")
                sql.AppendLine("        , nrInstrumentoContratual")

                If Not supCreateRecordset(sql.ToString(), 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsAutorizacao) Then Exit Function

                Try
                    If rsAutorizacao.EOF Then
                        supSMsgBox(String.Concat("A autorização informada não pertence ao pedido de compra ", parnrPedido), vbOKOnly + vbExclamation)
                        Exit Function
                    Else

                        ' A missing year is filled in from that first row. Because the parameter
                        ' is ByRef, the caller's year gets this value too.
                        If parAnoAutorizacao = 0 Then parAnoAutorizacao = rsAutorizacao("dtAnoInstrumentoContratual").Value


                        ' The UG passed is the value from funProcuraUGAlmoxarifado when
                        ' parcdAlmoxarifado is above 0. Otherwise it is -1, which drops the UG
                        ' filter in funRetornaDataInstrumentoContratual.
                        dtInstrumentoContratual = funRetornaDataInstrumentoContratual(parAnoAutorizacao, _
                                                                                                parnrAutorizacao, _
                                                                                                parTpInstrumentoContratual, _
                                                                                                If(parcdAlmoxarifado > 0, _
                                                                                                    funProcuraUGAlmoxarifado(parcdAlmoxarifado, UnidadeGestoraDescricao), _
                                                                                                    -1), _
                                                                                                parcdFornecedor)


                        If VB6Methods.Len6(Trim(dtInstrumentoContratual)) > 0 Then

                            ' A negative day count means the movement date falls before the
                            ' instrument date. For example, a movement two days earlier gives -2
                            ' and rejects the authorization.
                            If VB6VariantMethods.DateDiff6("d", dtInstrumentoContratual, pardtMovimento, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then

                                ' Note type 3 changes only the wording, naming a service order
                                ' instead of a purchase authorization.
                                If parTpNotaFiscal = 3 Then
                                    supSMsgBox(String.Concat("Data do movimento da nota de compra anterior a data da Ordem de Execução de Serviço (", dtInstrumentoContratual, ")."), vbOKOnly + vbExclamation)
                                Else
                                    supSMsgBox(String.Concat("Data do movimento da nota de compra anterior a data da Autorização de Compra (", dtInstrumentoContratual, ")."), vbOKOnly + vbExclamation)
                                End If

                                Exit Function

                            End If

                        End If


                        sql.Clear()
                        ' A positive VLITEM total marks an authorization by value. A null or zero
                        ' total means an authorization by quantity.
                        sql.AppendLine("SELECT SUM(VLITEM) AS VLITEM")
                        sql.AppendLine("  FROM AUTORIZACAOCOMPRA")
                        sql.AppendLine(" WHERE DTANOINSTRUMENTOCONTRATUAL = {0}", parAnoAutorizacao)
                        sql.AppendLine("   AND NRINSTRUMENTOCONTRATUAL = {0}", parnrAutorizacao)
                        sql.AppendLine("   AND CDFORNECEDOR = {0}", parcdFornecedor)

                        ' rs1 keeps the link recordset so it can be closed once rsAutorizacao is
                        ' reused for the sum query. The Finally block below then closes the sum
                        ' recordset.
                        rs1 = rsAutorizacao
                        If Not supCreateRecordset(sql.ToString(), 512, _
                                              glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsAutorizacao) Then Exit Function
                        rs1.Close()

                        If Not IsNull(rsAutorizacao("vlItem")) AndAlso rsAutorizacao("vlItem").Value > 0 Then


                            ' The mixing checks look only at parPedido(0), and only when it
                            ' already carries a nonzero nrAutorizacao.
                            If parPedido.Count > 0 Then
                                ' não pode vincular item por valor se já existir algum item por quantidade
                                If (Not parPedido(0).inAutorizacaoCompraPorValor) And Val(parPedido(0).nrAutorizacao) > 0 Then
                                    supSMsgBox("Não é possível vincular a Autorização de Compra por valor, pois já existem Autorizações de Compras por quantidade vinculadas a nota fiscal.", vbOKOnly + vbExclamation)
                                    Screen6.MousePointer = MousePointerConstants.vbDefault
                                    Exit Function
                                End If

                            End If

                            inAutorizacaoCompraPorValor = True
                        Else
                            If parPedido.Count > 0 Then
                                ' não pode vincular item por quantidade se já existir algum item por valor
                                If parPedido(0).inAutorizacaoCompraPorValor And (Val(parPedido(0).nrAutorizacao) > 0) Then
                                    supSMsgBox("Não é possível vincular a Autorização de Compra por quantidade, pois já existem Autorizações de Compras por valor vinculadas a nota fiscal.", vbOKOnly + vbExclamation)
                                    Screen6.MousePointer = MousePointerConstants.vbDefault
                                    Exit Function
                                End If
                            End If
                            inAutorizacaoCompraPorValor = False
                        End If

                    End If
                Finally
                    ' Closes whichever recordset rsAutorizacao holds at that point: the link query
                    ' on early exits, or the sum query after the reassignment.
                    rsAutorizacao.Close()
                End Try
            Finally
                rsPedido.Close()
            End Try


            sql.Clear()
            ' Reads the authorization's item rows joined to the order's items. The requisition
            ' number comes from ItemPedido, so each requisition of a material gets its own row.
            ' Ordered quantities are summed across rows that share material, received amount,
            ' price, requisition, lot and item.
            sql.AppendLine("SELECT I.cdMaterial")
            sql.AppendLine("     , SUM(I.qtdePedida) AS qtdePedida")
            sql.AppendLine("     , I.qtdeRecebida")
            sql.AppendLine("     , I.vlUnitario")
            sql.AppendLine("     , T.nrRequisicao")
            sql.AppendLine("     , I.Lote")
            sql.AppendLine("     , I.nrItem")
            sql.AppendLine("  FROM IntegraInstrumentoPedido I")
            sql.AppendLine(" INNER JOIN Pedido P")
            sql.AppendLine("    ON I.dtAnoProcesso = P.dtAnoProcesso")
            sql.AppendLine("   AND I.cdTipoProcesso = P.cdTipoProcesso")
            sql.AppendLine("   AND I.nrProcesso = P.nrProcesso")
            sql.AppendLine(" INNER JOIN ItemPedido T")
            sql.AppendLine("    ON P.cdAlmoxarifado = T.cdAlmoxarifado")
            sql.AppendLine("   AND P.nrPedido = T.nrPedido")
            sql.AppendLine("   AND I.cdMaterial = T.cdMaterial")
            sql.AppendLine(" WHERE I.nrInstrumentoContratual = {0}", parnrAutorizacao)
            sql.AppendLine("   AND P.cdAlmoxarifado = " & parcdAlmoxarifado)
            sql.AppendLine("   AND P.nrPedido = {0}", fugAjustaCampoSQL(parnrPedido, enuContainerDataType.Texto, False))
            sql.AppendLine("   AND I.cdFornecedor = {0}", parcdFornecedor)
            sql.AppendLine(" GROUP BY I.CDMATERIAL")
            sql.AppendLine("        , I.QTDERECEBIDA")
            sql.AppendLine("        , I.VLUNITARIO")
            sql.AppendLine("        , T.NRREQUISICAO")
            sql.AppendLine("        , I.Lote")
            sql.AppendLine("        , I.nrItem")

            If Not supCreateRecordset(sql.ToString(), 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                Exit Function
            End If

            ' Without a shared item, the authorization cannot be linked to the note. The
            ' instrument type's description appears twice in the message.
            If rs.EOF Then
                clsMsg.Exclamacao(String.Format("Não é possível vincular a {0} de Nº {1}/{2}.{3}{4}Os itens do pedido de compra não correspondem a nenhum item da {5}.",
                                                clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(parTpInstrumentoContratual, False),
                                                parnrAutorizacao,
                                                parAnoAutorizacao,
                                                vbCrLf,
                                                vbCrLf,
                                                clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(parTpInstrumentoContratual, False)))
                Exit Function
            Else

                Try
                    While Not rs.EOF

                        ' Every parPedido entry of this order, material and requisition gets the
                        ' row's values. Entries that match no row keep whatever authorization data
                        ' they already had.
                        For Each pedidoRequisicao In parPedido.FindAll(Function(x) (x.nrPedido = parnrPedido) And (x.cdMaterial = rs("cdMaterial").Value) And (x.nrRequisicao = rs("nrRequisicao").Value))

                            ' calcula potencial de entrada
                            sql.Clear()
                            sql.AppendLine("SELECT SUM(qtdeRecebida) AS qtdeRecebida")
                            sql.AppendLine("  FROM ItemEntregue ")
                            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", parcdAlmoxarifado)
                            sql.AppendLine("   AND cdFornecedor = {0}", parcdFornecedor)
                            sql.AppendLine("   AND nrNota = {0}", fugAjustaCampoSQL(parNrNota, enuContainerDataType.Texto, False))
                            ' An empty or missing series is searched as a single space.
                            sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(parNrSerie), " ", parNrSerie), enuContainerDataType.Texto, False))
                            sql.AppendLine("   AND nrPedido = {0}", fugAjustaCampoSQL(parnrPedido, enuContainerDataType.Texto, False))
                            sql.AppendLine("   AND cdMaterial = {0}", rs("cdMaterial").Value)
                            sql.AppendLine(" GROUP BY cdAlmoxarifado")
                            sql.AppendLine("        , cdFornecedor")
                            sql.AppendLine("        , nrNota")
                            sql.AppendLine("        , nrSerie")
                            sql.AppendLine("        , nrPedido")
                            sql.AppendLine("        , cdMaterial")

                            If Not supCreateRecordset(sql.ToString(), 0, _
                                                  glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs1) Then
                                Exit Function
                            End If

                            Try
                                If rs1.EOF Then
                                    qtdeEntregue = 0
                                Else
                                    qtdeEntregue = rs1("qtdeRecebida").Value
                                End If

                                ' Authorized quantity is what is still pending plus what this note
                                ' already holds, capped at the ordered total. Example: ordered 10,
                                ' received 7, note holds 4 gives 3 + 4 = 7. With received 9 and a
                                ' note holding 5, the sum 1 + 5 = 6 stays under the cap.
                                pedidoRequisicao.qtdeAutorizada = (rs("qtdePedida").Value - rs("qtdeRecebida").Value) + qtdeEntregue

                                If pedidoRequisicao.qtdeAutorizada > rs("qtdePedida").Value Then pedidoRequisicao.qtdeAutorizada = rs("qtdePedida").Value

                                pedidoRequisicao.nrAutorizacao = parnrAutorizacao
                                pedidoRequisicao.dtAnoAutorizacao = parAnoAutorizacao
                                pedidoRequisicao.vlUnitario = rs("vlUnitario").Value
                                ' Clears the apportionment flag for this linked entry;
                                ' subNotaRegistraProdutoSimples can set it again later.
                                pedidoRequisicao.inNecessitaRateio = False
                                ' Lot and item are kept because
                                ' subNotaFechaMaterialPedidoRequisicao uses them, with the
                                ' authorization, to match edited rows back to entries.
                                pedidoRequisicao.LoteAC = rs("Lote").Value
                                pedidoRequisicao.nrItemAC = rs("nrItem").Value
                                pedidoRequisicao.inAutorizacaoCompraPorValor = inAutorizacaoCompraPorValor
                            Finally
                                rs1.Close()
                            End Try

                        Next


                        rs.MoveNext()

                    End While
                Finally
                    rs.Close()
                End Try
            End If

            ' True only after every matching entry has been filled.
            funNotaNrAutorizacaoLostFocus = True

        Catch ex As Exception
            ' Any exception shows the translated message, and the result stays False. Entries
            ' already filled before the failure keep their new values.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Function

    ''' <summary>
    ''' Checks a product's quantity and price on the note against what was authorized, and returns
    ''' True only when both fit. "Obras e Serviços" reads the order's active links in
    ''' IntegraInstrumentoPedido. Any other type reads AUTORIZACAOCOMPRA directly for the year and
    ''' listed numbers. parnrAutorizacao may hold several numbers separated by commas.
    ''' </summary>
    Function funNotaValidaQuantidadePrecoLCCM(parcdAlmoxarifado As Short, parcdProduto As Integer, parcdFornecedor As Integer, parnrPedido As String, _
                                              parQtdeReceber As Decimal, ByRef parProduto() As typMaterialRequisicao, ByVal parqtdeMaterial As Decimal, _
                                              ByVal parTpNota As String, ByVal parnrAutorizacao As String, parAnoAutorizacao As String, _
                                              Optional parvlUnitario As Decimal = 0) As Boolean
        Dim rs As DAORecordset
        Try

            Dim i As Integer
            Dim sql As String = String.Empty

            funNotaValidaQuantidadePrecoLCCM = False

            'SELECAO GENERICA PARA ATENDER A CONSULTA DO MATERIAL PEDIDO E DO MATERIAL REQUISITADO
            If parTpNota = "Obras e Serviços" Then
                ' Link rows are summed per supplier and unit price. vlItem is fixed at 0, so the
                ' price check always uses vlUnitario in this path.
                sql = "SELECT DISTINCT cdFornecedor, vlUnitario, SUM(qtdePedida) as TotalPedido, "
                sql = sql & " SUM(qtdeRecebida) as TotalRecebido"
                sql = sql & ", SUM(0) as vlItem"
                sql = sql & " FROM Pedido, IntegraInstrumentoPedido"
                sql = sql & " WHERE Pedido.nrProcesso = IntegraInstrumentoPedido.nrProcesso"
                sql = sql & " AND Pedido.dtAnoProcesso = IntegraInstrumentoPedido.dtAnoProcesso"
                sql = sql & " AND Pedido.cdTipoProcesso = IntegraInstrumentoPedido.cdTipoProcesso"
                sql = sql & " AND Pedido.cdAlmoxarifado=" & parcdAlmoxarifado
                sql = sql & " AND Pedido.nrPedido='" & Replace(parnrPedido, "'", "''") & "'"

                ' Val reads only the leading number of the list text, so "12,15" counts as
                ' positive and is passed whole to funListaNumerosSQL.
                If Val(parnrAutorizacao) > 0 Then
                    sql = sql & " AND IntegraInstrumentoPedido.nrInstrumentoContratual in (" & funListaNumerosSQL(parnrAutorizacao) & ")"

                End If
                sql = sql & " AND IntegraInstrumentoPedido.cdMaterial=" & parcdProduto
                sql = sql & " AND IntegraInstrumentoPedido.cdFornecedor = " & parcdFornecedor
                ' Only links not flagged as cancelled count toward the ordered and received
                ' totals.
                sql = sql & " AND IntegraInstrumentoPedido.inCancelado = False "

                sql = sql & " GROUP BY cdFornecedor, vlUnitario"
            Else
                ' TotalRecebido is fixed at 0 here, so the pending amount equals the authorized
                ' total.
                sql = "SELECT CDFORNECEDOR, VLCOTACAOPROPOSTA AS VLUNITARIO, SUM(QTITEM) AS TOTALPEDIDO, 0 AS TOTALRECEBIDO"
                sql = sql & ", SUM(VLITEM) AS VLITEM"
                sql = sql & " FROM AUTORIZACAOCOMPRA"
                ' The year text is parsed as a whole number and written back in invariant form.
                ' Text that is not a number raises, which the Catch turns into a message and
                ' False.
                sql = sql & " WHERE DTANOINSTRUMENTOCONTRATUAL = " & Long.Parse(parAnoAutorizacao.Trim(), System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
                sql = sql & " AND NRINSTRUMENTOCONTRATUAL IN (" & funListaNumerosSQL(parnrAutorizacao) & ")"
                sql = sql & " AND CDFORNECEDOR = " & parcdFornecedor
                sql = sql & " AND CDMATERIAL = " & parcdProduto
                ' A positive parvlUnitario restricts the rows to that exact proposed unit price.
                If parvlUnitario > 0 Then
                    sql = sql & " AND VLCOTACAOPROPOSTA = " & fugAjustaCampoSQL(parvlUnitario, enuContainerDataType.Numero, False)
                End If
                sql = sql & " GROUP BY CDFORNECEDOR, VLCOTACAOPROPOSTA"
            End If


            If Not supCreateRecordset(sql, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                GoTo Fim
            End If

            If rs.EOF Then
                ' No row means the material is not authorized for this supplier and authorization;
                ' the result stays False.
                supSMsgBox(String.Format("Produto não autorizado para este fornecedor pelo Setor de Compras - {0}.", "GARMETIX LC"), vbOKOnly + vbExclamation)
                rs.Close()
                GoTo Fim
            Else

                ' parqtdeMaterial is added back to the pending amount before the new quantity is
                ' taken off. Example: ordered 100, received 60, receiving 50 with parqtdeMaterial
                ' 10 gives 40 - 50 + 10 = 0, which passes. Receiving 51 gives -1, which rejects.
                If (rs("TotalPedido").Value - rs("TotalRecebido").Value) - parQtdeReceber + parqtdeMaterial < 0 Then
                    sql = String.Format("Quantidade do Produto autorizado pelo Setor de Compras - {0}, foi ultrapassado. ", "GARMETIX LC")
                    sql = sql & vbCr & "Quantidade pendente a receber é de " & _
                                     VB6Methods.Format6((rs("TotalPedido").Value - rs("TotalRecebido").Value) + parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0) & "."
                    supSMsgBox(sql, vbOKOnly + vbExclamation)
                    rs.Close()
                    GoTo Fim
                End If


                ' parProduto is read from index 1, so element 0 is never compared. Every element
                ' with this material is checked against the first grouped row.
                For i = 1 To VB6ArrayMethods.UBound6(parProduto, 1)
                    If parcdProduto = parProduto(i).cdMaterial Then

                        ' For a by-value authorization the price is compared with vlItem,
                        ' otherwise with the unit price. A price below the authorized value
                        ' rejects; an equal or higher price passes.
                        If rs("vlItem").Value > 0 Then
                            If parProduto(i).vlPrecoUnitario < rs("vlItem").Value Then
                                supSMsgBox(String.Format("Valor do Produto não confere com o autorizado pelo Setor de Compras - {0}.", "GARMETIX LC") & vbCr & "O Valor autorizado é de " & VB6Methods.Format6(rs("vlItem").Value, "0.00##", 0, 0), vbOKOnly + vbExclamation)
                                rs.Close()
                                GoTo Fim
                            End If
                        Else
                            If parProduto(i).vlPrecoUnitario < rs("vlUnitario").Value Then
                                supSMsgBox(String.Format("Valor do Produto não confere com o autorizado pelo Setor de Compras - {0}.", "GARMETIX LC") & vbCr & "O Valor autorizado é de " & VB6Methods.Format6(rs("vlUnitario").Value, "0.00##", 0, 0) & ".", vbOKOnly + vbExclamation)


                                rs.Close()
                                GoTo Fim
                            End If
                        End If
                    End If
                Next

                ' Reached only when the quantity fits and no matching element is priced below the
                ' authorized value.
                funNotaValidaQuantidadePrecoLCCM = True


            End If

            Exit Function
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
            funNotaValidaQuantidadePrecoLCCM = False
        End Try
' Each GoTo Fim leaves here with the result still False.
Fim:
    End Function

    ''' <summary>
    ''' Rebuilds a comma list of whole numbers for an SQL IN clause. Surrounding parentheses and
    ''' spaces are dropped, and each part is parsed as a Long in invariant form. Example: "(12, 15)"
    ''' becomes "12,15". An empty part or a non-numeric part raises an exception to the caller.
    ''' </summary>
    Private Function funListaNumerosSQL(parLista As String) As String
        Dim valores As New List(Of String)
        For Each parte As String In parLista.Trim().TrimStart("("c).TrimEnd(")"c).Split(","c)
            valores.Add(Long.Parse(parte.Trim(), System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", valores)
    End Function

    Sub subNotaCarregaGridPedidoRequisicao(parTrgMaterialPedidoRequisicao As SUControls.ISUGrid, _
                                           parDigMaterialPedidoRequisicao As List(Of clsPedido), _
                                           parPedido As List(Of clsPedido), parcdProduto As Integer, parQtdeProduto As Decimal, _
                                           parlblMaterialQuantidade As SUControls.ISULabel)
        Try

            ' The query is lazy, but it is consumed at once by the loop below.
            Dim linq = parPedido.Where(Function(x) x.cdMaterial = parcdProduto)

            ' The grid edits a separate list, filled with the Clone() of each entry for this
            ' material. subNotaFechaMaterialPedidoRequisicao later copies the edited quantities
            ' back into parPedido.
            parDigMaterialPedidoRequisicao.Clear()
            For Each item In linq
                parDigMaterialPedidoRequisicao.Add(item.Clone())
            Next

            ' The row count follows the edit list, and the first row is selected before the grid
            ' is redrawn.
            parTrgMaterialPedidoRequisicao.Rows = parDigMaterialPedidoRequisicao.Count
            parTrgMaterialPedidoRequisicao.RowIndex = 1

            parTrgMaterialPedidoRequisicao.Refresh(0)

            ' Shows the note's total for the material, which the split entered in the grid must
            ' add up to.
            parlblMaterialQuantidade.Caption = String.Format("Quantidade do Produto: {0}", VB6Methods.Format6(parQtdeProduto, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0))


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the quantities split in the grid back into parPedido for the material being edited.
    ''' Nothing is copied unless the split adds up exactly to parqtdeMaterial.
    ''' </summary>
    Sub subNotaFechaMaterialPedidoRequisicao(parDigMaterialPedidoRequisicao As List(Of clsPedido), parPedido As List(Of clsPedido), parqtdeMaterial As Decimal)
        Try


            ' Example: a total of 10 split as 6 and 3 sums to 9, so the message appears and
            ' parPedido is left unchanged.
            If parDigMaterialPedidoRequisicao.Sum(Function(x) x.qtdeEntregue) <> parqtdeMaterial Then
                supSMsgBox(String.Format("Soma das quantidades difere da digitada para o material ({0}).{1}{1}Digitação não gravada.", parqtdeMaterial, Environment.NewLine), vbOKOnly + vbExclamation)
            Else

                If parDigMaterialPedidoRequisicao.Count > 0 Then

                    ' The material is taken from the first edited row, because every row in the
                    ' edit list shares it.
                    For Each pedidoItem In parPedido.FindAll(Function(x) x.cdMaterial = parDigMaterialPedidoRequisicao(0).cdMaterial)
                        pedidoItem.inNecessitaRateio = False

                        ' para todos os pedidos, atribui quantidade à entrada
                        Dim pedidoRequisicao = parDigMaterialPedidoRequisicao.Find(Function(x) (x.cdMaterial = pedidoItem.cdMaterial) And (x.nrRequisicao = pedidoItem.nrRequisicao) _
                                                      And (x.nrPedido = pedidoItem.nrPedido) And (x.LoteAC = pedidoItem.LoteAC) _
                                                      And (x.nrItemAC = pedidoItem.nrItemAC) _
                                                      And (x.nrAutorizacao = pedidoItem.nrAutorizacao) _
                                                      And (x.dtAnoAutorizacao = pedidoItem.dtAnoAutorizacao))
                        ' When no edited row matches, Find returns Nothing and this access raises.
                        ' Control then goes to the Catch message, and the remaining entries keep
                        ' their old quantities.
                        pedidoItem.qtdeEntregue = pedidoRequisicao.qtdeEntregue
                    Next

                End If


            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Assigns a note quantity to a material when no manual split is needed. With exactly one
    ''' linked entry, that entry takes the whole quantity. When the entries point to different
    ''' authorizations or orders, they are all flagged for apportionment and parMensagem is filled.
    ''' Otherwise nothing is assigned, and parMensagem keeps whatever text it had.
    ''' </summary>
    Sub subNotaRegistraProdutoSimples(parPedido As List(Of clsPedido), parcdProduto As Integer, parQtdeProduto As Decimal, ByRef parMensagem As String)

        Try

            Dim pedidoRequisicao As List(Of clsPedido)
            Dim nmMaterial As String = String.Empty

            pedidoRequisicao = parPedido.FindAll(Function(x) x.cdMaterial.Equals(parcdProduto))

            If pedidoRequisicao.Count = 1 Then ' achou item com uma requisição vinculada,  insere quantidade na única requisição
                pedidoRequisicao(0).qtdeEntregue = parQtdeProduto
            Else
                Dim locNecessitaRateio As Boolean = False

                ' Several entries count as one link when they share the authorization year,
                ' authorization number and order. In that case no flag is set and no quantity is
                ' assigned here.
                If pedidoRequisicao.Count > 1 Then ' achou item com mais de uma requisição vinculada,  verifica se há mais de uma Autorização / Pedido de compra

                    Dim dtAnoAutorizacao As Short = pedidoRequisicao(0).dtAnoAutorizacao
                    Dim nrAutorizacao As Integer = pedidoRequisicao(0).nrAutorizacao
                    Dim nrPedido As String = pedidoRequisicao(0).nrPedido

                    For Each item In pedidoRequisicao
                        If (item.dtAnoAutorizacao <> dtAnoAutorizacao) Or _
                           (item.nrAutorizacao <> nrAutorizacao) Or _
                           (item.nrPedido <> nrPedido) Then
                            locNecessitaRateio = True
                            Exit For
                        End If
                    Next
                End If

                ' Every entry of the material is flagged, not only the ones that differ. The name
                ' is taken from the last entry.
                If locNecessitaRateio Then

                    For Each requisicao In pedidoRequisicao
                        requisicao.inNecessitaRateio = True
                        nmMaterial = requisicao.nmMaterial
                    Next

                End If

            End If


            ' nmMaterial is set only in the flagged case, so the message appears exactly when
            ' apportionment is required.
            If Not String.IsNullOrEmpty(nmMaterial) Then
                parMensagem = String.Format("Há mais de um registro do material {0} vinculado ao Pedido de Compra ou Autorização de Compra.{1}Deve ser informado o rateio das quantidades na grade de Itens da Nota antes de efetuar a gravação.", nmMaterial, Environment.NewLine)
            End If


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Reads an instrument's date from the integration database (glbDataBaseLC) by year, type,
    ''' number and supplier. The UG filter is added only when parcdUnidadeGestora is 0 or more.
    ''' Returns "" when no instrument matches.
    ''' </summary>
    Public Function funRetornaDataInstrumentoContratual(pardtAnoInstrumentoContratual As Short, parnrInstrumentoContratual As Integer, parTpInstrumentoContratual As Short, parcdUnidadeGestora As Short, parcdFornecedor As Integer) As String

        On Error GoTo TrataErro
        Dim rs As DAORecordset
        Dim sql As String

        sql = "SELECT dtInstrumentoContratual"
        funRetornaDataInstrumentoContratual = ""
        sql = sql & " FROM INSTRUMENTOCONTRATUAL"
        sql = sql & " WHERE dtAnoInstrumentoContratual = " & pardtAnoInstrumentoContratual
        sql = sql & "   AND tpInstrumentoContratual = " & parTpInstrumentoContratual
        sql = sql & "   AND nrInstrumentoContratual = " & parnrInstrumentoContratual
        If parcdUnidadeGestora >= 0 Then
            sql = sql & "   AND cdUnidadeGestora = " & parcdUnidadeGestora
        End If
        sql = sql & "   AND cdFornecedor = " & parcdFornecedor

        ' This lookup uses the glbDataBaseLC handles, not the main database used by the rest of
        ' this module.
        If supCreateRecordset(sql, 0, _
                                  glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then



            ' With several matching rows, the date comes from the first one read.
            If Not rs.EOF Then
                funRetornaDataInstrumentoContratual = rs("dtInstrumentoContratual").Value
            End If

            rs.Close()

            Exit Function

        End If

' Both a runtime error and a False result from supCreateRecordset end here, showing a message and
' returning "".
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Function
    End Function

    ''' <summary>
    ''' Returns the lot name of a type 3 instrument, prefixed with " - " so it can be appended to a
    ''' description, for example " - " followed by the lot name. Returns an empty string when no lot
    ''' matches, when the read fails, or after an error.
    ''' </summary>
    Function funRetornaNmLote(parDtAnoAC As Short, parNrAC As Integer, parLote As Integer) As String
        Dim rs As DAORecordset
        Dim SQL As New Text.StringBuilder
        Dim retorno As String = String.Empty

        Try

            SQL.Clear()
            SQL.AppendLine("SELECT TOP 1 nmLote")
            SQL.AppendLine("  FROM ITEMOBJETO IO")
            SQL.AppendLine(" INNER JOIN INSTRUMENTOCONTRATUAL IC")
            SQL.AppendLine("    ON IC.DTANOPROCESSO = IO.DTANOPROCESSO")
            SQL.AppendLine("   AND IC.NRPROCESSO = IO.NRPROCESSO")
            SQL.AppendLine(" WHERE IC.DTANOINSTRUMENTOCONTRATUAL = {0}", parDtAnoAC)
            SQL.AppendLine("   AND IC.NRINSTRUMENTOCONTRATUAL = {0}", parNrAC)
            ' The instrument type is fixed to 3 here, whatever type the caller is working with.
            SQL.AppendLine("   AND IC.tpInstrumentoContratual = 3")
            SQL.AppendLine("   AND IO.Lote = {0}", parLote)

            If Not supCreateRecordset(SQL.ToString(), 0, _
                      glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                Return retorno
            End If

            Try

                ' TOP 1 limits the result to a single lot name even when several item rows share
                ' the lot.
                If Not (rs.EOF) Then
                    retorno = " - " & rs("nmlote").Value
                End If

            Finally
                rs.Close()
            End Try

            Return retorno

        Catch ex As Exception
            ' After the message, execution continues to the final Return, which gives back the
            ' empty string.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function
End Module
