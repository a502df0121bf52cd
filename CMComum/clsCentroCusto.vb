' Part of CMComum, the product's shared code: CM.Comum.clsCentroCusto, a cost centre of a year's mask
' — table CENTRO_CUSTO (ID, FK_CENTRO_CUSTO_MASCARA, CODIGO (digits only), DESCRICAO,
' NOME_RESPONSAVEL). A code that fills every level of the mask is analytic (A), a shorter one is
' synthetic (S); organs (Localizacao) are linked to analytic ones (CENTRO_CUSTO_LOCALIZACAO).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Class clsCentroCusto

        Public Property ID As Integer
        Public Property FK_Centro_Custo_Mascara As Integer
        ''' <summary>Máscara do exercício (# = dígito), que edita o código.</summary>
        Public Property Mascara As String = ""
        ''' <summary>Código só com os dígitos (atribuído também já editado pela máscara).</summary>
        Public Property Codigo As String
            Get
                Return glfCodigo
            End Get
            Set(value As String)
                glfCodigo = funSoDigitos(value)
            End Set
        End Property
        Public Property Descricao As String = ""
        Public Property Nome_Responsavel As String = ""

        Private glfCodigo As String = ""
        Private glfEOF As Boolean = True

        ''' <summary>True quando a última busca (Inicializa) não encontrou o centro de custo.</summary>
        Public Function EOF() As Boolean
            Return glfEOF
        End Function

        ''' <summary>A (analítico) quando o código preenche todos os níveis da máscara; S (sintético) quando não.</summary>
        Public ReadOnly Property Natureza As String
            Get
                Return If(glfCodigo.Length >= funDigitosMascara(), "A", "S")
            End Get
        End Property

        ''' <summary>
        ''' Busca o centro de custo do código (editado ou não) na máscara do exercício. True quando a
        ''' busca rodou; EOF diz se ele existe. Sem máscara no exercício, informa e devolve False.
        ''' </summary>
        Public Function Inicializa(ByVal parAnoExercicio As Object, ByVal parCodigo As String) As Boolean
            If FK_Centro_Custo_Mascara = 0 OrElse Mascara = "" Then
                Dim vlMascara As New clsCentroCustoMascara
                Mascara = vlMascara.RetornaMascara(parAnoExercicio)
                FK_Centro_Custo_Mascara = vlMascara.ID
                If FK_Centro_Custo_Mascara = 0 Then Return False
            End If
            Return funCarrega("SELECT ID, FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = @p0 AND CODIGO = @p1",
                              FK_Centro_Custo_Mascara, funSoDigitos(parCodigo), parCodigo)
        End Function

        ''' <summary>Carrega o centro de custo pelo ID, com a máscara do seu exercício. True quando existe.</summary>
        Public Function Inicializa_por_ID(ByVal parID As Integer) As Boolean
            If Not funCarrega("SELECT ID, FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL FROM CENTRO_CUSTO WHERE ID = @p0", parID) Then Return False
            If glfEOF Then Return False
            Mascara = funTexto(funValor("SELECT MASCARA FROM CENTRO_CUSTO_MASCARA WHERE ID = @p0", FK_Centro_Custo_Mascara))
            Return True
        End Function

        Private Function funCarrega(ByVal parSQL As String, ByVal parChave As Object, Optional ByVal parCodigo As Object = Nothing, Optional ByVal parCodigoDigitado As String = Nothing) As Boolean
            Dim vlCentro As DAORecordset = Nothing
            Dim vlOk As Boolean = If(parCodigo Is Nothing, supCreateRecordsetParametros(parSQL, vlCentro, parChave), supCreateRecordsetParametros(parSQL, vlCentro, parChave, parCodigo))
            If Not vlOk Then Return False
            glfEOF = vlCentro.EOF
            If glfEOF Then
                ID = 0
                If parCodigoDigitado IsNot Nothing Then Codigo = parCodigoDigitado
                Descricao = "" : Nome_Responsavel = ""
            Else
                ID = funInteiro(vlCentro("ID").Value)
                FK_Centro_Custo_Mascara = funInteiro(vlCentro("FK_CENTRO_CUSTO_MASCARA").Value)
                Codigo = funTexto(vlCentro("CODIGO").Value)
                Descricao = funTexto(vlCentro("DESCRICAO").Value)
                Nome_Responsavel = funTexto(vlCentro("NOME_RESPONSAVEL").Value)
            End If
            vlCentro.Close()
            Return True
        End Function

        ''' <summary>Consulta (F2) dos centros de custo do exercício; o escolhido fica em glbItemSelect.</summary>
        Public Sub ConsultaTabela(ByVal parAnoExercicio As Object)
            If FK_Centro_Custo_Mascara = 0 Then
                Dim vlMascara As New clsCentroCustoMascara
                Mascara = vlMascara.RetornaMascara(parAnoExercicio)
                FK_Centro_Custo_Mascara = vlMascara.ID
                If FK_Centro_Custo_Mascara = 0 Then glbItemSelect = "" : Exit Sub
            End If
            glbSQL = "SELECT CODIGO, DESCRICAO, NOME_RESPONSAVEL FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = " & FK_Centro_Custo_Mascara & " ORDER BY CODIGO"
            funAbreConsulta(glbSQL, "Não há centros de custo cadastrados para o exercício.")
            If glbItemSelect <> "" Then glbItemSelect = funPrimeiroCampo(glbItemSelect)
        End Sub

        ''' <summary>
        ''' Consiste o nível superior do código: um código abaixo do primeiro nível só é aceito quando o
        ''' centro de custo do nível acima existe. Se não, informa o usuário.
        ''' </summary>
        Public Function ConsisteNivelSuperior(ByVal parCodigo As String) As Boolean
            Dim vlSuperior As String = funCodigoSuperior(funSoDigitos(parCodigo))
            If vlSuperior = "" Then Return True
            If funValor("SELECT ID FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = @p0 AND CODIGO = @p1", FK_Centro_Custo_Mascara, vlSuperior) Is Nothing Then
                supSMsgBox("Nível superior (" & supEditaMascara(vlSuperior, Mascara) & ") não cadastrado.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' True quando o centro de custo pode ser excluído: sem níveis abaixo dele e sem órgão vinculado.
        ''' Com parMensagem, a recusa é informada.
        ''' </summary>
        Public Function VerificaIntegridade(ByVal parMensagem As Boolean) As Boolean
            Dim vlMotivo As String = ""
            If funValor("SELECT ID FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = @p0 AND CODIGO LIKE @p1 AND CODIGO <> @p2 LIMIT 1", FK_Centro_Custo_Mascara, glfCodigo & "%", glfCodigo) IsNot Nothing Then
                vlMotivo = "Existe(m) centro(s) de custo em nível abaixo deste."
            ElseIf funValor("SELECT ID FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_CENTRO_CUSTO = @p0 LIMIT 1", ID) IsNot Nothing Then
                vlMotivo = "Existe(m) órgão(s) vinculado(s) a este centro de custo."
            End If
            If vlMotivo = "" Then Return True
            If parMensagem Then supSMsgBox(vlMotivo & " Exclusão não permitida.", MsgBoxStyle.Exclamation)
            Return False
        End Function

        ''' <summary>Grava o centro de custo na transação aberta pelo chamador; em erro, o motivo vai em parMensagem.</summary>
        Public Function Grava(ByVal parMenu As Object, ByRef parMensagem As String) As Boolean
            Try
                If ID = 0 Then
                    supExecutaParametros("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL) VALUES (@p0, @p1, @p2, @p3)",
                                         FK_Centro_Custo_Mascara, glfCodigo, Trim(Descricao), Trim(Nome_Responsavel))
                    ID = funInteiro(funValor("SELECT ID FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = @p0 AND CODIGO = @p1", FK_Centro_Custo_Mascara, glfCodigo))
                Else
                    supExecutaParametros("UPDATE CENTRO_CUSTO SET DESCRICAO = @p0, NOME_RESPONSAVEL = @p1 WHERE ID = @p2", Trim(Descricao), Trim(Nome_Responsavel), ID)
                End If
                glfEOF = False
                Return True
            Catch ex As Exception
                parMensagem = "Erro na gravação do centro de custo: " & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Exclui o centro de custo na transação aberta pelo chamador; em erro, o motivo vai em parMensagem.</summary>
        Public Function Exclui(ByVal parMenu As Object, ByRef parMensagem As String) As Boolean
            Try
                supExecutaParametros("DELETE FROM CENTRO_CUSTO WHERE ID = @p0", ID)
                ID = 0 : glfEOF = True
                Return True
            Catch ex As Exception
                parMensagem = "Erro na exclusão do centro de custo: " & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' O comando do relatório de consumo por centro de custo no período: as saídas por requisição
        ''' (operações 1 e 2) dos órgãos vinculados a cada centro de custo, em quantidade e valor; por
        ''' material (analítico) ou só por centro de custo (sintético). Filtros opcionais: almoxarifado,
        ''' material e centro de custo (com os níveis abaixo dele).
        ''' </summary>
        Public Function MontaSQLRelatorio_Consumo(ByVal pardtInicio As String, ByVal pardtFim As String, ByVal parSintetico As Boolean,
                                                  ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByVal parFK_Centro_Custo As Integer) As String
            Dim vlInicio As Date = CDate(funData(pardtInicio))
            Dim vlFim As Date = CDate(funData(pardtFim))
            Dim vlSQL As New System.Text.StringBuilder
            vlSQL.Append("SELECT CC.CODIGO AS CODIGO_CENTRO_CUSTO, CC.DESCRICAO AS DESCRICAO_CENTRO_CUSTO, CC.NOME_RESPONSAVEL")
            If Not parSintetico Then vlSQL.Append(", M.cdMaterial, P.dsMaterial")
            vlSQL.Append(", SUM(M.qtdeSaida) AS qtdeConsumida, SUM(M.qtdeSaida * M.vlCustoItem) AS vlConsumido")
            vlSQL.Append(" FROM Movimento M")
            vlSQL.Append(" JOIN Localizacao L ON L.cdLocalReduzido = M.cdOrgaoReduzido")
            vlSQL.Append(" JOIN CENTRO_CUSTO_LOCALIZACAO CCL ON CCL.FK_LOCALIZACAO = L.ID")
            vlSQL.Append(" JOIN CENTRO_CUSTO CC ON CC.ID = CCL.FK_CENTRO_CUSTO")
            If Not parSintetico Then vlSQL.Append(" JOIN Produto P ON P.cdMaterial = M.cdMaterial")
            vlSQL.Append(" WHERE M.cdOperacao IN (1, 2)")
            vlSQL.Append(" AND M.dtMovimento >= '" & Format(vlInicio, "yyyy-MM-dd") & "' AND M.dtMovimento < '" & Format(vlFim.AddDays(1), "yyyy-MM-dd") & "'")
            vlSQL.Append(" AND L.dtAno IN (0, " & vlFim.Year & ")")
            If parcdAlmoxarifado <> 0 Then vlSQL.Append(" AND M.cdAlmoxarifado = " & parcdAlmoxarifado)
            If parcdMaterial <> 0 Then vlSQL.Append(" AND M.cdMaterial = " & parcdMaterial)
            If parFK_Centro_Custo <> 0 Then
                Dim vlCodigo As String = funTexto(funValor("SELECT CODIGO FROM CENTRO_CUSTO WHERE ID = @p0", parFK_Centro_Custo))
                vlSQL.Append(" AND CC.FK_CENTRO_CUSTO_MASCARA = (SELECT FK_CENTRO_CUSTO_MASCARA FROM CENTRO_CUSTO WHERE ID = " & parFK_Centro_Custo & ")")
                vlSQL.Append(" AND CC.CODIGO LIKE '" & funSoDigitos(vlCodigo) & "%'")
            End If
            vlSQL.Append(" GROUP BY CC.CODIGO, CC.DESCRICAO, CC.NOME_RESPONSAVEL")
            If Not parSintetico Then vlSQL.Append(", M.cdMaterial, P.dsMaterial")
            vlSQL.Append(" ORDER BY CC.CODIGO")
            If Not parSintetico Then vlSQL.Append(", P.dsMaterial")
            Return vlSQL.ToString()
        End Function

        ''' <summary>Quantos dígitos a máscara tem.</summary>
        Private Function funDigitosMascara() As Integer
            Return Mascara.Count(Function(c) c = "#"c OrElse c = "9"c)
        End Function

        ''' <summary>O código do nível acima (sem o último nível da máscara); "" no primeiro nível.</summary>
        Private Function funCodigoSuperior(ByVal parCodigo As String) As String
            Dim vlNiveis As New List(Of Integer)
            For Each vlNivel As String In Mascara.Split("."c, "-"c, "/"c)
                If vlNivel.Length > 0 Then vlNiveis.Add(vlNivel.Length)
            Next
            Dim vlTotal As Integer = 0
            Dim vlAnterior As Integer = 0
            For Each vlTamanho As Integer In vlNiveis
                vlTotal += vlTamanho
                If vlTotal >= parCodigo.Length Then Return parCodigo.Substring(0, vlAnterior)
                vlAnterior = vlTotal
            Next
            Return parCodigo.Substring(0, Math.Min(vlAnterior, parCodigo.Length))
        End Function

        Private Shared Function funSoDigitos(ByVal parTexto As String) As String
            Return New String(If(parTexto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

    End Class

    ''' <summary>O vínculo de um órgão (Localizacao.ID) com um centro de custo — tabela CENTRO_CUSTO_LOCALIZACAO (ID, FK_CENTRO_CUSTO, FK_LOCALIZACAO).</summary>
    Public Class clsCentroCustoLocalizacao

        Public Property ID As Integer
        Public Property FK_CENTRO_CUSTO As Integer
        Public Property FK_LOCALIZACAO As Integer

        ''' <summary>Carrega o vínculo do órgão; em erro, o motivo vai em parMensagem. True quando há vínculo.</summary>
        Public Function Inicializa_por_Localizacao(ByRef parMensagem As String, ByVal parFK_Localizacao As Integer) As Boolean
            Dim vlVinculo As DAORecordset = Nothing
            ID = 0 : FK_CENTRO_CUSTO = 0 : FK_LOCALIZACAO = parFK_Localizacao
            If Not supCreateRecordsetParametros("SELECT ID, FK_CENTRO_CUSTO FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_LOCALIZACAO = @p0", vlVinculo, parFK_Localizacao) Then
                parMensagem = "Erro ao ler o centro de custo do órgão."
                Return False
            End If
            Dim vlAchou As Boolean = Not vlVinculo.EOF
            If vlAchou Then
                ID = funInteiro(vlVinculo("ID").Value)
                FK_CENTRO_CUSTO = funInteiro(vlVinculo("FK_CENTRO_CUSTO").Value)
            End If
            vlVinculo.Close()
            Return vlAchou
        End Function

        ''' <summary>Grava o vínculo na transação aberta pelo chamador.</summary>
        Public Function Grava(ByVal parMenu As Object) As Boolean
            Try
                If ID = 0 Then
                    supExecutaParametros("DELETE FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_LOCALIZACAO = @p0", FK_LOCALIZACAO)
                    supExecutaParametros("INSERT INTO CENTRO_CUSTO_LOCALIZACAO (FK_CENTRO_CUSTO, FK_LOCALIZACAO) VALUES (@p0, @p1)", FK_CENTRO_CUSTO, FK_LOCALIZACAO)
                    ID = funInteiro(funValor("SELECT ID FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_LOCALIZACAO = @p0", FK_LOCALIZACAO))
                Else
                    supExecutaParametros("UPDATE CENTRO_CUSTO_LOCALIZACAO SET FK_CENTRO_CUSTO = @p0, FK_LOCALIZACAO = @p1 WHERE ID = @p2", FK_CENTRO_CUSTO, FK_LOCALIZACAO, ID)
                End If
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na gravação do centro de custo do órgão: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui o vínculo do órgão (se houver), na transação aberta pelo chamador.</summary>
        Public Function Exclui(ByVal parMenu As Object) As Boolean
            Try
                If ID <> 0 Then
                    supExecutaParametros("DELETE FROM CENTRO_CUSTO_LOCALIZACAO WHERE ID = @p0", ID)
                ElseIf FK_LOCALIZACAO <> 0 Then
                    supExecutaParametros("DELETE FROM CENTRO_CUSTO_LOCALIZACAO WHERE FK_LOCALIZACAO = @p0", FK_LOCALIZACAO)
                End If
                ID = 0
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exclusão do centro de custo do órgão: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

    End Class

End Namespace
