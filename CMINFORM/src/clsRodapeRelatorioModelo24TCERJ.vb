''' <summary>
''' Loads and saves the footer row of the RODAPE_RELATORIO_MODELO24_TCE_RJ table. That table holds
''' NOME, MATRICULA and DATA columns for the _SUBSTITUIDO, _SUBSTITUTO and _CONTABIL groups, plus
''' CRC_RJ_RESPONSAVEL_CONTABIL, a parity flag and a declaration text. Inicializa runs one SELECT of
''' all thirteen columns into glfDados, each property reads or writes one field of the container's
''' current record, and Grava turns those values back into SQL. Grava inserts when the table has no
''' row and otherwise updates without a filter, so the table is treated as one footer record.
''' retornaDescricaoDeclaracao does not touch the container; it only picks one of two fixed
''' sentences from a Boolean.
''' </summary>
Public Class clsRodapeRelatorioModelo24TCERJ

    ''' <summary>
    ''' Holds the rows from Inicializa. Every property below reads or writes the current record of
    ''' this container, so changes stay in memory until Grava builds SQL from them.
    ''' </summary>
    Dim glfDados          As New SULibrary.clsContainer

    ''' <summary>
    ''' Check this after Inicializa before reading the properties, since they all act on the
    ''' container's current record.
    ''' </summary>
    Public ReadOnly Property EOF() As Boolean
        Get
            '*-----------------------------------------------------------------------*
            '| Propriedade: EOF                                                      |
            '|                                                                       |
            '| Descricao  : Retorna se terminou o mecanismo first/Next/Eof/Bof      |
            '*-----------------------------------------------------------------------*
            EOF = glfDados.EOF
        End Get
    End Property

    ''' <summary>
    ''' After an INSERT, Grava replaces this with the identity value read back from the database. On
    ''' an UPDATE it keeps the loaded value, which is the one the log entry reports.
    ''' </summary>
    Public Property ID() As Integer
        '*-----------------------------------------------------------------------*
        '| Propriedade: ID                                                       |
        '*-----------------------------------------------------------------------*
        Get
            ID = glfDados.FieldByName("ID").AsInteger
        End Get
        Set(ByVal pValor As Integer)
            glfDados.FieldByName("ID").AsInteger = pValor
        End Set
    End Property

    Public Property NOME_RESPONSAVEL_SUBSTITUIDO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: NOME_RESPONSAVEL_SUBSTITUIDO                             |
        '*-----------------------------------------------------------------------*
        Get
            NOME_RESPONSAVEL_SUBSTITUIDO = glfDados.FieldByName("NOME_RESPONSAVEL_SUBSTITUIDO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("NOME_RESPONSAVEL_SUBSTITUIDO").AsString = pValor
        End Set
    End Property

    Public Property MATRICULA_RESPONSAVEL_SUBSTITUIDO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: MATRICULA_RESPONSAVEL_SUBSTITUIDO                        |
        '*-----------------------------------------------------------------------*
        Get
            MATRICULA_RESPONSAVEL_SUBSTITUIDO = glfDados.FieldByName("MATRICULA_RESPONSAVEL_SUBSTITUIDO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("MATRICULA_RESPONSAVEL_SUBSTITUIDO").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' Typed as String, but Grava sends it to fugAjustaCampoSQL as dtDate. The same holds for the
    ''' other two DATA_ columns.
    ''' </summary>
    Public Property DATA_RESPONSAVEL_SUBSTITUIDO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: DATA_RESPONSAVEL_SUBSTITUIDO                             |
        '*-----------------------------------------------------------------------*
        Get
            DATA_RESPONSAVEL_SUBSTITUIDO = glfDados.FieldByName("DATA_RESPONSAVEL_SUBSTITUIDO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("DATA_RESPONSAVEL_SUBSTITUIDO").AsString = pValor
        End Set
    End Property

    Public Property NOME_RESPONSAVEL_SUBSTITUTO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: NOME_RESPONSAVEL_SUBSTITUTO                              |
        '*-----------------------------------------------------------------------*
        Get
            NOME_RESPONSAVEL_SUBSTITUTO = glfDados.FieldByName("NOME_RESPONSAVEL_SUBSTITUTO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("NOME_RESPONSAVEL_SUBSTITUTO").AsString = pValor
        End Set
    End Property

    Public Property MATRICULA_RESPONSAVEL_SUBSTITUTO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: MATRICULA_RESPONSAVEL_SUBSTITUTO                         |
        '*-----------------------------------------------------------------------*
        Get
            MATRICULA_RESPONSAVEL_SUBSTITUTO = glfDados.FieldByName("MATRICULA_RESPONSAVEL_SUBSTITUTO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("MATRICULA_RESPONSAVEL_SUBSTITUTO").AsString = pValor
        End Set
    End Property

    Public Property DATA_RESPONSAVEL_SUBSTITUTO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: DATA_RESPONSAVEL_SUBSTITUTO                              |
        '*-----------------------------------------------------------------------*
        Get
            DATA_RESPONSAVEL_SUBSTITUTO = glfDados.FieldByName("DATA_RESPONSAVEL_SUBSTITUTO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("DATA_RESPONSAVEL_SUBSTITUTO").AsString = pValor
        End Set
    End Property

    Public Property NOME_RESPONSAVEL_CONTABIL() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: NOME_RESPONSAVEL_CONTABIL                                |
        '*-----------------------------------------------------------------------*
        Get
            NOME_RESPONSAVEL_CONTABIL = glfDados.FieldByName("NOME_RESPONSAVEL_CONTABIL").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("NOME_RESPONSAVEL_CONTABIL").AsString = pValor
        End Set
    End Property

    Public Property MATRICULA_RESPONSAVEL_CONTABIL() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: MATRICULA_RESPONSAVEL_CONTABIL                           |
        '*-----------------------------------------------------------------------*
        Get
            MATRICULA_RESPONSAVEL_CONTABIL = glfDados.FieldByName("MATRICULA_RESPONSAVEL_CONTABIL").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("MATRICULA_RESPONSAVEL_CONTABIL").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' Stored and written as text (dtString), unlike the three DATA_ columns, which Grava formats
    ''' as dates.
    ''' </summary>
    Public Property CRC_RJ_RESPONSAVEL_CONTABIL() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: CRC_RJ_RESPONSAVEL_CONTABIL                              |
        '*-----------------------------------------------------------------------*
        Get
            CRC_RJ_RESPONSAVEL_CONTABIL = glfDados.FieldByName("CRC_RJ_RESPONSAVEL_CONTABIL").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("CRC_RJ_RESPONSAVEL_CONTABIL").AsString = pValor
        End Set
    End Property

    Public Property DATA_RESPONSAVEL_CONTABIL() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: DATA_RESPONSAVEL_CONTABIL                                |
        '*-----------------------------------------------------------------------*
        Get
            DATA_RESPONSAVEL_CONTABIL = glfDados.FieldByName("DATA_RESPONSAVEL_CONTABIL").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("DATA_RESPONSAVEL_CONTABIL").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' The only Boolean column. Grava turns it into the text "True" or "False" with CStr and hands
    ''' that to fugAjustaCampoSQL as dtBoolean, so that helper decides how the flag appears in SQL.
    ''' </summary>
    Public Property FL_POSSUI_PARIDADE() As Boolean
        '*-----------------------------------------------------------------------*
        '| Propriedade: FL_POSSUI_PARIDADE                                       |
        '*-----------------------------------------------------------------------*
        Get
            FL_POSSUI_PARIDADE = glfDados.FieldByName("FL_POSSUI_PARIDADE").AsBoolean
        End Get
        Set(ByVal pValor As Boolean)
            glfDados.FieldByName("FL_POSSUI_PARIDADE").AsBoolean = pValor
        End Set
    End Property

    ''' <summary>
    ''' Holds the declaration text itself. retornaDescricaoDeclaracao can produce a sentence for a
    ''' given parity flag, but nothing in this class copies that sentence into this field.
    ''' </summary>
    Public Property DS_DECLARACAO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: DS_DECLARACAO                                        |
        '*-----------------------------------------------------------------------*
        Get
            DS_DECLARACAO = glfDados.FieldByName("DS_DECLARACAO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("DS_DECLARACAO").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' Loads the table into glfDados and returns the SELECT text on success. With no WHERE clause,
    ''' every row is loaded and the properties see whichever record is current.
    ''' </summary>
    Public Function Inicializa() As String
        '*-----------------------------------------------------------------------*
        '| Funcao   : Inicializar                                                |
        '*-----------------------------------------------------------------------*
        Dim lstSQL            As String
        Dim lstRetorno        As String

        lstSQL = ""
        ' CStr(False) gives the text "False", so a failed load returns "False" here, where the
        ' MODELO21 class returns an empty string. A caller checking for success has to compare
        ' against that text.
        lstRetorno = CStr(False)

        Try
            lstSQL = Nothing

            lstSQL = lstSQL & " SELECT ID, "
            lstSQL = lstSQL & "        NOME_RESPONSAVEL_SUBSTITUIDO, "
            lstSQL = lstSQL & "        MATRICULA_RESPONSAVEL_SUBSTITUIDO, "
            lstSQL = lstSQL & "        DATA_RESPONSAVEL_SUBSTITUIDO, "
            lstSQL = lstSQL & "        NOME_RESPONSAVEL_SUBSTITUTO, "
            lstSQL = lstSQL & "        MATRICULA_RESPONSAVEL_SUBSTITUTO, "
            lstSQL = lstSQL & "        DATA_RESPONSAVEL_SUBSTITUTO, "
            lstSQL = lstSQL & "        NOME_RESPONSAVEL_CONTABIL, "
            lstSQL = lstSQL & "        MATRICULA_RESPONSAVEL_CONTABIL, "
            lstSQL = lstSQL & "        CRC_RJ_RESPONSAVEL_CONTABIL, "
            lstSQL = lstSQL & "        DATA_RESPONSAVEL_CONTABIL, "
            lstSQL = lstSQL & "        FL_POSSUI_PARIDADE, "
            lstSQL = lstSQL & "        DS_DECLARACAO "
            lstSQL = lstSQL & " FROM RODAPE_RELATORIO_MODELO24_TCE_RJ "

            ' On failure the jump skips the next assignment, so the result stays "False".
            If Not glfDados.LoadFromSQL(lstSQL, SULibrary.modSUSQL.glbDataBaseODBC, 0, False) Then
                GoTo Exit_Inicializa
            End If

            ' The returned SQL string is the only success signal this function gives.
            lstRetorno = lstSQL

        Catch ex As Exception
            ''*------------------------------------------------- ----------------------*
            ''| Tratamento de Erros                                                   |
            ''*-----------------------------------------------------------------------*
            Err.Raise(Err.Number, "Inicializa", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try

' Reached after a failed load and after normal completion alike. Exceptions are re-raised from the
' Catch with source Inicializa and never reach this label.
Exit_Inicializa:
        Inicializa = lstRetorno

    End Function

    ''' <summary>
    ''' Writes all twelve non-ID columns from the properties, then logs the action through
    ''' supLogAtualizacao with parMenu. Returns True only if the existence query, the write and the
    ''' log call all succeed. Each failure jumps to Exit_Grava with the result still False, and
    ''' exceptions are re-raised with source Grava.
    ''' </summary>
    Public Function Grava(parMenu As Object) As Boolean
        '*-----------------------------------------------------------------------*
        '| Funcao   : Grava                                                      |
        '|                                       |
        '| Nota     : Na regravação de um registro onde é usado mais de uma acao|
        '|            deve-se colocar o codigo ja testado em vez de chamar a     |
        '|            propria funcao                                             |
        '*-----------------------------------------------------------------------*
        'Gravar
        Dim lblnEOF As Boolean
        Dim lstSQL As String
        Dim lclRec As VBLibrary.DAORecordset = Nothing
        'Inicializar
        lstSQL = ""
        Grava = False

        Try
            lstSQL = Nothing
            ' Asks only whether any row exists; the ID it returns is never read.
            lstSQL = lstSQL & " SELECT TOP 1 ID "
            lstSQL = lstSQL & " FROM RODAPE_RELATORIO_MODELO24_TCE_RJ "

            If Not SULibrary.modSUSQL.supConsultaSQL(lstSQL, 0, SULibrary.modSUSQL.glbDataBaseODBC, lclRec) Then
                GoTo Exit_Grava
            End If
            'Checar se o registro foi inserido
            lblnEOF = lclRec.EOF
            ' Closed right after EOF is read, before any write runs. lblnEOF then drives the
            ' statement choice, the identity fetch and the log prefix.
            lclRec.Close()

            lstSQL = Nothing

            ' True means the query found no row, so a new footer row is inserted. False means at
            ' least one row exists, and the UPDATE below applies.
            If lblnEOF Then
                lstSQL = lstSQL & " INSERT INTO RODAPE_RELATORIO_MODELO24_TCE_RJ "
                lstSQL = lstSQL & " (NOME_RESPONSAVEL_SUBSTITUIDO, "
                lstSQL = lstSQL & "  MATRICULA_RESPONSAVEL_SUBSTITUIDO, "
                lstSQL = lstSQL & "  DATA_RESPONSAVEL_SUBSTITUIDO, "
                lstSQL = lstSQL & "  NOME_RESPONSAVEL_SUBSTITUTO, "
                lstSQL = lstSQL & "  MATRICULA_RESPONSAVEL_SUBSTITUTO, "
                lstSQL = lstSQL & "  DATA_RESPONSAVEL_SUBSTITUTO, "
                lstSQL = lstSQL & "  NOME_RESPONSAVEL_CONTABIL, "
                lstSQL = lstSQL & "  MATRICULA_RESPONSAVEL_CONTABIL, "
                lstSQL = lstSQL & "  CRC_RJ_RESPONSAVEL_CONTABIL, "
                lstSQL = lstSQL & "  DATA_RESPONSAVEL_CONTABIL, "
                lstSQL = lstSQL & "  FL_POSSUI_PARIDADE, "
                lstSQL = lstSQL & "  DS_DECLARACAO ) "
                ' Values must stay in the same order as the column list above: twelve values for
                ' twelve columns. ID is left out and read back with @@IDENTITY after the insert.
                lstSQL = lstSQL & " VALUES ("
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtString, False) & ", "
                ' Date columns go through the helper as dtDate even though the properties hold
                ' strings.
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtDate, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtDate, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(CRC_RJ_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtDate, False) & " , "
                ' CStr turns the flag into "True" or "False" before the helper formats it as
                ' dtBoolean.
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(CStr(FL_POSSUI_PARIDADE), SULibrary.enuContainerDataType.dtBoolean, False) & " , "
                ' Closes the VALUES list. A missing or extra comma in this sequence would misalign
                ' values and columns.
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(DS_DECLARACAO, SULibrary.enuContainerDataType.dtString, False) & " )"
            Else
                ' No WHERE clause: every row of the table receives these values, which matches the
                ' single-row handling chosen by the existence check.
                lstSQL = lstSQL & " UPDATE RODAPE_RELATORIO_MODELO24_TCE_RJ SET "
                lstSQL = lstSQL & " NOME_RESPONSAVEL_SUBSTITUIDO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " MATRICULA_RESPONSAVEL_SUBSTITUIDO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " DATA_RESPONSAVEL_SUBSTITUIDO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_SUBSTITUIDO, SULibrary.enuContainerDataType.dtDate, False) & ", "
                lstSQL = lstSQL & " NOME_RESPONSAVEL_SUBSTITUTO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " MATRICULA_RESPONSAVEL_SUBSTITUTO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " DATA_RESPONSAVEL_SUBSTITUTO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_SUBSTITUTO, SULibrary.enuContainerDataType.dtDate, False) & ", "
                lstSQL = lstSQL & " NOME_RESPONSAVEL_CONTABIL = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " MATRICULA_RESPONSAVEL_CONTABIL = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " CRC_RJ_RESPONSAVEL_CONTABIL = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(CRC_RJ_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " DATA_RESPONSAVEL_CONTABIL = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_RESPONSAVEL_CONTABIL, SULibrary.enuContainerDataType.dtDate, False) & ", "
                lstSQL = lstSQL & " FL_POSSUI_PARIDADE = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(CStr(FL_POSSUI_PARIDADE), SULibrary.enuContainerDataType.dtBoolean, False) & ", "
                ' The last assignment has no trailing comma, which keeps the SET list well formed.
                lstSQL = lstSQL & " DS_DECLARACAO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(DS_DECLARACAO, SULibrary.enuContainerDataType.dtString, False)

            End If

            ' Runs the INSERT or UPDATE. On a False result, Grava returns False without refreshing
            ' ID or logging.
            If Not SULibrary.modSUSQL.supExecutaSQL(lstSQL, 0, Nothing) Then
                GoTo Exit_Grava
            End If

            If lblnEOF Then
                ' Only after an INSERT: fetches the identity the database assigned to the new row.
                lstSQL = " SELECT @@IDENTITY ID "
                ' Written through Fields("ID") rather than the ID property, but it targets the
                ' same container field. A returned identity of 12 therefore makes ID read 12 in
                ' the log text below.
                glfDados.Fields("ID").AsInteger = CInt(SULibrary.modSUSQL.supValorSQL(lstSQL, 0, SULibrary.modSUSQL.glbDataBaseODBC, "ID", 0))
            End If
            'Log de Atualizacao
            If Not SULibrary.modSULIB.supLogAtualizacao(parMenu, If(lblnEOF, "Inc", "Alt") & " RODAPE_RELATORIO_MODELO24_TCE_RJ - ID = " & CStr(ID)) Then
                GoTo Exit_Grava
            End If

            'tudo ok
            Grava = True

        Catch ex As Exception
            Err.Raise(Err.Number, "Grava", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try

' Exit Function returns Grava as it stands, which is True only when every step in the Try block
' completed.
Exit_Grava:
        Exit Function

    End Function

    ''' <summary>
    ''' Returns one of two fixed sentences chosen by pPossuiParidade. The False sentence differs
    ''' from the True one only by the word "não", which states that the values do not keep parity
    ''' with the accounting records.
    ''' </summary>
    Public Function retornaDescricaoDeclaracao(pPossuiParidade As Boolean) As String
        ' IIf evaluates both branches and returns Object, so CStr converts the chosen sentence
        ' back to String. Both branches are constants, so evaluating both has no side effect.
        retornaDescricaoDeclaracao = CStr(IIf(pPossuiParidade, "Declaro que os valores acima descritos guardam paridade com o constante nos registros contábeis, conforme apontado em Notas Explicativas.",
                                                          "Declaro que os valores acima descritos não guardam paridade com o constante nos registros contábeis, conforme apontado em Notas Explicativas."))
    End Function

End Class
