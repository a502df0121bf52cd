' Derives a companion accounting account for automatic events from a given account, and extracts
' numeric segments from dotted level codes. funProcuraContaContabilEventoPR reads the accounting
' mask from Parametros first. Then, by paridConta (4 to 8), it reads the given account's level
' code and keeps its leading non-zero parts. It appends digits chosen from the dotation type,
' government function, resource-source link type, movement type or the global bidding type, pads
' and unmasks the result, re-attaches the original tail and looks it up among accounts flagged
' idEventoAutomatico = 'S'. Every query goes through supCreateRecordset and the shared glbSQL and
' glbSnapShot globals; failures return 0 and most put a message in glbRetorno.
Imports SULibrary
Imports VBLibrary

Partial Module modCPLIBINT

    ''' <summary>
    ''' Returns the cdContaContabil of the derived account, or 0 if any lookup finds no row,
    ''' paridConta is not 4 to 8, or glbTipoLicitacao is out of range. Exit Function leaves the
    ''' unassigned result at its default of 0. When supCreateRecordset returns False, the function
    ''' also returns 0 but leaves glbRetorno unchanged. paridTipoDotacao is ByRef and can be
    ''' rewritten for the caller. The branches for 4, 6, 7 and 8 set parNivelContabil to the
    ''' unmasked prefix; the branch for 5 does not.
    ''' </summary>
    Public Function funProcuraContaContabilEventoPR(ByVal parcdContaContabil As Integer, _
                                                    ByRef paridTipoDotacao As Short, _
                                                    ByVal parcdFuncao As Short, _
                                                    ByVal parcdFonteRecurso As Short, _
                                                    ByVal paridConta As Short, _
                                                    ByVal parTipoMovimento As Short, _
                                                    ByRef parNivelContabil As String) As Integer                                               'GlbRotAut_4.03

        Dim Contmasc As Short
        Dim cdContaContabil As Integer

        Dim Nivel As String
        Dim Mascara As String
        Dim Elemento As String
        Dim contapai As String
        Dim Retorno As String

        Dim rdoTemp As DAORecordset

        Dim iIdTipoVinculo As Short

        ' Starting at 0 makes the final assignment return 0 when no branch finishes, for example
        ' when paridConta is 3.
        cdContaContabil = 0                                         'GlbRotAut_4.03
        Elemento = ""                                               'GlbRotAut_4.03
        Mascara = ""

        ' One mask serves every branch: it formats the source level code and pads the rebuilt
        ' prefix.
        glbSQL = "SELECT dsMascaraContabil FROM Parametros"

        If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
            ' The code works on a clone so the shared glbSnapShot can be closed at once and reused
            ' by the next supCreateRecordset call. The same pattern follows every query.
            rdoTemp = glbSnapShot.Clone
            glbSnapShot.Close()

            ' An empty Parametros table stops the search, returning 0 with a message.
            If rdoTemp.EOF Then
                glbRetorno = "Erro na procura da máscara contábil!"
                rdoTemp.Close()
                Exit Function
            End If
            Mascara = rdoTemp("dsMascaraContabil").Value
            rdoTemp.Close()


            ' Branch 4 builds the new level from the dotation type.
            If paridConta = 4 Then
                ' Because the parameter is ByRef, a dotation type of 4 is treated as 2 both in the
                ' built level and in the caller's variable after return.
                If paridTipoDotacao = 4 Then
                    paridTipoDotacao = 2
                End If
                glbSQL = "SELECT cdNivelContabil FROM ContaContabil "
                glbSQL = glbSQL & " WHERE cdContaContabil = " & parcdContaContabil
                If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                    rdoTemp = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If rdoTemp.EOF Then
                        glbRetorno = "Erro na procura da conta contábil " & parcdContaContabil & " (vínculo da despesa)"
                        rdoTemp.Close()
                        Exit Function
                    End If
                    ' contapai is the source account's full level code. Its leading parts form the
                    ' new prefix, and its tail is re-attached after the prefix is rebuilt.
                    contapai = rdoTemp("cdNivelContabil").Value
                    rdoTemp.Close()

                    Elemento = ""
                    ' The level code is formatted with the mask, and its dots are turned into "@"
                    ' in glbItemSelect. The loop below pulls parts out of glbItemSelect with
                    ' supRetiraRetorno.
                    glbItemSelect = supEditaMascara(contapai, Mascara)
                    glbItemSelect = Replace(glbItemSelect, ".", "@")
                    Elemento = ""
                    ' Parts are appended without separators until glbItemSelect is empty or a part
                    ' has Val 0. If the parts came back as "1", "2", "3", "0", Elemento would be
                    ' "123", and the loop would stop at "0".
                    Do Until glbItemSelect = ""
                        Retorno = supRetiraRetorno()
                        If Val(Retorno) = 0 Then Exit Do
                        Elemento = Elemento & Retorno
                    Loop
                    ' The dotation type is appended as its numeric text. For example, "123" with
                    ' type 2 becomes "1232".
                    Elemento = Elemento & paridTipoDotacao

                    ' The prefix is padded with "0" to the mask's full shape, then the mask
                    ' characters are stripped. The result is both the returned parNivelContabil
                    ' and the base of the lookup key.
                    Nivel = supCompletaMascara(Elemento, Mascara, "0")
                    Nivel = supTiraMascara(Nivel, Contmasc)
                    Elemento = Nivel
                    parNivelContabil = Elemento

                    ' This adds back the characters of contapai beyond the new prefix's length. If
                    ' contapai has 9 characters and Elemento has 5, its last 4 are appended. With
                    ' equal lengths, Right returns "" and Elemento is unchanged.
                    Elemento = Elemento & Right(contapai, VB6Methods.Len6(contapai) - VB6Methods.Len6(Elemento))
                    glbSQL = "SELECT cdContaContabil FROM ContaContabil "
                    ' Single quotes are doubled so the level code stays one SQL literal. Only
                    ' accounts marked for automatic events can match.
                    glbSQL = glbSQL & " WHERE cdNivelContabil = '" & Replace(Elemento, "'", "''") & "'"
                    glbSQL = glbSQL & " AND idEventoAutomatico = 'S'"    'GlbRotAut_4.03
                    If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                        rdoTemp = glbSnapShot.Clone
                        glbSnapShot.Close()

                        ' When no automatic-event account has the built level, the result is 0 and
                        ' the message names that level.
                        If rdoTemp.EOF Then
                            glbRetorno = "Erro na procura do nível contábil " & Elemento & paridTipoDotacao & " (vínculo da despesa)"
                            rdoTemp.Close()
                            Exit Function
                        End If

                        'Retorna nível contábil...
                        cdContaContabil = rdoTemp("cdContaContabil").Value
                        rdoTemp.Close()
                    End If
                End If
            ElseIf paridConta = 5 Then
                ' Branch 5 builds the level from the government function code. It also requires
                ' idContaContabil = 'A' and does not fill parNivelContabil.
                glbSQL = "SELECT cdNivelContabil FROM ContaContabil "
                glbSQL = glbSQL & " WHERE cdContaContabil = " & parcdContaContabil
                If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                    rdoTemp = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If rdoTemp.EOF Then
                        glbRetorno = "Erro na procura da conta contábil " & parcdContaContabil & " (função de governo)"
                        rdoTemp.Close()
                        Exit Function
                    End If
                    contapai = rdoTemp("cdNivelContabil").Value
                    rdoTemp.Close()

                    Elemento = ""
                    glbItemSelect = supEditaMascara(contapai, Mascara)
                    glbItemSelect = Replace(glbItemSelect, ".", "@")
                    Elemento = ""
                    Do Until glbItemSelect = ""
                        Retorno = supRetiraRetorno()
                        If Val(Retorno) = 0 Then Exit Do
                        Elemento = Elemento & Retorno
                    Loop
                    ' parcdFuncao is appended as plain numeric text, so a function code of 10 adds
                    ' two digits, not one.
                    Elemento = Elemento & parcdFuncao

                    Nivel = supCompletaMascara(Elemento, Mascara, "0")
                    Nivel = supTiraMascara(Nivel, Contmasc)
                    Elemento = Nivel

                    Elemento = Elemento & Right(contapai, VB6Methods.Len6(contapai) - VB6Methods.Len6(Elemento))
                    glbSQL = "SELECT cdContaContabil FROM ContaContabil "
                    glbSQL = glbSQL & " WHERE cdNivelContabil = '" & Replace(Elemento, "'", "''") & "'"
                    ' This filter appears only in branch 5 and narrows matches to rows whose
                    ' idContaContabil is 'A'.
                    glbSQL = glbSQL & " AND idContaContabil = 'A'"         'GlbRotAut_4.03
                    glbSQL = glbSQL & " AND idEventoAutomatico = 'S'"      'GlbRotAut_4.03
                    If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                        rdoTemp = glbSnapShot.Clone
                        glbSnapShot.Close()

                        If rdoTemp.EOF Then
                            glbRetorno = "Erro na procura do nível contábil " & Elemento & parcdFuncao & " (função de governo)"
                            rdoTemp.Close()
                            Exit Function
                        End If

                        'Retorna nível contábil...
                        cdContaContabil = rdoTemp("cdContaContabil").Value
                        rdoTemp.Close()
                    End If
                End If
            ElseIf paridConta = 6 Then
                ' Branch 6 reads the resource source's link type first, and a missing source ends
                ' with 0 before any account query.
                glbSQL = "SELECT idTipoVinculo FROM FonteRecurso"
                glbSQL = glbSQL & " WHERE cdFonteRecurso = " & parcdFonteRecurso
                If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                    rdoTemp = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If rdoTemp.EOF Then
                        glbRetorno = "Erro na procura da fonte de recurso " & parcdFonteRecurso & " (Fonte de Recurso)"
                        rdoTemp.Close()
                        Exit Function
                    End If
                    ' Only a link type of 1 is distinguished below; every other value takes the
                    ' second digit.
                    iIdTipoVinculo = rdoTemp("idTipoVinculo").Value
                    rdoTemp.Close()


                    'Cursor para buscar conta contábil complentar..
                    glbSQL = "SELECT cdNivelContabil FROM ContaContabil "
                    glbSQL = glbSQL & " WHERE cdContaContabil = " & parcdContaContabil
                    If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                        rdoTemp = glbSnapShot.Clone
                        glbSnapShot.Close()

                        If rdoTemp.EOF Then
                            glbRetorno = "Erro na procura da conta contábil de " & parcdContaContabil & " (Fonte de Recurso)"
                            rdoTemp.Close()
                            Exit Function
                        End If
                        contapai = rdoTemp("cdNivelContabil").Value
                        rdoTemp.Close()

                        Elemento = ""
                        glbItemSelect = supEditaMascara(contapai, Mascara)
                        glbItemSelect = Replace(glbItemSelect, ".", "@")
                        Elemento = ""
                        Do Until glbItemSelect = ""
                            Retorno = supRetiraRetorno()
                            If Val(Retorno) = 0 Then Exit Do
                            Elemento = Elemento & Retorno
                        Loop
                        'Monta conta contábil do: dotações conta 1.2.x.x.x
                        Elemento = Elemento & If(iIdTipoVinculo = 1, "1", "2")

                        ' By now the appended digit is "1" for link type 1 and "2" for any other
                        ' link type. The padding, unmasking and tail steps then match branch 4.
                        Nivel = supCompletaMascara(Elemento, Mascara, "0")
                        Nivel = supTiraMascara(Nivel, Contmasc)
                        Elemento = Nivel
                        parNivelContabil = Elemento

                        Elemento = Elemento & Right(contapai, VB6Methods.Len6(contapai) - VB6Methods.Len6(Elemento))
                        glbSQL = "SELECT cdContaContabil FROM ContaContabil "
                        glbSQL = glbSQL & " WHERE cdNivelContabil = '" & Replace(Elemento, "'", "''") & "'"
                        glbSQL = glbSQL & " AND idEventoAutomatico = 'S'"     'GlbRotAut_4.03
                        If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                            rdoTemp = glbSnapShot.Clone
                            glbSnapShot.Close()

                            If rdoTemp.EOF Then
                                glbRetorno = "Erro na procura do nível contábil " & Elemento & " (Fonte de Recurso)"
                                rdoTemp.Close()
                                Exit Function
                            End If

                            'Retorna nível contábil...
                            cdContaContabil = rdoTemp("cdContaContabil").Value
                            rdoTemp.Close()
                        End If
                    End If
                End If


            ElseIf paridConta = 7 Then
                ' Branch 7 repeats branch 6's source and account lookups, but the digit also
                ' depends on parTipoMovimento.
                glbSQL = "SELECT idTipoVinculo FROM FonteRecurso"
                glbSQL = glbSQL & " WHERE cdFonteRecurso = " & parcdFonteRecurso
                If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                    rdoTemp = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If rdoTemp.EOF Then
                        glbRetorno = "Erro na procura da fonte de recurso " & parcdFonteRecurso & " (Fonte de Recurso)"
                        rdoTemp.Close()
                        Exit Function
                    End If
                    iIdTipoVinculo = rdoTemp("idTipoVinculo").Value
                    rdoTemp.Close()


                    'Cursor para buscar conta contábil complentar..
                    glbSQL = "SELECT cdNivelContabil FROM ContaContabil "
                    glbSQL = glbSQL & " WHERE cdContaContabil = " & parcdContaContabil
                    If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                        rdoTemp = glbSnapShot.Clone
                        glbSnapShot.Close()

                        If rdoTemp.EOF Then
                            glbRetorno = "Erro na procura da conta contábil de " & parcdContaContabil & " (Fonte de Recurso)"
                            rdoTemp.Close()
                            Exit Function
                        End If
                        contapai = rdoTemp("cdNivelContabil").Value
                        rdoTemp.Close()

                        Elemento = ""
                        glbItemSelect = supEditaMascara(contapai, Mascara)
                        glbItemSelect = Replace(glbItemSelect, ".", "@")
                        Elemento = ""
                        Do Until glbItemSelect = ""
                            Retorno = supRetiraRetorno()
                            If Val(Retorno) = 0 Then Exit Do
                            Elemento = Elemento & Retorno
                        Loop
                        'Monta conta contábil do: adiantamentos conta 1.1.2.9.9
                        If parTipoMovimento = 453 Or parTipoMovimento = 454 Then
                            'Adiantamento à depositar
                            Elemento = Elemento & If(iIdTipoVinculo = 1, "3", "4")
                        Else
                            'Adiantamento consumido
                            Elemento = Elemento & If(iIdTipoVinculo = 1, "5", "6")
                        End If

                        ' Movement types 453 and 454 add "3" or "4", and any other type adds "5"
                        ' or "6", each pair split by link type 1 versus the rest. For example,
                        ' movement 455 with link type 2 appends "6".
                        Nivel = supCompletaMascara(Elemento, Mascara, "0")
                        Nivel = supTiraMascara(Nivel, Contmasc)
                        Elemento = Nivel
                        parNivelContabil = Elemento

                        Elemento = Elemento & Right(contapai, VB6Methods.Len6(contapai) - VB6Methods.Len6(Elemento))
                        glbSQL = "SELECT cdContaContabil FROM ContaContabil "
                        glbSQL = glbSQL & " WHERE cdNivelContabil = '" & Replace(Elemento, "'", "''") & "'"
                        glbSQL = glbSQL & " AND idEventoAutomatico = 'S'"  'GlbRotAut_4.03
                        If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                            rdoTemp = glbSnapShot.Clone
                            glbSnapShot.Close()

                            If rdoTemp.EOF Then
                                glbRetorno = "Erro na procura do nível contábil " & Elemento & " (Fonte de Recurso)"
                                rdoTemp.Close()
                                Exit Function
                            End If

                            'Retorna nível contábil...
                            cdContaContabil = rdoTemp("cdContaContabil").Value
                            rdoTemp.Close()
                        End If
                    End If
                End If
            ElseIf paridConta = 8 Then

                'Cursor para buscar conta contábil complentar..
                glbSQL = "SELECT cdNivelContabil FROM ContaContabil "
                ' Branch 8 skips the resource-source query. Its digit comes from the global
                ' glbTipoLicitacao, which must be set before the call.
                glbSQL = glbSQL & " WHERE cdContaContabil = " & parcdContaContabil
                If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                    rdoTemp = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If rdoTemp.EOF Then
                        glbRetorno = "Erro na procura da conta contábil de " & parcdContaContabil & " (Fonte de Recurso)"
                        rdoTemp.Close()
                        Exit Function
                    End If
                    contapai = rdoTemp("cdNivelContabil").Value
                    rdoTemp.Close()

                    Elemento = ""
                    glbItemSelect = supEditaMascara(contapai, Mascara)
                    glbItemSelect = Replace(glbItemSelect, ".", "@")
                    Elemento = ""
                    Do Until glbItemSelect = ""
                        Retorno = supRetiraRetorno()
                        If Val(Retorno) = 0 Then Exit Do
                        Elemento = Elemento & Retorno
                    Loop

                    ' Several types share a digit: 2 and 3 give "6", and 5 and 10 give "4". Type 9
                    ' appends the two characters "12", which lengthens the prefix before padding.
                    ' Any value outside 1 to 10 stops with a message before any account query.
                    Select Case glbTipoLicitacao
                        Case 1  ' "Pregão"
                            Elemento = Elemento & "8"
                        Case 2  ' "Convite"
                            Elemento = Elemento & "6"
                        Case 3  ' "Convite Eletronico"
                            Elemento = Elemento & "6"
                        Case 4  ' "Tomada de Preço"
                            Elemento = Elemento & "7"
                        Case 5  ' "Concorrencia Pública"
                            Elemento = Elemento & "4"
                        Case 6  ' "Cartas-Convites"
                            Elemento = Elemento & "3"
                        Case 7  ' "Carta Tomada Preco"
                            Elemento = Elemento & "2"
                        Case 8  ' "Convite Eletrônico"
                            Elemento = Elemento & "1"
                        Case 9  ' "Credenciamento"
                            Elemento = Elemento & "12"
                        Case 10  ' "Concorrencia Eletrônica"
                            Elemento = Elemento & "4"
                        Case Else
                            glbRetorno = "Erro no Repasse do Tipo de Licitação" & vbCr & _
                                         "Valor aceito deve ser de 1 à 10" & vbCr & _
                                         "Valor repassado: " & glbTipoLicitacao
                            Exit Function
                    End Select

                    ' This completes and unmasks the prefix exactly as the other branches do, and
                    ' exposes it through parNivelContabil.
                    Nivel = supCompletaMascara(Elemento, Mascara, "0")
                    Nivel = supTiraMascara(Nivel, Contmasc)
                    Elemento = Nivel
                    parNivelContabil = Elemento

                    Elemento = Elemento & Right(contapai, VB6Methods.Len6(contapai) - VB6Methods.Len6(Elemento))
                    glbSQL = "SELECT cdContaContabil FROM ContaContabil "
                    glbSQL = glbSQL & " WHERE cdNivelContabil = '" & Replace(Elemento, "'", "''") & "'"
                    glbSQL = glbSQL & " AND idEventoAutomatico = 'S'" 'GlbRotAut_4.03
                    If supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Snapshot, glbPlataforma) = True Then
                        rdoTemp = glbSnapShot.Clone
                        glbSnapShot.Close()

                        If rdoTemp.EOF Then
                            glbRetorno = "Erro na procura do nível contábil " & Elemento & " (Fonte de Recurso)"
                            rdoTemp.Close()
                            Exit Function
                        End If

                        'Retorna nível contábil...
                        cdContaContabil = rdoTemp("cdContaContabil").Value
                        rdoTemp.Close()
                    End If
                End If
            End If
        End If

        ' This holds the account found by the last query of the chosen branch, or the initial 0.
        funProcuraContaContabilEventoPR = cdContaContabil

    End Function

    ''' <summary>
    ''' Returns the numeric value of segment parnrNivel (counting from 1) of a dot-separated code,
    ''' and stores the same value in GlbCdCampo. The result is converted from Val's Double to Short.
    ''' </summary>
    Public Function funRetornaNivel(ByVal parCategoria As String, _
                                    ByVal parnrNivel As Short) As Short

        Dim Contador As Short
        Dim cont As Short
        Dim Digitos As String

        ' GlbCdCampo is cleared here and assigned again at the end, so after the call it always
        ' equals the return value.
        GlbCdCampo = 0
        cont = 1
        Digitos = ""
        For Contador = 1 To VB6Methods.Len6(Trim(parCategoria))
            If Mid(parCategoria, Contador, 1) = "." Then
                cont = cont + 1
            ElseIf parnrNivel = cont Then
                Digitos = Digitos & Mid(parCategoria, Contador, 1)
            End If
            If cont > parnrNivel Then Exit For
        Next Contador
        ' Val turns the collected digits into a number: "90" gives 90. A segment that does not
        ' exist, or a level below 1, leaves Digitos empty, and Val("") gives 0.
        funRetornaNivel = Val(Digitos)
        GlbCdCampo = Val(Digitos)
    End Function

End Module
