''' <summary>
''' Loads the footer row of the RODAPE_RELATORIO_MODELO21_TCE_RJ table into an in-memory container
''' and writes it back to the database. Inicializa fills glfDados with all five columns. Every
''' property reads or writes a field of the container's current record by name. Grava turns those
''' property values into an INSERT or an UPDATE. Grava picks between the two by asking whether the
''' table has any row at all, so the table is handled as holding a single footer record. Inicializa
''' has to run before the properties or Grava are used, because the properties read fields that its
''' SELECT places in the container.
''' </summary>
Public Class clsRodapeRelatorioModelo21TCERJ

    ''' <summary>
    ''' Shared by EOF, every property, Inicializa and Grava. It holds the rows returned by
    ''' Inicializa's SELECT, and the properties act on its current record, so setting a property
    ''' changes memory only until Grava writes it.
    ''' </summary>
    Dim glfDados          As New SULibrary.clsContainer


    ''' <summary>
    ''' Lets a caller check the container's end-of-data flag after Inicializa before reading the
    ''' other properties, since those all act on the current record.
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
    ''' Comes from the loaded row. Grava uses it in the log text, and after an INSERT it overwrites
    ''' this field with the identity value read back from the database.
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

    Public Property NOME_ELABORADO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: NOME_ELABORADO                                           |
        '*-----------------------------------------------------------------------*
        Get
            NOME_ELABORADO = glfDados.FieldByName("NOME_ELABORADO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("NOME_ELABORADO").AsString = pValor
        End Set
    End Property

    Public Property MATRICULA_ELABORADO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: MATRICULA_ELABORADO                                      |
        '*-----------------------------------------------------------------------*
        Get
            MATRICULA_ELABORADO = glfDados.FieldByName("MATRICULA_ELABORADO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("MATRICULA_ELABORADO").AsString = pValor
        End Set
    End Property

    Public Property CARGO_FUNCAO_ELABORADO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: CARGO_FUNCAO_ELABORADO                                   |
        '*-----------------------------------------------------------------------*
        Get
            CARGO_FUNCAO_ELABORADO = glfDados.FieldByName("CARGO_FUNCAO_ELABORADO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("CARGO_FUNCAO_ELABORADO").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, but Grava passes it to fugAjustaCampoSQL as dtDate, so that helper formats
    ''' it into SQL as a date rather than as plain text.
    ''' </summary>
    Public Property DATA_ELABORADO() As String
        '*-----------------------------------------------------------------------*
        '| Propriedade: DATA_ELABORADO                                       |
        '*-----------------------------------------------------------------------*
        Get
            DATA_ELABORADO = glfDados.FieldByName("DATA_ELABORADO").AsString
        End Get
        Set(ByVal pValor As String)
            glfDados.FieldByName("DATA_ELABORADO").AsString = pValor
        End Set
    End Property

    ''' <summary>
    ''' Returns the SELECT text when LoadFromSQL succeeds, or an empty string when it reports
    ''' failure, so callers can test for an empty result. The query has no WHERE clause, so every
    ''' row in the table is loaded.
    ''' </summary>
    Public Function Inicializa() As String
        '*-----------------------------------------------------------------------*
        '| Funcao   : Inicializar                                                |
        '*-----------------------------------------------------------------------*
        Dim lstSQL            As String
        Dim lstRetorno        As String

        lstSQL = ""
        lstRetorno = ""

        Try
            ' Assigning Nothing does no harm here: VB string concatenation treats Nothing as an
            ' empty string, so the first append yields just the SELECT text.
            lstSQL = Nothing

            lstSQL = lstSQL & " SELECT ID, "
            lstSQL = lstSQL & "        NOME_ELABORADO, "
            lstSQL = lstSQL & "        MATRICULA_ELABORADO, "
            lstSQL = lstSQL & "        CARGO_FUNCAO_ELABORADO, "
            lstSQL = lstSQL & "        DATA_ELABORADO "
            lstSQL = lstSQL & " FROM RODAPE_RELATORIO_MODELO21_TCE_RJ "

            ' On failure the jump skips the assignment below, which leaves lstRetorno empty as the
            ' failure signal.
            If Not glfDados.LoadFromSQL(lstSQL, SULibrary.modSUSQL.glbDataBaseODBC, 0, False) Then
                GoTo Exit_Inicializa
            End If

            lstRetorno = lstSQL

        Catch ex As Exception
            ''*------------------------------------------------- ----------------------*
            ''| Tratamento de Erros                                                   |
            ''*-----------------------------------------------------------------------*
            Err.Raise(Err.Number, "Inicializa", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try

' Reached both after a failed load and after the Try block finishes normally. Exceptions never get
' here, because the Catch re-raises them with source Inicializa.
Exit_Inicializa:
        Inicializa = lstRetorno

    End Function

    ''' <summary>
    ''' Saves the current property values, then records an "Inc" or "Alt" entry through
    ''' supLogAtualizacao with parMenu. Returns True only if the existence query, the write and the
    ''' log all succeed. Any failing step jumps to Exit_Grava with the result still False.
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
            ' Only whether a row exists matters here; the ID value it returns is not read.
            lstSQL = lstSQL & " SELECT TOP 1 ID "
            lstSQL = lstSQL & " FROM RODAPE_RELATORIO_MODELO21_TCE_RJ "

            If Not SULibrary.modSUSQL.supConsultaSQL(lstSQL, 0, SULibrary.modSUSQL.glbDataBaseODBC, lclRec) Then
                GoTo Exit_Grava
            End If
            'Checar se o registro foi inserido
            lblnEOF = lclRec.EOF
            ' The recordset is closed as soon as EOF has been read. From here on, lblnEOF carries
            ' the insert-or-update decision through to the identity fetch and the log text.
            lclRec.Close()

            lstSQL = Nothing

            If lblnEOF Then
                lstSQL = lstSQL & " INSERT INTO RODAPE_RELATORIO_MODELO21_TCE_RJ "
                lstSQL = lstSQL & " (NOME_ELABORADO, "
                lstSQL = lstSQL & "  MATRICULA_ELABORADO, "
                lstSQL = lstSQL & "  CARGO_FUNCAO_ELABORADO, "
                lstSQL = lstSQL & "  DATA_ELABORADO) "
                lstSQL = lstSQL & " VALUES "
                ' Each value passes through fugAjustaCampoSQL with its data type, and the text
                ' that helper returns is placed directly into the statement.
                lstSQL = lstSQL & " ( " & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(CARGO_FUNCAO_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & " , "
                lstSQL = lstSQL & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_ELABORADO, SULibrary.enuContainerDataType.dtDate, False) & " )"
            Else
                ' This UPDATE has no WHERE clause, so it sets these columns on every row of the
                ' table. That fits the single-row handling chosen by the existence check above.
                lstSQL = lstSQL & " UPDATE RODAPE_RELATORIO_MODELO21_TCE_RJ SET "
                lstSQL = lstSQL & " NOME_ELABORADO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(NOME_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " MATRICULA_ELABORADO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(MATRICULA_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " CARGO_FUNCAO_ELABORADO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(CARGO_FUNCAO_ELABORADO, SULibrary.enuContainerDataType.dtString, False) & ", "
                lstSQL = lstSQL & " DATA_ELABORADO = " & [AS].Comum.modXLIB.fugAjustaCampoSQL(DATA_ELABORADO, SULibrary.enuContainerDataType.dtDate, False)

            End If

            ' Runs the INSERT or UPDATE. A False result ends Grava before the ID is refreshed or
            ' anything is logged.
            If Not SULibrary.modSUSQL.supExecutaSQL(lstSQL, 0, Nothing) Then
                GoTo Exit_Grava
            End If

            If lblnEOF Then
                ' Only after an INSERT: the new row's identity is stored as ID. For example,
                ' identity 7 makes ID return 7 and makes the log text below end in "ID = 7".
                lstSQL = " SELECT @@IDENTITY ID "
                glfDados.Fields("ID").AsInteger = CInt(SULibrary.modSUSQL.supValorSQL(lstSQL, 0, SULibrary.modSUSQL.glbDataBaseODBC, "ID", 0))
            End If
            'Log de Atualizacao
            If Not SULibrary.modSULIB.supLogAtualizacao(parMenu, If(lblnEOF, "Inc", "Alt") & " RODAPE_RELATORIO_MODELO21_TCE_RJ - ID = " & CStr(ID)) Then
                GoTo Exit_Grava
            End If

            'tudo ok
            Grava = True

        Catch ex As Exception
            Err.Raise(Err.Number, "Grava", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try

' Exit Function returns whatever Grava holds at this point, which is True only when the Try block
' ran to its end.
Exit_Grava:
        Exit Function

    End Function

End Class
