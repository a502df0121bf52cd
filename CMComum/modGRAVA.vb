' Part of CMComum, the product's shared code: CM.Comum.modGRAVA — what the movement screens write
' for the other systems: the deliveries of fuel and parts to the fleet system (AF).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modGRAVA

        ''' <summary>
        ''' Registra para o sistema de frota (AF) a saída (entrega) ou o estorno do movimento
        ''' (linha de Movimento em parMovimento) com a quantidade informada: a linha de integração
        ''' (MovimentoIntegracaoAF, lida pelo AF) e, quando a entrega é para um tanque de
        ''' combustível, o saldo do tanque. Na transação aberta pelo chamador; False com a mensagem
        ''' quando falha.
        ''' </summary>
        Public Function funGravaSaidaCMxAF(ByVal parMovimento As DAORecordset, ByVal parQuantidade As Object, ByVal parTipo As enuTipoMovtoCMAF) As Boolean
            Try
                If parMovimento Is Nothing OrElse parMovimento.EOF Then Return True
                Dim vlQuantidade As Decimal = Math.Abs(modCMLIB.funDecimalTexto(parQuantidade))
                Dim vlSinal As Decimal = If(parTipo = enuTipoMovtoCMAF.Estorno, -1D, 1D)
                Dim vlTanque As Integer = CInt(Val(CStr(Campo(parMovimento, "CdTqCombustivel", 0))))
                supExecutaParametros("INSERT INTO MovimentoIntegracaoAF (nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, nrRequisicao, nrRecibo, cdTqCombustivel," &
                                     " qtdeMovimento, vlCustoMedio, tpMovimento, dtGravacao, cdUsuario) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
                                     CLng(Val(CStr(Campo(parMovimento, "nrLancamento", 0)))), CInt(Val(CStr(Campo(parMovimento, "cdAlmoxarifado", 0)))),
                                     CInt(Val(CStr(Campo(parMovimento, "cdMaterial", 0)))), Campo(parMovimento, "dtMovimento", Today),
                                     CStr(Campo(parMovimento, "nrDocumento", "")), CStr(Campo(parMovimento, "nrRecibo", "")), vlTanque,
                                     vlSinal * vlQuantidade, modCMLIB.funDecimalTexto(Campo(parMovimento, "vlCustoMedio", 0)),
                                     If(parTipo = enuTipoMovtoCMAF.Estorno, "E", "S"), Now, glbCdUsuario)
                If vlTanque <> 0 Then
                    supExecutaParametros("UPDATE TanqueCombustivel SET QtSaldoRestante = COALESCE(QtSaldoRestante, 0) + @p0 WHERE CdTqCombustivel = @p1", vlSinal * vlQuantidade, vlTanque)
                End If
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na gravação da integração com o sistema de frota (AF):" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>O valor do campo da linha, ou o padrão quando o campo não existe ou é nulo.</summary>
        Private Function Campo(ByVal parRecordset As DAORecordset, ByVal parNome As String, ByVal parPadrao As Object) As Object
            Try
                Dim vlValor As Object = parRecordset(parNome).Value
                If vlValor Is Nothing OrElse TypeOf vlValor Is DBNull Then Return parPadrao
                Return vlValor
            Catch ex As Exception
                Return parPadrao
            End Try
        End Function

    End Module

End Namespace
