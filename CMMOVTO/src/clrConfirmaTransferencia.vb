Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6SpecialMethods
Imports VisualBasic6_Support

''' <summary>
''' Controller of the screen that receives pending future transfers into a destination almoxarifado.
''' It lists the pending sends for that destination and loads the materials of the selected send
''' into a second grid. The user types the quantity to receive and the lots or physical locations
''' for each material. Saving records the receipt inside one transaction. The screen can also reload
''' an existing receipt by its number and reverse it.
''' </summary>
Public Class clrConfirmaTransferencia
    Inherits SUControlador

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
    ''' <summary>
    ''' Rows of this grid map one to one to locMaterial by index: row N is locMaterial(N), because
    ''' index 0 of the array is left empty.
    ''' </summary>
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskcdAlmoxarifadoOrigem As ISUMask
    Public WithEvents msknrTransf As ISUMask
    ''' <summary>
    ''' Rows of this grid map one to one to locTransferencias by index, and RowIndex is used
    ''' everywhere as the index of the selected send.
    ''' </summary>
    Public WithEvents trgTransferencias As ISUGrid
    ''' <summary>
    ''' Set to -1 in Form_Load and switched to 0 on the first paint, so supLimpaForm runs only once
    ''' per load.
    ''' </summary>
    Private locPrimeiraVez As Int16
    ''' <summary>
    ''' One entry per pending send, 1-based with index 0 unused. It is rebuilt by
    ''' subFiltraTransferenciaPendente, or reduced to a single entry by txtnrAutorizacao_Leave when
    ''' an existing receipt is loaded.
    ''' </summary>
    Private locTransferencias() As typTransferenciaPendente
    ''' <summary>
    ''' Materials of the selected send. The quantity fields hold mask-formatted text and are
    ''' converted with CDec wherever they are compared or summed. qtdeReceber and qtdeMaterial are
    ''' kept equal by the cell edit.
    ''' </summary>
    Private locMaterial() As typMaterialRequisicao
    ''' <summary>
    ''' Lot and location rows of the selected send. The destination location and quantity are filled
    ''' only after the lot window returns. The save check counts a row only when its destination
    ''' almoxarifado and location are nonzero.
    ''' </summary>
    Private locTranLocalFisico() As typTranMaterialLocalFisico
    ''' <summary>
    ''' Lots moved by the send, loaded in trgTransferencias_RowChange with qtdeMaterial 0.
    ''' qtdeMaterial later holds the quantity to receive per lot, and the save requires at least one
    ''' positive lot per lot-controlled material.
    ''' </summary>
    Private locMaterialVencimento() As glbTabMaterial
    ''' <summary>
    ''' Matriz para guardar as movimentações do Local Físico de entrada, para não perdê-las.
    ''' </summary>
    ''' <remarks></remarks>
    Private locMaterialLocalFisicoEntrada() As typMaterialLocalFisico
    ''' <summary>
    ''' Built at save time as a copy of the entry rows with the transfer almoxarifado as source. It
    ''' is passed to funGravaTransferencia with the entry rows.
    ''' </summary>
    Private locMaterialLocalFisicoSaida() As typMaterialLocalFisico
    ''' <summary>
    ''' Handed to funOperacaoMatrizLoteLocal with operation 1 before the lot window opens and with
    ''' operation 0 after it closes.
    ''' </summary>
    Private locLoteLocal() As glbTabMaterial
    Public WithEvents mskdtMovimento As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskdtEmissao As ISUMask
    Public WithEvents txtnrAutorizacao As ISUMask
    Public WithEvents ocxTab As ISUSSTab
    Public WithEvents txtObservacao As ISUMask
    ''' <summary>
    ''' Método que retorna o Parâmetro CD_ALMOX_TR_FUTURA
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property CodigoAlmoxarifadoTransferencia() As Int16
        Get
            ' Lazy cache: 0 means not loaded yet, so the repository is queried on first use and
            ' the value is reused afterwards. If the repository itself returns 0, the query
            ' repeats on every read.
            If glfCdAlmoxarifadoTemp = 0 Then
                glfCdAlmoxarifadoTemp = clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia()
            End If
            Return glfCdAlmoxarifadoTemp
        End Get
    End Property
    ''' <summary>
    ''' Backing field of CodigoAlmoxarifadoTransferencia. It is never reset by Limpa, so one lookup
    ''' serves the whole life of the controller.
    ''' </summary>
    Private glfCdAlmoxarifadoTemp As Int16
    ''' <summary>
    ''' One engine instance shared by the save and the reversal. The reversal accumulates accounting
    ''' entries in it and writes them only at the end, just before the commit.
    ''' </summary>
    Private glfEngrenagemCM As New clsEngrenagemCM
    ''' <summary>
    ''' Set from funNBCaspAtivo for the year of the movement date when that field is left, and for
    ''' the year of the reversal date in subEstorno. It decides whether accounting entries are
    ''' produced and what the logs record.
    ''' </summary>
    Private glfIntegradoCP As Boolean

    ''' <summary>
    ''' Handles materials without physical-location control only. It keeps their entry-location rows
    ''' in step with the quantity typed in the grid, using the location returned by
    ''' funProcuraLocalFisicoMaterial. Materials with location control get their rows through
    ''' subControleVencLocal instead.
    ''' </summary>
    Public Sub subAtualizaMovimentoLocalFisico(ByVal parPosicao As Integer)
        Try
            If Not locMaterial(parPosicao).inControleLocalFisico Then
                Dim locEncontrou As Boolean
                locEncontrou = False

                ' Starts at 1 because index 0 is the empty placeholder. Every row of the same
                ' material is updated, not just the first one, so duplicate rows all carry the new
                ' quantity.
                For intI As Integer = 1 To UBound6(locMaterialLocalFisicoEntrada, 1)
                    If locMaterialLocalFisicoEntrada(intI).cdMaterial = locMaterial(parPosicao).cdMaterial Then
                        locEncontrou = True
                        locMaterialLocalFisicoEntrada(intI).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialLocalFisicoEntrada(intI).cdMaterial = locMaterial(parPosicao).cdMaterial
                        locMaterialLocalFisicoEntrada(intI).cdLocalFisicoReduzido = funProcuraLocalFisicoMaterial(locMaterial(parPosicao).cdMaterial)
                        locMaterialLocalFisicoEntrada(intI).qtdeMaterial = Format6(locMaterial(parPosicao).qtdeMaterial, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    End If
                Next

                If Not locEncontrou Then
                    ' No row exists for the material yet, so the array grows by one and the new
                    ' last element is filled. A zero quantity still creates a row here.
                    ReDim Preserve locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1) + 1)
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdMaterial = locMaterial(parPosicao).cdMaterial
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdLocalFisicoReduzido = funProcuraLocalFisicoMaterial(locMaterial(parPosicao).cdMaterial)
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).qtdeMaterial = Format6(locMaterial(parPosicao).qtdeMaterial, glbMascaraQtdeMaterial.Mascara, 0, 0)
                End If
            End If
        Catch excErro As Exception
            ' On any error the message is shown and the array keeps whatever was written before
            ' the failure.
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the sends addressed to the chosen destination that are still flagged pending. The
    ''' origin and number fields narrow the list when filled. The caller supplies the ORDER BY text;
    ''' it uses the computed aliases dtAnoTransferencia and nrTransferencia, which exist only in
    ''' this query.
    ''' </summary>
    Public Sub subFiltraTransferenciaPendente(ByVal parOpcaoOrdenacao As String)
        Dim locRec As DAORecordset
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            Dim strSQL As String = "SELECT TRANSFERENCIAFUTURAENVIO.*, ALMOXARIFADO.DSALMOXARIFADO,  "
            ' Two numbering formats are handled. With glbinTransferenciaGeral set, the whole
            ' number is cast to int and the year column is 0. Otherwise, for a number of length 8,
            ' the right 4 characters become dtAnoTransferencia and the left 3 become
            ' nrTransferencia; the fifth character from the end is skipped as a separator.
            If glbinTransferenciaGeral <> 0 Then
                strSQL = strSQL & "      0 as dtAnoTransferencia,"
                strSQL = strSQL & "      cast(transferenciafuturaenvio.nrTransfEnvio as int) as nrTransferencia   "
            Else
                strSQL = strSQL & "      cast(right(transferenciafuturaenvio.nrTransfEnvio, 4) as int) as dtAnoTransferencia,"
                strSQL = strSQL & "      cast(left(transferenciafuturaenvio.nrTransfEnvio, len(transferenciafuturaenvio.nrTransfEnvio) - 5) as int) as nrTransferencia   "
            End If
            strSQL = strSQL & " FROM TRANSFERENCIAFUTURAENVIO, ALMOXARIFADO"
            strSQL = strSQL & " WHERE CDALMOXARIFADOORIGEM = ALMOXARIFADO.CDALMOXARIFADO"
            ' The destination is concatenated from the mask text, so it must already be filled. An
            ' empty value makes the query fail, and the routine leaves through the early exit
            ' below.
            strSQL = strSQL & "   AND CDALMOXARIFADODESTINO = " & mskcdAlmoxarifado.Text
            strSQL = strSQL & "   AND IDPENDENTE = -1"

            If mskcdAlmoxarifadoOrigem.Text <> "" Then
                strSQL = strSQL & "   AND TRANSFERENCIAFUTURAENVIO.CDALMOXARIFADOORIGEM = " & mskcdAlmoxarifadoOrigem.Text
            End If
            If msknrTransf.Text <> "" Then
                ' The number is quoted through fugAjustaCampoSQL as a character field because
                ' nrTransfEnvio is compared as text.
                strSQL = strSQL & "   AND TRANSFERENCIAFUTURAENVIO.nrTransfEnvio = " & fugAjustaCampoSQL(ByVal6(msknrTransf.Text), enuTipoCampoSQL.Caractere, True)
            End If
            ' parOpcaoOrdenacao goes straight into the SQL. msknrTransf_Leave passes newest first,
            ' and header clicks pass an order per column.
            strSQL = strSQL & " ORDER BY " & parOpcaoOrdenacao
            ' If the query cannot be opened, the routine quits silently with the default cursor,
            ' and the grids keep their old contents.
            If Not supCreateRecordset(strSQL, 128, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            'Utilização de ReDim em vez de Redim Preserve, pois estava ocorrendo erro ao clicar no filtro do grid.
            ReDim locTransferencias(0)
            ' With no match, both grids are emptied so no materials from an earlier send stay
            ' visible, and focus returns to the number field.
            If locRec.EOF Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supSMsgBox("Não foram encontradas transferências com recebimento pendente.", vbExclamation)
                trgTransferencias.Rows = 0
                trgTransferencias.Refresh(0)
                trgMaterial.Rows = 0
                trgMaterial.Refresh(0)
                supVoltaCampo(msknrTransf)
                locRec.Close()
                Exit Sub
            End If
            Do While Not locRec.EOF
                ' Grows one slot per row, so the first row lands at index 1 and the grid row
                ' numbers line up with the array indexes.
                ReDim Preserve locTransferencias(UBound6(locTransferencias, 1) + 1)
                locTransferencias(UBound6(locTransferencias, 1)).cdAlmoxarifadoOrigem = locRec("cdAlmoxarifadoOrigem").Value
                locTransferencias(UBound6(locTransferencias, 1)).dsAlmoxarifadoOrigem = locRec("dsAlmoxarifado").Value
                locTransferencias(UBound6(locTransferencias, 1)).dtEmissao = Format6(locRec("dtEmissao").Value, "dd/mm/yyyy", 0, 0)
                locTransferencias(UBound6(locTransferencias, 1)).nrTransferencia = locRec("NRTRANSFENVIO").Value
                locRec.MoveNext()
            Loop
            locRec.Close()
            ' Rows equals the upper bound because index 0 is unused. RowIndex is set to 0 and then
            ' to 1, so the selection always moves onto row 1 and the row-change handler loads that
            ' send's materials.
            trgTransferencias.Rows = UBound6(locTransferencias, 1)
            trgTransferencias.RowIndex = 0
            trgTransferencias.RowIndex = 1
            trgTransferencias.Refresh(0)
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        Finally
            ' The cursor is restored here on every exit path, including the early returns above.
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try

    End Sub
    ''' <summary>
    ''' Despite the name, returns the quantity already received for one material of one send, as
    ''' text. It walks every receipt linked to the send in TRANSFERENCIAFUTURARECEBIMENTO, matched
    ''' only by origin and send number. It sums the entries of operation 6 on each receipt document.
    ''' Callers subtract the result from qtdeTransferida to get what is still pending. Example: 10
    ''' transferred and receipts of 3 and 4 return 7, leaving 3 pending.
    ''' </summary>
    Public Function funQtdePendente(ByVal parcdAlmoxarifadoOrigem As Int16, ByVal parnrTransfEnvio As String, ByVal parcdMaterial As Int32, ByVal parnrLote As String) As String
        Dim locRec As DAORecordset
        Dim locRec2 As DAORecordset
        Dim locQtdeTransferida As Decimal
        ' Initialised to 0, so an early exit or an error returns "0" rather than a partial sum.
        funQtdePendente = 0
        locQtdeTransferida = 0
        Try

            glbSQL = "SELECT cdAlmoxarifadoDestino, nrTransfRecebimento FROM TRANSFERENCIAFUTURARECEBIMENTO"
            glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND NRTRANSFENVIO = '" & parnrTransfEnvio & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then
                Exit Function
            End If
            Do While Not locRec.EOF
                ' An empty lot sums the whole material from MOVIMENTO. A lot sums only that lot's
                ' movement through the MOVIMENTOVENCIMENTO join.
                If parnrLote = "" Then
                    glbSQL = "SELECT CDMATERIAL, SUM(QTDEENTRADA) AS QTDEENTRADA"
                    glbSQL = glbSQL & " FROM MOVIMENTO"
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & locRec("cdAlmoxarifadoDestino").Value
                    glbSQL = glbSQL & " AND CDOPERACAO = 6"
                    glbSQL = glbSQL & " AND NRDOCUMENTO = '" & locRec("nrTransfRecebimento").Value & "'"
                    glbSQL = glbSQL & " AND CDMATERIAL = " & parcdMaterial
                    glbSQL = glbSQL & " GROUP BY CDMATERIAL"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec2) Then
                        Exit Function
                    End If
                    If Not locRec2.EOF Then
                        ' A receipt without movement for this material adds nothing. Each receipt
                        ' contributes at most one grouped row.
                        locQtdeTransferida = locQtdeTransferida + CDec(locRec2("qtdeEntrada").Value)
                    End If
                    locRec2.Close()
                    locRec.MoveNext()
                Else
                    glbSQL = "SELECT M.CDMATERIAL,V.NRLOTE, SUM(QTDEMOVIMENTADA) AS QTDEENTRADA"
                    glbSQL = glbSQL & " FROM MOVIMENTO AS M, MOVIMENTOVENCIMENTO AS V"
                    glbSQL = glbSQL & " WHERE M.CDALMOXARIFADO = V.CDALMOXARIFADO"
                    glbSQL = glbSQL & " AND M.NRLANCAMENTO = V.NRLANCAMENTO"
                    glbSQL = glbSQL & " AND M.CDOPERACAO = V.CDOPERACAO"
                    glbSQL = glbSQL & " AND M.CDMATERIAL = V.CDMATERIAL"
                    glbSQL = glbSQL & " AND M.CDALMOXARIFADO = " & locRec("cdAlmoxarifadoDestino").Value
                    glbSQL = glbSQL & " AND M.CDOPERACAO = 6"
                    glbSQL = glbSQL & " AND M.NRDOCUMENTO = '" & locRec("nrTransfRecebimento").Value & "'"
                    glbSQL = glbSQL & " AND M.CDMATERIAL = " & parcdMaterial
                    glbSQL = glbSQL & " AND V.NRLOTE = '" & parnrLote & "'"
                    glbSQL = glbSQL & " GROUP BY M.CDMATERIAL, V.NRLOTE"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec2) Then
                        Exit Function
                    End If
                    If Not locRec2.EOF Then
                        locQtdeTransferida = locQtdeTransferida + CDec(locRec2("qtdeEntrada").Value)
                    End If
                    locRec2.Close()
                    locRec.MoveNext()
                End If
            Loop
            ' Set only after every receipt was read, so a failure halfway never returns a partial
            ' total.
            locRec.Close()
            funQtdePendente = locQtdeTransferida

        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)

        End Try

    End Function
    ''' <summary>
    ''' Opens the distribution window for the selected material row. Lot-controlled materials go to
    ''' the lot window. It is fed with each lot's remaining quantity, and its result is copied back
    ''' into locTranLocalFisico and locMaterialVencimento. Materials with only location control go
    ''' to the location entry form, and its rows replace the material's entries in
    ''' locMaterialLocalFisicoEntrada. The row is taken from trgMaterial.RowIndex, not from a
    ''' parameter.
    ''' </summary>
    Public Sub subControleVencLocal()
        Dim intI As Integer
        Dim intJ As Integer
        Dim locRec As DAORecordset
        Dim locQtde As Decimal

        Try
            If locMaterial(trgMaterial.RowIndex).inControleVencimento Then
                If Not funOperacaoMatrizLoteLocal(1, locMaterial(trgMaterial.RowIndex).cdMaterial, locLoteLocal) Then Exit Sub
                ' glbLoteMaterial is rebuilt on every call. It grows in step with
                ' locMaterialVencimento so both arrays share indexes; slots of other materials
                ' stay empty.
                ReDim glbLoteMaterial(0)
                For intI = 1 To UBound6(locMaterialVencimento, 1)
                    ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
                    If locMaterial(trgMaterial.RowIndex).cdMaterial = locMaterialVencimento(intI).cdMaterial Then
                        glbLoteMaterial(intI).cdMaterial = locMaterialVencimento(intI).cdMaterial
                        glbLoteMaterial(intI).lote = locMaterialVencimento(intI).lote
                        glbLoteMaterial(intI).dtValidade = locMaterialVencimento(intI).dtValidade
                        glbLoteMaterial(intI).dtFabricacao = locMaterialVencimento(intI).dtFabricacao
                        glbLoteMaterial(intI).sldMaterial = locMaterialVencimento(intI).sldMaterial
                        glbLoteMaterial(intI).qtdeMaterial = 0
                        glbSQL = "SELECT MovimentoVencimento.qtdeMovimentada"
                        glbSQL = glbSQL & " FROM Movimento, MovimentoVencimento"
                        glbSQL = glbSQL & " WHERE"
                        ' Reads the quantity the send moved for this lot in the transfer
                        ' almoxarifado, operation 6, so that the quantity already received can be
                        ' subtracted from it.
                        glbSQL = glbSQL & " Movimento.nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                        glbSQL = glbSQL & " AND Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CodigoAlmoxarifadoTransferencia
                        glbSQL = glbSQL & " AND Movimento.cdOperacao = 6"
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                        glbSQL = glbSQL & " AND Movimento.cdMaterial = " & locMaterialVencimento(intI).cdMaterial
                        glbSQL = glbSQL & " AND MovimentoVencimento.nrLote = '" & locMaterialVencimento(intI).lote & "'"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub

                        If Not locRec.EOF Then
                            If Not IsNull(locRec("qtdeMovimentada")) Then
                                ' Available in the lot = quantity moved by the send minus what
                                ' earlier receipts took from that lot. Example: 8 moved and 5
                                ' already received leaves 3. If no row is found or the value is
                                ' null, the lot stays at 0.
                                glbLoteMaterial(intI).qtdeMaterial = Format6(CDec(locRec("qtdeMovimentada").Value) - CDec(funQtdePendente(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, locTransferencias(trgTransferencias.RowIndex).nrTransferencia, Val(locMaterialVencimento(intI).cdMaterial), locMaterialVencimento(intI).lote)), glbMascaraQtdeMaterial.Mascara, 0, 0)
                            End If
                        End If
                        locRec.Close()
                    End If

                Next
                ' Context for the lot window as an @-separated string: destination, material,
                ' transfer almoxarifado, two zeros, send number and a final zero.
                glbParametro = mskcdAlmoxarifado.Text & "@" & locMaterial(trgMaterial.RowIndex).cdMaterial & "@" & CodigoAlmoxarifadoTransferencia & "@0@0@" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "@0"
                glbdtMovimento = Nothing
                ' The grid is disabled while the window is open, so trgTransferencias_Leave skips
                ' its checks. It is re-enabled on both outcomes below.
                trgTransferencias.Enabled = False
                ' Reset before the window; only if it is True when the window returns are the lot
                ' quantities copied back below.
                glbAlteraLote = False
                ' A False return leaves every array as it was before the call.
                If Not funChamaJanelaVencimento("TRANSFERENCIA", "ENTRADA", mskdtMovimento.FormattedText, locMaterial(trgMaterial.RowIndex).qtdeMaterial, locMaterial(trgMaterial.RowIndex).inControleLocalFisico, False) Then
                    trgTransferencias.Enabled = True
                    Exit Sub
                End If
                trgTransferencias.Enabled = True
                If Not funOperacaoMatrizLoteLocal(0, locMaterial(trgMaterial.RowIndex).cdMaterial, locLoteLocal) Then Exit Sub
                ' First clears the destination location of this material's rows. A row that
                ' receives no match below then keeps 0, and the save treats it as not entered.
                For intI = 1 To UBound6(locTranLocalFisico, 1)
                    If locTranLocalFisico(intI).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                        locTranLocalFisico(intI).cdLocalFisicoDestino = 0
                    End If
                Next

                ' For every row, not only this material's, the quantity becomes the sum of all
                ' glbLoteLocal entries with the same material and lot. The destination location is
                ' taken from the last match. Example: entries of 2 and 3 for one lot give 5, with
                ' the location of the second entry.
                For intI = 1 To UBound6(locTranLocalFisico, 1)
                    locQtde = 0
                    For intJ = 1 To UBound6(glbLoteLocal, 1)
                        If locTranLocalFisico(intI).cdMaterial = glbLoteLocal(intJ).cdMaterial And locTranLocalFisico(intI).lote = glbLoteLocal(intJ).lote Then
                            locQtde = locQtde + CDec(glbLoteLocal(intJ).qtdeMaterial)
                            locTranLocalFisico(intI).cdLocalFisicoDestino = glbLoteLocal(intJ).cdLocalFisico
                        End If
                    Next
                    locTranLocalFisico(intI).cdAlmoxarifadoDestino = mskcdAlmoxarifado.Text
                    locTranLocalFisico(intI).qtdeMaterial = Format6(locQtde, glbMascaraQtdeMaterial.Mascara, 0, 0)
                Next
                'atualiza Movimento Localfísico quando a qtdeRecebida é zerada
                subAtualizaMovimentoLocalFisico(trgMaterial.RowIndex)
                'Atualizar Material Vencimento
                If glbAlteraLote Then
                    ' Copies the quantity chosen per lot back onto the matching material and lot
                    ' in locMaterialVencimento. The save check reads these values.
                    For intI = 1 To UBound6(glbLoteMaterial, 1)
                        For intJ = 1 To UBound6(locMaterialVencimento, 1)
                            If glbLoteMaterial(intI).cdMaterial = locMaterialVencimento(intJ).cdMaterial And glbLoteMaterial(intI).lote = locMaterialVencimento(intJ).lote Then
                                locMaterialVencimento(intJ).qtdeMaterial = Format6(glbLoteMaterial(intI).qtdeMaterial, glbMascaraQtdeMaterial.Mascara, 0, 0)
                            End If
                        Next
                    Next
                End If
            Else
                ' Location-only branch. The material's current rows are moved into glbLocalFisico
                ' so the form opens with them. The originals are blanked with cdMaterial 0 instead
                ' of being removed, so they no longer match in the save check or in later calls.
                ReDim glbLocalFisico(0)
                For intI = 1 To UBound6(locMaterialLocalFisicoEntrada, 1)
                    If locMaterialLocalFisicoEntrada(intI).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                        ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = locMaterialLocalFisicoEntrada(intI).cdLocalFisicoReduzido
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = locMaterialLocalFisicoEntrada(intI).dsLocalFisico
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = Format6(locMaterialLocalFisicoEntrada(intI).qtdeMaterial, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = Format6(locMaterialLocalFisicoEntrada(intI).sldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = Format6(locMaterialLocalFisicoEntrada(intI).qtdeMaterialAnterior, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        locMaterialLocalFisicoEntrada(intI).cdMaterial = 0
                        locMaterialLocalFisicoEntrada(intI).cdLocalFisicoReduzido = ""
                        locMaterialLocalFisicoEntrada(intI).dsLocalFisico = ""
                        locMaterialLocalFisicoEntrada(intI).qtdeMaterial = ""
                        locMaterialLocalFisicoEntrada(intI).sldQuantidade = ""
                        locMaterialLocalFisicoEntrada(intI).qtdeMaterialAnterior = ""
                    End If
                Next
                ' Same @-separated layout as the lot window, with only destination and material
                ' filled.
                glbParametro = mskcdAlmoxarifado.Text & "@" & locMaterial(trgMaterial.RowIndex).cdMaterial & "@0@0@0@0@0"
                'frmDigitacaoLocalFisico
                Dim ctl As clrDigitacaoLocalFisico
                ' The form opens modally. QtdeMaterial is the total to distribute, and after the
                ' form closes glbLocalFisico holds the rows the user kept.
                ctl = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
                ctl.txtTipo.Text = "ENTRADA"
                ctl.QtdeMaterial = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                supAbreFormModal(ctl, "", True)
                ' Cleared so the context does not leak into the next screen that reads
                ' glbParametro.
                glbParametro = ""
                ' The rows returned by the form are appended after the blanked ones and take their
                ' place in every later lookup.
                For intI = 1 To UBound6(glbLocalFisico, 1)
                    ReDim Preserve locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1) + 1)
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).cdLocalFisicoReduzido = glbLocalFisico(intI).cdLocalFisicoReduzido
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).dsLocalFisico = glbLocalFisico(intI).dsLocalFisico
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).qtdeMaterial = Format6(glbLocalFisico(intI).qtdeMaterial, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).sldQuantidade = Format6(glbLocalFisico(intI).sldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    locMaterialLocalFisicoEntrada(UBound6(locMaterialLocalFisicoEntrada, 1)).qtdeMaterialAnterior = Format6(glbLocalFisico(intI).qtdeMaterialAnterior, glbMascaraQtdeMaterial.Mascara, 0, 0)
                Next
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Load()
        Try
            ' -1 marks the first paint as pending; Form_Paint clears the form once and drops the
            ' flag.
            locPrimeiraVez = -1
            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)
            supBackColorSSPanel(Form)
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub

    'Corrige problema de atualização do form quando este é maximizado
    Public Sub Form_Paint()
        Try
            ' Only the first paint clears the form. Later repaints, such as after maximizing, must
            ' not wipe what the user typed.
            If locPrimeiraVez = -1 Then
                locPrimeiraVez = 0
                supLimpaForm(Form)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Procedimento que consulta os almoxarifados.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' The selection comes back in glbItemSelect. The TAB moves focus out of the field so
            ' its Leave validation runs on the chosen code.
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub

    'Validações antes da gravação
    Private Function ValidaCampos() As Boolean
        Try
            If supCampoPreenchido(mskcdAlmoxarifado) Then
                'Valida o almoxarifado e se o mesmo é de transferência
                If Not clsAlmoxarifadoServices.ValidaAlmoxarifadoTransferenciaFutura(mskcdAlmoxarifado) Then
                    supVoltaCampo(mskcdAlmoxarifado)
                    Return False
                End If
                If Not clsMovimentoServices.ValidaDtMovimento(mskdtMovimento, mskcdAlmoxarifado.Text) Then
                    supVoltaCampo(mskdtMovimento)
                    Return False
                End If
                If Not clsMovimentoServices.ValidaDtEmissao(mskdtEmissao, mskdtMovimento.Text) Then
                    supVoltaCampo(mskdtEmissao)
                    Return False
                End If
                Return True
            End If
        Catch Err_Renamed As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Procedimento que valida o almoxarifado
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            ' supValidaCampo decides whether the field needs validating at all; when it says no,
            ' nothing here runs.
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If supCampoPreenchido(mskcdAlmoxarifado) Then
                'Valida o almoxarifado e se o mesmo é de transferência
                If Not clsAlmoxarifadoServices.ValidaAlmoxarifadoTransferenciaFutura(mskcdAlmoxarifado) Then
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
                ' The destination is locked once accepted and stays locked until Limpa, because
                ' every later query depends on it.
                mskcdAlmoxarifado.Enabled = False
                ' The movement date is proposed from the destination's current date, then focus
                ' goes to the receipt number so an existing receipt can be loaded.
                mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
                supVoltaCampo(txtnrAutorizacao)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Procedimento que consulta os almoxarifados de origem
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mskcdAlmoxarifadoOrigem_ButtonClick()
        Try
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifadoOrigem.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Procedimento que valida o almoxarifado de origem
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mskcdAlmoxarifadoOrigem_Leave()
        Try
            ' The origin is an optional filter for the pending list. An empty field skips the
            ' lookup, and an unknown code is cleared.
            If Not supValidaCampo(mskcdAlmoxarifadoOrigem) Then Exit Sub
            If mskcdAlmoxarifadoOrigem.Text <> "" Then
                mskcdAlmoxarifadoOrigem.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifadoOrigem.Text)
                If mskcdAlmoxarifadoOrigem.Description = "" Then
                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    mskcdAlmoxarifadoOrigem.Clear()
                    supVoltaCampo(mskcdAlmoxarifadoOrigem)
                End If
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtEmissao_Leave()
        Try
            ' The movement date must be a valid date before the emission date can be compared with
            ' it.
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub

            If Not supValidaData(mskdtMovimento, ByVal6(Null6)) Then Exit Sub

            'data emissão não pode ser posterior à data de movimento
            If Not clsMovimentoServices.ValidaDtEmissao(mskdtEmissao, mskdtMovimento.Text) Then
                supVoltaCampo(mskdtEmissao)
                Exit Sub
            End If

            ' Locked after acceptance so the date cannot change between validation and save.
            mskdtEmissao.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub
    Public Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub
            ' The date is checked only once a destination exists, because the check is made
            ' against that almoxarifado.
            If supCampoPreenchido(mskcdAlmoxarifado) Then
                If Not clsMovimentoServices.ValidaDtMovimento(mskdtMovimento, mskcdAlmoxarifado.Text) Then
                    supVoltaCampo(mskdtMovimento)
                    Exit Sub
                End If
                ' The integration flag follows the year of the movement date; the save log records
                ' it as SIM or NAO.
                glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate6(mskdtMovimento.FormattedText))))
                mskdtMovimento.Enabled = False
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    Public Sub msknrTransf_Leave()
        Try
            ' Runs even when the number is empty, which lists every pending send to the
            ' destination, newest first.
            If supValidaCampo(msknrTransf) Then
                subFiltraTransferenciaPendente("dtAnoTransferencia desc, nrTransferencia desc")
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the receipt. The order is: permission, field checks, blocked materials and total
    ''' value, location and lot checks, and reservation of launch numbers. Then one locked
    ''' transaction holds the over-receipt, balance and date checks, the write through
    ''' funGravaTransferencia, the receipt link and the pending flag, and the optional
    ''' recalculation. The commit comes last.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim txtnrDocumento As String = ""
        Dim txtJustificativaEstorno As String = ""
        Dim locIntCont As Int32
        Dim locRec As DAORecordset
        Dim loctipoDebtoCred As Int16
        Dim locFim As Int16
        Dim locnrLancamento As Double
        Dim intI As Integer
        Dim intJ As Integer

        Dim dcmValorTotalGeral As Decimal = 0
        ' Any runtime error up to the transaction goes to Err_Integridade, which shows the
        ' translated message and clears the form.
        On Error GoTo Err_Integridade

        If Not supPermiteGravacao(Form, False, True) Then Exit Sub

        If Not ValidaCampos() Then Exit Sub

        ' The loop stops at the first blocked material, and the save ends without a message of its
        ' own here.
        For intI = 1 To UBound6(locMaterial, 1)
            'Controle para não enviar materiais bloqueados para o recebimento
            If Not funVerificaMaterial(locMaterial(intI).cdMaterial) Then Exit Sub
            ' Value = quantity to receive × average cost of the destination balance, both rounded
            ' to 4 decimals. Example: 2.5 units at 10 add 25. The total must stay below
            ' 1,000,000,000.
            dcmValorTotalGeral = dcmValorTotalGeral + Format6(CDec(locMaterial(intI).qtdeReceber), "0.0000", 0, 0) * Format6(funProcuravlCustoMedioSaldo(mskcdAlmoxarifado.Text, Val(locMaterial(intI).cdMaterial)), "0.0000", 0, 0)

        Next

        If dcmValorTotalGeral >= 1000000000 Then
            supSMsgBox("O valor total da operação não pode ser maior ou igual a 1.000.000.000, 0.", vbExclamation)
            Exit Sub
        End If


        ' The exit rows mirror the entry rows with the transfer almoxarifado as source. They keep
        ' the same material, location and quantity.
        ReDim locMaterialLocalFisicoSaida(0)
        For intI = 1 To UBound6(locMaterialLocalFisicoEntrada, 1)
            ReDim Preserve locMaterialLocalFisicoSaida(UBound6(locMaterialLocalFisicoSaida, 1) + 1)
            locMaterialLocalFisicoSaida(UBound6(locMaterialLocalFisicoSaida, 1)).cdAlmoxarifado = CodigoAlmoxarifadoTransferencia
            locMaterialLocalFisicoSaida(UBound6(locMaterialLocalFisicoSaida, 1)).cdMaterial = locMaterialLocalFisicoEntrada(intI).cdMaterial
            locMaterialLocalFisicoSaida(UBound6(locMaterialLocalFisicoSaida, 1)).cdLocalFisicoReduzido = locMaterialLocalFisicoEntrada(intI).cdLocalFisicoReduzido
            locMaterialLocalFisicoSaida(UBound6(locMaterialLocalFisicoSaida, 1)).qtdeMaterial = locMaterialLocalFisicoEntrada(intI).qtdeMaterial
        Next

        For intI = 1 To UBound6(locMaterialLocalFisicoSaida, 1)
            Dim locValor As Decimal
            Dim locIntC As Integer
            locValor = 0
            ' When the lot window produced entries, each exit row's quantity becomes the total of
            ' glbLoteLocal for that material across all its lots. Example: entries of 2 and 3 give
            ' 5.
            If UBound6(glbLoteLocal, 1) > 0 Then
                For locIntC = 1 To UBound6(glbLoteLocal, 1)
                    If locMaterialLocalFisicoSaida(intI).cdMaterial = glbLoteLocal(locIntC).cdMaterial Then
                        locValor = locValor + CDec(glbLoteLocal(locIntC).qtdeMaterial)
                    End If
                Next
                locMaterialLocalFisicoSaida(intI).qtdeMaterial = locValor
            End If
        Next

        'Verifica se o local físico está compatível com as quantidades do material
        locFim = 0
        Dim IndReceber As Boolean
        IndReceber = False
        For intI = 1 To UBound6(locMaterial, 1)
            If CDec(locMaterial(intI).qtdeReceber) > 0 Then
                ' A return of -1 marks location control. Lot-controlled materials are summed from
                ' locTranLocalFisico and the rest from the entry rows, counting only rows with a
                ' nonzero almoxarifado and location. The total must equal the quantity to receive:
                ' receiving 5 as 2 + 3 passes, 2 + 2 fails.
                If funProcurainLocalFisico(locMaterial(intI).cdMaterial) = -1 Then
                    Dim dcmQtdeLocal As Decimal
                    dcmQtdeLocal = 0
                    If locMaterial(intI).inControleVencimento Then
                        For intJ = 1 To UBound6(locTranLocalFisico, 1)
                            If CInt(locMaterial(intI).cdMaterial) = CInt(locTranLocalFisico(intJ).cdMaterial) And locTranLocalFisico(intJ).cdAlmoxarifadoDestino <> 0 And Val(locTranLocalFisico(intJ).cdLocalFisicoDestino) <> 0 Then
                                dcmQtdeLocal = dcmQtdeLocal + CDec(locTranLocalFisico(intJ).qtdeMaterial)
                                locFim = -1
                            End If
                        Next intJ
                    Else
                        For intJ = 1 To UBound6(locMaterialLocalFisicoEntrada, 1)
                            If CInt(locMaterial(intI).cdMaterial) = locMaterialLocalFisicoEntrada(intJ).cdMaterial And locMaterialLocalFisicoEntrada(intJ).cdAlmoxarifado <> 0 And Val(locMaterialLocalFisicoEntrada(intJ).cdLocalFisicoReduzido) <> 0 Then
                                dcmQtdeLocal = dcmQtdeLocal + CDec(locMaterialLocalFisicoEntrada(intJ).qtdeMaterial)
                                locFim = -1
                            End If
                        Next
                    End If

                    ' locFim becomes -1 as soon as any counted row was seen, and the save needs
                    ' that before it compares totals.
                    If locFim = 0 Then
                        supSMsgBox("Local Físico Do material não foi digitado.", vbExclamation)
                        supVoltaCampo(trgMaterial)
                        trgMaterial.RowIndex = intI
                        trgMaterial.ColumnIndex = 4
                        Exit Sub
                    End If

                    If dcmQtdeLocal <> CDec(locMaterial(intI).qtdeReceber) Then
                        supSMsgBox("Quantidade informada no local físico Do material é diferente Do total Do material.", vbExclamation)
                        supVoltaCampo(trgMaterial)
                        trgMaterial.RowIndex = intI
                        trgMaterial.ColumnIndex = 4
                        Exit Sub
                    End If
                End If
                'Há ao menos um material com quantidade a receber
                IndReceber = True
            End If
        Next intI
        ' After the loop intI is one past the last row, so the grid is positioned just beyond the
        ' materials.
        If IndReceber = False Then
            supSMsgBox("Para efetuar o recebimento da transferência é necessário que ao menos um dos materiais apresentados na grade tenha quantidade a receber maior que zero.", vbExclamation)
            supVoltaCampo(trgMaterial)
            trgMaterial.RowIndex = intI
            trgMaterial.ColumnIndex = 4
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        'Verifica se os vencimentos que existem foram preenchidos na janela
        locFim = 0
        For intI = 1 To UBound6(locMaterial, 1)
            If CDec(locMaterial(intI).qtdeReceber) > 0 Then
                ' A return of -1 marks lot control, and such a material needs at least one lot
                ' with a positive quantity.
                If funProcurainVencimento(locMaterial(intI).cdMaterial) = -1 Then
                    locFim = 0
                    For intJ = 1 To UBound6(locMaterialVencimento, 1)
                        If CInt(locMaterial(intI).cdMaterial) = locMaterialVencimento(intJ).cdMaterial And CDec(locMaterialVencimento(intJ).qtdeMaterial) > 0 Then
                            locFim = -1
                        End If
                    Next
                    If locFim = 0 Then
                        supSMsgBox("Não foi informado o(s) Lote(s) Do material " & locMaterial(intI).cdMaterial & " não foi digitado.", vbExclamation)
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' The transfer almoxarifado is looked up again here. The first row with inTransferencia =
        ' -1 is used for the second lock name.
        glbSQL = "Select cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub
        If locRec.EOF Then
            supSMsgBox("Não existe almoxarifado para Transferência Futura.", vbExclamation)
            locRec.Close()
            Exit Sub
        End If
        loctipoDebtoCred = locRec("cdAlmoxarifado").Value
        locRec.Close()

        ' Counts the launch numbers to reserve: 2 per material being received, plus 1 when the
        ' destination has no Saldo row for it. Example: 3 materials, one of them new at the
        ' destination, reserve 7.
        locIntCont = 0

        For intI = 1 To UBound6(locMaterial, 1)
            If locMaterial(intI).qtdeReceber > 0 Then
                glbSQL = "Select cdMaterial from Saldo"
                glbSQL = glbSQL & " where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & "   And cdMaterial = " & CInt(locMaterial(intI).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub
                If locRec.EOF Then
                    locIntCont = locIntCont + 1
                Else
                    If IsNull(locRec("cdMaterial")) Then
                        locIntCont = locIntCont + 1
                    End If
                End If
                locRec.Close()
                locIntCont = locIntCont + 2

            End If
        Next


        ' The numbers are reserved in their own short transaction, committed at once, so the main
        ' transaction below does not hold that counter.
        supBeginTrans()
        locnrLancamento = funAtualizanrLancamento(locIntCont)
        supCommitTrans()

        supBeginTrans()
        ' Both almoxarifados are locked by name inside the main transaction, so a concurrent save
        ' or reversal on either one waits.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then supRollback() : Exit Sub
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & loctipoDebtoCred, glbPlataforma) Then supRollback() : Exit Sub
        ' Builds a comma list of all material codes on the send, including those not received, for
        ' funBloqueioWith. Left cuts the trailing ", ".
        Dim locIn As String = ""
        For intI = 1 To UBound6(locMaterial, 1)
            locIn = locIn & locMaterial(intI).cdMaterial & ", "
        Next
        locIn = Left(locIn, Len6(locIn) - 2)
        If Not funBloqueioWith(mskcdAlmoxarifado.Text, locIn, False) Then GoTo Err_Estoque

        ' Pending quantities are recomputed from the database under the locks, so receipts saved
        ' by someone else since the send was loaded are counted. The grid is refreshed to show
        ' them.
        For intI = 1 To UBound6(locMaterial, 1)
            If CDec(locMaterial(intI).qtdeReceber) > 0 Then
                locMaterial(intI).qtdePendente = locMaterial(intI).qtdeTransferida - CDec(funQtdePendente(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, locTransferencias(trgTransferencias.RowIndex).nrTransferencia, locMaterial(intI).cdMaterial, ""))
            End If
        Next
        trgMaterial.Rows = UBound6(locMaterial, 1)
        trgMaterial.Refresh(0)

        For intI = 1 To UBound6(locMaterial, 1)
            If CDec(locMaterial(intI).qtdeReceber) > 0 Then
                ' qtdeMaterial mirrors qtdeReceber from the cell edit. Exceeding the fresh pending
                ' figure rolls back and leaves the typed data on screen for correction.
                If CDec(locMaterial(intI).qtdeMaterial) > CDec(locMaterial(intI).qtdePendente) Then
                    supRollback()
                    supSMsgBox("Quantidade a receber Do material " & locMaterial(intI).cdMaterial & " - " & locMaterial(intI).nmMaterial & " não pode ser superior a quantidade transferida.", vbInformation)
                    GoTo Err_Rollback
                End If
            End If
        Next

        'Permite data de movimento anterior
        If glbDtAnterior <> 0 Then
            ' For each material of the transfer almoxarifado, a later movement whose balance minus
            ' the quantity to receive goes below zero blocks the save. Example: a later balance of
            ' 3 minus 5 gives -2. The date goes between # as mm/dd/yyyy.
            For intI = 1 To UBound6(locMaterial, 1)
                glbSQL = "SELECT dtMovimento FROM Movimento WHERE cdAlmoxarifado = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & " And cdMaterial = " & CInt(locMaterial(intI).cdMaterial)
                glbSQL = glbSQL & " And dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " And (qtdeEntrada  > 0 Or qtdeSaida > 0)"
                glbSQL = glbSQL & " And (sldQuantidade  - " & funConvNumAmericano(CStr(CDec(locMaterial(intI).qtdeReceber))) & ") < 0"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then GoTo Err_Rollback
                If Not locRec.EOF Then
                    supRollback()
                    supSMsgBox("Não é possível a gravação, pois o saldo do material " & vbCr & locMaterial(intI).cdMaterial & " - " & locMaterial(intI).nmMaterial & vbCr & "ficaria negativo em " & Format6(locRec("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & ".", vbExclamation)
                    locRec.Close()
                    GoTo Err_Rollback
                End If
                locRec.Close()

                ' TOP 1 with nrLancamento DESC gives the last launch on the movement date. Its
                ' balance must cover the quantity to receive.
                glbSQL = "SELECT TOP 1 dtMovimento, sldQuantidade FROM Movimento WHERE cdAlmoxarifado = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & " And cdMaterial = " & CInt(locMaterial(intI).cdMaterial)
                glbSQL = glbSQL & " And dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " ORDER BY nrLancamento DESC "
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then GoTo Err_Rollback
                If Not locRec.EOF Then
                    If locRec("sldQuantidade").Value < CDec(locMaterial(intI).qtdeReceber) Then
                        supRollback()
                        supSMsgBox("Não é possível a gravação, pois o saldo do Produto " & vbCr & locMaterial(intI).cdMaterial & " - " & locMaterial(intI).nmMaterial & vbCr & "ficaria negativo em " & Format6(locRec("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & ".", vbExclamation)
                        locRec.Close()
                        GoTo Err_Rollback
                    End If
                End If
                locRec.Close()
            Next
        End If
        'Verifica se a data de Movimento de Recebimento é maior que a de envio
        glbSQL = "SELECT dtMovimento FROM Movimento  "
        glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
        glbSQL = glbSQL & " And cdAlmoxarifadoDestino = " & CodigoAlmoxarifadoTransferencia
        glbSQL = glbSQL & " And nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then GoTo Err_Rollback
        ' Only the first movement row of the send is compared. A negative day count means the
        ' receipt date is earlier than the send date.
        If Not locRec.EOF Then
            If DateDiff6("d", Format6(locRec("dtMovimento").Value, "dd/mm/yyyy", 0, 0), mskdtMovimento.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supRollback()
                supSMsgBox("A data de movimento de Recebimento da Transferência é menor que a data de movimento da Transferência de Envio.", vbExclamation)
                locRec.Close()
                GoTo Err_Rollback
            End If
        End If
        locRec.Close()

        'Validação do plano de contas
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") AndAlso funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, CDate(mskdtMovimento.Text), CodigoAlmoxarifadoTransferencia, mskcdAlmoxarifado.Text, txtnrAutorizacao.Text, locMaterial, False, False) Then

            ' The send row is read again inside the transaction, to confirm it still exists for
            ' this origin, destination and number before the receipt is written.
            glbSQL = "SELECT cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, NRTRANSFENVIO FROM TRANSFERENCIAFUTURAENVIO "
            glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrTransfEnvio = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then GoTo Err_Estoque

            If locRec.EOF Then
                supRollback()
                ' The message is only stored here; Err_Estoque shows it after the rollback.
                txtJustificativaEstorno = "Não foi possivel localizar a Transferência de Origem! Recebimento não gravado!"
                locRec.Close()
            ElseIf Not funGravaTransferencia(CodigoAlmoxarifadoTransferencia, mskcdAlmoxarifado.Text, mskdtMovimento.FormattedText, mskdtEmissao.FormattedText, txtnrDocumento, locMaterial, locMaterialVencimento, locMaterialLocalFisicoSaida, locMaterialLocalFisicoEntrada, locTranLocalFisico, sbbButtonBar.Buttons.Item("Estorna").Enabled, 9999, locnrLancamento, "Recebimento da Transferência Futura", locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, txtJustificativaEstorno, "", glfEngrenagemCM, 0) Then
                locRec.Close()
                If txtJustificativaEstorno <> "" Then
                    supRollback()
                    supSMsgBox(txtJustificativaEstorno, vbExclamation)
                End If
            Else
                txtnrAutorizacao.Text = txtnrDocumento
                ' Links the send to the new receipt. funQtdePendente reads this table, so the row
                ' must exist before the pending recount below.
                glbSQL = "INSERT INTO TRANSFERENCIAFUTURARECEBIMENTO"
                glbSQL = glbSQL & " (cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, nrTransfEnvio, nrTransfRecebimento)"
                glbSQL = glbSQL & " VALUES (" & locRec("cdAlmoxarifadoOrigem").Value
                glbSQL = glbSQL & ", " & locRec("cdAlmoxarifadoDestino").Value
                glbSQL = glbSQL & ", '" & locRec("NRTRANSFENVIO").Value & "'"
                glbSQL = glbSQL & ", '" & txtnrDocumento & "')"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then locRec.Close() : GoTo Err_Estoque
                If supLogAtualizacao(mdiPrincipal.mnuTransfere, "INC MOVIMENTO TRANSFERENCIAFUTURARECEBIMENTO-cdAlmoxarifadoOrigem:" & locRec("cdAlmoxarifadoOrigem").Value & ";cdAlmoxarifadoDestino:" & locRec("cdAlmoxarifadoDestino").Value & ";nrTransfEnvio:" & locRec("NRTRANSFENVIO").Value & ";nrTransfRecebimento:" & txtnrDocumento & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) Then
                    locRec.Close()
                    'Verifica se todo o conteúdo foi recebido
                    Dim locRecebido As Boolean
                    Dim locpendente As Decimal

                    locRecebido = False
                    locpendente = 0
                    ' Checks every material again after the receipt. If any material still has
                    ' transferred minus received different from 0, the send stays pending (-1);
                    ' otherwise it is set to 0 and drops out of the pending list. Example: 10
                    ' transferred and 10 received in total gives 0.
                    For intI = 1 To UBound6(locMaterial, 1)
                        locpendente = funQtdePendente(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, locTransferencias(trgTransferencias.RowIndex).nrTransferencia, CInt(locMaterial(intI).cdMaterial), "")
                        If (CDec(locMaterial(intI).qtdeTransferida) - locpendente) <> 0 Then
                            locRecebido = True
                            Exit For
                        End If
                    Next
                    glbSQL = "UPDATE TRANSFERENCIAFUTURAENVIO SET IDPENDENTE = " & If(locRecebido, -1, 0)
                    glbSQL = glbSQL & " WHERE CDALMOXARIFADOORIGEM = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                    glbSQL = glbSQL & " AND CDALMOXARIFADODESTINO = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND NRTRANSFENVIO = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then GoTo Err_Estoque
                    If supLogAtualizacao(mdiPrincipal.mnuTransfere, "ALT MOVIMENTO TRANSFERENCIAFUTURAENVIO-cdAlmoxarifadoOrigem:" & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem & ";cdAlmoxarifadoDestino:" & mskcdAlmoxarifado.Text & ";nrTransfEnvio:" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & ";idPendente:" & If(locRecebido, -1, 0) & ";nrVersao:" & clsVersaoSistema.CompletaFormatada) Then
                        ' With backdated movements allowed, each material of the destination is
                        ' recalculated from the movement date, with a progress window. Any failure
                        ' rolls back through Err_Estoque.
                        If glbDtAnterior <> 0 Then
                            Dim locProgresso As clsProgresso
                            locProgresso = subCriaJanelaProgresso()
                            locProgresso.ValorMaximo = UBound6(locMaterial, 1)
                            locProgresso.MostraJanela()
                            'Recalculo Movimento do Almoxarifado de destino
                            For intI = 1 To UBound6(locMaterial, 1)

                                If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterial(intI).cdMaterial, CDate6(mskdtMovimento.FormattedText), txtJustificativaEstorno, glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate6(mskdtMovimento.FormattedText)))), "Confirma Transferência") Then

                                    If txtJustificativaEstorno <> "" Then
                                        supRollback()
                                        locProgresso.EscondeJanela()

                                        supSMsgBox(txtJustificativaEstorno, vbExclamation)
                                        GoTo Err_Estoque
                                    Else
                                        GoTo Err_Estoque
                                    End If
                                End If
                                locProgresso.Valor = intI
                            Next
                            locProgresso.EscondeJanela()

                        End If
                        ' The commit happens only after the link, the flag, both logs and the
                        ' recalculation have succeeded.
                        supCommitTrans()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        supSMsgBox("Recebimento da Trasferência de Número: " & txtnrDocumento & ".", vbInformation)

                        'Imprime somente se confirmar a impressão, voltando após a impressão para o formulário.
                        If supFMsgBox("Deseja imprimir o Recebimento da Transferência?", vbYesNo + vbQuestion, 0) = vbYes Then
                            funFDImprimeRecebimentoTransferencia(mskcdAlmoxarifado.Text, txtnrDocumento, False)
                        End If

                        ' Abertura de cancelamento de recebimento de transferência
                        VerificaChamaCancelamento()

                    End If
                Else
                    locRec.Close()
                End If
            End If
        End If

Err_Estoque:
        ' Reached on failures and also after a successful commit. It always rolls back, shows any
        ' stored message and clears the form.
        supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        If txtJustificativaEstorno <> "" Then supSMsgBox(txtJustificativaEstorno, vbCritical)

        DoEvents6()
        supLimpaForm(Form)
        Exit Sub

Err_Rollback:
        ' Leaves the form filled, so the user can adjust the quantities or the date and save
        ' again.
        supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

Err_Integridade:
        supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        DoEvents6()
        supLimpaForm(Form)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs after a successful save. It acts only when funNrserie accepts its argument and some
    ''' material still has a quantity left over. When PerguntaNao returns False, it closes this form
    ''' and any open cancel form. It then opens the cancel screen, filled with this receipt's
    ''' header.
    ''' </summary>
    Private Sub VerificaChamaCancelamento()

        If funNrserie("09871028670") AndAlso PossuiSaldoNaoEntregue() Then
            If Not clsMsg.PerguntaNao("A Transferência não foi recebida na sua totalidade. Deseja cancelar o saldo remanescente?", False) Then

                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                supFechaForm()

                ' An instance that is already open is closed first, so the new one loads this
                ' receipt's header instead of its old data.
                Dim cancelRecebimentoTransfForm = Application.OpenForms().OfType(Of frmCancelaRecebimentoTransferencia).FirstOrDefault()
                If Not IsNothing(cancelRecebimentoTransfForm) Then
                    cancelRecebimentoTransfForm.Close()
                End If

                ' The header is built inside the callback, so it reads this controller's fields at
                ' the moment the cancel form loads.
                supAbreForm(mdiPrincipal.mnuCancelRecebeTr, Sub() frmCancelaRecebimentoTransferencia.CarregaCancelamentoFromRecebimento(MontaCabecalhoCancelamento()))
            End If

        End If

    End Sub

    ' Método que indica o saldo que não pôde ser entregue
    Private Function PossuiSaldoNaoEntregue() As Boolean

        ' Leftover = pending minus received for any material. Example: 10 pending and 6 received
        ' leaves 4, so the answer is True. qtdePendente was refreshed before the save, but only
        ' for materials with a positive quantity to receive.
        For i As Integer = 1 To UBound6(locMaterial, 1)
            If clsMath.IsMaior(locMaterial(i).qtdePendente - locMaterial(i).qtdeReceber, 0) Then
                Return True
            End If
        Next

        Return False

    End Function

    Private Function MontaCabecalhoCancelamento() As clsCancelTransfCabecalhoObject

        ' Header for the cancel screen: origin, an empty text, both dates parsed from the fields,
        ' the destination, the send number and two zeros.
        Return New clsCancelTransfCabecalhoObject(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem,
                                                        String.Empty,
                                                        CDate(mskdtMovimento.Text),
                                                        CDate(mskdtEmissao.Text),
                                                        mskcdAlmoxarifado.Text,
                                                        locTransferencias(trgTransferencias.RowIndex).nrTransferencia,
                                                        0, 0)

    End Function

    Public Sub sbbButtonBar_Imprime()
        Try
            ' Prints the receipt whose number is in txtnrAutorizacao. The button is enabled only
            ' after an existing receipt has been loaded.
            funFDImprimeRecebimentoTransferencia(mskcdAlmoxarifado.Text, txtnrAutorizacao.Text, False)
        Catch Err_Renamed As Exception
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' True while Limpa runs, so trgTransferencias_Leave skips its query when focus leaves the grid
    ''' during the reset.
    ''' </summary>
    Private executandoLimpa As Boolean = False
    ''' <summary>
    ''' True while a reversal runs, for the same reason. Every exit of subEstorno sets it back to
    ''' False.
    ''' </summary>
    Private executandoEstorna As Boolean = False
    ''' <summary>
    ''' Returns the screen to its start state. It empties every working array, including the global
    ''' glbLoteLocal. It restores the receive column that loading a receipt had changed, unlocks the
    ''' fields and disables Grava, Estorna and Imprime until a send or receipt is loaded.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        executandoLimpa = True

        Try
            trgTransferencias.Enabled = True
            mskdtMovimento.Clear()

            mskdtEmissao.Clear()

            ' A nonzero glbcdAlmoxarifadoPadrao counts as True, and its value fills the
            ' destination.
            If glbcdAlmoxarifadoPadrao Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If

            txtnrAutorizacao.Clear()
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            sbbButtonBar.Buttons.Item("Imprime").Enabled = False
            ReDim locTransferencias(0)
            Redim6(locMaterial, 0, 0)

            ReDim locLoteLocal(0)
            ReDim locTranLocalFisico(0)
            ReDim locMaterialLocalFisicoEntrada(0)
            ReDim locMaterialVencimento(0)
            ReDim locMaterialLocalFisicoSaida(0)
            ReDim glbLoteLocal(0)
            'Correção de legenda da Grid de Transferência Futura
            trgMaterial.Column(6).Header = "Quant. a Receber"
            ' The inverted mask matches the one used by trgMaterial_Fetch for column 6 while it is
            ' editable.
            trgMaterial.Column(6).mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Invertida)
            trgMaterial.Editable = True
            trgTransferencias.Rows = 0
            trgTransferencias.Refresh(0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            mskdtMovimento.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            txtnrAutorizacao.Enabled = True

            mskdtEmissao.Enabled = True

            mskcdAlmoxarifadoOrigem.Enabled = True
            msknrTransf.Enabled = True
            mskcdAlmoxarifadoOrigem.Clear()
            msknrTransf.Clear()

            ocxTab.Tab = 0
            txtObservacao.Clear()
            supVoltaCampo(mskcdAlmoxarifado)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            executandoLimpa = False
        Catch Err_Renamed As Exception
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
            ' The flag is also cleared on error, or trgTransferencias_Leave would stay silenced.
            executandoLimpa = False
        End Try

    End Sub

    ''' <summary>
    ''' Reverses the loaded receipt inside one locked transaction. It copies the receipt movements
    ''' to MOVIMENTOESTORNO and stamps them with the reversal date and justification. When
    ''' integrated and between different UG, it queues accounting entries. It deletes the movements
    ''' and the receipt link and sets the pending flag again. Both almoxarifados are recalculated
    ''' before the entries are written and the commit is made.
    ''' </summary>
    Private Sub subEstorno()
        Dim loctxtNfEnvio As String = ""
        Dim txtNfEnvio As String = ""
        Dim locRec2 As DAORecordset
        Dim locjaRecebida As Boolean
        Dim locRec As DAORecordset
        Dim locvlprojeto As Decimal
        Dim locinLancamentoNB As Integer
        Dim locHistorico As String = ""
        Dim locMensagem As String = ""
        Dim locIn As String
        Dim loctipoDebtoCred As Int16
        Dim loctpDebCred As Int16
        Dim _inTransfEntreModal As Boolean
        executandoEstorna = True
        ' Before the permission check, errors go to Err_Integridade; after it, to Err_estorno.
        On Error GoTo Err_Integridade
        If trgTransferencias.RowIndex = 0 Then
            supSMsgBox("Nenhuma Transferência de Almoxarifado foi selecionada.", vbExclamation)
            supVoltaCampo(trgTransferencias)
            executandoEstorna = False
            Exit Sub
        Else
            ' funCarregaTelaDadosEstorno gathers the reversal data; glbDtEstorno and
            ' glbJustificativaEstorno are read from here on.
            If funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) = False Then
                executandoEstorna = False
                Exit Sub
            End If
        End If
        ' A receipt from a year earlier than the reversal year is marked locjaRecebida. Its
        ' accounting then uses adjustment entries (eAcerto) instead of reversals.
        If Year(CDate(mskdtMovimento.Text)) < Year(CDate(glbDtEstorno)) Then
            locjaRecebida = True
        End If
        If Not funVerificaExclusaoTransferencia(locMaterial, locTranLocalFisico, mskcdAlmoxarifado.Text, CodigoAlmoxarifadoTransferencia, mskdtMovimento.Text, txtnrAutorizacao.Text, "do Recebimento da Transferência") Then
            executandoEstorna = False
            Exit Sub
        End If
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate6(glbDtEstorno))))
        ' The accounting entries below are produced only when integration is on and the two
        ' almoxarifados belong to different UG.
        _inTransfEntreModal = (funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), "") <> funProcuraUGAlmoxarifado(CodigoAlmoxarifadoTransferencia, ""))
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        'Verifica Permissão para estornar a Transferência
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then
            ' From here supVerificaErro decides: 1 resumes at the failing statement, 2 clears the
            ' form, anything else just leaves.
            On Error GoTo Err_estorno
            'validação plano de contas
            If Not funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, CDate(glbDtEstorno), CodigoAlmoxarifadoTransferencia, mskcdAlmoxarifado.Text, txtnrAutorizacao.Text, locMaterial, True, locjaRecebida) Then
            Else
                glbSQL = "SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then executandoEstorna = False : Exit Sub
                If locRec.EOF Then
                    supSMsgBox("Não existe almoxarifado para Transferência Futura.", vbExclamation)
                    locRec.Close()
                    executandoEstorna = False
                    Exit Sub
                End If
                loctpDebCred = locRec("cdAlmoxarifado").Value
                locRec.Close()
                supBeginTrans()
                If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then supRollback() : executandoEstorna = False : Exit Sub
                If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & loctpDebCred, glbPlataforma) Then supRollback() : executandoEstorna = False : Exit Sub

                If glfIntegradoCP Then
                    glfEngrenagemCM.InicializaLancamentos()
                End If
                ' The same column list is used for the INSERT and the SELECT, so the copied
                ' columns line up one to one.
                loctxtNfEnvio = funRetornaCamposTabela("MOVIMENTO")
                glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & loctxtNfEnvio & ") ("
                txtNfEnvio = txtNfEnvio & " SELECT " & loctxtNfEnvio
                txtNfEnvio = txtNfEnvio & " FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                txtNfEnvio = txtNfEnvio & " AND cdOperacao = " & 6
                ' Text values are wrapped in Chr(34) with the quotes doubled by supDuplicaAspas.
                txtNfEnvio = txtNfEnvio & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                txtNfEnvio = txtNfEnvio & " AND cdAlmoxarifadoOrigem = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & txtNfEnvio & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then
                    supRollback()
                Else
                    'Atualização da data de estorno para a data da transação
                    glbSQL = "UPDATE MOVIMENTOESTORNO "
                    ' The stamp is applied to every row of this receipt in MOVIMENTOESTORNO,
                    ' matched by destination, operation and document.
                    glbSQL = glbSQL & " SET dsJustificativaEstorno = " & Chr(34) & supDuplicaAspas(glbJustificativaEstorno) & Chr(34)
                    glbSQL = glbSQL & ", dtEstorno = " & supRetornaDataSQL(glbDtEstorno)
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdOperacao = " & 6
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then
                        supRollback()
                    Else
                        If glfIntegradoCP And _inTransfEntreModal Then
                            'Insere na NB o lançamento de estorno
                            txtNfEnvio = " SELECT " & loctxtNfEnvio & " FROM  movimento WHERE cdoperacao in (5, 6)" & _
                                     "    AND nrdocumento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34) & _
                                     "    AND cdalmoxarifadoorigem = " & CodigoAlmoxarifadoTransferencia
                            If Not supCreateRecordset(txtNfEnvio, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec2) Then
                                supRollback()
                                GoTo Err_Exit
                            End If
                            Do While Not locRec2.EOF
                                If locjaRecebida Then
                                    locvlprojeto = locRec2("vlCustoItem").Value
                                    ' The value is the contabilized average cost when nonzero,
                                    ' otherwise the average cost when nonzero, otherwise the item
                                    ' cost. The amount = value × qtdeTransferida at 2 decimals.
                                    ' Example: 2.5 × 4 gives 10.00.
                                    If locRec2("vlCustoMedioContabilizado").Value <> 0 Then locvlprojeto = locRec2("vlCustoMedioContabilizado").Value Else If locRec2("vlCustoMedio").Value <> 0 Then locvlprojeto = locRec2("vlCustoMedio").Value
                                    If locRec2("cdAlmoxarifado").Value = mskcdAlmoxarifado.Text Then
                                        loctipoDebtoCred = 6
                                    Else
                                        loctipoDebtoCred = 5
                                    End If
                                    locHistorico = "Recebimento de Transferência (" & If(loctipoDebtoCred = 6, "Entrada", "Saida") & ") - CM (Ajuste)" & vbCrLf & "Número do Documento: " & txtnrAutorizacao.Text
                                    glfEngrenagemCM.InsereLancamento(loctipoDebtoCred, locRec2("cdAlmoxarifado").Value, funProcuraClassificacaoMaterial(locRec2("cdMaterial").Value), Format6(locvlprojeto * CDec(locRec2("qtdeTransferida").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(locRec2("cdAlmoxarifado").Value, ""), locHistorico, "0", locRec2("nrLancamento").Value, 0, enumTipoExecucao_DLL.eAcerto, 1)
                                Else
                                    ' In the same-year case the types are the reverse of the
                                    ' adjustment case: rows of the destination get 5 and the
                                    ' others 6.
                                    If locRec2("cdAlmoxarifado").Value = mskcdAlmoxarifado.Text Then
                                        loctipoDebtoCred = 5
                                    Else
                                        loctipoDebtoCred = 6
                                    End If

                                    'contabiliza o "custo médio contabilizado", mas se a transferencia foi antes da
                                    'adequacao do cm ao cp (28/04/2006), contabiliza o custo médio do saldo
                                    locinLancamentoNB = glfEngrenagemCM.funProcuraNrLancamentoCP(If(IsNull(locRec2("nrLancamentoContabil")), 0, locRec2("nrLancamentoContabil").Value))
                                    ' When the original CP launch is found, a reversal entry that
                                    ' references it is posted at the contabilized cost. When it is
                                    ' not found, type plus 3 is posted as an adjustment at the
                                    ' average cost, or at the item cost when that is 0.
                                    If locinLancamentoNB <> 0 Then
                                        locHistorico = "Recebimento de Transferência (" & If(loctipoDebtoCred = 6, "Entrada", "Saida") & ") - CM (Estorno)" & vbCrLf & "Número do Documento: " & txtnrAutorizacao.Text
                                        glfEngrenagemCM.InsereLancamento(loctipoDebtoCred, locRec2("cdAlmoxarifado").Value, funProcuraClassificacaoMaterial(locRec2("cdMaterial").Value), Format6(locRec2("vlCustoMedioContabilizado").Value * CDec(locRec2("qtdeTransferida").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(locRec2("cdAlmoxarifado").Value, ""), locHistorico, "0", locRec2("nrLancamento").Value, locinLancamentoNB, enumTipoExecucao_DLL.eEstorno, 0)
                                    Else
                                        locHistorico = "Acerto de Inventário referente a Recebimento de Transferência de Almoxarifado (" & If(loctipoDebtoCred = 6, "Entrada", "Saida") & ") - CM (Estorno)" & vbCrLf & "Número do Documento: " & txtnrAutorizacao.Text
                                        glfEngrenagemCM.InsereLancamento(loctipoDebtoCred + 3, locRec2("cdAlmoxarifado").Value, funProcuraClassificacaoMaterial(locRec2("cdMaterial").Value), Format6(If(locRec2("vlCustoMedio").Value <> 0, locRec2("vlCustoMedio").Value, locRec2("vlCustoItem").Value) * CDec(locRec2("qtdeTransferida").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(locRec2("cdAlmoxarifado").Value, ""), locHistorico, "0", locRec2("nrLancamento").Value, 0, enumTipoExecucao_DLL.eAcerto, 0)
                                    End If
                                End If
                                ' Stores the launch number on the material, so
                                ' InsereLancamentosAcerto can use it after the recalculation.
                                subPreencheNumeroLancamentoMaterial(locMaterial, locRec2("cdMaterial").Value, locRec2("nrLancamento").Value)
                                locRec2.MoveNext()
                            Loop
                            locRec2.Close()
                        End If
                        locIn = ""
                        For intI As Int32 = 1 To UBound6(locMaterial, 1)
                            locIn = locIn & locMaterial(intI).cdMaterial & ", "
                        Next
                        locIn = Left(locIn, Len6(locIn) - 2)

                        If Not funBloqueioWith(mskcdAlmoxarifado.Text, locIn, False) Then
                            supRollback()
                        Else
                            ' Deletes the receipt movements and their location rows. A failure
                            ' rolls back and ends at Err_Exit.
                            If Not funExcluiTransferencia(locMaterial, locTranLocalFisico, mskcdAlmoxarifado.Text, CodigoAlmoxarifadoTransferencia, mskdtMovimento.Text, txtnrAutorizacao.Text) Then
                                supRollback()
                                GoTo Err_Exit
                            End If
                            'Exclui da tabela de TransferenciaFuturaRecebimento
                            glbSQL = "DELETE TransferenciaFuturaRecebimento"
                            glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                            glbSQL = glbSQL & " AND cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND nrTransfEnvio = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                            glbSQL = glbSQL & " AND nrTransfRecebimento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then
                                supRollback()
                            Else
                                If supLogAtualizacao(mdiPrincipal.mnuTransfere, "EXC MOVIMENTO TRANSFERENCIAFUTURARECEBIMENTO" & "-cdAlmoxarifadoOrigem:" & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem & ";cdAlmoxarifadoDestino:" & mskcdAlmoxarifado.Text & ";nrTransfEnvio:" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & ";nrTransfRecebimento:" & txtnrAutorizacao.Text & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) = False Then
                                    supRollback()
                                Else
                                    'Verifica se todo o conteúdo foi recebido
                                    Dim locRecebido As Boolean
                                    Dim locpendente As Decimal

                                    ' The same pending recount as the save. With this receipt's
                                    ' link already deleted, the send normally becomes pending (-1)
                                    ' again.
                                    locRecebido = False
                                    locpendente = 0
                                    For intI As Integer = 1 To UBound6(locMaterial, 1)
                                        locpendente = funQtdePendente(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, locTransferencias(trgTransferencias.RowIndex).nrTransferencia, CInt(locMaterial(intI).cdMaterial), "")
                                        If (CDec(locMaterial(intI).qtdeTransferida) - locpendente) <> 0 Then
                                            locRecebido = True
                                            Exit For
                                        End If
                                    Next

                                    glbSQL = "UPDATE TRANSFERENCIAFUTURAENVIO SET IDPENDENTE = " & If(locRecebido, -1, 0)
                                    glbSQL = glbSQL & " WHERE CDALMOXARIFADOORIGEM = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                                    glbSQL = glbSQL & " AND CDALMOXARIFADODESTINO = " & mskcdAlmoxarifado.Text
                                    glbSQL = glbSQL & " AND NRTRANSFENVIO = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Gravacao, glbPlataforma) Then
                                        supRollback()
                                        GoTo Err_Exit
                                    End If
                                    If supLogAtualizacao(mdiPrincipal.mnuTransfere, "ALT MOVIMENTO TRANSFERENCIAFUTURAENVIO ;cdAlmoxarifadoOrigem:" & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem & ";cdAlmoxarifadoDestino:" & mskcdAlmoxarifado.Text & ";nrTransfEnvio:" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & ";idPendente:" & If(locRecebido, -1, 0) & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) = False Then
                                        supRollback()
                                        GoTo Err_Exit
                                    End If
                                    'Recálculo do saldo com janela de progresso
                                    Dim locProgresso As clsProgresso
                                    locProgresso = subCriaJanelaProgresso()
                                    locProgresso.ValorMaximo = UBound6(locMaterial, 1)
                                    locProgresso.MostraJanela()

                                    'Recalculo Movimento do Almoxarifado de destino
                                    For intI As Int32 = 1 To UBound6(locMaterial, 1)
                                        ' The loop stops at the first material with an empty code.
                                        If locMaterial(intI).cdMaterial = "" Then
                                            Exit For
                                        End If
                                        ' Each material is recalculated first in the destination
                                        ' and then in the transfer almoxarifado, from the
                                        ' receipt's movement date. When integrated, adjustment
                                        ' entries are queued after each recalculation.
                                        If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterial(intI).cdMaterial, CDate6(mskdtMovimento.Text), locMensagem, glfIntegradoCP, "Estorno Recebimento Transferência") Then
                                            supRollback()
                                            locProgresso.EscondeJanela()
                                            If locMensagem <> "" Then
                                                supSMsgBox(locMensagem, vbExclamation)
                                                GoTo Err_Exit
                                            Else
                                                GoTo Err_Exit
                                            End If
                                        End If
                                        If glfIntegradoCP Then
                                            glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(intI).cdMaterial, locMaterial(intI).nrLancamento)
                                        End If
                                        'Recalculo Movimento do Almoxarifado de origem
                                        If Not funRecalculaMovimento(CodigoAlmoxarifadoTransferencia, locMaterial(intI).cdMaterial, CDate6(mskdtMovimento.Text), locMensagem, glfIntegradoCP, "Estorno Recebimento Transferência") Then
                                            supRollback()
                                            locProgresso.EscondeJanela()
                                            If locMensagem <> "" Then
                                                supSMsgBox(locMensagem, vbExclamation)
                                                GoTo Err_Exit
                                            Else
                                                GoTo Err_Exit
                                            End If
                                        End If
                                        If glfIntegradoCP Then
                                            glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(intI).cdMaterial, locMaterial(intI).nrLancamento)
                                        End If

                                        locProgresso.Valor = intI
                                    Next
                                    locProgresso.EscondeJanela()
                                    If glfIntegradoCP Then
                                        ' The engine connects for the reversal year and writes
                                        ' every queued entry. On failure it disconnects, rolls
                                        ' back and shows MsgRetorno; the commit follows only on
                                        ' success.
                                        glfEngrenagemCM.Conectar(CShort(Year(CDate6(glbDtEstorno))))
                                        If Not glfEngrenagemCM.GravaLancamentos(locMensagem, True, glbJustificativaEstorno, CDate(glbDtEstorno)) Then
                                            glfEngrenagemCM.Desconectar()
                                            supRollback()
                                            supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                                            GoTo Err_Exit
                                        End If
                                        glfEngrenagemCM.Desconectar()
                                    End If
                                    supCommitTrans()
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Else
            executandoEstorna = False
            Exit Sub

        End If
Err_Exit:
        ' Common end of the reversal, reached after success and after failures alike. It clears
        ' the form and resets the flag.
        DoEvents6()
        supLimpaForm(Form)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        executandoEstorna = False
        Exit Sub

Err_estorno:
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume re-runs the statement that raised the error.
                Resume
            Case 2
                DoEvents6()
                supLimpaForm(Form)
                executandoEstorna = False
                Exit Sub
            Case Else
                executandoEstorna = False
                Exit Sub
        End Select

Err_Integridade:
        ' Errors raised before the permission check only show the message, and the form is not
        ' cleared.
        supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        executandoEstorna = False
        Exit Sub
    End Sub

    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        ' Only the "Estorna" event is handled; every other event name is ignored.
        Select Case parEvento
            Case "Estorna"
                'Geração do estorno do recebimento da transferência
                subEstorno()

        End Select

    End Sub
    ''' <summary>
    ''' Called by the grid for each visible cell. Row indexes locMaterial directly, and column 6
    ''' uses the inverted mask, the same as the editable cell.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Int32, ByRef col As Int16, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col
                Case 1
                    Value = locMaterial(Row).cdMaterial
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = Format6(locMaterial(Row).qtdeTransferida, glbMascaraQtdeMaterial.Mascara, 0, 0)
                Case 5
                    Value = Format6(locMaterial(Row).qtdePendente, glbMascaraQtdeMaterial.Mascara, 0, 0)
                Case 6
                    Value = Format6(locMaterial(Row).qtdeReceber, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Invertida), 0, 0)
            End Select

        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    Public Sub trgMaterial_FetchToolTip(ByVal Row As Int32, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            ' Only materials with location control get the hint, because only those open a
            ' distribution window.
            If locMaterial(Row).inControleLocalFisico Then
                Value = "Clique para digitação de Locais Físicos"
            Else
                Value = ""
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Only column 6 is validated. An empty value is ignored, and a value above the pending
    ''' quantity is refused with the cursor sent to the start. A positive value opens the
    ''' distribution window for controlled materials; otherwise it updates the entry row. Zero also
    ''' updates the entry row, which acts only for materials without location control.
    ''' </summary>
    Public Sub trgMaterial_CellValidate(ByRef Row As Int32, ByRef col As Int16, ByRef Value As String, ByRef Cancel As Boolean)
        Try
            Select Case col
                Case 6
                    If Value = "" Then Exit Sub
                    If CDec(Value) > CDec(locMaterial(Row).qtdePendente) Then
                        supSMsgBox("Quantidade a receber não pode ser superior a quantidade transferida.", vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    Else
                        ' Both fields receive the same text. The save compares qtdeMaterial with
                        ' the recomputed pending quantity and uses qtdeReceber everywhere else.
                        locMaterial(Row).qtdeReceber = Value
                        locMaterial(Row).qtdeMaterial = Value
                    End If
                    If Value > 0 Then
                        If locMaterial(Row).inControleLocalFisico Or locMaterial(Row).inControleVencimento Then
                            subControleVencLocal()
                        Else
                            subAtualizaMovimentoLocalFisico(Row)
                            supVoltaCampo(Me.trgMaterial)
                        End If
                    Else
                        subAtualizaMovimentoLocalFisico(Row)
                    End If
            End Select
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
            Cancel = True

        End Try

    End Sub

    Public Sub trgTransferencias_ClickOnPoint(ByVal Row As Int32, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean)
        ' Only header clicks (row 0) act. Each column reloads the list sorted by that column, with
        ' year and number as tie-breakers.
        If Row > 0 Then Exit Sub
        Select Case col
            Case 1
                subFiltraTransferenciaPendente("cdAlmoxarifadoOrigem, dtAnoTransferencia, nrTransferencia")
            Case 2
                subFiltraTransferenciaPendente("dsAlmoxarifado, dtAnoTransferencia, nrTransferencia")
            Case 3
                subFiltraTransferenciaPendente("dtAnoTransferencia, nrTransferencia")
            Case 4
                subFiltraTransferenciaPendente("dtEmissao, dtAnoTransferencia, nrTransferencia")
        End Select

    End Sub

    ''' <summary>
    ''' Row indexes locTransferencias directly; columns 1 to 4 show origin code, origin name, send
    ''' number and emission date.
    ''' </summary>
    Public Sub trgTransferencias_Fetch(ByRef Row As Int32, ByRef col As Int16, ByRef Value As String) Handles trgTransferencias.Fetch
        Try
            Select Case col
                Case 1
                    Value = locTransferencias(Row).cdAlmoxarifadoOrigem
                Case 2
                    Value = locTransferencias(Row).dsAlmoxarifadoOrigem
                Case 3
                    Value = locTransferencias(Row).nrTransferencia
                Case 4
                    Value = locTransferencias(Row).dtEmissao
            End Select
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' When focus leaves the send grid with rows loaded, it warns if the movement date is earlier
    ''' than the send date and moves to the first material. This happens only while the grid is
    ''' enabled and Limpa or a reversal is not running. The save repeats the date check and blocks
    ''' there.
    ''' </summary>
    Public Sub trgTransferencias_Leave()

        Dim locRec As DAORecordset

        Try
            If UBound6(locTransferencias, 1) = 0 Then Exit Sub

            If trgTransferencias.Enabled Then
                If executandoLimpa Then Exit Sub
                If executandoEstorna Then Exit Sub

                glbSQL = "SELECT dtMovimento FROM Movimento "
                glbSQL = glbSQL & " WHERE cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                glbSQL = glbSQL & " And cdAlmoxarifadoDestino = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & " And nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub
                If Not locRec.EOF Then
                    If DateDiff6("d", Format6(locRec("dtMovimento").Value, "dd/mm/yyyy", 0, 0), mskdtMovimento.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                        supSMsgBox("A data de movimento de Recebimento da Transferência é menor que a data de movimento da Transferência de Envio.", vbExclamation)
                        supVoltaCampo(trgMaterial)
                    End If
                End If
                locRec.Close()

                trgMaterial.RowIndex = 1
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the materials of the selected send. It reads them from the origin's operation 5
    ''' movements, with pending = transferred minus already received. The observation, the lots and
    ''' the lot or location rows come next. When a receipt number is loaded, it shows the received
    ''' quantities read-only; otherwise it enables Grava. Row 0 empties everything.
    ''' </summary>
    Public Sub trgTransferencias_RowChange() Handles trgTransferencias.RowChange
        Dim locRec As DAORecordset
        Dim locrec2 As DAORecordset
        Dim locRecLocalDestino As DAORecordset
        Dim loctrgMaterial As New clsTransferenciaAlmoxarifado
        Try

            txtObservacao.Clear()

            If trgTransferencias.RowIndex Then

                glbSQL = "SELECT Movimento.qtdeTransferida, Produto.cdMaterial, Produto.inControleLocalFisico, Produto.daMaterial, "
                glbSQL = glbSQL & " UnidadeMedida.sgUnidadeMedida, Produto.inControleVencimento " & ",Movimento.id, Movimento.ID_TRANSFERENCIA_ALMOXARIFADO"
                glbSQL = glbSQL & " FROM Movimento, Produto, UnidadeMedida "
                glbSQL = glbSQL & " WHERE Produto.cdMaterial  = Movimento.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
                glbSQL = glbSQL & " AND nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                glbSQL = glbSQL & " AND cdOperacao = 5"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub

                If Not locRec.EOF Then
                    ' The observation object is initialised only from the first movement row, and
                    ' only when that row has a non-null transfer id.
                    If loctrgMaterial.EOF Then
                        If Not IsNull(locRec("ID_TRANSFERENCIA_ALMOXARIFADO")) Then
                            loctrgMaterial.Inicializa(CInt(locRec("ID_TRANSFERENCIA_ALMOXARIFADO").Value))
                        End If
                    End If
                End If

                Redim6(locMaterial, 0, 0)
                Do While Not locRec.EOF
                    RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                    locMaterial(UBound6(locMaterial, 1)).cdMaterial = locRec("cdMaterial").Value
                    locMaterial(UBound6(locMaterial, 1)).nmMaterial = locRec("daMaterial").Value
                    locMaterial(UBound6(locMaterial, 1)).NmUnidade = locRec("sgUnidadeMedida").Value
                    locMaterial(UBound6(locMaterial, 1)).qtdeTransferida = Format6(locRec("qtdeTransferida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Alinhada), 0, 0)
                    ' Pending = transferred minus received so far. Example: 10 transferred and 7
                    ' received give 3, the upper limit for the receive cell.
                    locMaterial(UBound6(locMaterial, 1)).qtdePendente = Format6((locRec("qtdeTransferida").Value - CDec(funQtdePendente(locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem, locTransferencias(trgTransferencias.RowIndex).nrTransferencia, locRec("cdMaterial").Value, ""))), glbMascaraQtdeMaterial.Mascara, 0, 0)
                    ' A new selection starts every material at 0 to receive.
                    locMaterial(UBound6(locMaterial, 1)).qtdeReceber = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Invertida), 0, 0)
                    locMaterial(UBound6(locMaterial, 1)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Invertida), 0, 0)
                    locMaterial(UBound6(locMaterial, 1)).inControleLocalFisico = locRec("inControleLocalFisico").Value
                    locMaterial(UBound6(locMaterial, 1)).inControleVencimento = locRec("inControleVencimento").Value

                    locRec.MoveNext()
                Loop
                locRec.Close()

                ReDim locMaterialVencimento(0)
                glbSQL = "SELECT MovimentoVencimento.*, MaterialVencimento.DATA_FABRICACAO "
                glbSQL = glbSQL & " FROM Movimento INNER JOIN MovimentoVencimento"
                glbSQL = glbSQL & "   ON Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
                glbSQL = glbSQL & "  AND Movimento.CDOPERACAO = MovimentoVencimento.CDOPERACAO"
                glbSQL = glbSQL & "  AND Movimento.CDMATERIAL = MovimentoVencimento.CDMATERIAL"
                glbSQL = glbSQL & "  AND Movimento.CDALMOXARIFADO = MovimentoVencimento.CDALMOXARIFADO"
                glbSQL = glbSQL & " LEFT Join MaterialVencimento on MaterialVencimento.cdAlmoxarifado = MOVIMENTO.cdAlmoxarifado "
                glbSQL = glbSQL & "                              and MaterialVencimento.cdMaterial = movimento.cdMaterial "
                glbSQL = glbSQL & "                              and MaterialVencimento.nrLote = MovimentoVencimento.nrLote "
                glbSQL = glbSQL & " WHERE Movimento.nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & " AND Movimento.cdOperacao = 6"
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifadoOrigem = " & locTransferencias(trgTransferencias.RowIndex).cdAlmoxarifadoOrigem
                ' Only lots with a positive quantity are listed, so the lot window offers nothing
                ' else.
                glbSQL = glbSQL & " and MovimentoVencimento.qtdeMovimentada > 0"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locrec2) Then Exit Sub
                Screen6.MousePointer = MousePointerConstants.vbHourglass
                Do While Not locrec2.EOF
                    ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = CodigoAlmoxarifadoTransferencia
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = locrec2("cdMaterial").Value
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = locrec2("dtValidade").Value
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtFabricacao = locrec2("DATA_FABRICACAO").Value
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = locrec2("nrLote").Value
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Invertida), 0, 0)
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).sldMaterial = Format6(locrec2("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                    locrec2.MoveNext()
                Loop
                locrec2.Close()
                Screen6.MousePointer = MousePointerConstants.vbDefault

                ' For a loaded receipt, location rows come from the receipt's own movements into
                ' the destination. For a new receipt, they come from the send's lot and location
                ' rows of products under location control.
                If Trim(txtnrAutorizacao.Text) <> "" Then
                    glbSQL = "select M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido, MLF.qtdeEntrada "
                    glbSQL = glbSQL & " from Movimento M "
                    glbSQL = glbSQL & " inner join MovimentoLocalFisico MLF on (MLF.cdAlmoxarifado = M.cdAlmoxarifado"
                    glbSQL = glbSQL & "                                     and MLF.cdMaterial = M.cdMaterial"
                    glbSQL = glbSQL & "                                     and MLF.nrLancamento = M.nrLancamento"
                    glbSQL = glbSQL & "                                     and MLF.dtMovimento = M.dtMovimento)"
                    glbSQL = glbSQL & " where M.cdAlmoxarifadoOrigem = " & CodigoAlmoxarifadoTransferencia
                    glbSQL = glbSQL & "   and M.cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & "   and M.nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                    glbSQL = glbSQL & "   and M.cdOperacao = 6"
                    glbSQL = glbSQL & " order by M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRecLocalDestino) Then
                        supVoltaCampo(txtnrAutorizacao)
                        Exit Sub
                    End If
                    ReDim locTranLocalFisico(0)
                    Do While Not locRecLocalDestino.EOF
                        ReDim Preserve locTranLocalFisico(UBound6(locTranLocalFisico, 1) + 1)
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = locRecLocalDestino("cdAlmoxarifado").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdMaterial = locRecLocalDestino("cdMaterial").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = locRecLocalDestino("cdLocalFisicoReduzido").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).qtdeMaterial = Format6(locRecLocalDestino("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        locRecLocalDestino.MoveNext()
                    Loop
                    locRecLocalDestino.Close()
                Else
                    ReDim locTranLocalFisico(0)
                    glbSQL = "SELECT MovimentoLoteLocal.* FROM MovimentoLoteLocal,Movimento, Produto"
                    glbSQL = glbSQL & " WHERE Movimento.nrDocumento = '" & locTransferencias(trgTransferencias.RowIndex).nrTransferencia & "'"
                    glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CodigoAlmoxarifadoTransferencia
                    glbSQL = glbSQL & " AND Movimento.cdOperacao = 6"
                    glbSQL = glbSQL & " AND Movimento.nrLancamento = MovimentoLoteLocal.nrLancamento"
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Produto.inControleLocalFisico = -1"
                    glbSQL = glbSQL & " and MovimentoLoteLocal.qtdeMovimentada > 0"
                    glbSQL = glbSQL & " ORDER BY MovimentoLoteLocal.cdMaterial, MovimentoLoteLocal.cdLocalFisicoReduzido"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locrec2) Then Exit Sub
                    Screen6.MousePointer = MousePointerConstants.vbHourglass
                    Do While Not locrec2.EOF
                        ReDim Preserve locTranLocalFisico(UBound6(locTranLocalFisico, 1) + 1)
                        ' Destination almoxarifado and location start at 0 until the lot window
                        ' assigns them. The save needs both to be nonzero.
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = 0
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoOrigem = CodigoAlmoxarifadoTransferencia
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = 0
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem = locrec2("cdLocalFisicoReduzido").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdMaterial = locrec2("cdMaterial").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).dtValidade = locrec2("dtValidade").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).lote = locrec2("nrLote").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).qtdeMaterial = Format6(locrec2("qtdeMovimentada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        locrec2.MoveNext()
                    Loop
                    locrec2.Close()
                End If
                Screen6.MousePointer = MousePointerConstants.vbDefault

                trgMaterial.Rows = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)

                If Not loctrgMaterial.EOF Then
                    txtObservacao.Text = loctrgMaterial.DS_OBSERVACAO_TRANSFERENCIA
                    loctrgMaterial = Nothing
                End If

                trgMaterial.RefreshColumn = 4
                ' The entry rows are cleared whenever the send changes, so locations typed for
                ' another send are not saved with this one.
                ReDim locMaterialLocalFisicoEntrada(0)
                ' Viewing an existing receipt: the receive column is relabelled, the grid is
                ' locked, and each material shows the quantity its operation 6 movement brought
                ' into the destination.
                If txtnrAutorizacao.Text <> "" Then
                    trgMaterial.Column(6).Header = "Quant.Recebida"
                    trgMaterial.Editable = False
                    Dim intJ As Int16
                    glbSQL = "SELECT CDOPERACAO, CDMATERIAL, QTDEENTRADA, SLDQUANTIDADE"
                    glbSQL = glbSQL & " FROM MOVIMENTO"
                    glbSQL = glbSQL & " WHERE NRDOCUMENTO = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                    glbSQL = glbSQL & " AND CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND CDOPERACAO = 6"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locrec2) Then Exit Sub
                    Do While Not locrec2.EOF
                        For intJ = 1 To UBound6(locMaterial, 1)
                            If Val(locMaterial(intJ).cdMaterial) = locrec2("cdMaterial").Value Then
                                locMaterial(intJ).qtdeReceber = Format6(locrec2("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                                locMaterial(intJ).qtdeMaterial = Format6(locrec2("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                                Exit For
                            End If
                        Next intJ
                        locrec2.MoveNext()
                    Loop
                    locrec2.Close()
                    trgMaterial.Refresh(0)

                End If

                ' Saving is offered only when no receipt number is loaded.
                If String.IsNullOrEmpty(txtnrAutorizacao.Text) Then
                    sbbButtonBar.Buttons.Item("Grava").Enabled = True
                End If
            Else
                ' Row 0 means no send is selected, so every array tied to the selection is emptied
                ' and the grid is cleared.
                Redim6(locMaterial, 0, 0)
                ReDim locMaterialVencimento(0)
                ReDim locTranLocalFisico(0)
                ReDim locMaterialLocalFisicoEntrada(0)
                trgMaterial.Rows = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrAutorizacao_ButtonClick()
        Try
            ' glbSQL is set before the lookup, limiting the list to receipts of the current
            ' destination.
            glbSQL = "SELECT * FROM TransferenciaFuturaRecebimento WHERE cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
            funConsultaTabela(61, "", False)
            If glbItemSelect <> "" Then
                txtnrAutorizacao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' With a number, loads that receipt: its dates, and its send as the only row in the list with
    ''' the send's emission date. It then enables Estorna and Imprime and disables Grava. Without a
    ''' number, a new receipt starts and focus goes to the movement date. Either way the field is
    ''' locked afterwards.
    ''' </summary>
    Public Sub txtnrAutorizacao_Leave()
        Dim locRec As DAORecordset

        Try
            If Not supValidaCampo(txtnrAutorizacao) Then Exit Sub

            If Trim(txtnrAutorizacao.Text) <> "" Then

                mskcdAlmoxarifadoOrigem.Enabled = False
                msknrTransf.Enabled = False

                glbSQL = "SELECT TransferenciaFuturaRecebimento.*, Almoxarifado.*, Movimento.dtEmissao, "
                glbSQL = glbSQL & " Movimento.dtMovimento, "
                glbSQL = glbSQL & " (SELECT TOP 1 dtEmissao FROM Movimento "
                glbSQL = glbSQL & " WHERE nrDocumento = TransferenciaFuturaRecebimento.nrTransfEnvio "
                glbSQL = glbSQL & " AND cdOperacao = 5 AND cdAlmoxarifado = TransferenciaFuturaRecebimento.cdAlmoxarifadoOrigem) AS dtEmissaoTransferencia"
                glbSQL = glbSQL & " FROM TransferenciaFuturaRecebimento, Almoxarifado, Movimento"
                glbSQL = glbSQL & " WHERE nrTransfRecebimento = " & Chr(34) & supDuplicaAspas(txtnrAutorizacao.Text) & Chr(34)
                glbSQL = glbSQL & " AND TransferenciaFuturaRecebimento.cdAlmoxarifadoDestino = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND TransferenciaFuturaRecebimento.cdAlmoxarifadoOrigem = Almoxarifado.cdAlmoxarifado"
                glbSQL = glbSQL & " AND Movimento.nrDocumento = TransferenciaFuturaRecebimento.nrTransfRecebimento "
                glbSQL = glbSQL & " AND Movimento.cdOperacao = 6"
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifadoOrigem = " & CodigoAlmoxarifadoTransferencia
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifadoDestino = TransferenciaFuturaRecebimento.cdAlmoxarifadoDestino"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoRecordSet.Leitura, glbPlataforma, locRec) Then Exit Sub
                If locRec.EOF Then
                    supSMsgBox("Recebimento não localizado.", vbExclamation)
                    supVoltaCampo(txtnrAutorizacao)
                    locRec.Close()
                    Exit Sub
                End If

                sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                mskdtEmissao.Text = locRec("dtEmissao").Value
                mskdtMovimento.Text = locRec("dtMovimento").Value
                mskdtEmissao.Enabled = False
                mskdtMovimento.Enabled = False


                ' A single-element list, so the grid's only row is index 1.
                ReDim locTransferencias(1)
                locTransferencias(UBound6(locTransferencias, 1)).cdAlmoxarifadoOrigem = locRec("cdAlmoxarifadoOrigem").Value
                locTransferencias(UBound6(locTransferencias, 1)).dsAlmoxarifadoOrigem = locRec("dsAlmoxarifado").Value
                locTransferencias(UBound6(locTransferencias, 1)).dtEmissao = locRec("dtEmissaoTransferencia").Value
                locTransferencias(UBound6(locTransferencias, 1)).nrTransferencia = locRec("NRTRANSFENVIO").Value
                trgTransferencias.Rows = 1

                trgTransferencias.Refresh(0)

                ' Only outside the desktop environment is row 1 selected here, which starts the
                ' row-change load of the materials.
                If Not supAmbienteDesktop() Then
                    trgTransferencias.RowIndex = 1
                End If

                sbbButtonBar.Buttons.Item("Estorna").Enabled = True
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                locRec.Close()
            Else
                ' Without a destination there is nothing to continue with, and the field stays
                ' editable.
                If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
                supVoltaCampo(mskdtMovimento)
            End If

            txtnrAutorizacao.Enabled = False

            ' An empty emission date defaults to the movement date.
            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch Err_Renamed As Exception
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try


    End Sub

    Public Sub trgMaterial_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Leaving the material grid sends focus to the button bar.
            supVoltaCampo(sbbButtonBar)
        Catch Err_Renamed As Exception

            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub

    Public Sub txtObservacao_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Shift+Tab from the observation goes back to the material grid on the first tab.
            If funPressionadoShiftTab() Then

                supVoltaCampoComSSTab(ocxTab, trgMaterial, 0)
            End If
        Catch Err_Renamed As Exception
            supSMsgBox(supRetornaErroTraduzido(Err.Number, True), vbCritical)
        End Try
    End Sub
End Class
