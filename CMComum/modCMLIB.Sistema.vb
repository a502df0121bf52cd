' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — opening the
' program's database, the checks that run at
' start-up (8-decimal movement update, pending recalculation) and the hook for the menus.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

        ''' <summary>
        ''' Abre a base de dados do programa (seção ODBC32 do GARTATOR.INI da pasta do programa). Quando
        ''' não abre, o erro é informado e glbDataBaseODBC fica Nothing.
        ''' </summary>
        Public Function funAbreBancoDados() As Boolean
            Dim vlBase As DAODatabase = Nothing
            If supAbreBancoDadosODBC("GARTATOR.INI", "ODBC32", vlBase) Then
                glbDataBaseODBC = vlBase
                Return True
            End If
            glbDataBaseODBC = Nothing
            Return False
        End Function

        ''' <summary>
        ''' Verifica se o movimento já foi atualizado para 8 casas decimais (parâmetro
        ''' inAtualizouMovimento8Decimais, gravado pelo recálculo geral do movimento); se não, avisa o
        ''' usuário de que o recálculo precisa ser executado.
        ''' </summary>
        Public Sub subVerificaAtualizacaoMovimento8Decimais()
            Try
                If funValorConsulta("SELECT dsValor FROM ParametrosGerais WHERE dsChave = 'inAtualizouMovimento8Decimais'") = "-1" Then Exit Sub
                ' Sem movimento não há o que atualizar.
                If Not funExisteConsulta("SELECT nrLancamento FROM Movimento LIMIT 1") Then Exit Sub
                supSMsgBox("Atenção! Os saldos do estoque ainda não foram atualizados para 8 casas decimais." & vbNewLine &
                           "É necessário executar o recálculo do movimento de todos os almoxarifados desde o início " &
                           "(relatório do TCE-RJ Modelo 21, sem almoxarifado e sem data inicial) para concluir a atualização.", MsgBoxStyle.Exclamation)
            Catch ex As Exception
                supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            End Try
        End Sub

        ''' <summary>
        ''' Recalcula os materiais cujo saldo (SALDO) não confere com o último lançamento do movimento:
        ''' quantidade ou valor diferentes. Cada material é recalculado desde o primeiro movimento.
        ''' </summary>
        Public Sub subVerificaRecalculoMovimentoPendente()
            Dim vlPendentes As DAORecordset = Nothing
            Dim vlPares As New List(Of Integer())
            Dim vlMensagem As String = ""
            Try
                If Not supCreateRecordsetParametros("SELECT s.cdAlmoxarifado, s.cdMaterial FROM Saldo s" &
                                                    " JOIN LATERAL (SELECT m.sldQuantidade, m.sldValor FROM Movimento m" &
                                                    "   WHERE m.cdAlmoxarifado = s.cdAlmoxarifado AND m.cdMaterial = s.cdMaterial" &
                                                    "   ORDER BY m.dtMovimento DESC, m.nrLancamento DESC LIMIT 1) u ON TRUE" &
                                                    " WHERE u.sldQuantidade <> s.sldQuantidade OR u.sldValor <> s.sldValor", vlPendentes) Then Exit Sub
                Do While Not vlPendentes.EOF
                    vlPares.Add(New Integer() {CInt(vlPendentes("cdAlmoxarifado").Value), CInt(vlPendentes("cdMaterial").Value)})
                    vlPendentes.MoveNext()
                Loop
                vlPendentes.Close()

                For Each vlPar As Integer() In vlPares
                    supBeginTrans()
                    If modRECALC.funRecalculaMovimento(vlPar(0), vlPar(1), Date.MinValue, vlMensagem, False, "Recálculo pendente") Then
                        supCommitTrans()
                    Else
                        supRollback()
                        supSMsgBox(vlMensagem, MsgBoxStyle.Exclamation)
                    End If
                Next
            Catch ex As Exception
                supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            End Try
        End Sub

        ''' <summary>
        ''' Pedido da biblioteca para incluir os menus do produto (clsRotinas.IncluiMenus). Os menus
        ''' destes programas estão todos no desenho das janelas principais: não há o que incluir.
        ''' </summary>
        Public Sub subIncluiMenus(ByVal parOpcao As String)
        End Sub

    End Module

End Namespace
