' Part of CMComum, the product's shared code: CM.Comum.clsEngrenagemCM, the link of the stock
' movements with the accounting system (CP) of the same maker: the movements of an exercise whose
' integration is active (ParametrosIntegracaoCMCP.idIntegracao = 2) are posted as accounting entries
' in the CP database of that exercise. The CP system is another product and is not here: the
' entries are gathered as the movement screens call, but connecting to the CP database is refused
' with a message, so a movement of an integrated exercise is not saved (the screens roll back).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    Public Class clsEngrenagemCM

        ''' <summary>Códigos das mensagens do motor de contabilização.</summary>
        Public Enum EnumEngCodigosMensagem
            SemErro = 0
            ErroConexao = 1
        End Enum

        ''' <summary>Um lançamento contábil a fazer na contabilidade.</summary>
        Private Class clsLancamento
            Public tpOperacao As Integer
            Public cdAlmoxarifado As Integer
            Public cdClassificacao As String
            Public vlLancamento As Decimal
            Public dtLancamento As Date
            Public cdUnidadeGestora As Integer
            Public dsHistorico As String
            Public nrLancamento As Long
            Public tpExecucao As Integer
        End Class

        Private ReadOnly glfLancamentos As New List(Of clsLancamento)
        Private ReadOnly glfAcertos As New List(Of KeyValuePair(Of Integer, Long))
        Private glfConectado As Boolean
        Private glfExercicio As Integer

        ''' <summary>A mensagem da última operação que falhou.</summary>
        Public Property MsgRetorno As String = ""

        ''' <summary>O código da mensagem da última operação.</summary>
        Public Property CodigoMensagem As EnumEngCodigosMensagem

        ''' <summary>True quando a integração com a contabilidade (CP) está ativa no exercício.</summary>
        Public Function funNBCaspAtivo(ByVal parExercicio As Integer) As Boolean
            Return funValor("SELECT dtExercicio FROM ParametrosIntegracaoCMCP WHERE dtExercicio = @p0 AND idIntegracao = 2", parExercicio) IsNot Nothing
        End Function

        ''' <summary>O arquivo de conexão (CPODBC.INI) da base da contabilidade do exercício ("" quando não configurada).</summary>
        Public Function funRetornaCaminhoCPCODBCPorAno(ByVal parExercicio As Integer) As String
            Dim vlCaminho As String = funTexto(funValor("SELECT dsCaminho FROM ParametrosIntegracaoCMCP WHERE dtExercicio = @p0", parExercicio))
            If vlCaminho = "" Then Return ""
            Return vlCaminho & If(vlCaminho.EndsWith("\"), "", "\") & "CPODBC.INI"
        End Function

        ''' <summary>
        ''' Conecta à base da contabilidade do exercício. A contabilidade (CP) é outro sistema, que não
        ''' está neste ambiente: a conexão é recusada, com o motivo em MsgRetorno.
        ''' </summary>
        Public Function Conectar(ByVal parExercicio As Integer) As Boolean
            glfExercicio = parExercicio
            glfConectado = False
            CodigoMensagem = EnumEngCodigosMensagem.ErroConexao
            MsgRetorno = "Não foi possível conectar à base da contabilidade (CP) do exercício " & parExercicio & ": o sistema de contabilidade não está disponível neste ambiente." &
                         vbCrLf & "Desative a integração com a contabilidade do exercício para gravar a movimentação."
            Return False
        End Function

        Public Sub Desconectar()
            glfConectado = False
        End Sub

        ''' <summary>Descarta os lançamentos e a conexão (fim da tela).</summary>
        Public Sub Destroi_Servico()
            Desconectar()
            glfLancamentos.Clear()
            glfAcertos.Clear()
        End Sub

        ''' <summary>Começa uma nova lista de lançamentos.</summary>
        Public Sub InicializaLancamentos()
            glfLancamentos.Clear()
            MsgRetorno = ""
            CodigoMensagem = EnumEngCodigosMensagem.SemErro
        End Sub

        ''' <summary>
        ''' Acrescenta um lançamento à lista: operação, almoxarifado, classificação do material, valor,
        ''' data, unidade gestora e histórico; os demais dados do movimento (aplicação imediata,
        ''' lançamento do movimento, forma de execução ...) vêm em seguida, conforme a tela.
        ''' </summary>
        Public Sub InsereLancamento(ByVal parOperacao As Integer, ByVal parcdAlmoxarifado As Object, ByVal parcdClassificacao As Object,
                                    ByVal parValor As Decimal, ByVal parData As Date, ByVal parcdUnidadeGestora As Object,
                                    Optional ByVal parHistorico As String = "", Optional ByVal parAplicacaoImediata As Object = 0,
                                    Optional ByVal parnrLancamento As Object = 0, Optional ByVal parnrLancamentoEstornado As Object = 0,
                                    Optional ByVal parTipoExecucao As enumTipoExecucao_DLL = enumTipoExecucao_DLL.Normal, Optional ByVal parOrigem As Object = 0)
            glfLancamentos.Add(New clsLancamento With {
                .tpOperacao = parOperacao,
                .cdAlmoxarifado = CInt(Val(CStr(parcdAlmoxarifado))),
                .cdClassificacao = CStr(If(parcdClassificacao, "")),
                .vlLancamento = parValor,
                .dtLancamento = parData,
                .cdUnidadeGestora = CInt(Val(CStr(If(parcdUnidadeGestora, 0)))),
                .dsHistorico = If(parHistorico, ""),
                .nrLancamento = CLng(Val(CStr(If(parnrLancamento, 0)))),
                .tpExecucao = parTipoExecucao})
        End Sub

        ''' <summary>Guarda um lançamento do movimento (material, número) para o acerto contábil.</summary>
        Public Sub InsereLancamentosAcerto(ByVal parcdMaterial As Object, ByVal parnrLancamento As Object)
            glfAcertos.Add(New KeyValuePair(Of Integer, Long)(CInt(Val(CStr(parcdMaterial))), CLng(Val(CStr(parnrLancamento)))))
        End Sub

        Public Sub ExcluiLancamentosAcerto()
            glfAcertos.Clear()
        End Sub

        ''' <summary>Valida as contas contábeis dos lançamentos na base da contabilidade (exige a conexão).</summary>
        Public Function ValidaContasLancamentos() As Boolean
            Return funExigeConexao()
        End Function

        ''' <summary>Grava os lançamentos na contabilidade (exige a conexão).</summary>
        Public Function GravaLancamentos(ByVal parDocumento As String, ByVal parEstorno As Boolean, ByVal parJustificativa As String, ByVal parDtEstorno As Date) As Boolean
            If glfLancamentos.Count = 0 Then Return True
            Return funExigeConexao()
        End Function

        ''' <summary>Grava os lançamentos de acerto na contabilidade (exige a conexão).</summary>
        Public Function GravaLancamentosAcerto(ByVal parData As Date, ByVal parHistorico As String) As Boolean
            If glfAcertos.Count = 0 Then Return True
            Return funExigeConexao()
        End Function

        ''' <summary>Acrescenta a liquidação de um empenho da nota (parâmetros da nota e do empenho), para GravaLiquidacao.</summary>
        Public Sub InsereLiquidacao(ByVal ParamArray parDados() As Object)
            glfLancamentos.Add(New clsLancamento With {.cdAlmoxarifado = If(parDados.Length > 0, CInt(Val(CStr(parDados(0)))), 0), .dsHistorico = "Liquidação"})
        End Sub

        ''' <summary>Grava as liquidações na contabilidade do exercício (exige a conexão).</summary>
        Public Function GravaLiquidacao(ByVal parExercicio As Integer) As Boolean
            If glfLancamentos.Count = 0 Then Return True
            If Not glfConectado AndAlso Not Conectar(parExercicio) Then Return False
            Return funExigeConexao()
        End Function

        ''' <summary>O número, na contabilidade, de um lançamento contábil do CM: sem a contabilidade não há (0).</summary>
        Public Function funProcuraNrLancamentoCP(ByVal parnrLancamentoContabil As Object) As Long
            Return 0
        End Function

        ''' <summary>O lançamento contábil original de um movimento estornado: sem a contabilidade não há (0).</summary>
        Public Function funProcuraNrLancamentoContabilOriginal(ByVal parnrLancamento As Object) As Long
            Return 0
        End Function

        ''' <summary>True quando o documento do almoxarifado já foi contabilizado: sem a contabilidade, nenhum foi.</summary>
        Public Function funVerificaDocumentoContabilizado(ByVal parcdAlmoxarifado As Object, ByVal parnrDocumento As Object, ByVal parOperacao As Integer) As Boolean
            Return False
        End Function

        Private Function funExigeConexao() As Boolean
            If glfConectado Then Return True
            If MsgRetorno = "" Then Conectar(glfExercicio)
            Return False
        End Function

    End Class

End Namespace
