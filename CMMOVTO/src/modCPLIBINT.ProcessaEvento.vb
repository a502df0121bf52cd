' Turns a movement type code into an accounting event triple (group, class, event) and passes it
' to subProcessaEvento, returning -1 when that processing succeeds and 0 on any earlier failure.
' Before the mapping it reads the client state code from Parametros and the lowest-coded
' UnidadeGestora row, setting the shared globals glbUFPrefeitura, glbCdUgCriacao and glbBaseRPPS
' that the rule branches then read. A caller can skip the mapping by presetting glbcdGrupoEvento,
' glbidClasseEvento and glbcdEvento; those globals are used once and reset to zero. Otherwise the
' triple depends on parcdTipoMovimento together with parArgumento, glbidAPagar, glbidLiquidacao,
' glbEmpenhoComplementar, glbErro and a state/year test.
Option Explicit On
Imports System.IO.File
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports CM.Comum
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6File

Partial Module modCPLIBINT

#Region "Variáveis Globais"
    
#End Region

#Region "Rotina de Busca da Classe Mestre da Rotina de Movimentação"

    ''' <summary>
    ''' Returns an Int16 in the VB6 Boolean style, -1 for success and 0 for failure. parCdUG,
    ''' parCategoria and parArgumento are ByRef, so the zero defaults and the parArgumento resets
    ''' made below reach the caller.
    ''' </summary>
    Public Function funProcessaEvento(ByRef parCdUG As Int16, ByVal parcdTipoMovimento As Int16, ByVal pardtMovimento As Date, ByRef parVlMovimento As Decimal, ByRef parArgumento As Integer, ByRef parCategoria As Decimal, ByVal parSequenciaSistema As Integer, ByVal parcdDespesa As Integer, ByVal parcdFonteRecurso As Short) As Int16
        ' A runtime error jumps to Trata_Erro just before End Function, so the function ends with
        ' whatever value it holds at that moment, which is 0 unless the error comes after the
        ' success assignment.
        On Error GoTo Trata_Erro

        ' Defaults to failure so that every early Exit Function returns 0.
        funProcessaEvento = 0

        glbSQL = "SELECT sgUFPrefeitura FROM Parametros"

        ' On success the rows are read from the shared glbSnapShot. If the query fails, the
        ' function returns 0 before any global below is reset.
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, 2, locPlataformaCP) Then
            Exit Function
        Else
            If Not glbSnapShot.EOF Then
                glbUFPrefeitura.Value = glbSnapShot("sgUFPrefeitura").Value
                ' Cleared here so that a value from an earlier call does not survive when
                ' UnidadeGestora turns out to be empty.
                glbCdUgCriacao = 0
            Else
                ' Without a Parametros row the state code is unknown and the later state test
                ' cannot be evaluated, so the call fails.
                supSMsgBox("Erro na procura da Unidade da Federação do Cliente!", vbExclamation + vbOKOnly)
                glbSnapShot.Close()
                Exit Function
            End If
        End If

        glbSnapShot.Close()
        ' Starts as "not RPPS". It stays 0 if UnidadeGestora has no rows or if reading idRPPS
        ' fails.
        glbBaseRPPS = 0

        ' TOP 1 together with ORDER BY selects the unit with the lowest code.
        glbSQL = "SELECT TOP 1 * FROM UnidadeGestora ORDER BY cdUnidadeGestora "

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, 2, glbPlataforma) Then
            Exit Function
        End If

        Dim locSnapShot As DAORecordset
        ' The row is read through locSnapShot after glbSnapShot is closed, which leaves the shared
        ' recordset variable free.
        locSnapShot = glbSnapShot.Clone()

        glbSnapShot.Close()

        If Not locSnapShot.EOF Then
            ' The lowest unit code is stored in glbCdUgCriacao after formatting with the "0000"
            ' pattern.
            glbCdUgCriacao = VB6Methods.Format6(locSnapShot("cdUnidadeGestora").Value, "0000", 0, 0)
            'Verifica se é RPPS
            On Error Resume Next
            ' On Error Resume Next replaces the Trata_Erro handler for the rest of this call, so a
            ' missing or null idRPPS leaves glbBaseRPPS at 0. CShort(CBool(...)) yields -1 for "S"
            ' and 0 otherwise. The later "Not glbBaseRPPS" and "And" tests depend on this 0/-1
            ' form, because Not is bitwise: Not -1 is 0 and Not 0 is -1, but Not 1 would be -2,
            ' which still counts as true.
            glbBaseRPPS = CShort(CBool(locSnapShot("idRPPS").Value = "S"))
        End If

        locSnapShot.Close()

        ' Null ByRef inputs are normalised to 0 before they are forwarded, and the caller receives
        ' the 0.
        If IsNull(parCdUG) Then
            parCdUG = 0
        End If

        If IsNull(parCategoria) Then
            parCategoria = 0
        End If

        If IsNull(glbcdEvento) Then
            glbcdEvento = 0
        End If

        ' A preset event triple takes priority over the type mapping below.
        If glbcdEvento > 0 Then

            Dim locNumCdGrupoEvento As Int16
            Dim locNumCdClasseEvento As Int16
            Dim locNumcdEvento As Int16

            locNumCdGrupoEvento = glbcdGrupoEvento
            locNumCdClasseEvento = glbidClasseEvento
            locNumcdEvento = glbcdEvento

            ' The globals are cleared before the call, so the preset applies to this call only and
            ' the next call falls back to the type mapping.
            glbcdGrupoEvento = 0
            glbidClasseEvento = 0
            glbcdEvento = 0

            ' If subProcessaEvento fails, the function keeps its 0 result.
            If Not subProcessaEvento(parCdUG, parcdTipoMovimento, pardtMovimento, parVlMovimento, parArgumento, parCategoria, locNumCdGrupoEvento, locNumCdClasseEvento, locNumcdEvento, parSequenciaSistema, parcdDespesa, parcdFonteRecurso) Then
                Exit Function
            End If
        Else

            '*** Previsão da Receita Orçamentária ***

            Dim locCdGrupoEvento As Int16
            ' VB initialises these locals to 0, so a type that no rule matches sends the triple
            ' 0,0,0. Each rule block below is a separate If rather than an ElseIf chain, so a
            ' later matching block overwrites an earlier one. For this reason the order of the
            ' blocks matters, for example for types 433 and 434 near the end.
            Dim locidClasseEvento As Int16
            Dim locCdEvento As Int16

            '* Previsão Orçamentária da Receita *
            If parcdTipoMovimento = 470 Then
                ' Group 10, class 1 maps types as follows: 470 gives event 1, 471 gives 3, 476
                ' gives 2 and 477 gives 4.
                locCdGrupoEvento = 10
                locidClasseEvento = 1
                locCdEvento = 1
            End If

            If parcdTipoMovimento = 471 Then
                locCdGrupoEvento = 10
                locidClasseEvento = 1
                locCdEvento = 3
            End If

            '* Previsão Adicional *
            If parcdTipoMovimento = 476 Then
                locCdGrupoEvento = 10
                locidClasseEvento = 1
                locCdEvento = 2
            End If

            If parcdTipoMovimento = 477 Then
                locCdGrupoEvento = 10
                locidClasseEvento = 1
                locCdEvento = 4
            End If

            '* Adicionais *
            If parcdTipoMovimento = 472 Then
                ' For types 472 to 475, a nonzero parArgumento selects the alternate event and
                ' resets parArgumento to 0, so both subProcessaEvento and the caller see 0. For
                ' example, type 473 with parArgumento 2 gives 80/1/7 and leaves parArgumento at 0.
                If parArgumento = 0 Then
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 1
                Else
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 2
                    parArgumento = 0
                End If
            End If

            '* Receita Liquidada Adicionais *
            If parcdTipoMovimento = 473 Then
                If parArgumento = 0 Then
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 5
                Else
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 7
                    parArgumento = 0
                End If
            End If

            '* Receita Arrecadada Adicionais *
            If parcdTipoMovimento = 474 Then
                If parArgumento = 0 Then
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 3
                Else
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 4
                    parArgumento = 0
                End If
            End If

            '* Receita Recolhida Adicionais *
            If parcdTipoMovimento = 475 Then
                If parArgumento = 0 Then
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 6
                Else
                    locCdGrupoEvento = 80
                    locidClasseEvento = 1
                    locCdEvento = 8
                    parArgumento = 0
                End If
            End If


            '* Previsão *
            If parcdTipoMovimento = 401 Then
                ' Group 20 uses class 1 for type 401 and class 6 for type 405, both with event 1.
                locCdGrupoEvento = 20
                locidClasseEvento = 1
                locCdEvento = 1
            End If
            If parcdTipoMovimento = 405 Then
                locCdGrupoEvento = 20
                locidClasseEvento = 6
                locCdEvento = 1
            End If

            '* Fixação *
            If parcdTipoMovimento = 402 Then
                ' In group 30, class 1, each pair differs by 10 in the event: 402/406 give 2/12,
                ' 403/407 give 3/13, 404/408 give 4/14 and 409/410 give 5/15.
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 2
            End If
            If parcdTipoMovimento = 406 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 12
            End If

            '* Ampliação *
            If parcdTipoMovimento = 403 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 3
            End If
            If parcdTipoMovimento = 407 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 13
            End If

            '* Destinação de Recursos *
            If parcdTipoMovimento = 404 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 4
            End If
            If parcdTipoMovimento = 408 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 14
            End If

            '* Provisão Reservada de Programação Financeira *
            If parcdTipoMovimento = 409 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 5
            End If
            If parcdTipoMovimento = 410 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 15
            End If

            '* Receita Prevista Adiconal *
            If parcdTipoMovimento = 411 Then
                ' Types 411 to 414 map to group 30, class 1, with events 8, 9, 6 and 7
                ' respectively.
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 8
            End If

            '* Receita Realizada Adicional *
            If parcdTipoMovimento = 412 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 9
            End If

            '* Ajustes *
            If parcdTipoMovimento = 413 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 6
            End If
            If parcdTipoMovimento = 414 Then
                locCdGrupoEvento = 30
                locidClasseEvento = 1
                locCdEvento = 7
            End If

            '* Previsão Orçamentária do Duodécimo
            If parcdTipoMovimento = 552 Then
                ' Group 22 uses class 1 for types 552 and 554 and class 6 for types 553 and 555,
                ' with event 1 for the first type of each pair and event 2 for the second.
                locCdGrupoEvento = 22
                locidClasseEvento = 1
                locCdEvento = 1
            End If
            '* Previsão da Transferência
            If parcdTipoMovimento = 553 Then
                locCdGrupoEvento = 22
                locidClasseEvento = 6
                locCdEvento = 1
            End If
            '* Ampliação do Duodécimo
            If parcdTipoMovimento = 554 Then
                locCdGrupoEvento = 22
                locidClasseEvento = 1
                locCdEvento = 2
            End If
            '* Ampliação da Transferência
            If parcdTipoMovimento = 555 Then
                locCdGrupoEvento = 22
                locidClasseEvento = 6
                locCdEvento = 2
            End If

            '* Previsão da Ampliação da Receita *

            If glbidAPagar > 1 Then
                '* Previsão Inicial *
                If parcdTipoMovimento = 430 Or parcdTipoMovimento = 431 Or parcdTipoMovimento = 432 Then
                    ' When glbidAPagar is above 1, parArgumento and glbidLiquidacao are ignored.
                    ' Because "=" binds tighter than And, this reads glbBaseRPPS And
                    ' (glbEmpenhoComplementar = -1), which is true only when both are set. For
                    ' example, an RPPS base with complementar -1 and type 431 gives 40/1/3;
                    ' otherwise the result is 40/1/2.
                    If glbBaseRPPS And glbEmpenhoComplementar = -1 Then
                        locCdGrupoEvento = 40
                        locidClasseEvento = 1
                        locCdEvento = 3
                    Else
                        locCdGrupoEvento = 40
                        locidClasseEvento = 1
                        locCdEvento = 2
                    End If
                End If
                '* Previsão Adicional *
                If parcdTipoMovimento = 433 Then
                    ' Type 433 gives event 5 here whatever the argument. The Expansão block
                    ' further down may still replace it.
                    locCdGrupoEvento = 40
                    locidClasseEvento = 1
                    locCdEvento = 5
                End If
            Else
                '* Previsão Inicial *
                If parcdTipoMovimento = 430 Or parcdTipoMovimento = 431 Or parcdTipoMovimento = 432 Then
                    ' When glbidAPagar is 1 or less, argument 0 selects event 2 if glbidLiquidacao
                    ' is 1 and event 1 otherwise. A nonzero argument switches to the state/year
                    ' test and is not reset.
                    If parArgumento = 0 Then
                        If glbidLiquidacao = 1 Then
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 2
                        Else
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 1
                        End If
                    Else
                        'Teste_de_PR 
                        If glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003 Then
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 3
                        Else
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 1
                        End If
                    End If
                End If
                '* Previsão Adicional *
                If parcdTipoMovimento = 433 Then
                    ' Type 433 follows the same pattern as 430 to 432, with events 5/4 on the
                    ' liquidation test and 6/4 on the state/year test.
                    If parArgumento = 0 Then
                        If glbidLiquidacao = 1 Then
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 5
                        Else
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 4
                        End If
                    Else
                        'Teste_de_PR 
                        If glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003 Then
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 6
                        Else
                            locCdGrupoEvento = 40
                            locidClasseEvento = 1
                            locCdEvento = 4
                        End If
                    End If
                End If
                '* Cancelamento *
                If parcdTipoMovimento = 434 Then
                    ' Cancellation uses class 6. Argument 0 gives event 5 when glbidLiquidacao is
                    ' 1 and event 4 otherwise, and any nonzero argument gives event 4.
                    If parArgumento = 0 Then
                        If glbidLiquidacao = 1 Then
                            locCdGrupoEvento = 40
                            locidClasseEvento = 6
                            locCdEvento = 5
                        Else
                            locCdGrupoEvento = 40
                            locidClasseEvento = 6
                            locCdEvento = 4
                        End If
                    Else
                        locCdGrupoEvento = 40
                        locidClasseEvento = 6
                        locCdEvento = 4
                    End If
                End If
            End If

            '* Realização Orçamentária *
            If glbidAPagar = 1 Then
                ' Only glbidAPagar exactly equal to 1 enters this block, and parArgumento = 1 is
                ' checked before glbidLiquidacao. Types 440, 442 and 443 share one event, and 441
                ' and 444 share that event plus 4. Argument 1 gives 4/8, a liquidation value of 1
                ' gives 3/7, and the remaining case gives 1/5. An argument of 2 falls through to
                ' the glbidLiquidacao test.
                If parArgumento = 1 Then    'Em virtude Diferenciada ou Obrigação Patronal ou Serviços
                    If parcdTipoMovimento = 440 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 4
                    ElseIf parcdTipoMovimento = 442 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 4
                    ElseIf parcdTipoMovimento = 443 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 4
                    End If

                    If parcdTipoMovimento = 441 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 8
                    ElseIf parcdTipoMovimento = 444 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 8
                    End If

                ElseIf glbidLiquidacao = 1 Then
                    If parcdTipoMovimento = 440 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 3
                    ElseIf parcdTipoMovimento = 442 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 3
                    ElseIf parcdTipoMovimento = 443 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 3
                    End If

                    If parcdTipoMovimento = 441 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 7
                    ElseIf parcdTipoMovimento = 444 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 7
                    End If
                Else
                    ' Worked case: type 442 with glbidAPagar 1, argument 0 and glbidLiquidacao 0
                    ' gives 50/1/1.
                    If parcdTipoMovimento = 440 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 1
                    ElseIf parcdTipoMovimento = 442 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 1
                    ElseIf parcdTipoMovimento = 443 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 1
                    End If

                    If parcdTipoMovimento = 441 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 5
                    ElseIf parcdTipoMovimento = 444 Then
                        locCdGrupoEvento = 50
                        locidClasseEvento = 1
                        locCdEvento = 5
                    End If
                End If


            Else
                ' Any glbidAPagar other than 1, including 0 and values above 1, uses events 2/6
                ' without looking at the argument.
                If parcdTipoMovimento = 440 Then
                    locCdGrupoEvento = 50
                    locidClasseEvento = 1
                    locCdEvento = 2
                ElseIf parcdTipoMovimento = 442 Then
                    locCdGrupoEvento = 50
                    locidClasseEvento = 1
                    locCdEvento = 2
                ElseIf parcdTipoMovimento = 443 Then
                    locCdGrupoEvento = 50
                    locidClasseEvento = 1
                    locCdEvento = 2
                End If

                If parcdTipoMovimento = 441 Then
                    locCdGrupoEvento = 50
                    locidClasseEvento = 1
                    locCdEvento = 6
                ElseIf parcdTipoMovimento = 444 Then
                    locCdGrupoEvento = 50
                    locidClasseEvento = 1
                    locCdEvento = 6
                End If
            End If

            '* Arrecadação Orçamentária *
            If glbidAPagar = 1 Then
                If parArgumento = 1 Then
                    ' In group 70, argument 1 gives events 3/6 for types 445/446 and resets
                    ' parArgumento to 0. Any other argument gives 1/4. When glbidAPagar is not 1,
                    ' the events are 2/5.
                    If parcdTipoMovimento = 445 Then
                        locCdGrupoEvento = 70
                        locidClasseEvento = 1
                        locCdEvento = 3
                        parArgumento = 0
                    End If
                    If parcdTipoMovimento = 446 Then
                        locCdGrupoEvento = 70
                        locidClasseEvento = 1
                        locCdEvento = 6
                        parArgumento = 0
                    End If
                Else
                    If parcdTipoMovimento = 445 Then
                        locCdGrupoEvento = 70
                        locidClasseEvento = 1
                        locCdEvento = 1
                    End If
                    If parcdTipoMovimento = 446 Then
                        locCdGrupoEvento = 70
                        locidClasseEvento = 1
                        locCdEvento = 4
                    End If
                End If
            Else
                If parcdTipoMovimento = 445 Then
                    locCdGrupoEvento = 70
                    locidClasseEvento = 1
                    locCdEvento = 2
                End If
                If parcdTipoMovimento = 446 Then
                    locCdGrupoEvento = 70
                    locidClasseEvento = 1
                    locCdEvento = 5
                End If
            End If

            '* Expansão da Receita *
            If glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003 And Not glbBaseRPPS Then
                ' This block runs last, so under the state/year/non-RPPS condition it replaces the
                ' group 40 mapping of types 433 and 434. Types 453 and 454 map to events 1 and 2.
                If parcdTipoMovimento = 453 Then
                    locCdGrupoEvento = 60
                    locidClasseEvento = 1
                    locCdEvento = 1
                ElseIf parcdTipoMovimento = 454 Then
                    locCdGrupoEvento = 60
                    locidClasseEvento = 1
                    locCdEvento = 2
                Else
                    ' The block applies only while glbErro is nonzero. It clears glbErro, so the
                    ' override affects a single call.
                    If parcdTipoMovimento = 433 And glbErro Then
                        locCdGrupoEvento = 60
                        locidClasseEvento = 1
                        locCdEvento = 3
                        glbErro = 0
                    Else
                        If parcdTipoMovimento = 434 And glbErro Then
                            locCdGrupoEvento = 60
                            locidClasseEvento = 1
                            locCdEvento = 4
                            glbErro = 0
                        End If
                    End If
                End If
            End If


            ' Forwards the chosen triple, including any parArgumento that was reset to 0. A
            ' failure keeps the 0 result.
            If Not subProcessaEvento(parCdUG, parcdTipoMovimento, pardtMovimento, parVlMovimento, parArgumento, parCategoria, locCdGrupoEvento, locidClasseEvento, locCdEvento, parSequenciaSistema, parcdDespesa, parcdFonteRecurso) Then
                Exit Function
            End If
        End If

        ' Success is reported only after subProcessaEvento has succeeded.
        funProcessaEvento = -1

        Exit Function

        Stop
        Resume
' Errors handled by On Error GoTo land here and the function returns its current value.
Trata_Erro:
    End Function

#End Region

End Module
