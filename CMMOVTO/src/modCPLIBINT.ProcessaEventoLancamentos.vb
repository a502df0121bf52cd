' Posts the accounting entries for one movement. The function reads every LancamentoEvento row for
' a group, class and event, works out a debit and a credit account for each row, and for each side
' it posts writes a Movimento record and adds to that account's monthly SaldoContaContabil
' balance. Expense data from the Despesa tables, plus a search by category level, can refine each
' account before posting. Every query goes through supCreateRecordset, which leaves its result in
' glbSnapShot, so each result is cloned into a local and the global closed before the next query
' runs. Any failure returns 0, sometimes with a message in glbRetorno, and full success returns
' -1.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports VBLibrary.DAORecordset
Imports VBLibrary.VB6Methods
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMSQL
Imports CM.Comum.RotExternas
Imports SUControls.modSUControls
Imports [AS].Comum.RotExternas
#End Region

Partial Module modCPLIBINT
#Region "Processa Evento(ver 1.6)"
    ''' <summary>
    ''' parTipoMovimento picks the account and skip rules and is stored as both cdHistoricoPadrao
    ''' and cdHistoricoSistema. paridArgumento is the account used when an event row does not name a
    ''' fixed account. parVlrMovimento is ByRef and comes back negated when parTipo is 6.
    ''' parcdCategoria is ByRef, may be rewritten during the call and is put back at the end.
    ''' parCdUG keys both the Movimento rows and the balance rows.
    ''' </summary>
    Public Function subProcessaEvento(ByVal parCdUG As Int16, _
                               ByVal parTipoMovimento As Int16, _
                               ByVal parDataMovimento As Date, _
                               ByRef parVlrMovimento As Decimal, _
                               ByVal paridArgumento As Integer, _
                               ByRef parcdCategoria As Decimal, _
                               ByVal parGrupo As Int16, _
                               ByVal parTipo As Int16, _
                               ByVal parEvento As Int16, _
                               ByVal parnrSequenciaSistema As Integer, _
                               ByVal parcdDespesa As Integer, _
                               ByVal parcdFonteRecurso As Int16) As Int16

        Dim locRetorno As Int16
        ' locCdFuncao and locIdTipoDotacao are set only by the expense lookup below. Otherwise
        ' they stay 0 when passed to funProcuraContaContabilEventoPR.
        Dim locCdFuncao As Int16
        Dim locIdTipoDotacao As Int16
        Dim locEvento As DAORecordset
        Dim locSnapShot As DAORecordset
        Dim locContaDebito As Integer
        Dim locContaCredito As Integer
        Dim locRecordSet As DAORecordset
        ' locCount holds the number of ContaContabil rows with a first category level above zero.
        ' Zero turns off the level-by-level account search for both sides.
        Dim locCount As Short
        Dim locCat As Decimal
        Dim locRegMovimento As DAORecordset
        Dim locValorMovimento As Decimal
        ' denominadorAmbiente is the number of leading characters of cdGrupoContabil that a
        ' candidate account must share with the group found for the event's account.
        Dim denominadorAmbiente As Int16
        ' locTpRegime is 1 or 2, and together with CAT_MUNICIPIO it chooses how a ten-digit code
        ' is cut into seven levels.
        Dim locTpRegime As Int16
        ' Each variable is passed to funProcuraContaContabilEventoPR for its side. The value it
        ' holds afterwards becomes the LIKE prefix on cdNivelContabil in that side's level search.
        Dim locNivelContabil As String = ""
        Dim locNivelContabilCredito As String = ""
        ' locInverte becomes -1 only when a leading 9 of the category is swapped for 1 before the
        ' loop. Otherwise it stays 0, which stops the swap-back at the end from running.
        Dim locInverte As Short


        ' Exit Function before the end leaves the function's return value at its default of 0.
        ' Only the final statement returns -1.
        locRetorno = 0

        ' glbRetorno is cleared so that any message the caller finds after a 0 return comes from
        ' this call.
        glbRetorno = ""

        ' The expense data is needed only by the PR rule set (UF "PR" and a movement year past the
        ' cutoff the code tests), where funProcuraContaContabilEventoPR uses it. RPPS bases and a
        ' zero expense code skip the lookup.
        If (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003 And Val(parcdDespesa) > 0) And Not (glbBaseRPPS) Then
            '04/09/2008 - Na entrada, a despesa vem com o código da Despesa Secundária.
            glbSQL = "Select idTipoDotacao, cdFuncao FROM Despesa WHERE cdDespesa = " & Val(parcdDespesa)
            ' If the query cannot be created, the function returns 0 at once, without setting any
            ' message.
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                Exit Function
            End If

            ' Cloning before closing glbSnapShot keeps this result readable while later
            ' supCreateRecordset calls reuse the global. The same pattern follows every query in
            ' the function.
            locSnapShot = glbSnapShot.Clone
            glbSnapShot.Close()

            ' If no Despesa row matches, the code is treated as a DespesaSecundaria key and mapped
            ' to its cdDespesa.
            If locSnapShot.EOF Then
                locSnapShot.Close()
                glbSQL = "Select cdDespesa FROM DespesaSecundaria WHERE cdDespesaSecundaria = " & Val(parcdDespesa)
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                    Exit Function
                End If

                locSnapShot = glbSnapShot.Clone
                glbSnapShot.Close()

                ' A code found in neither table stops processing with a message naming the code as
                ' passed.
                If locSnapShot.EOF Then
                    glbRetorno = "Erro na procura da despesa número " & parcdDespesa & " !"
                    locSnapShot.Close()
                    Exit Function
                Else
                    ' The parent expense found through the secondary table is queried again for
                    ' its dotation type and function.
                    glbSQL = "Select idTipoDotacao, cdFuncao FROM Despesa WHERE cdDespesa = " & locSnapShot!cdDespesa.Value
                    locSnapShot.Close()

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                        Exit Function
                    End If

                    locSnapShot = glbSnapShot.Clone
                    glbSnapShot.Close()

                    ' If the parent expense is missing, the same message is used, still quoting
                    ' the code the caller passed.
                    If locSnapShot.EOF Then
                        locSnapShot.Close()
                        glbRetorno = "Erro na procura da despesa número " & parcdDespesa & " !"
                        Exit Function
                    End If
                End If
            End If

            ' These fields come from whichever Despesa query succeeded last, either the direct one
            ' or the one through the secondary table.
            locCdFuncao = locSnapShot!cdFuncao.Value
            locIdTipoDotacao = locSnapShot!idTipoDotacao.Value

            locSnapShot.Close()
        End If

        ' Every event row matching the group, class and event code is posted in turn, so one call
        ' can write several Movimento records.
        glbSQL = "SELECT * FROM LancamentoEvento " & _
                 "WHERE cdGrupoEvento = " & parGrupo & " "
        ' Class 6 is looked up as class 1. The Movimento insert still stores parTipo exactly as
        ' passed.
        glbSQL = glbSQL & "AND idClasseEvento = " & _
                 If(parTipo = 6, 1, parTipo) & " "

        glbSQL = glbSQL & "AND cdEvento = " & parEvento
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
            Exit Function
        End If
        locEvento = glbSnapShot.Clone
        glbSnapShot.Close()

        ' If no event is configured, nothing is written and the function returns 0 without a
        ' message.
        If locEvento.EOF Then
            locEvento.Close()
            Exit Function
        End If

        ' For class 6 the amount changes sign, and the change reaches the caller through ByRef.
        ' For example, 150 becomes -150, and -150 is what the Movimento rows and balances receive.
        parVlrMovimento = If(parTipo = 6, parVlrMovimento * -1, parVlrMovimento)
        Dim locNrMovimentoDisponivel As Integer
        Dim locCdCategoriaNivel1 As Short
        Dim locCdCategoriaNivel2 As Short
        Dim locCdCategoriaNivel3 As Short
        Dim locCdCategoriaNivel4 As Short
        Dim locCdCategoriaNivel5 As Short
        Dim locCdCategoriaNivel6 As Short
        Dim locCdCategoriaNivel7 As Short
        Dim locContador As Short

        ' Categoria 1 e 2 é de municipio, as demais é estadual
        If (Mid(parcdCategoria, 1, 1) = "1" Or _
            Mid(parcdCategoria, 1, 1) = "2" Or _
            Mid(parcdCategoria, 1, 2) = "97") Then
            ' Mid reads the text form of the Decimal. So 3319011 starts with "3" and gives regime
            ' 2, while 9731000 matches the "97" prefix and gives regime 1.
            locTpRegime = 1
        Else
            locTpRegime = 2
        End If


        ' Types 474 and 475 with a category starting with 9 get that digit replaced by 1 for the
        ' rest of the call, outside the PR rule set only. locTpRegime was already fixed, so it
        ' still reflects the original 9.
        If ((((parTipoMovimento = 474) Or (parTipoMovimento = 475)) And Mid(parcdCategoria, 1, 1) = "9")) Then
            If Not (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) Then
                locInverte = -1
                parcdCategoria = 1 & Mid(parcdCategoria, 2, Len6(Str6(parcdCategoria) - 1) - 1)
            End If
        End If

        ' Each row resolves its own debit and credit accounts. It then posts at most one Movimento
        ' per side, and each posted side updates that account's monthly balance.
        Do While Not locEvento.EOF()

            ' Only these movement type ranges can use paridArgumento as an account. Other types
            ' get 0 for any side without a fixed account.
            If (parTipoMovimento >= 430 And parTipoMovimento <= 446) Or (parTipoMovimento >= 401 And parTipoMovimento <= 414) Or (parTipoMovimento >= 453 And parTipoMovimento <= 454) Then
                If (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) Then
                    ' An id of 1 takes the row's fixed account. Any other value below 3 takes
                    ' paridArgumento. Values of 3 and above go to funProcuraContaContabilEventoPR.
                    If locEvento!idContaDebito.Value < 3 Then
                        locContaDebito = If(locEvento!idContaDebito.Value = 1, locEvento!cdContaDebito.Value, paridArgumento)
                    Else
                        glbRetorno = ""
                        ' glbRetorno was cleared just before the call, so a non-empty value
                        ' afterwards means the search failed. The event recordset is then closed
                        ' and 0 returned.
                        locContaDebito = funProcuraContaContabilEventoPR(locEvento!cdContaDebito.Value, locIdTipoDotacao, locCdFuncao, parcdFonteRecurso, locEvento!idContaDebito.Value, parTipoMovimento, locNivelContabil)
                        If glbRetorno <> "" Then
                            locEvento.Close()
                            Exit Function
                        End If
                    End If

                    If locEvento!idContaCredito.Value < 3 Then
                        locContaCredito = If(locEvento!idContaCredito.Value = 1, locEvento!cdContaCredito.Value, paridArgumento)
                    Else
                        glbRetorno = ""
                        ' This mirrors the debit search, but stores the level prefix in
                        ' locNivelContabilCredito so that each side filters its own level search.
                        locContaCredito = funProcuraContaContabilEventoPR(locEvento!cdContaCredito.Value, locIdTipoDotacao, locCdFuncao, parcdFonteRecurso, locEvento!idContaCredito.Value, parTipoMovimento, locNivelContabilCredito)
                        If glbRetorno <> "" Then
                            locEvento.Close()
                            Exit Function
                        End If
                    End If
                Else
                    ' Outside the PR rule set, any id other than 1 takes paridArgumento, and
                    ' funProcuraContaContabilEventoPR is never called.
                    locContaDebito = If(locEvento!idContaDebito.Value = 1, locEvento!cdContaDebito.Value, paridArgumento)
                    locContaCredito = If(locEvento!idContaCredito.Value = 1, locEvento!cdContaCredito.Value, paridArgumento)
                End If
            Else
                ' A 0 here means the later checks skip both the level search and the posting for
                ' that side.
                locContaDebito = If(locEvento!idContaDebito.Value = 1, locEvento!cdContaDebito.Value, 0)
                locContaCredito = If(locEvento!idContaCredito.Value = 1, locEvento!cdContaCredito.Value, 0)
            End If

            ' This count runs again for every event row. It is the same for each row because
            ' nothing in the loop changes ContaContabil.
            glbSQL = "SELECT COUNT(*) AS nrRegistros FROM ContaContabil WHERE cdCategoriaNivel1 > 0 "
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                locEvento.Close()
                Exit Function
            End If
            locSnapShot = glbSnapShot.Clone
            glbSnapShot.Close()
            ' A null count is read as 0, which disables the level search.
            locCount = If(modRotinas.IsNull(locSnapShot!nrRegistros), 0, locSnapShot!nrRegistros.Value)

            locSnapShot.Close()

            ' The level search runs only for ids below 5, or equal to 6 or 7, and only when the
            ' account, the category and locCount are all positive.
            If (locContaDebito > 0 And parcdCategoria > 0 And locCount > 0) And (locEvento!idContaDebito.Value < 5 Or locEvento!idContaDebito.Value = 6 Or locEvento!idContaDebito.Value = 7) Then
                ' The account must belong to the creation UG (glbCdUgCriacao) and its group must
                ' start with one of the listed four-digit prefixes or the six-digit one. If not,
                ' the account resolved above is kept unchanged.
                glbSQL = "SELECT * FROM ContaContabil " & _
                         "WHERE cdContaContabil = " & locContaDebito & " "
                glbSQL = glbSQL & "AND cdUnidadeGestora = " & glbCdUgCriacao & " "
                glbSQL = glbSQL & " AND (MID(cdGrupoContabil,1,4) in (1201,1901,1902,1302,7101,7102,7104,7203,8302,8303,8304,8305,9102,9203,9204,9205,9206) "
                glbSQL = glbSQL & " or MID(cdGrupoContabil,1,6) in (720101)) "
                ' 08/08/2011- Agrupamento de Contas--------------------
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then

                    locEvento.Close()
                    Exit Function
                End If
                locRecordSet = glbSnapShot.Clone
                glbSnapShot.Close()

                If Not locRecordSet.EOF Then 'Verifica se achou a conta contábil
                    ' Traz o grupo contabil e separa os níveis
                    locCat = locRecordSet!cdGrupoContabil.Value
                    locRecordSet.Close()

                    ' Group 1201010100 under the municipal split gives levels 1,2,0,1,01,01,00.
                    ' The state split instead uses two digits from the third level on, which gives
                    ' 1,2,01,01,01,00 and an empty seventh level.
                    If (CAT_MUNICIPIO Or (locTpRegime = 1)) Then
                        locCdCategoriaNivel1 = Mid(Format6(locCat, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(locCat, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(locCat, "0000000000", 0, 0), 3, 1)
                        locCdCategoriaNivel4 = Mid(Format6(locCat, "0000000000", 0, 0), 4, 1)
                        locCdCategoriaNivel5 = Mid(Format6(locCat, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel6 = Mid(Format6(locCat, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel7 = Mid(Format6(locCat, "0000000000", 0, 0), 9, 2)
                    Else
                        locCdCategoriaNivel1 = Mid(Format6(locCat, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(locCat, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(locCat, "0000000000", 0, 0), 3, 2)
                        locCdCategoriaNivel4 = Mid(Format6(locCat, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel5 = Mid(Format6(locCat, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel6 = Mid(Format6(locCat, "0000000000", 0, 0), 9, 2)
                        ' The seventh state level starts past the ten-digit mask. Mid then returns
                        ' empty text and Val turns it into 0, unless the formatted number is wider
                        ' than ten digits.
                        locCdCategoriaNivel7 = Val(Mid(Format6(locCat, "0000000000", 0, 0), 11, 2))
                    End If


                    If (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) Then
                        ' Under the PR rule set, the deepest non-zero level picks the prefix
                        ' length: 13, 10, 8, 6 or 4, and 2 when levels 3 to 7 are all zero.
                        denominadorAmbiente = If(locCdCategoriaNivel7 <> 0, 13, If(locCdCategoriaNivel6 <> 0, 10, If(locCdCategoriaNivel5 <> 0, 8, If(locCdCategoriaNivel4 <> 0, 6, If(locCdCategoriaNivel3 <> 0, 4, 2)))))
                    Else
                        ' Outside the PR rule set, the length equals the deepest non-zero level,
                        ' with a minimum of 2. For the municipal split of 1201010100, level 6 is
                        ' the deepest non-zero, so the length is 6 and the prefix is "120101".
                        denominadorAmbiente = If(locCdCategoriaNivel7 <> 0, 7, If(locCdCategoriaNivel6 <> 0, 6, If(locCdCategoriaNivel5 <> 0, 5, If(locCdCategoriaNivel4 <> 0, 4, If(locCdCategoriaNivel3 <> 0, 3, 2)))))
                    End If

                    ' Separa a categoria de despesa nos 7 níveis
                    If (CAT_MUNICIPIO Or (locTpRegime = 1)) Then
                        ' From here the level variables hold the category's levels, not the
                        ' group's. The group survives only through locCat and denominadorAmbiente.
                        locCdCategoriaNivel1 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 3, 1)
                        locCdCategoriaNivel4 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 4, 1)
                        locCdCategoriaNivel5 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel6 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel7 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 9, 2)
                    Else
                        locCdCategoriaNivel1 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 3, 2)
                        locCdCategoriaNivel4 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel5 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel6 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 9, 2)
                        locCdCategoriaNivel7 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 11, 2)
                    End If

                    ' The search starts at the category's deepest non-zero level and ends at level
                    ' 2. Category 3319039900 under the municipal split gives levels
                    ' 3,3,1,9,03,99,00, so the first pass is level 6.
                    For locContador = If(locCdCategoriaNivel7 <> 0, 7, If(locCdCategoriaNivel6 <> 0, 6, If(locCdCategoriaNivel5 <> 0, 5, If(locCdCategoriaNivel4 <> 0, 4, If(locCdCategoriaNivel3 <> 0, 3, 2))))) To 2 Step -1
                        glbSQL = "SELECT * FROM ContaContabil " & _
                                 "WHERE idContaContabil = 'A' "

                        ' Mid on locCat compares its text form, cut to denominadorAmbiente
                        ' characters, against the same leading part of each candidate's
                        ' cdGrupoContabil.
                        glbSQL = glbSQL & " AND Mid(cdGrupoContabil, 1, " & denominadorAmbiente & ") = " & Mid(locCat, 1, denominadorAmbiente) & " "
                        ' All seven levels must match exactly. A level zeroed by an earlier miss
                        ' matches only accounts whose level is also 0.
                        glbSQL = glbSQL & " AND cdCategoriaNivel1 = " & locCdCategoriaNivel1
                        glbSQL = glbSQL & " AND cdCategoriaNivel2 = " & locCdCategoriaNivel2
                        glbSQL = glbSQL & " AND cdCategoriaNivel3 = " & locCdCategoriaNivel3
                        glbSQL = glbSQL & " AND cdCategoriaNivel4 = " & locCdCategoriaNivel4
                        glbSQL = glbSQL & " AND cdCategoriaNivel5 = " & locCdCategoriaNivel5
                        glbSQL = glbSQL & " AND cdCategoriaNivel6 = " & locCdCategoriaNivel6
                        glbSQL = glbSQL & " AND cdCategoriaNivel7 = " & locCdCategoriaNivel7

                        ' Under the PR rule set, debit ids 4 and 6 also require cdNivelContabil to
                        ' start with the prefix found by funProcuraContaContabilEventoPR. The * is
                        ' the DAO/Jet LIKE wildcard.
                        If ((glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) And (locEvento!idContaDebito.Value = 4 Or locEvento!idContaDebito.Value = 6)) Then
                            glbSQL = glbSQL & " AND cdNivelContabil LIKE '" & locNivelContabil & "*'"
                        End If

                        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                            locEvento.Close()
                            Exit Function
                        End If
                        locRecordSet = glbSnapShot.Clone
                        glbSnapShot.Close()

                        ' The first analytic account found replaces the debit account and ends the
                        ' search. If no pass finds one, the account resolved earlier is kept.
                        If Not locRecordSet.EOF Then 'Verifica se achou a conta contábil
                            locContaDebito = locRecordSet!cdContaContabil.Value
                            locRecordSet.Close()
                            Exit For
                        Else
                            ' The level just tried is cleared so that the next, shallower pass
                            ' ignores it. For the example above, a miss at pass 6 zeroes level 6
                            ' before pass 5. A miss at pass 2 clears nothing and ends the loop.
                            If locContador = 7 Then
                                locCdCategoriaNivel7 = 0
                            End If
                            If locContador = 6 Then
                                locCdCategoriaNivel6 = 0
                            End If
                            If locContador = 5 Then
                                locCdCategoriaNivel5 = 0
                            End If
                            If locContador = 4 Then
                                locCdCategoriaNivel4 = 0
                            End If
                            If locContador = 3 Then
                                locCdCategoriaNivel3 = 0
                            End If

                            locRecordSet.Close()

                        End If

                    Next
                Else
                    ' If the account's group is not in the listed prefixes, the recordset is just
                    ' closed and the debit account is left as resolved.
                    locRecordSet.Close()
                End If
            End If

            ' The credit side repeats the debit search on its own account. It reuses locCat,
            ' denominadorAmbiente and the level variables, which the debit search may have
            ' changed, and all of them are recomputed here before use.
            If (locContaCredito > 0 And parcdCategoria > 0 And locCount > 0) _
                And (locEvento!idContaCredito.Value < 5 Or locEvento!idContaCredito.Value = 6 Or locEvento!idContaCredito.Value = 7) Then
                glbSQL = "SELECT * FROM ContaContabil " & _
                         "WHERE cdContaContabil = " & locContaCredito & " "

                ' Like the debit side, the credit account is refined only when it belongs to the
                ' creation UG and its group falls in the listed prefixes.
                glbSQL = glbSQL & " AND cdUnidadeGestora = " & glbCdUgCriacao
                glbSQL = glbSQL & " AND (MID(cdGrupoContabil,1,4) in (1201,1901,1902,1302,7101,7102,7104,7203,8302,8303,8304,8305,9102,9203,9204,9205,9206) "
                glbSQL = glbSQL & " or MID(cdGrupoContabil,1,6) in (720101)) "
                ' 08/08/2011- Agrupamento de Contas--------------------
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then

                    locEvento.Close()
                    Exit Function
                End If
                locRecordSet = glbSnapShot.Clone
                glbSnapShot.Close()

                If Not locRecordSet.EOF Then 'Verifica se achou a conta contábil
                    ' Traz o grupo contabil e separa os níveis
                    locCat = locRecordSet!cdGrupoContabil.Value
                    locRecordSet.Close()

                    If (CAT_MUNICIPIO Or (locTpRegime = 1)) Then
                        locCdCategoriaNivel1 = Mid(Format6(locCat, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(locCat, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(locCat, "0000000000", 0, 0), 3, 1)
                        locCdCategoriaNivel4 = Mid(Format6(locCat, "0000000000", 0, 0), 4, 1)
                        locCdCategoriaNivel5 = Mid(Format6(locCat, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel6 = Mid(Format6(locCat, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel7 = Mid(Format6(locCat, "0000000000", 0, 0), 9, 2)
                    Else
                        locCdCategoriaNivel1 = Mid(Format6(locCat, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(locCat, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(locCat, "0000000000", 0, 0), 3, 2)
                        locCdCategoriaNivel4 = Mid(Format6(locCat, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel5 = Mid(Format6(locCat, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel6 = Mid(Format6(locCat, "0000000000", 0, 0), 9, 2)
                        locCdCategoriaNivel7 = Val(Mid(Format6(locCat, "0000000000", 0, 0), 11, 2))
                    End If

                    ' The same prefix-length rule as the debit side, recomputed from the credit
                    ' account's group.
                    If (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) Then
                        denominadorAmbiente = If(locCdCategoriaNivel7 <> 0, 13, If(locCdCategoriaNivel6 <> 0, 10, If(locCdCategoriaNivel5 <> 0, 8, If(locCdCategoriaNivel4 <> 0, 6, If(locCdCategoriaNivel3 <> 0, 4, 2)))))
                    Else
                        denominadorAmbiente = If(locCdCategoriaNivel7 <> 0, 7, If(locCdCategoriaNivel6 <> 0, 6, If(locCdCategoriaNivel5 <> 0, 5, If(locCdCategoriaNivel4 <> 0, 4, If(locCdCategoriaNivel3 <> 0, 3, 2)))))
                    End If

                    ' Separa a categoria de despesa nos 7 níveis
                    If (CAT_MUNICIPIO Or (locTpRegime = 1)) Then
                        locCdCategoriaNivel1 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 3, 1)
                        locCdCategoriaNivel4 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 4, 1)
                        locCdCategoriaNivel5 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel6 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel7 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 9, 2)
                    Else
                        locCdCategoriaNivel1 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 1, 1)
                        locCdCategoriaNivel2 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 2, 1)
                        locCdCategoriaNivel3 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 3, 2)
                        locCdCategoriaNivel4 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 5, 2)
                        locCdCategoriaNivel5 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 7, 2)
                        locCdCategoriaNivel6 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 9, 2)
                        locCdCategoriaNivel7 = Mid(Format6(parcdCategoria, "0000000000", 0, 0), 11, 2)
                    End If

                    ' The credit search starts from the category's levels again, so levels zeroed
                    ' by the debit search have no effect here.
                    For locContador = If(locCdCategoriaNivel7 <> 0, 7, If(locCdCategoriaNivel6 <> 0, 6, If(locCdCategoriaNivel5 <> 0, 5, If(locCdCategoriaNivel4 <> 0, 4, If(locCdCategoriaNivel3 <> 0, 3, 2))))) To 2 Step -1
                        glbSQL = "SELECT * FROM ContaContabil " & _
                                 "WHERE idContaContabil = 'A' "

                        glbSQL = glbSQL & " AND Mid(cdGrupoContabil, 1, " & denominadorAmbiente & ") = " & Mid(locCat, 1, denominadorAmbiente) & " "
                        glbSQL = glbSQL & " AND cdCategoriaNivel1 = " & locCdCategoriaNivel1
                        glbSQL = glbSQL & " AND cdCategoriaNivel2 = " & locCdCategoriaNivel2
                        glbSQL = glbSQL & " AND cdCategoriaNivel3 = " & locCdCategoriaNivel3
                        glbSQL = glbSQL & " AND cdCategoriaNivel4 = " & locCdCategoriaNivel4
                        glbSQL = glbSQL & " AND cdCategoriaNivel5 = " & locCdCategoriaNivel5
                        glbSQL = glbSQL & " AND cdCategoriaNivel6 = " & locCdCategoriaNivel6
                        glbSQL = glbSQL & " AND cdCategoriaNivel7 = " & locCdCategoriaNivel7

                        ' The credit side filters on its own level prefix, and only for credit ids
                        ' 4 and 6.
                        If ((glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) And (locEvento!idContaCredito.Value = 4 Or locEvento!idContaCredito.Value = 6)) Then
                            glbSQL = glbSQL & " AND cdNivelContabil LIKE '" & locNivelContabilCredito & "*'"
                        End If

                        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                            locEvento.Close()
                            Exit Function
                        End If
                        locRecordSet = glbSnapShot.Clone
                        glbSnapShot.Close()


                        If Not locRecordSet.EOF Then 'Verifica se achou a conta contábil
                            ' A match replaces the credit account. A miss at every level keeps the
                            ' account resolved before the search.
                            locContaCredito = locRecordSet!cdContaContabil.Value
                            locRecordSet.Close()
                            Exit For
                        Else
                            ' The level just tried is cleared before the next, shallower pass, as
                            ' on the debit side.
                            If locContador = 7 Then
                                locCdCategoriaNivel7 = 0
                            End If
                            If locContador = 6 Then
                                locCdCategoriaNivel6 = 0
                            End If
                            If locContador = 5 Then
                                locCdCategoriaNivel5 = 0
                            End If
                            If locContador = 4 Then
                                locCdCategoriaNivel4 = 0
                            End If
                            If locContador = 3 Then
                                locCdCategoriaNivel3 = 0
                            End If
                            locRecordSet.Close()

                        End If
                    Next

                Else
                    locRecordSet.Close()
                End If
            End If

            '---------------------------------------------------------------------------------
            If (paridArgumento > 0 And (((parTipoMovimento = 402 Or parTipoMovimento = 403 Or parTipoMovimento = 404) And (glbUFPrefeitura.Value <> "PR" Or Year(glbdtMovimento.Value) < 2004)) Or _
                                        (parTipoMovimento = 412 And (glbUFPrefeitura.Value <> "PR" Or Year(glbdtMovimento.Value) < 2004)) Or _
                                         parTipoMovimento = 414)) Then
                'Se o lançamento contábil for gerado pelo integrador, não deve gerar movimento

            ElseIf (paridArgumento = locContaDebito) And ((Not (parTipoMovimento = 406) And Not (parTipoMovimento = 407) And Not (parTipoMovimento = 408) And glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) And Not (glbBaseRPPS)) Then
                'Se o lançamento contábil for gerado pelo integrador, não deve gerar movimento

            ElseIf (locContaDebito > 0) Then
                '-----------------------------------------------------------------------
                glbSQL = "Select * from ParametrosNumeracao"
                ' Only reached when the debit side is not skipped. The side is skipped when
                ' paridArgumento is positive and the type is 414, or is 402 to 404 or 412 outside
                ' the PR rule set. It is also skipped when, under the PR rule set on a non-RPPS
                ' base, the resolved debit equals paridArgumento and the type is not 406 to 408.
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                End If
                locRegMovimento = glbSnapShot.Clone
                glbSnapShot.Close()

                ' Without a numbering row, no Movimento can be numbered and the function returns
                ' 0.
                If locRegMovimento.EOF Then
                    locEvento.Close()
                    Exit Function
                Else
                    locNrMovimentoDisponivel = locRegMovimento!nrMovimentoDisponivel.Value
                    locRegMovimento.Close()

                    ' The counter is advanced before the new number is checked or used. Any
                    ' failure after this point leaves that number consumed.
                    glbSQL = "Update ParametrosNumeracao SET "
                    glbSQL = glbSQL & "nrMovimentoDisponivel = " & locNrMovimentoDisponivel + 1
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                        locEvento.Close()
                        Exit Function
                    End If

                    ' The new number must not already exist in Movimento for this UG. If it does,
                    ' the function returns 0 with nothing inserted.
                    glbSQL = "SELECT * FROM Movimento WHERE nrSequencia = " & locNrMovimentoDisponivel
                    glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                        locEvento.Close()
                        Exit Function
                    End If
                    locRegMovimento = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If locRegMovimento.EOF Then
                        'valor movimento
                        locValorMovimento = parVlrMovimento

                        ' Values are matched to this column list by position only. Adding or
                        ' moving a column means changing the values list at the same place.
                        glbSQL = "INSERT INTO Movimento ("
                        glbSQL = glbSQL & "cdHistoricoPadrao, nrSequencia, dtMovimento, cdDespesa, cdUnidadeFinanceira, "
                        glbSQL = glbSQL & "cdReceita, cdDespesaSecundaria, dtAnoEmissao, nrEmpenho, idEmpenho, "
                        glbSQL = glbSQL & "nrSequenciaSubEmpenho, cdFornecedor, nrComplHistorico, dtMesEmissaoEmpenho, "
                        glbSQL = glbSQL & "idMovConciliado, idBcteFinanceiro, dtDiaConciliacao, dtMesConciliacao, "
                        glbSQL = glbSQL & "nrArtigoCaixa, vlReservado, idDocumentoPagto, nrDocumentoPagto, cdObjetoDespesa, "
                        glbSQL = glbSQL & "nrFundamentoLegal, idFundamentoLegal, inCorrecao, cdBanco, cdAgencia, "
                        glbSQL = glbSQL & "cdContaCorrente, cdEmenta, nrNotaReservaSaldo, cdGrupoEvento, "
                        glbSQL = glbSQL & "idClasseEvento, cdEvento, vlMovimento, cdContaContabil, cdContraPartida, "
                        glbSQL = glbSQL & "cdTipoMovimento, dtDocumento, cdUsuario, nrSequenciaSistema, cdHistoricoSistema, cdUnidadeGestora, inMovimentoRestos) "
                        glbSQL = glbSQL & "Values ("
                        ' The movement type is stored as cdHistoricoPadrao here and again as
                        ' cdHistoricoSistema further down.
                        glbSQL = glbSQL & parTipoMovimento & ", "
                        glbSQL = glbSQL & locNrMovimentoDisponivel & ", "
                        ' The date is formatted month first inside # delimiters, the Jet date
                        ' literal form, so the result does not depend on the machine's regional
                        ' settings.
                        glbSQL = glbSQL & "#" & (Format6(parDataMovimento, "mm/dd/yyyy", 0, 0)) & "#"
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", '000000' "
                        ' The fixed values, from idEmpenho through nrNotaReservaSaldo, fill the
                        ' empenho, conciliation, payment, bank and ementa columns with zeros, 'N'
                        ' or a blank.
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 'N' "
                        glbSQL = glbSQL & ", 'N' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "

                        glbSQL = glbSQL & ", " & parGrupo
                        ' parTipo is stored unmapped, so class 6 is saved as 6 even though the
                        ' event lookup searched class 1.
                        glbSQL = glbSQL & ", " & parTipo
                        glbSQL = glbSQL & ", " & parEvento
                        ' The amount already carries the sign flip for class 6 and goes through
                        ' the same number conversion used for every amount in this function's SQL.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locValorMovimento)
                        ' On the debit record, the debit account is cdContaContabil and the credit
                        ' account is the contra-entry. The credit record stores them the other way
                        ' round.
                        glbSQL = glbSQL & ", " & locContaDebito
                        glbSQL = glbSQL & ", " & locContaCredito
                        ' The debit record always gets cdTipoMovimento 464. The credit record gets
                        ' 465.
                        glbSQL = glbSQL & ", 464 "
                        glbSQL = glbSQL & ",  Null "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", " & parnrSequenciaSistema
                        glbSQL = glbSQL & ", " & parTipoMovimento
                        glbSQL = glbSQL & ", " & parCdUG
                        ' Concatenating False writes the word False into the SQL for
                        ' inMovimentoRestos.
                        glbSQL = glbSQL & ", " & False
                        glbSQL = glbSQL & ")"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                            locRegMovimento.Close()
                            locEvento.Close()
                            Exit Function
                        Else
                            locRegMovimento.Close()
                        End If
                    Else
                        ' An existing record with this number stops the whole call, and any event
                        ' rows not yet processed are not posted.
                        locRegMovimento.Close()
                        locEvento.Close()
                        Exit Function
                    End If
                End If

                ' Quota balances are updated only for the debit side, and only under the PR rule
                ' set on non-RPPS bases. A failure returns 0 after the Movimento is already
                ' inserted.
                If (glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) And Not (glbBaseRPPS) Then
                    If Not funCalculaSaldoCotasPR(parCdUG, locContaDebito, Month(parDataMovimento), parVlrMovimento) Then
                        locEvento.Close()
                        Exit Function
                    End If
                End If

                'Saldo
                glbSQL = "SELECT * FROM SaldoContaContabil " & _
                         "WHERE cdContaContabil = " & locContaDebito
                ' Balances are keyed by account, month number of parDataMovimento and UG. The year
                ' is not part of the key.
                glbSQL = glbSQL & " And dtMesMovimento = " & Month(parDataMovimento)
                glbSQL = glbSQL & " And cdUnidadeGestora = " & parCdUG
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                Else
                    locRecordSet = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If locRecordSet.EOF Then
                        ' A new balance row starts with the amount as debit and zero credit.
                        glbSQL = "INSERT INTO SaldoContaContabil ("
                        glbSQL = glbSQL & "cdUnidadeGestora, cdContaContabil, dtMesMovimento, vlDebito, vlCredito) "
                        glbSQL = glbSQL & "Values ("
                        glbSQL = glbSQL & parCdUG & ", "
                        glbSQL = glbSQL & locContaDebito & ", "
                        glbSQL = glbSQL & Month(parDataMovimento) & ", "
                        glbSQL = glbSQL & supConverteNumeroFormatoAmericano(parVlrMovimento) & ", "
                        glbSQL = glbSQL & "0 )"
                    Else
                        glbSQL = "UPDATE SaldoContaContabil SET "
                        ' A null vlDebito is overwritten rather than added to, because adding to a
                        ' null in SQL would leave it null.
                        If modRotinas.IsNull(locRecordSet!vlDebito) = True Then
                            glbSQL = glbSQL & "vlDebito = " & supConverteNumeroFormatoAmericano(parVlrMovimento)
                        Else
                            glbSQL = glbSQL & "vlDebito = vlDebito + " & supConverteNumeroFormatoAmericano(parVlrMovimento)
                        End If
                        glbSQL = glbSQL & " WHERE cdContaContabil = " & locContaDebito
                        glbSQL = glbSQL & " And dtMesMovimento = " & Month(parDataMovimento)
                        glbSQL = glbSQL & " And cdUnidadeGestora = " & parCdUG
                    End If
                End If
                ' The recordset is closed before the INSERT or UPDATE built above is run through
                ' supCreateRecordset.
                locRecordSet.Close()
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                End If
            End If
            '--------------------------------------------------------------------------------------------------------------------------
            If (paridArgumento > 0 And (((parTipoMovimento = 406 Or parTipoMovimento = 407 Or parTipoMovimento = 408) And (glbUFPrefeitura.Value <> "PR" Or Year(glbdtMovimento.Value) < 2004)) Or _
                                        (parTipoMovimento = 411 And (glbUFPrefeitura.Value <> "PR" Or Year(glbdtMovimento.Value) < 2004)) Or _
                                         parTipoMovimento = 413)) Then
                'Se o lançamento contábil for gerado pelo integrador, não deve gerar movimento

            ElseIf (paridArgumento = locContaCredito) And ((Not (parTipoMovimento = 402) And Not (parTipoMovimento = 403) And Not (parTipoMovimento = 404) And glbUFPrefeitura.Value = "PR" And Year(glbdtMovimento.Value) > 2003) And Not (glbBaseRPPS)) Then
                'Se o lançamento contábil for gerado pelo integrador, não deve gerar movimento

            ElseIf (locContaCredito > 0) Then
                ' Only reached when the credit side is not skipped. The side is skipped when
                ' paridArgumento is positive and the type is 413, or is 406 to 408 or 411 outside
                ' the PR rule set. It is also skipped when, under the PR rule set on a non-RPPS
                ' base, the credit equals paridArgumento and the type is not 402 to 404.
                glbSQL = "Select * from ParametrosNumeracao"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                End If
                locRegMovimento = glbSnapShot.Clone
                glbSnapShot.Close()

                If locRegMovimento.EOF Then
                    locEvento.Close()
                    Exit Function
                Else
                    locNrMovimentoDisponivel = locRegMovimento!nrMovimentoDisponivel.Value
                    locRegMovimento.Close()

                    ' As on the debit side, the next number is consumed before the uniqueness
                    ' check. A row that posts both sides takes two consecutive numbers.
                    glbSQL = "Update ParametrosNumeracao SET "
                    glbSQL = glbSQL & "nrMovimentoDisponivel = " & locNrMovimentoDisponivel + 1
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                        locEvento.Close()
                        Exit Function
                    End If

                    glbSQL = "SELECT * FROM Movimento WHERE nrSequencia = " & locNrMovimentoDisponivel
                    glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                        locEvento.Close()
                        Exit Function
                    End If
                    locRegMovimento = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If locRegMovimento.EOF Then
                        'valor movimento
                        locValorMovimento = parVlrMovimento

                        glbSQL = "INSERT INTO Movimento ("
                        glbSQL = glbSQL & "cdHistoricoPadrao, nrSequencia, dtMovimento, cdDespesa, cdUnidadeFinanceira, "
                        glbSQL = glbSQL & "cdReceita, cdDespesaSecundaria, dtAnoEmissao, nrEmpenho, idEmpenho, "
                        glbSQL = glbSQL & "nrSequenciaSubEmpenho, cdFornecedor, nrComplHistorico, dtMesEmissaoEmpenho, "
                        glbSQL = glbSQL & "idMovConciliado, idBcteFinanceiro, dtDiaConciliacao, dtMesConciliacao, "
                        glbSQL = glbSQL & "nrArtigoCaixa, vlReservado, idDocumentoPagto, nrDocumentoPagto, cdObjetoDespesa, "
                        glbSQL = glbSQL & "nrFundamentoLegal, idFundamentoLegal, inCorrecao, cdBanco, cdAgencia, "
                        glbSQL = glbSQL & "cdContaCorrente, cdEmenta, nrNotaReservaSaldo, cdGrupoEvento, "
                        glbSQL = glbSQL & "idClasseEvento, cdEvento, vlMovimento, cdContaContabil, cdContraPartida, "
                        glbSQL = glbSQL & "cdTipoMovimento, dtDocumento, cdUsuario, nrSequenciaSistema, cdHistoricoSistema, cdUnidadeGestora, inMovimentoRestos) "
                        glbSQL = glbSQL & "Values ("
                        glbSQL = glbSQL & parTipoMovimento
                        glbSQL = glbSQL & ", " & locNrMovimentoDisponivel
                        glbSQL = glbSQL & ", " & "#" & (Format6(parDataMovimento, "mm/dd/yyyy", 0, 0)) & "#"
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", '000000' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 'N' "
                        glbSQL = glbSQL & ", 'N' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", ' ' "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", 0 "

                        glbSQL = glbSQL & ", " & parGrupo
                        glbSQL = glbSQL & ", " & parTipo
                        glbSQL = glbSQL & ", " & parEvento
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locValorMovimento)
                        ' On the credit record, the credit account goes in cdContaContabil and the
                        ' debit account in the contra-entry.
                        glbSQL = glbSQL & ", " & locContaCredito
                        glbSQL = glbSQL & ", " & locContaDebito
                        ' 465 marks the credit record, against 464 on the debit record.
                        glbSQL = glbSQL & ", 465 "
                        glbSQL = glbSQL & ",  Null "
                        glbSQL = glbSQL & ", 0 "
                        glbSQL = glbSQL & ", " & parnrSequenciaSistema
                        glbSQL = glbSQL & ", " & parTipoMovimento
                        glbSQL = glbSQL & ", " & parCdUG
                        glbSQL = glbSQL & ", " & False
                        glbSQL = glbSQL & ")"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                            locRegMovimento.Close()
                            locEvento.Close()
                            Exit Function
                        Else
                            locRegMovimento.Close()
                        End If
                    Else
                        locRegMovimento.Close()
                        locEvento.Close()
                        Exit Function
                    End If
                End If

                'Saldo
                glbSQL = "SELECT * FROM SaldoContaContabil " & _
                         "WHERE cdContaContabil = " & locContaCredito
                glbSQL = glbSQL & " And dtMesMovimento = " & Month(parDataMovimento)
                glbSQL = glbSQL & " And cdUnidadeGestora = " & parCdUG
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, _
                            dbUseClientBatchCursor + dbReadOnly, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                Else
                    locRecordSet = glbSnapShot.Clone
                    glbSnapShot.Close()

                    If locRecordSet.EOF Then
                        ' A new balance row starts with the amount as credit and zero debit. The
                        ' column list names vlCredito first so that the value order matches.
                        glbSQL = "INSERT INTO SaldoContaContabil ("
                        glbSQL = glbSQL & "cdUnidadeGestora, cdContaContabil, dtMesMovimento, vlCredito, vlDebito) "
                        glbSQL = glbSQL & "Values ( "
                        glbSQL = glbSQL & parCdUG & ", "
                        glbSQL = glbSQL & locContaCredito & ", "
                        glbSQL = glbSQL & Month(parDataMovimento) & ", "
                        glbSQL = glbSQL & supConverteNumeroFormatoAmericano(parVlrMovimento) & ", "
                        glbSQL = glbSQL & "0)"
                    Else
                        glbSQL = "UPDATE SaldoContaContabil SET "
                        ' A null vlCredito is replaced rather than added to, so the balance does
                        ' not stay null.
                        If modRotinas.IsNull(locRecordSet!vlCredito) = True Then
                            glbSQL = glbSQL & "vlCredito = " & supConverteNumeroFormatoAmericano(parVlrMovimento)
                        Else
                            glbSQL = glbSQL & "vlCredito = vlCredito + " & supConverteNumeroFormatoAmericano(parVlrMovimento)
                        End If

                        glbSQL = glbSQL & " WHERE cdContaContabil = " & locContaCredito
                        glbSQL = glbSQL & " And dtMesMovimento = " & Month(parDataMovimento)
                        glbSQL = glbSQL & " And cdUnidadeGestora = " & parCdUG
                    End If
                End If
                locRecordSet.Close()
                ' This runs the credit balance INSERT or UPDATE. A failure returns 0 after the
                ' credit Movimento is already written.
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, dbUseClientBatchCursor + dbOptimistic, locPlataformaCP) Then
                    locEvento.Close()
                    Exit Function
                End If

            End If


            ' The next event row starts with fresh account lookups. Only parcdCategoria,
            ' locInverte and locTpRegime carry over from one row to the next.
            locEvento.MoveNext()
        Loop

        ' locInverte of -1 counts as True in this test. A category that really started with 1
        ' leaves locInverte at 0, so it is never turned into a 9.
        If ((parTipoMovimento = 474 Or parTipoMovimento = 475) And Mid(parcdCategoria, 1, 1) = "1") And locInverte Then
            ' Puts back the leading 9 changed before the loop, once every event row has been
            ' processed. Because parcdCategoria is ByRef, the caller gets the original category back.
            parcdCategoria = 9 & Mid(parcdCategoria, 2, Len6(Str6(parcdCategoria) - 1) - 1)
        End If

        ' The event recordset is closed on the success path as well.
        locEvento.Close()

        ' -1 is the Visual Basic value of True. It is returned only after every event row has been
        ' posted or skipped without error.
        locRetorno = -1

        Return locRetorno
    End Function

#End Region

End Module
