' Handles the field events of a works and services purchase-note screen. It validates the fiscal
' operation code, runs lookups for supplier, material, authorization and note numbers, loads a
' service invoice (NFS-e), and reacts to tab and grid row changes. Lookups pass their result
' through the global glbItemSelect: each handler copies it into its field, clears it and sends TAB
' to move on. The authorization handler checks the contractual instrument and either fills the
' order grid or registers the authorization, while the NFS-e handler fills the note fields from
' the NFSE table. The second tab uses locPedido to rebuild locMaterial and the material grid.
Option Strict Off
Option Explicit On

Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports [AS].ValidadorSefaz
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Collections
Imports VisualBasic6_Support

Partial Public Class clrNotaObras

    Inherits SUControlador

    'Guarda o PKID da Nota Fiscal selecionada na consulta de NFS-e
    'Armazena o Fornecedor retornado do mskcdFornecedor

    ' Nro.Inc.:125625 - Incluindo a variavel no escopo da classe,
    ' pois voltando a partir do evento de Unidade Medida CD_SERVICO. O objetivo é saber
    ' se esta tratando ou não uma movimentação por apuração de encargos.




    Private Function ValidaCdCFOP() As Boolean
        Dim snpCFOP As DAORecordset

        ' Starts as False so that every early Exit Function, including a failed recordset creation
        ' or an exception caught below, reports the code as invalid.
        ValidaCdCFOP = False

        Try
            ' An empty CFOP is accepted without any query; only a filled field is checked against
            ' OperacaoFiscal.
            If VB6Methods.Len6(mskcdCFOP.Text) > 0 Then
                ' Val turns the masked text into a number, so the code is compared numerically and
                ' non-numeric text becomes 0.
                glbSQL = "SELECT cdCFOP " & _
                "FROM OperacaoFiscal " & _
                "WHERE cdCFOP = " & Val(mskcdCFOP.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                TipoRecordset.ForwardOnly, glbPlataforma, snpCFOP) Then Exit Function

                ' No matching row means the operation does not exist: the recordset is closed, the
                ' user is warned and focus returns to the field before False is returned.
                If snpCFOP.EOF Then
                    snpCFOP.Close()
                    supSMsgBox("Operação não cadastrada.", vbExclamation)
                    supVoltaCampo(mskcdCFOP)
                    Exit Function
                End If

                snpCFOP.Close()
            End If

            ValidaCdCFOP = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub mskcdCFOP_Leave()
        Try
            ' The generic field validation runs first, and the database check runs only when it
            ' passes.
            If Not supValidaCampo(mskcdCFOP) Then Exit Sub

            If Not ValidaCdCFOP() Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    Public Sub mskcdFornecedor_ButtonClick()
        Try
            ' A new supplier object is created on each click, and its F2 lookup leaves the chosen
            ' code in glbItemSelect.
            glfFornecedor = New clsFornecedor()
            glfFornecedor.ConsultaF2(Me.Form)

            'Verifica se o usuário selecionou uma opção
            If glbItemSelect <> "" Then
                mskcdFornecedor.Text = glbItemSelect
                ' The global is cleared after copying so that a later handler does not reuse this
                ' selection.
                glbItemSelect = VB6VariantMethods.Null6
                ' TAB moves focus to the next field as if the user had typed the value and pressed
                ' TAB.
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskCdMaterial_ButtonClick()


        Try
            ' The material lookup is limited to works and services notes with purchase orders,
            ' using the current supplier text, the managing unit code and the orders already held
            ' in locPedido.
            clsNotaCompraService.ConsultaF2Material(Me.Form, enumTipoNotaCompra.ObraServico, 0, mskcdFornecedor.Text, enuTpInstrumentoContratual.Pedido, Me.glfCodigoUnidadeGestora, Me.locPedido)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch
            ExibeException(Nothing)
        End Try

    End Sub

    Public Sub mskNrAutorizacao_ButtonClick()

        Try

            ' The authorization year is required before the lookup can run.
            If Not supCampoPreenchido(mskAnoAutorizacao) Then
                Exit Sub
            End If

            ' When locPedido already holds an order with a number but the order field is empty,
            ' the order must be filled first, so the authorization field is cleared and focus goes
            ' to the order field.
            If Me.locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido)) And String.IsNullOrEmpty(txtnrPedido.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                mskNrAutorizacao.Clear()
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supVoltaCampo(txtnrPedido)
                Exit Sub
            End If

            ' The lookup returns the chosen authorization number directly; the year goes through
            ' Val and CShort, so non-numeric text becomes 0.
            mskNrAutorizacao.Text = funNotaNrAutorizacaoClickButton(0, Me.glfCodigoUnidadeGestora, Me.mskcdFornecedor.Text, Me.txtnrPedido.Text, enuTpInstrumentoContratual.Pedido, "CONSUMOPORUG", CShort(Val(mskAnoAutorizacao.Text)), -1)

        Catch
            ExibeException(Nothing)
        End Try

    End Sub

    Public Sub mskNrAutorizacao_Leave()
        Try

            ' The year is validated and required before the authorization number itself is
            ' validated.
            If Not supValidaCampo(mskAnoAutorizacao) Then Exit Sub
            If Not supCampoPreenchido(mskAnoAutorizacao) Then Exit Sub
            If Not supValidaCampo(mskNrAutorizacao) Then Exit Sub

            'Verifica se o usuário informou o Nr.Autorização
            If String.IsNullOrEmpty(mskNrAutorizacao.Text) Then
                ' An empty authorization is allowed, and focus jumps to txtnrEmpenho only when the
                ' user left the field with TAB.
                If funPressionadoTab() Then
                    supVoltaCampo(txtnrEmpenho)
                End If
                Exit Sub
            End If


            ' Each exit path below restores the default pointer, the catch block included.
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            ' Checks the contractual instrument from the year, authorization, supplier and
            ' movement date. The branch below depends on whether txtnrPedido is empty after this
            ' call.
            clsNotaCompraService.InstrumentoContratualEhValido(Me.glfCodigoUnidadeGestora, Nothing, txtnrPedido, mskAnoAutorizacao, enuTpInstrumentoContratual.Pedido, mskNrAutorizacao, mskcdFornecedor.Text, mskcdFornecedor.Description, mskdtMovimento.Text, enumTipoNotaCompra.ObraServico, False, Me.locPedido)

            ' Instrumento contratual não informado, então carrega o grid da guia Aplicação
            If String.IsNullOrEmpty(txtnrPedido.Text) Then

                ' Inicializa o grid para o carregamento
                ConfiguraGridInstrumentoContratual()

                ' The grid is sized to the number of orders in locPedido and redrawn from row 0.
                trgPedido.Rows = Me.locPedido.Count
                trgPedido.Refresh(0)

                ' With the grid loaded, the order field is locked and glfEntradaNota is set. The
                ' authorization is then cleared and keeps focus so another one can be entered.
                txtnrPedido.Enabled = False

                glfEntradaNota = True

                mskNrAutorizacao.Clear()

                Screen6.MousePointer = MousePointerConstants.vbDefault
                locIncluiMaterialFornecedor = -1
                supVoltaCampo(mskNrAutorizacao)
                Exit Sub
            End If

            ' CInt throws on non-numeric text, and that lands in the catch block, which resets the
            ' pointer.
            Dim nrAutorizacao As Integer = CInt(mskNrAutorizacao.Text)

            Dim nrAutorizacaoFiscal As Integer = 0
            Dim nrPedido As String = txtnrPedido.Text
            ' Under Option Strict Off the text is converted implicitly, so a non-numeric supplier
            ' also ends in the catch block.
            Dim cdFornecedor As Integer = mskcdFornecedor.Text
            Dim instrumento As List(Of clsPedido) = Me.locPedido
            Dim nrNota As String = msknrNota.Text
            Dim nrSerie As String = txtnrSerie.Text
            Dim anoAutorizacao As Short = VB6SpecialMethods.ByVal6(mskAnoAutorizacao.Text)

            ' If the authorization is rejected, focus returns to the authorization field and the
            ' pointer is reset.
            If Not funNotaNrAutorizacaoLostFocus(nrAutorizacao, _
                                                 nrAutorizacaoFiscal, _
                                                 nrPedido, _
                                                 cdFornecedor, _
                                                 instrumento, _
                                                 nrNota, _
                                                 nrSerie, _
                                                 anoAutorizacao, _
                                                 enuTpInstrumentoContratual.Pedido, _
                                                 mskdtMovimento.Text, _
                                                 enumTipoNotaCompra.ObraServico) Then
                supVoltaCampo(mskNrAutorizacao)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' On success the authorization and order fields are cleared and the grid redrawn, so
            ' the next pair can be entered starting again at the order field.
            locIncluiMaterialFornecedor = -1

            mskNrAutorizacao.Clear()
            txtnrPedido.Clear()
            trgPedido.Refresh(0)


            Screen6.MousePointer = MousePointerConstants.vbDefault
            supVoltaCampo(txtnrPedido)


        Catch
            Screen6.MousePointer = MousePointerConstants.vbDefault
            ExibeException(Nothing)
        End Try
    End Sub

    Public Sub mskNrNFSe_ButtonClick()
        'Criado NFSe para deixar somente notas de servico vincular

        Try

            ' A supplier is required because the NFS-e list is filtered by that supplier.
            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            ' Lists normal-status NFS-e of this supplier whose file situation is either sent or
            ' criticized. The two enum values are joined into one comma-separated list.
            glbSQL = fugRetornaSQLConsultaNFSE(enumStatusNFSe.Normal, CInt(Val(mskcdFornecedor.Text)), enumSituacaoArquivoNF.EnviadoSefaz & "," & enumSituacaoArquivoNF.Critica)

            ' The choice made in this table lookup is read from glbItemSelect just below.
            funConsultaTabela(84, "", False)

            If glbItemSelect <> "" Then
                mskNrNFSe.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrNFSe_Leave()
        'Recuperar dados da NFSE

        Const cINADMITIDO = 9 '01-XSD: Criticas de NFS-e inadmitidas;
        Dim snpNFSe As DAORecordset
        Dim snpCriticas As DAORecordset
        Dim mensagem As String = ""
        Dim snpDescarte As DAORecordset
        Try
            If Not supValidaCampo(mskNrNFSe) Then
                Exit Sub
            End If


            ' The stored NFS-e key is reset before anything else, so an empty, missing or rejected
            ' invoice leaves it at 0. Only mskNrNFSe_Leave_RepassaDadosNFSE sets it.
            glfPKID_NFSE = 0

            ' An empty field disables itself and nothing is linked.
            If String.IsNullOrEmpty(mskNrNFSe.Text) Then
                mskNrNFSe.Enabled = False
                Exit Sub
            End If
            mensagem = ""
            glbSQL = "SELECT * FROM NFSE "
            ' Double quotes inside the typed number are doubled so the value stays a single string
            ' literal in the SQL.
            glbsql = glbsql & " WHERE NR_NFSE = """ & Replace(mskNrNFSe.Text, """", """""") & """"
            If Not supCreateRecordset(glbsql, 0, glbdatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbplataforma, snpNFSe) Then
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If

            'Se registro não for encontrado
            If snpNFSe.EOF Then
                supSMsgBox("NFS-e não encontrada", vbExclamation)
                snpNFSe.Close()
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If
            ' Substitution and cancellation types are rejected below with a message. A type value
            ' matching no case falls through, so the recordset is closed and the field disabled
            ' without loading data.
            Select Case snpNFSe("FK_NFSE_TIPO").Value

                'NFSE Inicial
                Case enumTipoNFSe.Inicial
                    ' For an initial NFS-e the file situation decides the outcome. Sent loads the
                    ' data and locks the issue date. Criticized loads only when no blocking
                    ' criticism exists, discarded shows the discard details, and confirmed loads
                    ' the data.
                    Select Case snpNFSe("FK_NFE_NFSE_SITUACAO").Value
                        Case enumSituacaoArquivoNF.EnviadoSefaz

                            'Carrega os dados da NFSE
                            mskNrNFSe_Leave_RepassaDadosNFSE(snpNFSe)
                            'Desabilita o campo dt.Emissao
                            mskdtEmissao.Enabled = False

                        Case enumSituacaoArquivoNF.Critica
                            'Se a NFSE de Servico estiver com critica nao pode vincular
                            glbSQL = "Select NFE_NFSE_CRITICA_PROCESSAMENTO.DS_CRITICA"
                            glbsql = glbsql & vbCr & " From NFSE "
                            glbsql = glbsql & vbCr & "   INNER JOIN NFSE_CRITICA on NFSE_CRITICA.FK_NFSE = NFSE.PKID"
                            glbsql = glbsql & vbCr & "   INNER JOIN NFE_NFSE_CRITICA_PROCESSAMENTO ON NFE_NFSE_CRITICA_PROCESSAMENTO.PKID = NFSE_CRITICA.FK_NFE_NFSE_CRITICA_PROCESSAMENTO"
                            glbSQL = glbSQL & vbCr & " Where NFSE.NR_NFSE =""" & Replace(mskNrNFSe.Text, """", """""") & """ AND "
                            ' Criticisms of type cINADMITIDO are left out, so an NFS-e whose only
                            ' criticisms are of that type can still be linked.
                            glbsql = glbsql & vbCr & "   NFSE_CRITICA.FK_NFE_NFSE_CRITICA_PROCESSAMENTO <> " & cINADMITIDO
                            If Not supCreateRecordset(glbsql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpCriticas) Then
                                snpNFSe.Close()
                                supVoltaCampo(mskNrNFSe)
                                Exit Sub
                            End If

                            If snpCriticas.EOF Then
                                'Se nao tem criticas de processamento
                                mskNrNFSe_Leave_RepassaDadosNFSE(snpNFSe)
                            Else
                                'Se ha critica de processamento
                                mensagem = "A NFS-e selecionada possui a(s) seguinte(s) criticas:" & vbCr
                                ' Each criticism is appended on its own line. For example, two
                                ' rows give the header line, two criticism lines and the closing
                                ' sentence.
                                snpCriticas.MoveFirst()
                                While Not snpCriticas.EOF
                                    mensagem = mensagem & snpCriticas("DS_CRITICA").Value & "." & Chr(13)
                                    snpCriticas.MoveNext()
                                End While
                                snpCriticas.Close()
                                mensagem = mensagem & "Não será possível sua vinculação."
                                supSMsgBox(mensagem, vbExclamation)
                                snpNFSe.Close()
                                supVoltaCampo(mskNrNFSe)
                                Exit Sub
                            End If
                            snpCriticas.Close()
                        Case enumSituacaoArquivoNF.Descartado
                            'verifica se a nota esta descartada
                            glbSQL = "Select MOTIVO.dsMotivo, Usuario.CdUsuario, Usuario.NmUsuario"
                            glbsql = glbsql & " From NFSE"
                            glbsql = glbsql & " inner join MOTIVO on MOTIVO.cdMotivo = NFSE.CD_MOTIVO_DESCARTE"
                            glbSQL = glbSQL & " inner join Usuario on Usuario.CdUsuario = NFSE.CD_USUARIO_DESCARTE"
                            glbSQL = glbSQL & " Where NFSE.NR_NFSE =""" & Replace(mskNrNFSe.Text, """", """""") & """"
                            If Not supCreateRecordset(glbsql, 0, glbdatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbplataforma, snpDescarte) Then
                                snpNFSe.Close()
                                supVoltaCampo(mskNrNFSe)
                                Exit Sub
                            End If

                            ' When the join finds a reason and a user, the details are shown and
                            ' the method returns without disabling the field or moving focus. With
                            ' no joined row, execution continues and the field is disabled without
                            ' loading any data.
                            If Not snpDescarte.EOF Then
                                ' The discard date comes from the NFSE row, while the reason and
                                ' user come from the joined query.
                                mensagem = "A NFS-e selecionada foi descartada na Data " & snpNFSe("DT_DESCARTE").Value & "." & Chr(13)
                                mensagem = mensagem & "Motivo :  " & snpDescarte("dsMotivo").Value & Chr(13)
                                mensagem = mensagem & "Usuário:  " & snpDescarte("cdUsuario").Value & " - " & snpDescarte("nmUsuario").Value
                                supSMsgBox(mensagem, vbExclamation)
                                snpDescarte.Close()
                                snpNFSe.Close()
                                Exit Sub
                            Else
                                snpDescarte.Close()
                            End If

                        Case enumSituacaoArquivoNF.Confirmado
                            'Carrega os dados da NFSE
                            mskNrNFSe_Leave_RepassaDadosNFSE(snpNFSe)
                    End Select

                    'NFSE Substituição
                Case enumTipoNFSe.Substituicao
                    supSMsgBox("A NFS-e selecionada é uma NFS-e de Substituição, não será possível sua vinculação com uma Nota de Compra. Somente é permitida a vinculação de NFS-e Inicial.", vbExclamation)
                    snpNFSe.Close()
                    supVoltaCampo(mskNrNFSe)
                    Exit Sub

                    'NFSE cancelamento
                Case enumTipoNFSe.Cancelamento
                    supSMsgBox("A NFS-e selecionada é uma NFS-e de Cancelamento, não será possível sua vinculação com uma Nota de Compra. Somente é permitida a vinculação de NFS-e Inicial.", vbExclamation)
                    snpNFSe.Close()
                    supVoltaCampo(mskNrNFSe)
                    Exit Sub
            End Select

            ' Reached after a load or an unmatched case, and the field is then disabled so the
            ' linked number cannot be edited.
            snpNFSe.Close()

            'Desabilita o campo NFSE
            mskNrNFSe.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Copies supplier, RPS number, RPS series and issue date from the current NFS-e row, fills the
    ''' movement date and stores the row key in glfPKID_NFSE.
    ''' </summary>
    Private Sub mskNrNFSe_Leave_RepassaDadosNFSE(ByRef snpNFSe As DAORecordset)
        mskcdFornecedor.Text = snpNFSe("CD_FORNECEDOR_PRESTADOR").Value
        msknrNota.Text = snpNFSe("NR_RPS").Value
        txtnrSerie.Text = snpNFSe("SERIE_RPS").Value
        mskdtEmissao.Text = snpNFSe("DT_EMISSAO").Value
        mskdtMovimento.Text = funProcuraDtMovimento(0)
        glfPKID_NFSE = snpNFSe("PKID").Value
        'Pula o campo cd.Fornecedor
        SendKeys("{TAB}", False)
        'Pula o campo Dt.Emissao
        SendKeys("{TAB}", False)
        'Pula o campo Dt.Movimento
        SendKeys("{TAB}", False)
        ' The TAB keystrokes skip supplier, issue date and movement date. A fourth TAB, sent only
        ' when the CFOP field is visible, also skips the note number.
        If mskcdCFOP.Visible Then
            'Se CFOP estiver habilitado pula a campo Nr.Nota
            SendKeys("{TAB}", False)
        End If
    End Sub

    Public Sub msknrNota_ButtonClick()

        Try
            'Verifica se o campo cd.Fornecedor foi preenchido

            If Trim(mskcdFornecedor.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdFornecedor)
                Exit Sub
            End If

            ' The generic lookup is configured entirely through globals: title, field list, column
            ' headers, column widths and the two returned fields.
            glbTituloConsulta = "Nota de Compra - Obras e Serviços"
            glbNomeTabela = ""
            glbCampo = "nrNota nrSerie dtEmissao vlTotalNota "
            glbNomeColunas = "[Nota] [Serie] [Data de Emissão] [Valor Total] "
            glbTamanhoColunas = "16 10 15 15 "
            glbRetorno = "nrNota nrSerie"
            glbSQL = " select nrNota, nrSerie, dtEmissao, vlTotalNota from NOTAFISCAL"
            ' Only notes of this supplier with cdAlmoxarifado 0 and inAplicacao 'O' are listed.
            glbSQL = glbSQL & " where cdFornecedor = " & Val(mskcdFornecedor.Text)
            glbSQL = glbSQL & " and cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " and inAplicacao = 'O' "

            sugConsultaTabelaAS(Me.Form, Nothing, 8000.0F, Nothing, "", "", "nrNota", False, "", False)

            ' Focus goes back to the note field before the result is copied, so the TABs below
            ' move on from there.
            supVoltaCampo(msknrNota)

            If glbItemSelect <> "" Then
                ' Two calls fill the note number and then the series, matching the two names
                ' listed in glbRetorno.
                msknrNota.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)
                txtnrSerie.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub msknrNota_KeyPress(ByRef KeyAscii As Short)

        Try
            'Verifica a tecla apertada

            If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> vbKeyBack Then
                ' KeyAscii is ByRef, so zeroing it cancels the key. Typing 'A' (65) is dropped,
                ' while '5' (53) and backspace pass.
                KeyAscii = 0
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub tabAbas_Click()
        Try
            ' Tab 0 focuses chkCarregaItens when the tab control is enabled, and tab 2 focuses the
            ' product total.
            Select Case tabAbas.Tab
                Case Is = 0
                    If tabAbas.Enabled Then
                        supVoltaCampo(chkCarregaItens)
                    End If
                Case Is = 1
                    VB6Methods.DoEvents6()

                    ' With the LC integration on, any order that has a number but authorization 0
                    ' stops the tab's processing and sends focus to the authorization field.
                    If glbSistema.IntegracaoLC.Integrado Then
                        If Me.locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido) And x.nrAutorizacao = 0) Then
                            clsMsg.Exclamacao("Ordem de Execução de Serviço não informado.")
                            supVoltaCampo(Me.mskNrAutorizacao)
                            Exit Sub
                        End If
                    End If

                    'Consultar data de Base de Contrato
                    If glbSistema.IntegracaoLC.Integrado Then
                        ' The base-date check runs only when both the year and the authorization
                        ' are positive.
                        If Val(mskAnoAutorizacao.Text) > 0 And _
                           Val(mskNrAutorizacao.Text) > 0 Then

                            'Consulta a data de Instrumento Contratual
                            Dim dataBase = modLCCM.funRetornaDataInstrumentoContratual(CShort(mskAnoAutorizacao.Text), _
                                                                                       CInt(mskNrAutorizacao.Text), enuTpInstrumentoContratual.Pedido, _
                                                                                       glfCodigoUnidadeGestora, CInt(Me.mskcdFornecedor.Text))

                            'Verifica se já há como consultar a data da Data de Base
                            If VB6Methods.Len6(Trim(dataBase)) > 0 Then
                                'Verifica se a data do movimento é menor da Data Base
                                'do Instrumento Contratual
                                If VB6VariantMethods.DateDiff6("d", dataBase, Me.mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                    ' DateDiff counts days from the base date to the movement
                                    ' date. A movement two days before the base date gives -2, so
                                    ' the method returns silently without loading items or moving
                                    ' focus.
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    ' Verifica se foi solicitado carregamento da Guia Material
                    If chkCarregaItens.Value Then
                        ' Verifica se tem dados para transferir os itens do Emp para o Mat
                        If Me.locPedido.Count Then
                            ' Verifica se o usuário quer substituir os itens do Mat com os do Emp
                            If Not clsNotaCompraService.ConfirmaSubstituirItensGuiaMaterial(txtnrEmpenho, locMaterial, glfQuestionaMaterial) Then
                                Exit Sub
                            End If

                            '' Método que carrega os itens da Guia Material com os do Empenho
                            locMaterial = clsNotaCompraService.CarregaItens(Me.locPedido, Me.locEmpenhoMaterial)

                            '' Atualiza as propriedades do grid com os dados do empenho
                            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                            trgMaterial.Refresh(0)

                            ' Atualiza o total de produtos e serviços
                            subRecalculaTotalProduto()

                        End If

                    End If

                    supVoltaCampo(txtnrEmpenho)

                Case Is = 2
                    supVoltaCampo(txtvlTotalProduto)
            End Select

        Catch

            ExibeException(Nothing)

        End Try

    End Sub

    Private Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Try
            ' A RowIndex of 0 counts as False, so row 0 is skipped.
            If trgMaterial.RowIndex Then
                ' The help button on column 5 is shown only when more than one order in locPedido
                ' has this row's material code. A code that fails to parse is treated as 0.
                trgMaterial.Column(5).HelpButton = Me.locPedido.FindAll(Function(x) x.cdMaterial = TryParseInteger(locMaterial(trgMaterial.RowIndex).cdMaterial, 0)).Count > 1
                trgMaterial.RefreshColumn = 5 ' Para forçar a atualização da coluna quando sair da linha
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
