' Validates the accounting accounts for the postings a stock adjustment would generate, and
' supplies grid tooltips for the batch column. funValidaContasLancamentoContabil reads warehouse,
' material and adjustment number from the form, queues postings on glfEngrenagemCM, connects it to
' the movement year and validates them. The check only runs when funNBCaspAtivo is true for that
' year.
Imports CM.Comum
Imports SULibrary.modSULIB
Imports SUControls
Imports SULibrary
Imports SUControls.modSUCONS
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.clsEngrenagemCM
Imports CM.Comum.clsEngrenagemCM.EnumEngCodigosMensagem
Imports [AS].Comum.clsEngrenagemAS
Imports [AS].Comum

Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Grid column indexes starting at 1; later members take consecutive values.
    ''' </summary>
    Private Enum EColuna As Short
        Lote = 1
        dtValidade
        dtFabricacao
        LocalFisico
        SaldoSistema
        SaldoReal
        Operacao
        Qtde
    End Enum

    ''' <summary>
    ''' Postings queued by InsereLancamento stay on this instance until ValidaContasLancamentos
    ''' runs.
    ''' </summary>
    Private glfEngrenagemCM As New Global.CM.Comum.clsEngrenagemCM
    Private locClassificacaoMaterial As String = ""
    Private locMensagem As String = ""
    Private locNrProtocoloRegra As String = ""
    Private locHistoricoContabil As String = ""
    Private glfMensagem As String = ""

    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Returns True when accounts validate or no NBCasp rule applies that year; returns False after
    ''' a message on validation failure or any runtime error.
    ''' </summary>
    Private Function funValidaContasLancamentoContabil(parqtdeMaterial As Decimal, pardtMovimento As Date, parEstorno As Boolean, parMovimentoDeAnoAnterior As Boolean) As Boolean
        On Error GoTo Err_Sub
        funValidaContasLancamentoContabil = False


        If glfEngrenagemCM.funNBCaspAtivo(Year(pardtMovimento)) Then

            glfEngrenagemCM.InicializaLancamentos()

            Dim locUG As Integer
            Dim locAlmoxarifadoOrigem As Short
            Dim locLimpaConjugadoContrapartida As Boolean
            ' Text converts implicitly to Short; non-numeric text raises an error handled at
            ' Err_Sub.
            locAlmoxarifadoOrigem = mskcdAlmoxarifado.Text

            locUG = funProcuraUGAlmoxarifado(locAlmoxarifadoOrigem)


            ' Operation type follows the quantity sign: +5 queues Acertos, -5 queues
            ' Acertos_estorno.
            If Not parEstorno Then
                glfEngrenagemCM.InsereLancamento(If(parqtdeMaterial > CDec(0), Enum_TipoOperacao.Acertos, Enum_TipoOperacao.Acertos_estorno), mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(mskcdMaterial.Text),
                                                     0.01D, pardtMovimento, locUG, "", CStr(0), -1, 0, enumTipoExecucao_DLL.Normal, 0)
            Else

                ' For a reversal, checks whether the original document, typed by quantity sign, is
                ' already accounted; the result decides below whether a posting is queued.
                If parqtdeMaterial > CDec(0) Then
                    locLimpaConjugadoContrapartida = glfEngrenagemCM.funVerificaDocumentoContabilizado(mskcdAlmoxarifado.Text, msknrAcerto.Text, Enum_TipoOperacao.Acertos)
                Else
                    locLimpaConjugadoContrapartida = glfEngrenagemCM.funVerificaDocumentoContabilizado(mskcdAlmoxarifado.Text, msknrAcerto.Text, Enum_TipoOperacao.Acertos_estorno)
                End If

                ' Previous-year reversals queue the original type with final argument 1;
                ' otherwise, only if the check returned False, the inverse type is queued, so +5
                ' queues Acertos_estorno.
                If parMovimentoDeAnoAnterior Then
                    glfEngrenagemCM.InsereLancamento(If(parqtdeMaterial > CDec(0), Enum_TipoOperacao.Acertos, Enum_TipoOperacao.Acertos_estorno), mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(mskcdMaterial.Text),
                                                        0.01D, pardtMovimento, locUG, "", CStr(0), -1, 0, enumTipoExecucao_DLL.Normal, 1)
                ElseIf locLimpaConjugadoContrapartida = False Then
                    glfEngrenagemCM.InsereLancamento(If(parqtdeMaterial > CDec(0), Enum_TipoOperacao.Acertos_estorno, Enum_TipoOperacao.Acertos), mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(mskcdMaterial.Text),
                                                         0.01D, pardtMovimento, locUG, "", CStr(0), -1, 0, enumTipoExecucao_DLL.Normal, 0)
                End If
            End If

            ' Movements after this date add operations 16 and 17.
            If funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, mskcdMaterial.Text, pardtMovimento) Then
                glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text)), 0.01D, pardtMovimento, locUG, "", CStr(0), -1, 0, enumTipoExecucao_DLL.Normal, 0)
                glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text)), 0.01D, pardtMovimento, locUG, "", CStr(0), -1, 0, enumTipoExecucao_DLL.Normal, 0)
            End If

            ' Connect comes after all inserts and before validation.
            glfEngrenagemCM.Conectar(Year(pardtMovimento))

            If Not glfEngrenagemCM.ValidaContasLancamentos Then
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbOKOnly + vbExclamation)
                Exit Function
            End If

        End If

        funValidaContasLancamentoContabil = True
        Exit Function

' Shows the translated error; the result stays False.
Err_Sub:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        Exit Function
        Resume
    End Function


    ''' <summary>
    ''' Row indexes locLoteLocal directly, so grid rows and that collection must stay aligned.
    ''' </summary>
    Public Sub trgMaterial_FetchToolTip(Row As Integer, Col As Short, ColumnText As String, ByRef Value As String)
        If Col = EColuna.Lote Then
            Value = locLoteLocal(Row).lote
        End If
    End Sub

End Class
