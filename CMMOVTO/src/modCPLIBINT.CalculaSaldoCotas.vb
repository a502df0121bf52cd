Option Strict Off
Option Explicit On

Imports System.Math
Imports VBLibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports SUControls.modSUConst
Imports SULibrary
Imports CM.Comum.modCMLIB
Partial Module modCPLIBINT

    Function funFechaBanco(ByVal parFechaCP As Short, ByVal parFechaMvto As Short) As Boolean
        '==================================================================================
        'Fecho os Bancos das Bases da Contabilidade (CP) e de Movimentos Contábeis (MVTO)
        '==================================================================================

        funFechaBanco = False

        Try

            ' Only -1 (True) closes the bases; any other nonzero value leaves them open.
            If parFechaCP = True Then
                glbDatabaseCP.Close()
                ' The ODBC handles are closed only when the platform is not 1.
                If locPlataformaCP <> 1 Then
                    glbDataBaseCPODBC.Close()
                End If
            End If
            If parFechaMvto = True Then
                glbDatabaseMvto.Close()
                If locPlataformaCP <> 1 Then
                    glbDatabaseMvtoODBC.Close()
                End If
            End If


            ' The drive is changed first because ChDir alone does not switch drives. "C:\Dados"
            ' gives "C:".
            ChDrive(Left(locSalvaCaminho, 2))
            ChDir(locSalvaCaminho)
            funFechaBanco = True

        Catch e As Exception
            ' Any failure shows the translated error and the function returns False.
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbInformation)

        End Try
    End Function

    ''' <summary>
    ''' Returns -1 (True) when the posting is allowed or needs no check. Returns 0 when it is
    ''' refused or a query fails, with the reason left in glbRetorno.
    ''' </summary>
    Public Function funCalculaSaldoCotasPR(ByVal parcdUnidadeGestora As Short,
                                           ByVal parcdConta As Integer,
                                           ByVal parMesMovimento As Short,
                                           ByVal parVlMovimento As Decimal) As Short

        'Split Conforme Resolução do TCE de Valores Mobiliários nº. 64/2002
        'Conta obrigatória por isso não trata USO OPCIONAL
        'Não está sendo utilizada atualmente pois agora se trata de Apropriação (função fCalcRendimentosCuster())

        funCalculaSaldoCotasPR = 0
        ' Cleared first so a message from an earlier call is not mistaken for this one.
        glbRetorno = ""

        'Se for diferente de Paraná disable e exit da Função
        'Análise não se faz em relação à Base do RPPS por causa do cardinal de conta contábil 
        'Controle será por Unidade Gestora
        If glbUFPrefeitura.Value <> "PR" Or
            Year(glbdtMovimento.Value) <= 2003 Or
            glbBaseRPPS Then

            ' Short receives True as -1, the same value as the allowed result.
            funCalculaSaldoCotasPR = True
            Exit Function

        End If

        'Verifica Grupo Contábil - 8301 e 8302?
        If Not supCreateRecordset(" SELECT cdGrupoContabil FROM ContaContabil Where " &
                              "cdContaContabil = " & parcdConta &
                              " AND (cdUGVinculada = " & Val(parcdUnidadeGestora) &
                              " OR cdUGVinculada = 9999)" &
                              " AND cdUnidadeGestora = " & CStr(glbCdUgCriacao),
                              0,
                              glbDatabaseCP,
                              glbDataBaseCPODBC,
                              TipoRecordset.Snapshot,
                              glbPlataforma) Then
            glbRetorno = " Erro na função de Cálculo do Saldo da Cota-PR"
            Exit Function
        End If

        If glbSnapShot.EOF Then
            'Não encontrou a conta
            glbSnapShot.Close()
            glbRetorno = "(funCalculaSaldoCotasPR) - Erro na procura da conta contábil " & parcdConta
            Exit Function
        Else
            Dim locCdGrupoContabil As Double
            Dim DbGrupoContaCaixa As Short
            Dim SaldoMovimentoCredito As Decimal
            Dim SaldoMovimentoDebito As Decimal
            locCdGrupoContabil = CDbl(glbSnapShot("cdGrupoContabil").Value)
            glbSnapShot.Close()

            'Se não for dos grupos 8302 e 8301, não há saldo a verificar
            If CDbl(Mid(locCdGrupoContabil, 1, 4)) <> 8302 And
                CDbl(Mid(locCdGrupoContabil, 1, 4)) <> 8301 Then

                funCalculaSaldoCotasPR = -1

                Exit Function
            End If

            ' Cumulative sums run from the posting month up to each later month, because the
            ' posting also counts in every later month's balance. For example, in group 8302,
            ' credits 1000 and debits 400 through month 7 with a posting of 700 give 1000 - 400 -
            ' 700 = -100, so the message reports "Mês: 7".
            For DbGrupoContaCaixa = parMesMovimento To 12 'investimentos

                '******************************************************************************
                '***************** TCE/PR - ANÁLISE PARÂMETRO - FECHAMENTO MÊS ****************
                '******************************************************************************

                ' Controle de Saldo Negativo quando o Fundo entra em colapso financeiro
                ' Não permite que o Saldo dos Grupos 8.3.02 e 8.3.01 do Plano de Contas seja Negativo
                ' Grupo 8.3.02 - Débitos para Compensação
                ' Grupo 8.3.01 - Créditos para Compensação

                '*******************************************************************************
                '********************* analisa Movimento das contas ****************************
                '*******************************************************************************

                'cálculo do saldo financeiro
                If Not supCreateRecordset(" SELECT sum(vlDebito) AS ValorDebito, sum(vlCredito) AS ValorCredito FROM SaldoContaContabil " &
                                      " WHERE cdUnidadeGestora = " & parcdUnidadeGestora &
                                      " And cdContaContabil = " & Val(parcdConta) &
                                      " And dtMesMovimento <= " & CStr(DbGrupoContaCaixa),
                                      0,
                                      glbDatabaseMvto,
                                      glbDatabaseMvtoODBC,
                                      TipoRecordset.Snapshot,
                                      glbPlataforma) Then
                    glbRetorno = " Erro na função de Cálculo do Saldo da Cota-PR"
                    Exit Function
                End If

                ' With no row, this month is not checked and the loop goes on to the next one.
                If glbSnapShot.EOF Then

                Else
                    'Totaliza Débitos do Mês
                    SaldoMovimentoDebito = CDec(If(IsNull(glbSnapShot("ValorDebito")), 0, glbSnapShot("ValorDebito").Value))

                    'Totaliza Créditos do Mês
                    SaldoMovimentoCredito = CDec(If(IsNull(glbSnapShot("ValorCredito")), 0, glbSnapShot("ValorCredito").Value))

                    If (CDbl(Mid(locCdGrupoContabil, 1, 4)) = 8302) Then
                        ' For group 8302 the balance is credit minus debit. It must stay at or
                        ' above zero after the posting value is subtracted.
                        If (SaldoMovimentoCredito - SaldoMovimentoDebito - parVlMovimento) >= 0 Then
                            'não é negativo
                        Else
                            'é negatico
                            glbRetorno = "Mês: " & DbGrupoContaCaixa & Chr(13) &
                            "A conta " & parcdConta & " pertence ao Grupo 2.03.02 e não permite inversão de saldo!" & Chr(13) &
                            "Saldo da conta..: " & Format6(SaldoMovimentoCredito - SaldoMovimentoDebito, "##,###,##0.00", 0, 0) & Chr(13) &
                            "Valor Movimento: " & Format6(parVlMovimento, "##,###,##0.00", 0, 0)

                            ' Closes the shared snapshot before leaving, since later queries reuse
                            ' glbSnapShot.
                            glbSnapShot.Close()

                            Exit Function
                        End If
                    ElseIf CDbl(Mid(locCdGrupoContabil, 1, 4)) = 8301 Then
                        ' For group 8301 the balance is debit minus credit instead.
                        If (SaldoMovimentoDebito - SaldoMovimentoCredito - parVlMovimento) >= 0 Then
                            'não é negativo
                        Else
                            'é negatico
                            glbRetorno = "Mês: " & DbGrupoContaCaixa & Chr(13) &
                            "A conta " & parcdConta & " pertence ao Grupo 2.03.01 e não permite inversão de saldo!" & Chr(13) &
                            "Saldo da conta..: " & Format6(SaldoMovimentoDebito - SaldoMovimentoCredito, "##,###,##0.00", 0, 0) & Chr(13) &
                            "Valor Movimento: " & Format6(parVlMovimento, "##,###,##0.00", 0, 0)

                            glbSnapShot.Close()

                            Exit Function
                        End If
                    End If

                End If

            Next

        End If

        funCalculaSaldoCotasPR = -1

    End Function

End Module
