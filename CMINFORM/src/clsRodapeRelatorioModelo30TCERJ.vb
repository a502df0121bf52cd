' Keeps the footer data for one report: the names, registration numbers and dates of the people
' responsible, and a parity flag. It also builds the SQL that computes the report's stock totals
' for a period. Inicializa loads every row of RODAPE_RELATORIO_MODELO30_TCE_RJ into a container.
' The public properties read and write fields of that container's current record by column name.
' Grava then writes those same property values back as a single insert or update, so the
' properties carry data only after Inicializa has loaded a row or values have been assigned.
' MontaSQLRelatorio does not use the container; it only returns a query string for the caller to
' run.
Imports SULibrary
Imports [AS].Comum

Public Class clsRodapeRelatorioModelo30TCERJ

    ''' <summary>
    ''' Shared store behind every property. Inicializa fills it from the database, and Grava copies
    ''' the new identity into its ID field after an insert.
    ''' </summary>
    Private glfDados As SULibrary.clsContainer

    Public Sub New()

        glfDados = New SULibrary.clsContainer

    End Sub

    ''' <summary>
    ''' Passes through the container's end-of-data flag, so callers can tell whether a row is
    ''' available after Inicializa.
    ''' </summary>
    Public ReadOnly Property EOF() As Boolean

        Get
            Return glfDados.EOF
        End Get

    End Property

    Public Property ID() As Integer

        Get
            ID = glfDados.FieldByName("ID").AsInteger
        End Get

        Set(ByVal varNewValue As Integer)
            glfDados.FieldByName("ID").AsInteger = varNewValue
        End Set

    End Property

    Public Property NOME_RESPONSAVEL_ALMOXARIFADO() As String

        Get
            NOME_RESPONSAVEL_ALMOXARIFADO = glfDados.FieldByName("NOME_RESPONSAVEL_ALMOXARIFADO").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("NOME_RESPONSAVEL_ALMOXARIFADO").AsString = varNewValue
        End Set

    End Property

    Public Property MATRICULA_RESPONSAVEL_ALMOXARIFADO() As String

        Get
            MATRICULA_RESPONSAVEL_ALMOXARIFADO = glfDados.FieldByName("MATRICULA_RESPONSAVEL_ALMOXARIFADO").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("MATRICULA_RESPONSAVEL_ALMOXARIFADO").AsString = varNewValue
        End Set

    End Property

    ''' <summary>
    ''' The date is held as text, but Grava formats it with the date type, so the string must be in
    ''' a form fugAjustaCampoSQL accepts as a date.
    ''' </summary>
    Public Property DATA_RESPONSAVEL_ALMOXARIFADO() As String

        Get
            DATA_RESPONSAVEL_ALMOXARIFADO = glfDados.FieldByName("DATA_RESPONSAVEL_ALMOXARIFADO").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("DATA_RESPONSAVEL_ALMOXARIFADO").AsString = varNewValue
        End Set

    End Property

    Public Property NOME_RESPONSAVEL_CONTABIL() As String

        Get
            NOME_RESPONSAVEL_CONTABIL = glfDados.FieldByName("NOME_RESPONSAVEL_CONTABIL").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("NOME_RESPONSAVEL_CONTABIL").AsString = varNewValue
        End Set

    End Property

    Public Property MATRICULA_RESPONSAVEL_CONTABIL() As String

        Get
            MATRICULA_RESPONSAVEL_CONTABIL = glfDados.FieldByName("MATRICULA_RESPONSAVEL_CONTABIL").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("MATRICULA_RESPONSAVEL_CONTABIL").AsString = varNewValue
        End Set

    End Property

    Public Property CRC_RJ_RESPONSAVEL_CONTABIL() As String

        Get
            CRC_RJ_RESPONSAVEL_CONTABIL = glfDados.FieldByName("CRC_RJ_RESPONSAVEL_CONTABIL").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("CRC_RJ_RESPONSAVEL_CONTABIL").AsString = varNewValue
        End Set

    End Property

    ''' <summary>
    ''' Also held as text and written with the date type, like DATA_RESPONSAVEL_ALMOXARIFADO.
    ''' </summary>
    Public Property DATA_RESPONSAVEL_CONTABIL() As String

        Get
            DATA_RESPONSAVEL_CONTABIL = glfDados.FieldByName("DATA_RESPONSAVEL_CONTABIL").AsString
        End Get

        Set(ByVal varNewValue As String)
            glfDados.FieldByName("DATA_RESPONSAVEL_CONTABIL").AsString = varNewValue
        End Set

    End Property

    ''' <summary>
    ''' Grava stores this Boolean with the numeric field type, and retornaDescricaoDeclaracao picks
    ''' its declaration text from a value like this one.
    ''' </summary>
    Public Property FL_POSSUI_PARIDADE() As Boolean

        Get
            FL_POSSUI_PARIDADE = glfDados.FieldByName("FL_POSSUI_PARIDADE").AsBoolean
        End Get

        Set(ByVal varNewValue As Boolean)
            glfDados.FieldByName("FL_POSSUI_PARIDADE").AsBoolean = varNewValue
        End Set

    End Property

    ''' <summary>
    ''' Returns True only when LoadFromSQL succeeds and the table holds at least one row. A failed
    ''' load or an empty table both give False without raising. The query has no WHERE clause, so
    ''' every row is loaded and the properties expose the container's current one.
    ''' </summary>
    Public Function Inicializa() As Boolean
        Dim vllSQL As String
        vllSQL = ""
        Inicializa = False
        Try

            ' Assigning Nothing and then using + on a String behaves like starting from an empty
            ' string, so the first fragment becomes the start of the query.
            vllSQL = Nothing
            vllSQL = vllSQL + " SELECT ID, "
            vllSQL = vllSQL + "        NOME_RESPONSAVEL_ALMOXARIFADO, "
            vllSQL = vllSQL + "        MATRICULA_RESPONSAVEL_ALMOXARIFADO, "
            vllSQL = vllSQL + "        DATA_RESPONSAVEL_ALMOXARIFADO, "
            vllSQL = vllSQL + "        NOME_RESPONSAVEL_CONTABIL, "
            vllSQL = vllSQL + "        MATRICULA_RESPONSAVEL_CONTABIL, "
            vllSQL = vllSQL + "        CRC_RJ_RESPONSAVEL_CONTABIL, "
            vllSQL = vllSQL + "        DATA_RESPONSAVEL_CONTABIL, "
            vllSQL = vllSQL + "        FL_POSSUI_PARIDADE "
            vllSQL = vllSQL + " FROM RODAPE_RELATORIO_MODELO30_TCE_RJ "

            If glfDados.LoadFromSQL(vllSQL, glbDataBaseODBC, 0, False) Then
                Inicializa = glfDados.Count > 0
            End If

        Catch vlErro As Exception
            ' Any exception is re-raised through the Err object with the method name as its
            ' source, so callers see an error rather than a False result.
            Err.Raise(Err.Number, "Inicializa", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try
    End Function


    ''' <summary>
    ''' Returns one SELECT with six scalar subqueries and so yields a single row: opening value,
    ''' purchases, other entries, requisitions, other exits and closing value. Every subquery wraps
    ''' its sum in coalesce, so a period with no matching movements gives 0 instead of NULL. The
    ''' dates are formatted as date literals, and the integer parameters are concatenated directly.
    ''' </summary>
    Public Function MontaSQLRelatorio(ByVal parDataInicial As String, ByVal parDataFinal As String, ByVal parcdUnidadeGestora As Integer, ByVal parcdAlmoxarifado As Integer) As String
        Dim vllSQL As String
        Dim vllWHERE As String
        Dim vlCampoCustoItem As String
        vlCampoCustoItem = ""
        vllWHERE = ""
        vllSQL = ""
        MontaSQLRelatorio = ""
        Try

            vllWHERE = Nothing
            ' The fragment starts with " and" because it is appended after "M1.nrLancamento > 0"
            ' in all six subqueries. It always limits movements to warehouses that
            ' PermissaoAlmoxarifado grants to glbCdUsuario.
            vllWHERE = vllWHERE + " and M1.cdAlmoxarifado in(select P.cdAlmoxarifado from PermissaoAlmoxarifado P where P.cdUsuario = " & glbCdUsuario & ")"

            ' Unit filter is added only below 9998. For example, 12 adds "A.cdUnidadeGestora =
            ' 12", while 9998 or 9999 leave all units allowed.
            If parcdUnidadeGestora < 9998 Then
                vllWHERE = vllWHERE + " And A.cdUnidadeGestora = " & parcdUnidadeGestora
            End If

            ' Zero or a negative value adds no warehouse filter, so all permitted warehouses are
            ' summed.
            If parcdAlmoxarifado > 0 Then
                vllWHERE = vllWHERE + " And M1.cdAlmoxarifado = " & parcdAlmoxarifado
            End If

            vlCampoCustoItem = Nothing
            ' Unit cost used by the entry and exit sums: vlCustoMedio for operation codes 0, 1, 5,
            ' 8 and 9, and vlCustoItem for any other code.
            vlCampoCustoItem = vlCampoCustoItem + " (case when M1.cdOperacao in(0, 1, 5, 8, 9) then "
            vlCampoCustoItem = vlCampoCustoItem + "     M1.vlCustoMedio "
            vlCampoCustoItem = vlCampoCustoItem + " else "
            vlCampoCustoItem = vlCampoCustoItem + "     M1.vlCustoItem "
            vlCampoCustoItem = vlCampoCustoItem + " end) "

            vllSQL = Nothing
            vllSQL = vllSQL + " Select "
            ' Opening value is balance quantity times average cost for each warehouse and
            ' material. It takes only the single movement that is latest before the start date,
            ' meaning the newest date and, within that date, the highest nrLancamento.
            vllSQL = vllSQL + "        (Select coalesce(sum(M1.sldQuantidade * M1.vlCustoMedio), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A On(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            ' Two correlated lookups with the same ordering pin both the date and the launch
            ' number. For example, with launches 10 and 12 on day 3 and one on day 8, a start date
            ' of day 5 selects launch 12.
            vllSQL = vllSQL + "           And M1.dtMovimento = (Select top 1 M2.dtMovimento "
            vllSQL = vllSQL + "                                 from Movimento M2 "
            vllSQL = vllSQL + "                                 where M2.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                                   And M2.cdMaterial = M1.cdMaterial "
            ' Strictly before the start date, so movements dated on the start day count inside the
            ' period rather than in the opening balance.
            vllSQL = vllSQL + "                                   And M2.dtMovimento < " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False)
            vllSQL = vllSQL + "                                   order by M2.dtMovimento desc, M2.nrLancamento desc) "
            vllSQL = vllSQL + "           And M1.nrLancamento = (Select top 1 M2.nrLancamento "
            vllSQL = vllSQL + "                                  from Movimento M2 "
            vllSQL = vllSQL + "                                  where M2.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                                    And M2.cdMaterial = M1.cdMaterial "
            vllSQL = vllSQL + "                                    And M2.dtMovimento < " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False)
            vllSQL = vllSQL + "                                    order by M2.dtMovimento desc, M2.nrLancamento desc)) As VL_LIQUIDO_INICIAL, "
            ' Purchases are operation 7 entries whose invoice has inDoacao = 0 and inAplicacao =
            ' 'C'. The inner join drops entries with no matching invoice. BETWEEN includes both
            ' boundary dates.
            vllSQL = vllSQL + "        (Select coalesce(sum(M1.qtdeEntrada * " & vlCampoCustoItem & "), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A On(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         inner join NotaFiscal N On(N.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                                And N.cdFornecedor = M1.cdFornecedor "
            vllSQL = vllSQL + "                                And N.nrNota = M1.nrNota "
            vllSQL = vllSQL + "                                And N.nrSerie = M1.nrSerie) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            vllSQL = vllSQL + "           And M1.cdOperacao = 7 "
            vllSQL = vllSQL + "           And N.inDoacao = 0 "
            vllSQL = vllSQL + "           And N.inAplicacao = 'C' "
            vllSQL = vllSQL + "           and M1.dtMovimento between " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False) & " and " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False) & ") as VL_TOTAL_COMPRAS, "
            ' Left join lets operations 0, 3, 6 and 8 count even without an invoice. Operation 7
            ' counts here only with inDoacao = -1, so it never overlaps the purchases column,
            ' which requires inDoacao = 0.
            vllSQL = vllSQL + "        (select coalesce(sum(M1.qtdeEntrada * " & vlCampoCustoItem & "), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A on(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         left join NotaFiscal N on(N.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                               and N.cdFornecedor = M1.cdFornecedor "
            vllSQL = vllSQL + "                               and N.nrNota = M1.nrNota "
            vllSQL = vllSQL + "                               and N.nrSerie = M1.nrSerie) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            vllSQL = vllSQL + "           and ((M1.cdOperacao =  7 and N.inDoacao = -1 and N.inAplicacao = 'C') "
            vllSQL = vllSQL + "             or (M1.cdOperacao in(0, 3, 6, 8))) "
            vllSQL = vllSQL + "           and M1.dtMovimento between " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False) & " and " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False) & ") as VL_TOTAL_OUTRAS_ENTRADAS, "
            ' Requisition exits are the sum of qtdeSaida times the unit cost for operations 1 and
            ' 2 within the period.
            vllSQL = vllSQL + "        (select coalesce(sum(M1.qtdeSaida * " & vlCampoCustoItem & "), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A on(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            vllSQL = vllSQL + "           and M1.cdOperacao in(1, 2) "
            vllSQL = vllSQL + "           and M1.dtMovimento between " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False) & " and " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False) & ") as VL_TOTAL_REQUISICOES, "
            ' Other exits use the same calculation for operations 4, 5, 9 and 15.
            vllSQL = vllSQL + "        (select coalesce(sum(M1.qtdeSaida * " & vlCampoCustoItem & "), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A on(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            vllSQL = vllSQL + "           and M1.cdOperacao in(4, 5, 9, 15) "
            vllSQL = vllSQL + "           and M1.dtMovimento between " & fugAjustaCampoSQL(parDataInicial, enuContainerDataType.CTNDTTIPOData, False) & " and " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False) & ") as VL_TOTAL_OUTRAS_SAIDAS, "
            ' Closing value mirrors the opening one, but uses "<=" on the end date, so movements
            ' on the last day are included in the final balance.
            vllSQL = vllSQL + "        (select coalesce(sum(M1.sldQuantidade * M1.vlCustoMedio), 0) "
            vllSQL = vllSQL + "         from Movimento M1 "
            vllSQL = vllSQL + "         inner join Almoxarifado A on(A.cdAlmoxarifado = M1.cdAlmoxarifado) "
            vllSQL = vllSQL + "         where M1.nrLancamento > 0 "
            vllSQL = vllSQL + vllWHERE
            vllSQL = vllSQL + "           and M1.dtMovimento = (select top 1 M2.dtMovimento "
            vllSQL = vllSQL + "                                 from Movimento M2 "
            vllSQL = vllSQL + "                                 where M2.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                                   and M2.cdMaterial = M1.cdMaterial "
            vllSQL = vllSQL + "                                   and M2.dtMovimento <= " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False)
            vllSQL = vllSQL + "                                   order by M2.dtMovimento desc, M2.nrLancamento desc) "
            vllSQL = vllSQL + "           and M1.nrLancamento = (select top 1 M2.nrLancamento "
            vllSQL = vllSQL + "                                  from Movimento M2 "
            vllSQL = vllSQL + "                                  where M2.cdAlmoxarifado = M1.cdAlmoxarifado "
            vllSQL = vllSQL + "                                    and M2.cdMaterial = M1.cdMaterial "
            vllSQL = vllSQL + "                                    and M2.dtMovimento <= " & fugAjustaCampoSQL(parDataFinal, enuContainerDataType.CTNDTTIPOData, False)
            vllSQL = vllSQL + "                                    order by M2.dtMovimento desc, M2.nrLancamento desc)) as VL_LIQUIDO_FINAL "

            ' Only the text is returned. Running it, and any error from running it, is the
            ' caller's concern.
            MontaSQLRelatorio = vllSQL

        Catch vlErro As Exception
            Err.Raise(Err.Number, "MontaSQLRelatorio", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when the table is empty and updates otherwise. It returns False without raising when
    ''' the probe, the write or the log call reports failure.
    ''' </summary>
    Public Function Grava(ByVal parMenu As Object) As Boolean
        Dim vlRst As VBLibrary.DAORecordset
        Dim vllSQL As String
        Dim vlbInclusao As Boolean
        vllSQL = ""
        Grava = False

        Try

            vllSQL = Nothing
            vllSQL = vllSQL + " SELECT TOP 1 ID "
            vllSQL = vllSQL + " FROM RODAPE_RELATORIO_MODELO30_TCE_RJ "

            ' A failed probe returns False with nothing written.
            If Not supConsultaSQL(vllSQL, 0, glbDataBaseODBC, vlRst) Then
                Exit Function
            End If

            ' An empty TOP 1 result means no row exists yet, so this call inserts. Otherwise it
            ' updates.
            vlbInclusao = vlRst.EOF
            ' Closed before the write runs, since the recordset is no longer needed once the
            ' insert-or-update choice is made.
            vlRst.Close()

            vllSQL = Nothing
            ' ID is not listed among the inserted columns; its value is read back from @@IDENTITY
            ' afterwards.
            If vlbInclusao Then
                vllSQL = vllSQL + " INSERT INTO RODAPE_RELATORIO_MODELO30_TCE_RJ "
                vllSQL = vllSQL + " (NOME_RESPONSAVEL_ALMOXARIFADO, "
                vllSQL = vllSQL + "  MATRICULA_RESPONSAVEL_ALMOXARIFADO, "
                vllSQL = vllSQL + "  DATA_RESPONSAVEL_ALMOXARIFADO, "
                vllSQL = vllSQL + "  NOME_RESPONSAVEL_CONTABIL, "
                vllSQL = vllSQL + "  MATRICULA_RESPONSAVEL_CONTABIL, "
                vllSQL = vllSQL + "  CRC_RJ_RESPONSAVEL_CONTABIL, "
                vllSQL = vllSQL + "  DATA_RESPONSAVEL_CONTABIL, "
                vllSQL = vllSQL + "  FL_POSSUI_PARIDADE) "
                vllSQL = vllSQL + " VALUES ("
                ' Each value goes through fugAjustaCampoSQL with its column type: text for names,
                ' registration numbers and CRC, date for the two dates, and numeric for the flag.
                vllSQL = vllSQL + fugAjustaCampoSQL(NOME_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + fugAjustaCampoSQL(DATA_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOData, False) & " , "
                vllSQL = vllSQL + fugAjustaCampoSQL(NOME_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & " , "
                vllSQL = vllSQL + fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & " , "
                vllSQL = vllSQL + fugAjustaCampoSQL(CRC_RJ_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & " , "
                vllSQL = vllSQL + fugAjustaCampoSQL(DATA_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOData, False) & " , "
                vllSQL = vllSQL + fugAjustaCampoSQL(FL_POSSUI_PARIDADE, enuContainerDataType.CTNDTTIPONumerico, False) & " )"
            Else
                ' The UPDATE has no WHERE clause, so it sets these columns on every row of the
                ' table.
                vllSQL = vllSQL + " UPDATE RODAPE_RELATORIO_MODELO30_TCE_RJ SET "
                vllSQL = vllSQL + " NOME_RESPONSAVEL_ALMOXARIFADO = " & fugAjustaCampoSQL(NOME_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + " MATRICULA_RESPONSAVEL_ALMOXARIFADO = " & fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + " DATA_RESPONSAVEL_ALMOXARIFADO = " & fugAjustaCampoSQL(DATA_RESPONSAVEL_ALMOXARIFADO, enuContainerDataType.CTNDTTIPOData, False) & ", "
                vllSQL = vllSQL + " NOME_RESPONSAVEL_CONTABIL = " & fugAjustaCampoSQL(NOME_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + " MATRICULA_RESPONSAVEL_CONTABIL = " & fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + " CRC_RJ_RESPONSAVEL_CONTABIL = " & fugAjustaCampoSQL(CRC_RJ_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOTexto, False) & ", "
                vllSQL = vllSQL + " DATA_RESPONSAVEL_CONTABIL = " & fugAjustaCampoSQL(DATA_RESPONSAVEL_CONTABIL, enuContainerDataType.CTNDTTIPOData, False) & ", "
                vllSQL = vllSQL + " FL_POSSUI_PARIDADE = " & fugAjustaCampoSQL(FL_POSSUI_PARIDADE, enuContainerDataType.CTNDTTIPONumerico, False)
            End If

            ' A failed write returns False before any ID is read or any log entry is made.
            If Not supExecutaSQL(vllSQL, 0, Nothing) Then
                Exit Function
            End If

            If vlbInclusao Then
                ' After an insert, the identity just generated is stored in the container so that
                ' ID and the log message below show the new key.
                vllSQL = " SELECT @@IDENTITY ID "
                glfDados.Fields("ID").AsInteger = supValorSQL(vllSQL, 0, glbDataBaseODBC, "ID", 0)
            End If

            ' Message is "Inc" or "Alt" plus the table and ID, for example "Inc
            ' RODAPE_RELATORIO_MODELO30_TCE_RJ - ID = 1". If logging fails the result is False,
            ' even though the row has already been written.
            If Not supLogAtualizacao(parMenu, If(vlbInclusao, "Inc", "Alt") & " RODAPE_RELATORIO_MODELO30_TCE_RJ - ID = " & ID) Then
                Exit Function
            End If
            Grava = True

        Catch vlErro As Exception
            Err.Raise(Err.Number, "Grava", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try
    End Function

    ''' <summary>
    ''' Returns one of two fixed Portuguese declarations: True states that the values above agree
    ''' with the accounting records, and False states that they do not. It uses only the argument,
    ''' not the loaded row.
    ''' </summary>
    Public Function retornaDescricaoDeclaracao(ByVal pPossuiParidade As Boolean) As String

        Return IIf(pPossuiParidade, "Declaro que os valores acima descritos guardam paridade com o constante nos registros contábeis.", "Declaro que os valores acima descritos não guardam paridade com o constante nos registros contábeis.")

    End Function

End Class
