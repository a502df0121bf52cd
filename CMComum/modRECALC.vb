' Part of CMComum, the product's shared code: CM.Comum.modRECALC, the recalculation of the stock
' movements. Each MOVIMENTO row keeps the balance after it (sldQuantidade, sldValor) and the average
' cost (vlCustoMedio); vlCustoItem is the line's unit cost: an entry keeps its own (its value is the
' quantity times it), an exit is valued at the average cost of the moment. Recalculating a material
' from a date walks its movements in order (dtMovimento, nrLancamento), rewrites those columns and
' leaves the final balance in SALDO.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modRECALC

        ''' <summary>Uma linha do movimento lida para o recálculo.</summary>
        Private Class clsLinhaMovimento
            Public nrLancamento As Integer
            Public qtdeEntrada As Decimal
            Public qtdeSaida As Decimal
            Public vlCustoItem As Decimal
        End Class

        ''' <summary>
        ''' Recria no banco de dados os objetos que o recálculo usa: a tabela MensagemErro, onde o
        ''' recálculo geral (subOtimizado) deixa os erros e as estatísticas de cada execução.
        ''' </summary>
        Public Function fun_RecriaStore() As Boolean
            Try
                supExecutaParametros("CREATE TABLE IF NOT EXISTS MensagemErro (dsFuncao char(20) NOT NULL, tpMensagem char(10) NOT NULL, dsMensagem varchar(1000) NULL)")
                Return True
            Catch ex As Exception
                supSMsgBox("Erro ao recriar as rotinas de recálculo: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Recalcula o movimento do material no almoxarifado a partir da data: saldo em quantidade e
        ''' valor e custo médio de cada lançamento, valor das saídas, e o saldo final em SALDO. Roda na
        ''' transação aberta pelo chamador. Devolve False com o motivo em parMensagem quando o saldo
        ''' ficaria negativo ou quando o banco de dados falha.
        ''' </summary>
        Public Function funRecalculaMovimento(ByVal parcdAlmoxarifado As Integer, ByVal parcdMaterial As Integer, ByVal pardtMovimento As Date,
                                              ByRef parMensagem As String, Optional ByVal parIntegradoCP As Boolean = False,
                                              Optional ByVal parRotina As String = "") As Boolean
            Dim vlSaldo As DAORecordset = Nothing
            Dim vlMovimento As DAORecordset = Nothing
            Dim vlSldQuantidade As Decimal = 0
            Dim vlSldValor As Decimal = 0
            Dim vlCustoMedio As Decimal = 0
            Dim vlLinhas As New List(Of clsLinhaMovimento)
            Dim vlDtUltimo As Object = DBNull.Value

            parMensagem = ""
            Try
                ' Saldo anterior à data: o do último lançamento antes dela.
                If Not supCreateRecordsetParametros("SELECT sldQuantidade, sldValor, vlCustoMedio FROM Movimento" &
                                                    " WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento < @p2" &
                                                    " ORDER BY dtMovimento DESC, nrLancamento DESC LIMIT 1",
                                                    vlSaldo, parcdAlmoxarifado, parcdMaterial, pardtMovimento.Date) Then Return False
                If Not vlSaldo.EOF Then
                    vlSldQuantidade = funDecimalValor(vlSaldo("sldQuantidade").Value)
                    vlSldValor = funDecimalValor(vlSaldo("sldValor").Value)
                    vlCustoMedio = funDecimalValor(vlSaldo("vlCustoMedio").Value)
                End If
                vlSaldo.Close()

                If Not supCreateRecordsetParametros("SELECT nrLancamento, qtdeEntrada, qtdeSaida, vlCustoItem, dtMovimento FROM Movimento" &
                                                    " WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento >= @p2" &
                                                    " ORDER BY dtMovimento, nrLancamento",
                                                    vlMovimento, parcdAlmoxarifado, parcdMaterial, pardtMovimento.Date) Then Return False
                Do While Not vlMovimento.EOF
                    vlLinhas.Add(New clsLinhaMovimento With {
                        .nrLancamento = CInt(vlMovimento("nrLancamento").Value),
                        .qtdeEntrada = funDecimalValor(vlMovimento("qtdeEntrada").Value),
                        .qtdeSaida = funDecimalValor(vlMovimento("qtdeSaida").Value),
                        .vlCustoItem = funDecimalValor(vlMovimento("vlCustoItem").Value)})
                    vlDtUltimo = vlMovimento("dtMovimento").Value
                    vlMovimento.MoveNext()
                Loop
                vlMovimento.Close()

                For Each vlLinha As clsLinhaMovimento In vlLinhas
                    If vlLinha.qtdeEntrada <> 0 Then
                        vlSldQuantidade += vlLinha.qtdeEntrada
                        vlSldValor += Math.Round(vlLinha.qtdeEntrada * vlLinha.vlCustoItem, 2)
                    End If
                    If vlLinha.qtdeSaida <> 0 Then
                        If vlLinha.qtdeSaida > vlSldQuantidade Then
                            parMensagem = String.Format("Material {0} do almoxarifado {1}: o saldo ficaria negativo no lançamento {2}{3}. Saldo {4}, saída {5}.",
                                                        parcdMaterial, parcdAlmoxarifado, vlLinha.nrLancamento,
                                                        If(parRotina <> "", " (" & parRotina & ")", ""), vlSldQuantidade, vlLinha.qtdeSaida)
                            Return False
                        End If
                        ' A saída que zera o saldo leva todo o valor restante, sem deixar resíduo.
                        Dim vlValorSaida As Decimal = If(vlLinha.qtdeSaida = vlSldQuantidade, vlSldValor, Math.Round(vlLinha.qtdeSaida * vlCustoMedio, 2))
                        vlLinha.vlCustoItem = If(vlLinha.qtdeSaida = vlSldQuantidade, Math.Round(vlValorSaida / vlLinha.qtdeSaida, 8), vlCustoMedio)
                        vlSldQuantidade -= vlLinha.qtdeSaida
                        vlSldValor -= vlValorSaida
                    End If
                    If vlSldQuantidade > 0 Then
                        vlCustoMedio = Math.Round(vlSldValor / vlSldQuantidade, 8)
                    ElseIf vlSldQuantidade = 0 Then
                        vlSldValor = 0
                    End If
                    supExecutaParametros("UPDATE Movimento SET sldQuantidade = @p0, sldValor = @p1, vlCustoMedio = @p2, vlCustoItem = @p3 WHERE nrLancamento = @p4",
                                         vlSldQuantidade, vlSldValor, vlCustoMedio, vlLinha.vlCustoItem, vlLinha.nrLancamento)
                Next

                ' Saldo final do material no almoxarifado (um material sem movimento nele não ganha saldo).
                If supExecutaParametros("UPDATE Saldo SET sldQuantidade = @p0, sldValor = @p1, vlCustoMedio = @p2," &
                                        " dtUltimoMovimento = COALESCE(@p3, dtUltimoMovimento) WHERE cdAlmoxarifado = @p4 AND cdMaterial = @p5",
                                        vlSldQuantidade, vlSldValor, vlCustoMedio, vlDtUltimo, parcdAlmoxarifado, parcdMaterial) = 0 AndAlso
                   (vlLinhas.Count > 0 OrElse vlSldQuantidade <> 0) Then
                    supExecutaParametros("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio, dtUltimoMovimento) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                                         parcdAlmoxarifado, parcdMaterial, vlSldQuantidade, vlSldValor, vlCustoMedio, vlDtUltimo)
                End If

                Return True

            Catch ex As Exception
                parMensagem = "Erro no recálculo do material " & parcdMaterial & " do almoxarifado " & parcdAlmoxarifado & ": " & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Recálculo geral: recalcula, a partir da data, todos os materiais com movimento no
        ''' almoxarifado (0 = todos os almoxarifados) ou só o material informado. Cada material roda na
        ''' sua transação; os erros (tpMensagem 'Erro') e as estatísticas da execução ficam em
        ''' MensagemErro com dsFuncao 'Recalculo'.
        ''' </summary>
        Public Sub subOtimizado(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                Optional ByVal pardtFinal As Object = "", Optional ByVal parcdClassificacao As Object = "",
                                Optional ByVal parMostraProgresso As Boolean = False, Optional ByVal parOpcao As Object = 0)
            Dim vlAlmoxarifado As Integer = CInt(Val(parcdAlmoxarifado))
            Dim vlMaterial As Integer = CInt(Val(parcdMaterial))
            Dim vlData As Date = If(IsDate(pardtMovimento), CDate(pardtMovimento), Date.MinValue)
            Dim vlItens As DAORecordset = Nothing
            Dim vlPares As New List(Of Integer())
            Dim vlErros As Integer = 0
            Dim vlMensagem As String = ""
            Dim vlInicio As Date = Now

            fun_RecriaStore()
            supExecutaParametros("DELETE FROM MensagemErro WHERE dsFuncao = 'Recalculo'")

            If Not supCreateRecordsetParametros("SELECT DISTINCT cdAlmoxarifado, cdMaterial FROM Movimento" &
                                                " WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND (@p1 = 0 OR cdMaterial = @p1) AND dtMovimento >= @p2" &
                                                " ORDER BY cdAlmoxarifado, cdMaterial",
                                                vlItens, vlAlmoxarifado, vlMaterial, vlData) Then Exit Sub
            Do While Not vlItens.EOF
                vlPares.Add(New Integer() {CInt(vlItens("cdAlmoxarifado").Value), CInt(vlItens("cdMaterial").Value)})
                vlItens.MoveNext()
            Loop
            vlItens.Close()

            Dim vlProgresso As clsProgresso = Nothing
            If parMostraProgresso AndAlso vlPares.Count > 0 Then
                vlProgresso = subCriaJanelaProgresso()
                vlProgresso.ValorMinimo = 0
                vlProgresso.ValorMaximo = vlPares.Count
                vlProgresso.MostraJanela()
            End If

            ' Dentro da transação do chamador, tudo fica nela; senão cada material tem a sua.
            Dim vlTransacaoPropria As Boolean = Not glbInTransacao
            For i As Integer = 0 To vlPares.Count - 1
                If vlTransacaoPropria Then supBeginTrans()
                If funRecalculaMovimento(vlPares(i)(0), vlPares(i)(1), vlData, vlMensagem, False, "Recálculo") Then
                    If vlTransacaoPropria Then supCommitTrans()
                Else
                    If vlTransacaoPropria Then supRollback()
                    vlErros += 1
                    subGravaMensagem("Erro", vlMensagem)
                End If
                If vlProgresso IsNot Nothing Then vlProgresso.Valor = i + 1
            Next

            If vlProgresso IsNot Nothing Then vlProgresso.EscondeJanela()

            subGravaMensagem("Estatistic", "Recálculo do movimento a partir de " & If(vlData = Date.MinValue, "o início", Format(vlData, "dd/MM/yyyy")) &
                             If(vlAlmoxarifado <> 0, " - almoxarifado " & vlAlmoxarifado, " - todos os almoxarifados"))
            subGravaMensagem("Estatistic", "Materiais recalculados: " & vlPares.Count & "; com erro: " & vlErros)
            subGravaMensagem("Estatistic", "Início: " & Format(vlInicio, "dd/MM/yyyy HH:mm:ss") & "; término: " & Format(Now, "dd/MM/yyyy HH:mm:ss"))
        End Sub

        Private Sub subGravaMensagem(ByVal parTipo As String, ByVal parMensagem As String)
            Try
                supExecutaParametros("INSERT INTO MensagemErro (dsFuncao, tpMensagem, dsMensagem) VALUES ('Recalculo', @p0, @p1)", parTipo, Left(parMensagem, 1000))
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Bloqueia, na transação aberta, os saldos dos materiais no almoxarifado para que outro usuário
        ''' não os altere até o fim da gravação. parMateriais é um código ou uma lista separada por
        ''' vírgulas (ou o campo que traz o código); com parTodosAlmoxarifados, os saldos do material em
        ''' todos os almoxarifados.
        ''' </summary>
        Public Function funBloqueioWith(ByVal parcdAlmoxarifado As Object, ByVal parMateriais As Object, ByVal parTodosAlmoxarifados As Boolean) As Boolean
            Dim vlTexto As String
            Dim vlCodigos As New List(Of Integer)
            Dim vlRecordset As DAORecordset = Nothing

            If parMateriais Is Nothing Then
                vlTexto = ""
            ElseIf TypeOf parMateriais Is String OrElse parMateriais.GetType().IsPrimitive Then
                vlTexto = CStr(parMateriais)
            Else
                vlTexto = CStr(CallByName(parMateriais, "Text", CallType.Get))
            End If
            For Each vlParte As String In vlTexto.Split(","c, ";"c)
                If Val(vlParte) <> 0 Then vlCodigos.Add(CInt(Val(vlParte)))
            Next
            If vlCodigos.Count = 0 Then Return True

            Try
                Dim vlSQL As String = "SELECT cdAlmoxarifado, cdMaterial FROM Saldo WHERE cdMaterial IN (" & String.Join(", ", vlCodigos.Select(Function(c, i) "@p" & (i + 1))) & ")"
                If Not parTodosAlmoxarifados Then vlSQL &= " AND cdAlmoxarifado = @p0"
                vlSQL &= " FOR UPDATE"
                Dim vlValores As New List(Of Object) From {CInt(Val(parcdAlmoxarifado))}
                vlValores.AddRange(vlCodigos.Cast(Of Object)())
                If Not supCreateRecordsetParametros(vlSQL, vlRecordset, vlValores.ToArray()) Then Return False
                vlRecordset.Close()
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível bloquear o saldo dos materiais para a gravação: " & ex.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try
        End Function

        ''' <summary>A janela de progresso do recálculo, pronta para ser mostrada pelo chamador.</summary>
        Public Function subCriaJanelaProgresso() As clsProgresso
            Dim vlProgresso As New clsProgresso
            vlProgresso.Mensagem(1) = "Recálculo de Movimento"
            vlProgresso.Mensagem(2) = ""
            vlProgresso.Mensagem(3) = "Aguarde..."
            vlProgresso.Mensagem(4) = ""
            vlProgresso.BotaoCancela = False
            Return vlProgresso
        End Function

    End Module

End Namespace
