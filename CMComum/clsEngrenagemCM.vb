' Part of CMComum, the product's shared code: CM.Comum.clsEngrenagemCM, the link of the stock
' movements with the accounting system (CP) of the same maker: the movements of an exercise whose
' integration is active (ParametrosIntegracaoCMCP.idIntegracao = 2) are posted as accounting entries
' in the CP database of that exercise. The CP system is another product and is not here: the
' entries the movement screens insert are counted, but connecting to the CP database is refused
' with a message, so a movement of an integrated exercise is not saved (the screens roll back).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    Public Class clsEngrenagemCM

        ''' <summary>Códigos das mensagens do motor de contabilização.</summary>
        Public Enum EnumEngCodigosMensagem
            SemErro = 0
        End Enum

        ''' <summary>Os lançamentos (e liquidações) e os lançamentos de acerto a gravar na contabilidade.</summary>
        Private glfLancamentos As Integer
        Private glfAcertos As Integer
        Private glfConectado As Boolean
        Private glfExercicio As Integer

        ''' <summary>A mensagem da última operação que falhou.</summary>
        Public Property MsgRetorno As String = ""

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
            glfLancamentos = 0
            glfAcertos = 0
        End Sub

        ''' <summary>Começa uma nova lista de lançamentos.</summary>
        Public Sub InicializaLancamentos()
            glfLancamentos = 0
            MsgRetorno = ""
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
            glfLancamentos += 1
        End Sub

        ''' <summary>Guarda um lançamento do movimento (material, número) para o acerto contábil.</summary>
        Public Sub InsereLancamentosAcerto(ByVal parcdMaterial As Object, ByVal parnrLancamento As Object)
            glfAcertos += 1
        End Sub

        Public Sub ExcluiLancamentosAcerto()
            glfAcertos = 0
        End Sub

        ''' <summary>Valida as contas contábeis dos lançamentos na base da contabilidade (exige a conexão).</summary>
        Public Function ValidaContasLancamentos() As Boolean
            Return funExigeConexao()
        End Function

        ''' <summary>Grava os lançamentos na contabilidade (exige a conexão).</summary>
        Public Function GravaLancamentos(ByVal parDocumento As String, ByVal parEstorno As Boolean, ByVal parJustificativa As String, ByVal parDtEstorno As Date) As Boolean
            If glfLancamentos = 0 Then Return True
            Return funExigeConexao()
        End Function

        ''' <summary>Grava os lançamentos de acerto na contabilidade (exige a conexão).</summary>
        Public Function GravaLancamentosAcerto(ByVal parData As Date, ByVal parHistorico As String) As Boolean
            If glfAcertos = 0 Then Return True
            Return funExigeConexao()
        End Function

        ''' <summary>Acrescenta a liquidação de um empenho da nota (parâmetros da nota e do empenho), para GravaLiquidacao.</summary>
        Public Sub InsereLiquidacao(ByVal ParamArray parDados() As Object)
            glfLancamentos += 1
        End Sub

        ''' <summary>Grava as liquidações na contabilidade do exercício (exige a conexão).</summary>
        Public Function GravaLiquidacao(ByVal parExercicio As Integer) As Boolean
            If glfLancamentos = 0 Then Return True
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
