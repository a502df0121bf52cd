' Computes a net paid balance for one liquidation sequence of a commitment by walking its movement
' rows and their linked reversals. It also drops the cdUnidadeGestora column from
' MovimentoIntegracaoAR and rebuilds that table's primary key. Both functions build SQL in the
' shared glbSQL string and run it through supCreateRecordset. They read results from the shared
' glbSnapShot, so each result is cloned or fully consumed before the next query replaces it. The
' balance function nests queries up to three levels per base row. The migration function runs its
' statements in a fixed order and calls supRollback when a step fails.
Imports VBLibrary
Imports SULibrary

Partial Module modCPLIBINT

    ''' <summary>
    ''' Sums the base movements of the liquidation and subtracts their reversals. It then adds
    ''' history-455 entries linked to each base row, less their history-456 reversals. Finally it
    ''' subtracts history-512 entries, adding back their history-513 counter-entries. Linked rows
    ''' are found by matching their nrSequenciaSistema to the parent row's nrSequencia.
    ''' </summary>
    Public Function funSaldoPagoLiquidacao(ByVal parCdUG As Int16, ByVal parDtAnoEmissao As Short, ByVal parnrEmpenho As String, ByVal parInMovimentoRestos As Short, ByVal parSequenciaLiquidacao As Int32, ByVal parTabela As Int16) As Decimal
        Dim rsSql As DAORecordset
        Dim rsEstorno As DAORecordset
        Dim rsHistorico455 As DAORecordset
        Dim rsHistorico512 As DAORecordset
        Dim vlTotal As Decimal

        ' Every Exit Function below leaves this value, so any failed query returns 0 and discards
        ' the partial vlTotal.
        funSaldoPagoLiquidacao = 0

        vlTotal = 0
        glbSQL = "SELECT nrSequencia, vlMovimento"
        ' parTabela 1 reads Movimento; any other value reads MovimentoRestos. The same choice is
        ' repeated in every query below.
        If parTabela = 1 Then
            glbSQL = glbSQL & " FROM Movimento"
        Else
            glbSQL = glbSQL & " FROM MovimentoRestos"
        End If
        glbSQL = glbSQL & " WHERE cdTipoMovimento IN (445,453,472)"
        glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
        glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
        glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
        glbSQL = glbSQL & " AND idEmpenho = " & 1
        ' The inMovimentoRestos filter applies only to the Movimento table and only in this top
        ' query. The nested queries match rows by nrSequencia alone.
        If parTabela = 1 Then
            glbSQL = glbSQL & " AND inMovimentoRestos = " & parInMovimentoRestos
        End If
        glbSQL = glbSQL & " AND nrSequenciaSistema = " & parSequenciaLiquidacao
        glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
        ' Rows carrying these history codes are left out here and counted only through the linked
        ' passes below.
        glbSQL = glbSQL & " AND NOT cdHistoricoSistema IN (455,456,512,513)"

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
            Exit Function
        End If

        ' supCreateRecordset replaces glbSnapShot on each call, so the base rows are cloned before
        ' the nested queries run.
        rsSql = glbSnapShot.Clone
        glbSnapShot.Close()

        ' Example: a base row of 1000 with reversals of 200 gives 800. A linked 455 row of 300
        ' with a 456 reversal of 50 then gives 1050. A linked 512 row of 100 with a 513
        ' counter-entry of 40 then gives 990.
        Do While Not rsSql.EOF
            vlTotal = vlTotal + rsSql("VlMovimento").Value

            ' Reversal types 446, 454 and 473 are summed in one query per base row.
            glbSQL = "SELECT SUM(vlMovimento) as SomaEstorno"
            If parTabela = 1 Then
                glbSQL = glbSQL & " FROM Movimento"
            Else
                glbSQL = glbSQL & " FROM MovimentoRestos"
            End If
            glbSQL = glbSQL & " WHERE cdTipoMovimento IN (446,454,473)"
            glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
            glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
            glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
            glbSQL = glbSQL & " AND idEmpenho = " & 1
            glbSQL = glbSQL & " AND nrSequenciaSistema = " & rsSql("nrSequencia").Value
            glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
            glbSQL = glbSQL & " AND NOT cdHistoricoSistema IN (455,456,512,513)"

            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                rsSql.Close()
                Exit Function
            End If

            rsEstorno = glbSnapShot.Clone
            glbSnapShot.Close()

            ' SUM over no matching rows still returns one row, but with NULL, hence the IsNull
            ' check before subtracting.
            If Not rsEstorno.EOF Then
                If Not IsNull(rsEstorno("SomaEstorno")) Then
                    vlTotal = vlTotal - rsEstorno("SomaEstorno").Value
                End If
            End If

            rsEstorno.Close()

            ' History-455 entries of the same movement types, linked to this base row, increase
            ' the total.
            glbSQL = "SELECT nrSequencia, vlMovimento"
            If parTabela = 1 Then
                glbSQL = glbSQL & " FROM Movimento"
            Else
                glbSQL = glbSQL & " FROM MovimentoRestos"
            End If
            glbSQL = glbSQL & " WHERE cdTipoMovimento IN (445,453,472)"
            glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
            glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
            glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
            glbSQL = glbSQL & " AND idEmpenho = " & 1
            glbSQL = glbSQL & " AND nrSequenciaSistema = " & rsSql("nrSequencia").Value
            glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
            glbSQL = glbSQL & " AND cdHistoricoSistema = 455"

            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                rsSql.Close()
                Exit Function
            End If

            rsHistorico455 = glbSnapShot.Clone
            glbSnapShot.Close()

            ' This is cloned separately from rsSql because the reversal query inside the loop
            ' overwrites glbSnapShot again.
            Do While Not rsHistorico455.EOF
                vlTotal = vlTotal + rsHistorico455("VlMovimento").Value

                ' Only history-456 reversals linked to this particular 455 entry are subtracted.
                glbSQL = "SELECT SUM(vlMovimento) as SomaEstorno"
                If parTabela = 1 Then
                    glbSQL = glbSQL & " FROM Movimento"
                Else
                    glbSQL = glbSQL & " FROM MovimentoRestos"
                End If
                glbSQL = glbSQL & " WHERE cdTipoMovimento IN (446,454,473)"
                glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
                glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
                glbSQL = glbSQL & " AND idEmpenho = " & 1
                glbSQL = glbSQL & " AND nrSequenciaSistema = " & rsHistorico455("nrSequencia").Value
                glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
                glbSQL = glbSQL & " AND cdHistoricoSistema = 456"

                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                    rsHistorico455.Close()
                    rsSql.Close()
                    Exit Function
                End If

                rsEstorno = glbSnapShot.Clone
                glbSnapShot.Close()

                If Not rsEstorno.EOF Then
                    If Not IsNull(rsEstorno("SomaEstorno")) Then
                        vlTotal = vlTotal - rsEstorno("SomaEstorno").Value
                    End If
                End If

                rsEstorno.Close()

                rsHistorico455.MoveNext()
            Loop
            rsHistorico455.Close()

            ' History-512 entries of types 446 and 454 reduce the total. Type 473 is not included
            ' in this pass.
            glbSQL = "SELECT nrSequencia, vlMovimento"
            If parTabela = 1 Then
                glbSQL = glbSQL & " FROM Movimento"
            Else
                glbSQL = glbSQL & " FROM MovimentoRestos"
            End If
            glbSQL = glbSQL & " WHERE cdTipoMovimento IN (446,454)"
            glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
            glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
            glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
            glbSQL = glbSQL & " AND idEmpenho = " & 1
            glbSQL = glbSQL & " AND nrSequenciaSistema = " & rsSql("nrSequencia").Value
            glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
            glbSQL = glbSQL & " AND cdHistoricoSistema = 512"

            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                rsSql.Close()
                Exit Function
            End If

            rsHistorico512 = glbSnapShot.Clone
            glbSnapShot.Close()

            Do While Not rsHistorico512.EOF
                vlTotal = vlTotal - rsHistorico512("VlMovimento").Value

                glbSQL = "SELECT SUM(vlMovimento) as SomaEstorno"
                If parTabela = 1 Then
                    glbSQL = glbSQL & " FROM Movimento"
                Else
                    glbSQL = glbSQL & " FROM MovimentoRestos"
                End If
                ' Counter-entries of types 445 and 453 with history 513, linked to the 512 entry,
                ' cancel part of that reduction.
                glbSQL = glbSQL & " WHERE cdTipoMovimento IN (445,453)"
                glbSQL = glbSQL & " AND dtAnoEmissao = " & parDtAnoEmissao
                glbSQL = glbSQL & " AND nrEmpenho =  '" & Replace(parnrEmpenho, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSequenciaSubempenho = 0"
                glbSQL = glbSQL & " AND idEmpenho = " & 1
                glbSQL = glbSQL & " AND nrSequenciaSistema = " & rsHistorico512("nrSequencia").Value
                glbSQL = glbSQL & " AND cdUnidadeGestora = " & parCdUG
                glbSQL = glbSQL & " AND cdHistoricoSistema = 513"

                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                    rsHistorico512.Close()
                    rsSql.Close()
                    Exit Function
                End If

                rsEstorno = glbSnapShot.Clone
                glbSnapShot.Close()

                If Not rsEstorno.EOF Then
                    If Not IsNull(rsEstorno("SomaEstorno")) Then
                        vlTotal = vlTotal + rsEstorno("SomaEstorno").Value
                    End If
                End If

                rsEstorno.Close()

                rsHistorico512.MoveNext()
            Loop
            rsHistorico512.Close()

            ' The outer cursor advances only after all three linked passes for the current base
            ' row have finished.
            rsSql.MoveNext()
        Loop
        rsSql.Close()

        funSaldoPagoLiquidacao = vlTotal
    End Function

    ''' <summary>
    ''' If cdUnidadeGestora still exists on MovimentoIntegracaoAR, drops it and rebuilds the primary
    ''' key over five columns. The key is rebuilt in a platform-specific way.
    ''' </summary>
    Public Function funVerificaCampoUG() As Int16
        Dim intRetorno As Int32

        intRetorno = 0

        ' Selecting the column works as an existence probe. If it fails, no change is made and the
        ' function returns 0.
        glbSQL = "SELECT cdUnidadeGestora FROM MovimentoIntegracaoAR"
        If supCreateRecordset(glbSQL, 128, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
            If glbPlataforma = 1 Then
                glbSQL = "ALTER TABLE MovimentoIntegracaoAR DROP COLUMN cdUnidadeGestora "
            Else
                glbSQL = "ALTER TABLE MovimentoIntegracaoAR DROP COLUMN cdUnidadeGestora "
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SQLPASSTHROUGH, glbPlataforma) Then
                ' A failed DDL step is rolled back and the remaining steps are skipped.
                supRollback()
                funVerificaCampoUG = intRetorno
                Exit Function
            End If
            ' Refreshing TableDefs makes DAO's cached table definitions reflect the dropped
            ' column.
            If glbPlataforma = 1 Then
                glbDatabaseMvto.TableDefs.Refresh()
            End If

            If glbPlataforma = 1 Then
                ' Platform 1 uses the Jet-style WITH PRIMARY clause to recreate the key as an
                ' index named chMovimentoIntegracaoAR.
                glbSQL = "CREATE INDEX chMovimentoIntegracaoAR ON MovimentoIntegracaoAR "
                glbSQL = glbSQL & "(idAtualizacao, dtMovimento, cdReceita, cdContaBanco, cdEventoCompleto)"
                glbSQL = glbSQL & " WITH PRIMARY"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SQLPASSTHROUGH, glbPlataforma) Then
                    supRollback()
                    funVerificaCampoUG = intRetorno
                    Exit Function
                End If
                glbDatabaseMvto.TableDefs.Refresh()
            ElseIf glbPlataforma = 2 Then
                ' The error state is cleared so a stale error number is not carried into the
                ' catalog lookup.
                Err.Number = 0
                ' Index names for the table are read from the system catalog. Only the current,
                ' first row of the result is used as the constraint name.
                glbSQL = "SELECT SYSINDEXES.Name AS nmIndex FROM SYSINDEXES, SYSOBJECTS "
                glbSQL = glbSQL & "WHERE SYSINDEXES.ID = SYSOBJECTS.ID AND SYSOBJECTS.Name = 'MovimentoIntegracaoAR'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SNAPSHOT, glbPlataforma) Then
                    supRollback()
                    funVerificaCampoUG = intRetorno
                    Exit Function
                End If

                Err.Number = 0

                ' The existing constraint must be dropped before a key with the same name can be
                ' added back.
                glbSQL = "ALTER TABLE MovimentoIntegracaoAR DROP CONSTRAINT " & glbSnapShot("nmIndex").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SQLPASSTHROUGH, glbPlataforma) Then
                    supRollback()
                    glbSnapShot.Close()
                    funVerificaCampoUG = intRetorno
                    Exit Function
                End If

                ' The constraint is re-added under the name just read, clustered on the five key
                ' columns.
                glbSQL = "ALTER TABLE MovimentoIntegracaoAR WITH NOCHECK ADD "
                glbSQL = glbSQL & "CONSTRAINT " & glbSnapShot("nmIndex").Value & " PRIMARY KEY CLUSTERED "
                glbSQL = glbSQL & "(idAtualizacao,dtMovimento,cdReceita,cdContaBanco,cdEventoCompleto)"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TYPE_SQLPASSTHROUGH, glbPlataforma) Then
                    supRollback()
                    glbSnapShot.Close()
                    funVerificaCampoUG = intRetorno
                    Exit Function
                End If
                ' glbSnapShot stays open until here because the index name is read for both the
                ' drop and the add.
                glbSnapShot.Close()
            End If
        End If
        ' intRetorno is never changed from 0, so the caller receives 0 on success and on failure
        ' alike.
        funVerificaCampoUG = intRetorno
    End Function

End Module
