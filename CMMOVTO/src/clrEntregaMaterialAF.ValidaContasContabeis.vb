' Validates, before a delivery or its reversal is saved, that the ledger accounts its accounting
' postings would use are valid. funValidaContasLancamentoContabil does this only when
' glfIntegradoCP is set. It builds one trial posting per material, using the warehouse from
' mskcdAlmoxarifado, the UG found for that warehouse, and the material's classification as the
' account. For reversals it first calls funVerificaEntregaContabilizada, which counts movement
' rows that already carry an accounting entry number. The shared engine glfEngrenagemCM must be
' used in this order: reset, filled, connected for the movement's year, then validated.
#Region " Option(s) "

Option Explicit On

#End Region

#Region " Import(s) "

Imports [AS].Comum

Imports CM.Comum

Imports SULibrary
Imports SUControls

Imports VBLibrary

#End Region

Partial Public Class clrEntregaMaterialAF : Inherits SUControlador


#Region " Controlador / Engrenagem "
    ''' <summary>
    ''' Accounting engine shared by the class. Its pending postings are reset at the start of each
    ''' validation, so postings from an earlier call are not checked again.
    ''' </summary>
    Dim glfEngrenagemCM As New Global.CM.Comum.clsEngrenagemCM


    Dim glfHistorico As String = ""
    ''' <summary>
    ''' Passed to funProcuraUGAlmoxarifado to receive the message it produces while looking up the
    ''' UG.
    ''' </summary>
    Dim glfMensagem As String = ""

    ''' <summary>
    ''' Returns True when the system is not integrated or when the engine accepts every account.
    ''' Returns False after showing the engine's message when validation fails, or after showing a
    ''' translated error when an exception occurs. parMaterial is read from index 1, so element 0 is
    ''' never posted.
    ''' </summary>
    Private Function funValidaContasLancamentoContabil(ByRef parMaterial() As typMaterialRequisicao, _
                                                       pardtMovimento As Date, _
                                                       parEstorno As Boolean, _
                                                       parMovimentoDeAnoAnterior As Boolean) As Boolean

        Dim lngUG As Integer
        Dim lngCDCONTA As String = ""
        Dim intCONTA As Integer

        Dim blnEntregaContabilizada As Boolean = False

        ' Starting at False means both the early Exit Function and the Catch block leave the
        ' result False.
        funValidaContasLancamentoContabil = False

        Try

            If glfIntegradoCP Then

                glfEngrenagemCM.InicializaLancamentos()

                lngUG = funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem)

                ' O movimento de devolução pode ser de requisição contabilizada ou não.
                If parEstorno = True Then
                    ' Only reversals need this check, and it looks for delivery-reversal
                    ' operations on the current requisition and receipt.
                    blnEntregaContabilizada = funVerificaEntregaContabilizada(CShort(mskcdAlmoxarifado.Text), _
                                                                              txtnrRequisicao.Text, _
                                                                              txtnrRecibo.Text, _
                                                                              Enum_TipoOperacao.EstornoEntrega)
                End If


                ' If the array's upper bound is 0, no posting is added, yet the engine is still
                ' connected and asked to validate.
                For intCONTA = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)

                    ' The account code for each posting is the material's classification.
                    lngCDCONTA = funProcuraClassificacaoMaterial(CInt(parMaterial(intCONTA).cdMaterial))

                    If parEstorno = False Then

                        ' A plain delivery posts the entry event. The amount is a fixed 0.01
                        ' whatever the material's quantity or price.
                        glfEngrenagemCM.InsereLancamento(enumCM_EventoContabilEntrada, _
                                                         CShort(mskcdAlmoxarifado.Text), _
                                                         lngCDCONTA, _
                                                         0.01, _
                                                         pardtMovimento, _
                                                         lngUG, _
                                                         "", _
                                                         "0", _
                                                         -1, _
                                                         0, _
                                                         enumTipoExecucao_DLL.tpexec_Nenhum, _
                                                         0)

                    Else

                        ' A reversal of a prior-year movement posts the entry event flagged for
                        ' the previous year, and this branch is chosen before the contabilized
                        ' check is consulted.
                        If parMovimentoDeAnoAnterior = True Then

                            glfEngrenagemCM.InsereLancamento(enumCM_EventoContabilEntrada, _
                                                         CShort(mskcdAlmoxarifado.Text), _
                                                         lngCDCONTA, _
                                                         0.01, _
                                                         pardtMovimento, _
                                                         lngUG, _
                                                         "", _
                                                         "0", _
                                                         -1, _
                                                         0, _
                                                         enumTipoExecucao_DLL.tpexec_Nenhum, _
                                                         enumCtExtAno_DLL.tbCtExtA_MovimentoAnoAnterior)

                        ElseIf blnEntregaContabilizada = False Then

                            ' An unposted current-year reversal posts the reversal-of-entry event.
                            ' Example: parEstorno True, parMovimentoDeAnoAnterior False and
                            ' blnEntregaContabilizada True add nothing here, so only the
                            ' future-balance postings below can apply to that material.
                            glfEngrenagemCM.InsereLancamento(enumCM_EventoContabilEstornoEntrada, _
                                                         CShort(mskcdAlmoxarifado.Text), _
                                                         lngCDCONTA, _
                                                         0.01, _
                                                         pardtMovimento, _
                                                         lngUG, _
                                                         "", _
                                                         "0", _
                                                         -1, _
                                                         0, _
                                                         enumTipoExecucao_DLL.tpexec_Nenhum, _
                                                         0)

                        End If

                    End If


                    'Verifica se o item possui valor no saldo futuro
                    If glbDtAnterior And funPossuiMovimentosFuturosMaterial(CShort(mskcdAlmoxarifado.Text), CInt(parMaterial(intCONTA).cdMaterial), pardtMovimento) Then

                        ' This applies whatever the value of parEstorno. VB's And does not
                        ' short-circuit, so funPossuiMovimentosFuturosMaterial is called for every
                        ' material even when glbDtAnterior is False. When both conditions hold,
                        ' two reversal postings are added for the same account.
                        glfEngrenagemCM.InsereLancamento(enumCM_EventoContabilReversaoEntradaSaldoFuturo, _
                                                         CShort(mskcdAlmoxarifado.Text), _
                                                         lngCDCONTA, _
                                                         0.01, _
                                                         pardtMovimento, _
                                                         lngUG, _
                                                         "", _
                                                         "0", _
                                                         -1, _
                                                         0, _
                                                         enumTipoExecucao_DLL.tpexec_Nenhum, _
                                                         0)

                        ' This is the second posting of the pair, reversing the stock write-off
                        ' against the future balance.
                        glfEngrenagemCM.InsereLancamento(enumCM_EventoContabilReversaoBaixaEstoqueSaldoFuturo, _
                                                         CShort(mskcdAlmoxarifado.Text), _
                                                         lngCDCONTA, _
                                                         0.01, _
                                                         pardtMovimento, _
                                                         lngUG, _
                                                         "", _
                                                         "0", _
                                                         -1, _
                                                         0, _
                                                         enumTipoExecucao_DLL.tpexec_Nenhum, _
                                                         0)

                    End If 'If glbDtAnterior And funPossuiMovimentosFuturosMaterial(...) Then

                Next

                ' The engine connects to the accounting year of the movement date, converted to
                ' Short. Example: a movement on any day of a year Y connects to year Y.
                glfEngrenagemCM.Conectar(CType(DateAndTime.Year(pardtMovimento), Short))

                ' On failure the engine is disconnected before its message is shown. On success
                ' the connection is not closed in this method.
                If glfEngrenagemCM.ValidaContasLancamentos = False Then
                    glfEngrenagemCM.Desconectar()

                    supSMsgBox(glfEngrenagemCM.MsgRetorno, MsgBoxStyle.Exclamation)

                    Exit Function

                End If

            End If 'If glfIntegradoCP Then

            ' This is also reached directly when glfIntegradoCP is False, so non-integrated
            ' systems always pass.
            funValidaContasLancamentoContabil = True

        Catch ex As Exception
            ' The error text comes from VB's Err object, not from ex.
            supSMsgBox(supRetornaErroTraduzido(Err, True), eMsgCritical)
        End Try

    End Function


    ''' <summary>
    ''' Returns True only when the query succeeds and finds at least one matching row. An empty
    ''' document number returns False without querying.
    ''' </summary>
    Public Function funVerificaEntregaContabilizada(parcdAlmoxarifado As Short, _
                                                    parNrDocumento As String, _
                                                    parnrRecibo As String, _
                                                    parOperacao As Enum_TipoOperacao) As Boolean

        'Descrição: Verifica se uma determinada movimentação possui lançamentos contabéis.
        'Parametros: parcdAlmoxarifado - Código do almoxarifado
        '            parNrDocumento - Número do documento
        '            parnrRecibo - Número do recibo
        '            parOperacao - Tipo de Documento (Requisição ou Entrega)
        'Observação: /Não/


        Dim udtSQL As String
        Dim rs As DAORecordset

        funVerificaEntregaContabilizada = False

        'Verifica se o código do documento é válido.
        'Campos que identificam uma movimentação.
        If parNrDocumento <> "" Then

            ' Text values are enclosed in double quotes, with any embedded double quote doubled.
            ' For example, 12"A becomes "12""A". A row counts only if its accounting entry number
            ' is non-null and greater than zero.
            udtSQL = "SELECT COUNT(nrLancamento) as nrQuantidade " & _
                     " FROM MOVIMENTO " & _
                     " WHERE cdAlmoxarifado = " & CStr(parcdAlmoxarifado) & _
                     "   AND nrRequisicao  = " & """" & Replace(parNrDocumento, """", """""") & """" & _
                     "   AND nrRecibo = " & """" & Replace(parnrRecibo, """", """""") & """" & _
                     "   AND nrLancamentoContabil IS NOT NULL " & _
                     "   AND nrLancamentoContabil > 0 " & _
                     "   AND cdOperacao = " & CStr(parOperacao)


            'Executa a operação SQL. Retornando erro 0
            If supCreateRecordset(udtSQL, eSelect, glbDatabase, glbDataBaseODBC, eForwardOnly, glbPlataforma, rs) Then

                'Caso o RECORDSET não esteja vazio.
                If rs.EOF = False Then

                    ' COUNT returns a single row, so the EOF test guards only against an
                    ' unexpected empty result.
                    funVerificaEntregaContabilizada = rs.Fields("nrQuantidade").Value > 0

                End If 'Tamanho do RECORD é maior que ZERO

                ' The recordset is closed only when supCreateRecordset succeeded. When it fails,
                ' the function returns False.
                rs.Close()

            End If 'Erro 0. SELECT executado com SUCESSO

        End If 'Verifica o valor do cód. da requisição.

    End Function


    ''' <summary>
    ''' Passes the owning form to SUControlador.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#End Region

#Region "Controls"

#End Region

End Class 'clrEntregaMaterialAF : Inherits SUControlador
