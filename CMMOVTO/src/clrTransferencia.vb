Option Strict Off
Option Explicit On

Imports SULibrary
Imports SUControls
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB

Partial Public Class clrTransferencia
    Inherits SULibrary.SUControlador


    Dim locMaterial() As Global.CM.Comum.typMaterialRequisicao
    Dim locMaterialVencimento() As [AS].Comum.glbTabMaterial
    Dim locMaterialLocalFisicoEntrada() As Global.CM.Comum.typMaterialLocalFisico
    Dim locMaterialLocalFisicoSaida() As Global.CM.Comum.typMaterialLocalFisico
    Dim locTranLocalFisico() As Global.CM.Comum.typTranMaterialLocalFisico
    Dim locPrimeiraVez As Short
    Dim locIndice As Short
    Dim locBloqueado As Short
    Dim locLoteLocal() As [AS].Comum.glbTabMaterial

    Dim glfIntegradoCP As Boolean
    Dim locDtAnteriorAlmoxarifadoOrigem As Short

    Dim glfMaterial As [AS].Comum.clsMaterial

    ''' <summary>
    ''' These controls supply the values the queries below are built from. mskcdAlmoxarifado holds
    ''' the current warehouse code that most filters use, and the lookups write the chosen request
    ''' number and warehouse into mskSolicitacao and mskcdAlmoxarifadoDestino.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskdtMovimento As SUControls.ISUMask
    Public WithEvents mskcdAlmoxarifadoDestino As SUControls.ISUMask
    Public WithEvents mskSolicitacao As SUControls.ISUMask
    Public WithEvents cmdComTransferencia As SUControls.ISUCommandButton
    Public WithEvents optImediata As SUControls.ISUOptionButton

    ''' <summary>
    ''' Returns how much of one material is still pending on the request in mskSolicitacao. It reads
    ''' the requested quantity, then for each transfer number linked to the request in
    ''' SolicitacaoTransferencia it adds the quantity sent under that number from this warehouse.
    ''' The result is requested minus sent. For example, 10 requested with transfers of 4 and 3
    ''' gives 3. If a recordset fails to open, the function returns 0.
    ''' </summary>
    Public Function funCalcPendente(ByVal parcdMaterial As Integer) As Double

        Dim snpSolicitacao As VBLibrary.DAORecordset
        Dim snpTransferencia As VBLibrary.DAORecordset
        Dim snpItemTransf As VBLibrary.DAORecordset
        Dim dblQtdeTransferida As Double
        Dim dblQtdePend As Double


        On Error GoTo funCalcPendente_Erro

        ' Both accumulators start at 0, so every exit through funCalcPendente_Fim before the
        ' subtraction returns 0.
        dblQtdeTransferida = 0
        dblQtdePend = 0

        glbSQL = "Select qtdeRequisitada from Movimento"
        glbSQL = glbSQL & " where cdOperacao = 14"
        ' The warehouse roles are swapped on the request row. The current warehouse is stored as
        ' cdAlmoxarifadoDestino, and the warehouse in mskcdAlmoxarifadoDestino is stored as
        ' cdAlmoxarifado.
        glbSQL = glbSQL & " And cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
        ' When the destination mask is empty, the request is matched on document and material from
        ' any requesting warehouse. Only the first row's qtdeRequisitada is read afterwards.
        If mskcdAlmoxarifadoDestino.Text <> "" Then
            glbSQL = glbSQL & " And cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
        End If
        ' The document number is enclosed in double quotes, so funTextoSQL doubles any quote
        ' inside it to keep the literal intact.
        glbSQL = glbSQL & " And nrDocumento = """ & funTextoSQL(mskSolicitacao.Text) & """"
        glbSQL = glbSQL & " and cdMaterial = " & CStr(parcdMaterial)
        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, supForwardOnly, glbPlataforma, snpSolicitacao) = 0 Then
            GoTo funCalcPendente_Fim
        End If

        ' The link table ties a request number to its transfer numbers (NRTRANSFENVIO). Here the
        ' requester is the destination mask and the warehouse asked is the current one, the same
        ' swap as on the request row.
        glbSQL = "Select NRTRANSFENVIO from SolicitacaoTransferencia where nrSolicitacao = " & """" & funTextoSQL(mskSolicitacao.Text) & """"
        If mskcdAlmoxarifadoDestino.Text <> "" Then
            glbSQL = glbSQL & " and cdAlmoxarifadoSolicitante = " & mskcdAlmoxarifadoDestino.Text
        End If
        glbSQL = glbSQL & " and cdAlmoxarifadoSolicitado = " & mskcdAlmoxarifado.Text
        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, supForwardOnly, glbPlataforma, snpTransferencia) = 0 Then
            GoTo funCalcPendente_Fim
        End If

        ' With no linked transfer, nothing has been sent, so the whole requested quantity is
        ' pending.
        If snpTransferencia.EOF Then
            dblQtdePend = snpSolicitacao.Fields("qtdeRequisitada").Value
        Else
            While Not snpTransferencia.EOF
                ' Each transfer number is matched against operation-5 rows of the current
                ' warehouse for the same material. Only the first matching row's qtdeTransferida
                ' is added for each transfer.
                glbSQL = "Select qtdeTransferida from Movimento where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " and cdOperacao = 5 "
                glbSQL = glbSQL & " and nrDocumento =" & """" & funTextoSQL(CStr(snpTransferencia.Fields("NRTRANSFENVIO").Value)) & """"
                glbSQL = glbSQL & " and cdMaterial = " & CStr(parcdMaterial)
                If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, supForwardOnly, glbPlataforma, snpItemTransf) = 0 Then
                    GoTo funCalcPendente_Fim
                End If
                If Not snpItemTransf.EOF Then
                    dblQtdeTransferida = dblQtdeTransferida + snpItemTransf.Fields("qtdeTransferida").Value
                End If
                ' snpItemTransf is opened anew for every transfer number, so it is closed on each
                ' pass before the next query reuses the variable.
                snpItemTransf.Close()
                snpTransferencia.MoveNext()
            End While

            ' Each transfer's sent quantity is subtracted from the requested amount. For example,
            ' requested 10, sent 4 and 3, gives a pending quantity of 3.
            dblQtdePend = snpSolicitacao.Fields("qtdeRequisitada").Value - dblQtdeTransferida

        End If
        snpTransferencia.Close()
        snpSolicitacao.Close()

        funCalcPendente = dblQtdePend

        Exit Function

' After showing the translated error, control falls through into funCalcPendente_Fim. The function
' then returns dblQtdePend as it stood, which is 0 unless the subtraction had already run.
funCalcPendente_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

funCalcPendente_Fim:
        funCalcPendente = dblQtdePend

    End Function

    ''' <summary>
    ''' Returns the qtdeTransferida of the first operation-5 row for this transfer document, origin
    ''' warehouse, destination warehouse and material. It returns 0 when there is no row or the
    ''' recordset cannot be opened. Unlike funCalcPendente, it takes both warehouses as parameters
    ''' instead of reading the masks.
    ''' </summary>
    Public Function funQtdeRecebida(parNrTransferencia As String, parAlmoxarifadoOrigem As Short, parAlmoxaridadoDestino As Short, parcdMaterial As Integer) As Decimal

        Dim snpItemTransf As VBLibrary.DAORecordset
        Dim intResultado As Decimal

        On Error GoTo funQtdeRecebida_Erro

        intResultado = 0

        glbSQL = "Select qtdeTransferida from Movimento where cdAlmoxarifado = " & CStr(parAlmoxarifadoOrigem)
        glbSQL = glbSQL & " and cdOperacao = 5 "
        glbSQL = glbSQL & " and nrDocumento =" & """" & funTextoSQL(parNrTransferencia) & """"
        glbSQL = glbSQL & " and cdMaterial = " & CStr(parcdMaterial)
        glbSQL = glbSQL & " and cdAlmoxarifadoDestino =" & CStr(parAlmoxaridadoDestino)
        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, supForwardOnly, glbPlataforma, snpItemTransf) = 0 Then
            GoTo funQtdeRecebida_Fim
        End If
        If Not snpItemTransf.EOF Then
            intResultado = snpItemTransf.Fields("qtdeTransferida").Value
        End If
        snpItemTransf.Close()

        funQtdeRecebida = intResultado

        Exit Function

' The error message is shown, then control falls into funQtdeRecebida_Fim, so the caller still
' gets intResultado, which is 0 unless the field was already read.
funQtdeRecebida_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

funQtdeRecebida_Fim:
        funQtdeRecebida = intResultado

    End Function

    ''' <summary>
    ''' Reads the stock balance (sldQuantidade) from Saldo for the current warehouse and the given
    ''' material. It returns 0 when there is no balance row, so a missing balance looks the same to
    ''' the caller as a zero balance.
    ''' </summary>
    Public Function funSaldoAlmox(parcdMaterial As Integer) As Decimal

        Dim snpSaldoAlmox As VBLibrary.DAORecordset
        Dim intResultado As Decimal

        On Error GoTo funSaldoAlmox_Erro

        intResultado = 0

        glbSQL = "SELECT sldQuantidade FROM Saldo"
        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdMaterial = " & CStr(parcdMaterial)

        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, supForwardOnly, glbPlataforma, snpSaldoAlmox) = 0 Then
            GoTo funSaldoAlmox_Fim
        End If
        If Not snpSaldoAlmox.EOF Then
            intResultado = snpSaldoAlmox.Fields("sldQuantidade").Value
        End If
        snpSaldoAlmox.Close()

        funSaldoAlmox = intResultado

        Exit Function

funSaldoAlmox_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

funSaldoAlmox_Fim:
        funSaldoAlmox = intResultado

    End Function

    ''' <summary>
    ''' Prepares text for a double-quoted SQL literal by doubling each embedded quote. For example,
    ''' ab"c becomes ab""c. Nothing becomes an empty string.
    ''' </summary>
    Private Function funTextoSQL(ByVal parTexto As String) As String

        If parTexto Is Nothing Then Return ""
        Return Replace(parTexto, """", """""")

    End Function

    ''' <summary>
    ''' Builds into glbSQL a query listing requests addressed to the current warehouse that still
    ''' have undelivered quantity on some material. Each row gives the document, the requesting
    ''' warehouse and its description. It builds the text only and runs nothing itself; each caller
    ''' runs its lookup right after building the query.
    ''' </summary>
    Private Sub MontaSQL(parParcialmentePendente As Boolean)

        glbSQL = "        SELECT DISTINCT CONSULTA.nrDocumento, CONSULTA.CDALMOXARIFADODESTINO as cdAlmoxarifado, CONSULTA.dsAlmoxarifado "
        glbSQL = glbSQL & " FROM"
        glbSQL = glbSQL & "      (SELECT SOLICITACAO_APURADA.CDALMOXARIFADOORIGEM,SOLICITACAO_APURADA.CDALMOXARIFADODESTINO,"
        glbSQL = glbSQL & "              SOLICITACAO_APURADA.nrDocumento,"
        glbSQL = glbSQL & "              SOLICITACAO_APURADA.cdMaterial,"
        glbSQL = glbSQL & "              SOLICITACAO_APURADA.qtdeRequisitada,"
        glbSQL = glbSQL & "              SUM(SOLICITACAO_APURADA.QTDETRANSFERIDA) AS QTDEENTREGUE,"
        glbSQL = glbSQL & "              (SELECT DsAlmoxarifado"
        glbSQL = glbSQL & "                 FROM ALMOXARIFADO"
        glbSQL = glbSQL & "                WHERE ALMOXARIFADO.cdAlmoxarifado = SOLICITACAO_APURADA.CDALMOXARIFADODESTINO) as dsAlmoxarifado"
        glbSQL = glbSQL & "         FROM "
        ' The columns are renamed so that CDALMOXARIFADOORIGEM is the current warehouse and
        ' CDALMOXARIFADODESTINO is the requester. The outer query relies on these names.
        glbSQL = glbSQL & "              (SELECT distinct SOLICITACAO.cdAlmoxarifadoDestino AS CDALMOXARIFADOORIGEM,        "
        glbSQL = glbSQL & "                      SOLICITACAO.cdAlmoxarifado AS CDALMOXARIFADODESTINO,"
        glbSQL = glbSQL & "                      SOLICITACAO.NRDOCUMENTO, SOLICITACAO.CDMATERIAL,"
        ' Both joins are LEFT joins, and COALESCE turns a missing transfer into '' and a missing
        ' sent quantity into 0. This keeps requests that have no transfer yet, with a delivered
        ' total of 0.
        glbSQL = glbSQL & "                      SOLICITACAO.qtdeRequisitada,COALESCE(TRANSFERENCIA.NrTransfEnvio,'') AS NRTRANSFERENCIA,"
        glbSQL = glbSQL & "                      COALESCE(ITEM_TRANSFERENCIA.qtdeTransferida,0) AS QTDETRANSFERIDA"
        glbSQL = glbSQL & "                 FROM"
        glbSQL = glbSQL & "                     (SELECT distinct M1.cdAlmoxarifado, M1.cdAlmoxarifadoDestino, M1.nrDocumento,"
        glbSQL = glbSQL & "                             M1.cdOperacao , M1.cdMaterial, M1.qtdeRequisitada"
        glbSQL = glbSQL & "                        FROM Movimento M1 "
        glbSQL = glbSQL & "                       WHERE M1.cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & "                             AND M1.cdOperacao = 14"
        glbSQL = glbSQL & "                     ) SOLICITACAO"
        glbSQL = glbSQL & "                 LEFT JOIN solicitacaotransferencia  TRANSFERENCIA"
        glbSQL = glbSQL & "                        ON TRANSFERENCIA.cdAlmoxarifadoSolicitado = SOLICITACAO.CDALMOXARIFADODESTINO AND  "
        glbSQL = glbSQL & "                           TRANSFERENCIA.cdAlmoxarifadoSolicitante = SOLICITACAO.CDALMOXARIFADO AND"
        glbSQL = glbSQL & "                           TRANSFERENCIA.nrSolicitacao = SOLICITACAO.NRDOCUMENTO "
        glbSQL = glbSQL & "                 LEFT JOIN MOVIMENTO ITEM_TRANSFERENCIA"
        glbSQL = glbSQL & "                        ON ITEM_TRANSFERENCIA.cdAlmoxarifadoOrigem = SOLICITACAO.cdAlmoxarifadoDestino  AND"
        glbSQL = glbSQL & "                           ITEM_TRANSFERENCIA.cdOperacao = 5 AND"
        glbSQL = glbSQL & "                           ITEM_TRANSFERENCIA.nrDocumento = TRANSFERENCIA.nrTransfEnvio AND"
        glbSQL = glbSQL & "                           ITEM_TRANSFERENCIA.cdMaterial = SOLICITACAO.cdMaterial"
        glbSQL = glbSQL & "              ) SOLICITACAO_APURADA"
        ' Sent quantities are summed per request and material. A material requested 10 with
        ' transfers of 4 and 3 gets QTDEENTREGUE 7.
        glbSQL = glbSQL & "      GROUP BY SOLICITACAO_APURADA.CDALMOXARIFADOORIGEM,SOLICITACAO_APURADA.CDALMOXARIFADODESTINO,"
        glbSQL = glbSQL & "               SOLICITACAO_APURADA.nrDocumento, SOLICITACAO_APURADA.cdMaterial, SOLICITACAO_APURADA.qtderequisitada"
        glbSQL = glbSQL & "      ) AS CONSULTA"
        ' Only request lines where the requested quantity exceeds the delivered total are kept. In
        ' the example, 10 > 7 keeps the line, while a delivered total of 10 would drop it. The
        ' outer DISTINCT then reduces the result to one row per document and requester.
        glbSQL = glbSQL & " WHERE CONSULTA.QTDEREQUISITADA > CONSULTA.QTDEENTREGUE"

        ' When true, the list is limited to requests that already have at least one entry in
        ' solicitacaotransferencia, meaning partially served requests. When false, untouched
        ' pending requests appear as well.
        If parParcialmentePendente Then
            glbSQL = glbSQL & "  AND CONSULTA.nrDocumento IN (SELECT nrsolicitacao"
            glbSQL = glbSQL & "                                 FROM solicitacaotransferencia"
            glbSQL = glbSQL & "                                WHERE cdalmoxarifadosolicitante = Consulta.cdAlmoxarifadoDestino"
            glbSQL = glbSQL & "                                  AND cdalmoxarifadosolicitado = CONSULTA.CDALMOXARIFADOORIGEM)"
        End If

    End Sub

    ''' <summary>
    ''' Opens the lookup of partially served pending requests. It needs the current warehouse first;
    ''' if that field is not filled, the chosen request is cleared instead.
    ''' </summary>
    Public Sub cmdComTransferencia_ButtonClick()

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                mskSolicitacao.Clear()
                Return
            End If

            ' MontaSQL only sets glbSQL. The lookup is called immediately after, the same pattern
            ' cmdSemTransferencia_ButtonClick follows by building glbSQL inline just before its
            ' call.
            MontaSQL(True)

            funConsultaTabela(83, "", False)

            If glbItemSelect <> "" Then
                ' The first supRetiraRetorno value goes to the request number and the second to
                ' the requesting warehouse. This matches the order of the query's first two
                ' columns.
                Me.mskSolicitacao.Text = supRetiraRetorno()
                Me.mskcdAlmoxarifadoDestino.Text = supRetiraRetorno()
                ' glbItemSelect is reset so a later test of glbItemSelect <> "" does not pick up
                ' this selection again.
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                supVoltaCampo(mskSolicitacao)
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' F2 on the button opens the same lookup as a click.
    ''' </summary>
    Public Sub cmdComTransferencia_KeyDown(ByRef [KeyCode] As Short, ByRef Shift As Short)

        If [KeyCode] = vbKeyF2 Then
            cmdComTransferencia_ButtonClick()
        End If

    End Sub

    ''' <summary>
    ''' Lists requests addressed to the current warehouse that have no entry in
    ''' solicitacaotransferencia at all. No pending-quantity check is made here. Because of the
    ''' INNER JOIN, a request whose requesting warehouse has no ALMOXARIFADO row is not listed.
    ''' </summary>
    Public Sub cmdSemTransferencia_ButtonClick()

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                mskSolicitacao.Clear()
                Return
            End If

            glbSQL = "         SELECT DISTINCT M1.nrDocumento, M1.cdAlmoxarifado, ALMOXARIFADO.dsAlmoxarifado"
            glbSQL = glbSQL & "  FROM Movimento M1"
            glbSQL = glbSQL & "       INNER JOIN ALMOXARIFADO"
            glbSQL = glbSQL & "               ON ALMOXARIFADO.cdAlmoxarifado = M1.cdAlmoxarifado"
            glbSQL = glbSQL & " WHERE M1.cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & "   AND M1.cdOperacao = 14"
            glbSQL = glbSQL & "   AND nrDocumento NOT IN (SELECT nrsolicitacao"
            glbSQL = glbSQL & "                             FROM solicitacaotransferencia"
            glbSQL = glbSQL & "                            WHERE cdalmoxarifadosolicitante = M1.cdAlmoxarifado"
            glbSQL = glbSQL & "                             AND cdalmoxarifadosolicitado = " & mskcdAlmoxarifado.Text & ")"

            funConsultaTabela(82, "", False)

            If glbItemSelect <> "" Then
                Me.mskSolicitacao.Text = supRetiraRetorno()
                Me.mskcdAlmoxarifadoDestino.Text = supRetiraRetorno()
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                supVoltaCampo(mskSolicitacao)
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub cmdSemTransferencia_KeyDown(ByRef [KeyCode] As Short, ByRef Shift As Short)

        If [KeyCode] = vbKeyF2 Then
            cmdSemTransferencia_ButtonClick()
        End If

    End Sub

    ''' <summary>
    ''' If no request was chosen by the time this button loses focus, focus is sent to
    ''' cmdComTransferencia, so the other lookup is offered next.
    ''' </summary>
    Public Sub cmdSemTransferencia_Leave()

        If String.IsNullOrEmpty(mskSolicitacao.Text) Then
            supVoltaCampo(cmdComTransferencia)
        End If

    End Sub

    ''' <summary>
    ''' Calls MontaSQL(False), so the lookup lists every request with pending quantity, whether or
    ''' not any transfer has been made.
    ''' </summary>
    Public Sub mskSolicitacao_ButtonClick()

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                mskSolicitacao.Clear()
                Return
            End If

            MontaSQL(False)

            funConsultaTabela(81, "", False)

            If glbItemSelect <> "" Then
                Me.mskSolicitacao.Text = supRetiraRetorno()
                Me.mskcdAlmoxarifadoDestino.Text = supRetiraRetorno()
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                supVoltaCampo(mskSolicitacao)
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The selected code is copied straight into the field and TAB is sent so input moves on.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = CStr(glbItemSelect)
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing unless the current warehouse and the movement date are filled; nothing is
    ''' cleared in that case. With optImediata set, it opens the same lookup (62) as the current
    ''' warehouse; otherwise it opens lookup 80.
    ''' </summary>
    Public Sub mskcdAlmoxarifadoDestino_ButtonClick()

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Return
            If Not supCampoPreenchido(mskdtMovimento) Then Return
            If optImediata.Value = True Then
                funConsultaTabela(62, "", False)
            Else
                funConsultaTabela(80, "", False)
            End If
            If glbItemSelect <> "" Then
                mskcdAlmoxarifadoDestino.Text = CStr(glbItemSelect)
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
