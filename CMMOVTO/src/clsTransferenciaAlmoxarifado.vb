' Wraps one row of the TRANSFERENCIA_ALMOXARIFADO table in a container and exposes its columns as
' typed properties. Inicializa loads a row by ID into the container. Grava checks whether that ID
' exists to choose between INSERT and UPDATE, and after an insert it reads the generated identity
' back into ID. Exclui deletes the loaded row. Grava and Exclui each finish by writing an audit
' line through supLogAtualizacao that names the origin and destination storerooms. Every property
' reads and writes fields of glfDados, so the values reflect whatever Inicializa loaded or the
' caller has assigned.
Imports [AS].Comum
Imports SULibrary
Imports VBLibrary

Friend Class clsTransferenciaAlmoxarifado

    ''' <summary>
    ''' Holds the single loaded record; EOF, every property and Exclui all work through this
    ''' container.
    ''' </summary>
    Private glfDados As New clsContainer

    ''' <summary>
    ''' True when the container has no current record, for example after Inicializa matched no row;
    ''' Exclui checks it and skips the delete in that case.
    ''' </summary>
    Public ReadOnly Property EOF() As Boolean
        Get

            Return glfDados.EOF

        End Get
    End Property

    Public Property ID() As Integer
        Get

            Return glfDados.FieldByName("ID").AsInteger

        End Get
        Set(ByVal pValue As Integer)

            glfDados.FieldByName("ID").AsInteger = pValue

        End Set
    End Property

    Public Property DS_OBSERVACAO_TRANSFERENCIA() As String
        Get

            Return glfDados.FieldByName("DS_OBSERVACAO_TRANSFERENCIA").AsString

        End Get
        Set(ByVal pValue As String)

            glfDados.FieldByName("DS_OBSERVACAO_TRANSFERENCIA").AsString = pValue

        End Set
    End Property

    Public Property CODIGO_ALMOXARIFADO_ORIGEM() As Integer
        Get

            Return glfDados.FieldByName("CODIGO_ALMOXARIFADO_ORIGEM").AsInteger

        End Get
        Set(ByVal pValue As Integer)

            glfDados.FieldByName("CODIGO_ALMOXARIFADO_ORIGEM").AsInteger = pValue

        End Set
    End Property

    Public Property CODIGO_ALMOXARIFADO_DESTINO() As Integer
        Get

            Return glfDados.FieldByName("CODIGO_ALMOXARIFADO_DESTINO").AsInteger

        End Get
        Set(ByVal pValue As Integer)

            glfDados.FieldByName("CODIGO_ALMOXARIFADO_DESTINO").AsInteger = pValue

        End Set
    End Property

    Public Property NUMERO_DOCUMENTO() As String
        Get

            Return glfDados.FieldByName("NUMERO_DOCUMENTO").AsString

        End Get
        Set(ByVal pValue As String)

            glfDados.FieldByName("NUMERO_DOCUMENTO").AsString = pValue

        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the query loaded at least one row; a failed LoadFromSQL and an ID
    ''' with no match both return False. parID is an Integer, so it is concatenated directly into
    ''' the WHERE clause.
    ''' </summary>
    Public Function Inicializa(ByVal parID As Integer) As Boolean

        Dim wstrSQL As String

        Inicializa = False

        Try

            wstrSQL = vbNullString
            wstrSQL = wstrSQL & "SELECT ID"
            wstrSQL = wstrSQL & "     , CODIGO_ALMOXARIFADO_ORIGEM "
            wstrSQL = wstrSQL & "     , CODIGO_ALMOXARIFADO_DESTINO"
            wstrSQL = wstrSQL & "     , NUMERO_DOCUMENTO"
            wstrSQL = wstrSQL & "     , DS_OBSERVACAO_TRANSFERENCIA"
            wstrSQL = wstrSQL & "  FROM TRANSFERENCIA_ALMOXARIFADO"
            wstrSQL = wstrSQL & " WHERE ID = " & parID
            If Not glfDados.LoadFromSQL(wstrSQL, glbDataBaseODBC, 0, False) Then Exit Function

            Return (glfDados.Count > 0)

        Catch ex As Exception

            ' Re-raises the error with "Inicializa" as its source, so callers see which method
            ' failed.
            Call Err.Raise(Err.Number, "Inicializa", Err.Description, Err.HelpFile, Err.HelpContext)

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Saves the current property values and returns True only when the SQL, the identity read-back
    ''' on insert and the log all succeed; it returns False at the first step that fails.
    ''' </summary>
    Public Function Grava(ByVal parMenu) As Boolean
        Dim wstrSQL As String
        Dim wrecRecordset As DAORecordset
        Dim wblnInclusao As Boolean
        Dim wstrLog As String

        Grava = False
        Try

            wstrSQL = vbNullString
            wstrSQL = wstrSQL & "SELECT TOP 1 1"
            wstrSQL = wstrSQL & "  FROM TRANSFERENCIA_ALMOXARIFADO"
            wstrSQL = wstrSQL & " WHERE ID = " & ID
            ' SELECT TOP 1 1 returns a row only if the ID already exists. For example, if ID holds
            ' 57 and no row has ID 57, the recordset is at EOF, wblnInclusao becomes True and an
            ' INSERT runs.
            If Not supConsultaSQL(wstrSQL, 0, glbDataBaseODBC, wrecRecordset) Then Exit Function

            wblnInclusao = wrecRecordset.EOF

            wrecRecordset.Close()

            wstrSQL = vbNullString
            If wblnInclusao Then
                ' ID is left out of the column list because the database supplies it; it is read
                ' back further down.
                wstrSQL = wstrSQL & "INSERT INTO TRANSFERENCIA_ALMOXARIFADO"
                wstrSQL = wstrSQL & "       ("
                wstrSQL = wstrSQL & "       CODIGO_ALMOXARIFADO_ORIGEM"
                wstrSQL = wstrSQL & "     , CODIGO_ALMOXARIFADO_DESTINO"
                wstrSQL = wstrSQL & "     , NUMERO_DOCUMENTO"
                wstrSQL = wstrSQL & "     , DS_OBSERVACAO_TRANSFERENCIA"
                wstrSQL = wstrSQL & "       ) VALUES ("
                wstrSQL = wstrSQL & "      " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(CODIGO_ALMOXARIFADO_ORIGEM), enuContainerDataType.ctnDataTypeINT, False)
                wstrSQL = wstrSQL & "     , " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(CODIGO_ALMOXARIFADO_DESTINO), enuContainerDataType.ctnDataTypeINT, False)
                wstrSQL = wstrSQL & "     , " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(NUMERO_DOCUMENTO), enuContainerDataType.ctnDataTypeString, True)
                wstrSQL = wstrSQL & "     , " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(DS_OBSERVACAO_TRANSFERENCIA), enuContainerDataType.ctnDataTypeString, True)
                wstrSQL = wstrSQL & "       )"
            Else
                ' Rewrites all four data columns of the existing row, keyed on the current ID.
                wstrSQL = wstrSQL & "UPDATE TRANSFERENCIA_ALMOXARIFADO"
                wstrSQL = wstrSQL & "   SET CODIGO_ALMOXARIFADO_ORIGEM = " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(CODIGO_ALMOXARIFADO_ORIGEM), enuContainerDataType.ctnDataTypeINT, False)
                wstrSQL = wstrSQL & "     , CODIGO_ALMOXARIFADO_DESTINO = " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(CODIGO_ALMOXARIFADO_DESTINO), enuContainerDataType.ctnDataTypeINT, False)
                wstrSQL = wstrSQL & "     , NUMERO_DOCUMENTO = " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(NUMERO_DOCUMENTO), enuContainerDataType.ctnDataTypeString, True)
                wstrSQL = wstrSQL & "     , DS_OBSERVACAO_TRANSFERENCIA = " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(DS_OBSERVACAO_TRANSFERENCIA), enuContainerDataType.ctnDataTypeString, True)
                wstrSQL = wstrSQL & " WHERE ID = " & ID
            End If

            If Not supExecutaSQL(wstrSQL, 0, Nothing) Then Exit Function

            If wblnInclusao Then

                ' Runs right after the INSERT so that ID holds the new key. The log line below
                ' then shows it, and a later Grava finds the row and takes the UPDATE path.
                If Not supCreateRecordset("select @@IDENTITY ID", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trForwardOnly, glbPlataforma, wrecRecordset) Then Exit Function
                ID = wrecRecordset("ID").Value
                wrecRecordset.Close()

            End If

            wstrLog = vbNullString
            ' The log begins with "Inc" for an insert and "Alt" for an update. Each storeroom code
            ' is followed by its description from funProcuraDsAlmoxarifado, e.g. "Alt
            ' TRANSFERENCIA_ALMOXARIFADO - ID = 57, CODIGO_ALMOXARIFADO_ORIGEM = 3 - " plus that
            ' description.
            wstrLog = wstrLog & If(wblnInclusao, "Inc", "Alt") & " TRANSFERENCIA_ALMOXARIFADO"
            wstrLog = wstrLog & " - ID = " & ID
            wstrLog = wstrLog & ", CODIGO_ALMOXARIFADO_ORIGEM = " & CODIGO_ALMOXARIFADO_ORIGEM & " - " & funProcuraDsAlmoxarifado(CODIGO_ALMOXARIFADO_ORIGEM)
            wstrLog = wstrLog & ", CODIGO_ALMOXARIFADO_DESTINO = " & CODIGO_ALMOXARIFADO_DESTINO & " - " & funProcuraDsAlmoxarifado(CODIGO_ALMOXARIFADO_DESTINO)

            If Not supLogAtualizacao(parMenu, wstrLog) Then Exit Function

            Grava = True

        Catch ex As Exception

            Call Err.Raise(Err.Number, "Grava", Err.Description, Err.HelpFile, Err.HelpContext)

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Deletes the database row for the current ID. Returns False without touching anything when no
    ''' record is loaded.
    ''' </summary>
    Public Function Exclui(ByVal parMenu) As Boolean

        Dim wstrSQL As String
        Dim wstrLog As String

        Exclui = False
        Try

            If EOF Then Exit Function

            wstrSQL = vbNullString
            wstrSQL = wstrSQL & "DELETE TRANSFERENCIA_ALMOXARIFADO"
            wstrSQL = wstrSQL & " WHERE ID = " & ID

            If Not supExecutaSQL(wstrSQL, 0, Nothing) Then Exit Function

            ' The log is built before glfDados.Delete() so the properties still read the values of
            ' the row being removed.
            wstrLog = vbNullString
            wstrLog = wstrLog & "Exc TRANSFERENCIA_ALMOXARIFADO"
            wstrLog = wstrLog & " - ID = " & ID
            wstrLog = wstrLog & ", CODIGO_ALMOXARIFADO_ORIGEM = " & CODIGO_ALMOXARIFADO_ORIGEM & " - " & funProcuraDsAlmoxarifado(CODIGO_ALMOXARIFADO_ORIGEM)
            wstrLog = wstrLog & ", CODIGO_ALMOXARIFADO_DESTINO = " & CODIGO_ALMOXARIFADO_DESTINO & " - " & funProcuraDsAlmoxarifado(CODIGO_ALMOXARIFADO_DESTINO)

            ' Removes the record from the container too, so that the in-memory data matches the
            ' database after the DELETE.
            glfDados.Delete()

            If Not supLogAtualizacao(parMenu, wstrLog) Then Exit Function

            Exclui = True

        Catch ex As Exception

            ' Re-raises the error with "Exclui" as its source, in the same way as Inicializa and
            ' Grava.
            Call Err.Raise(Err.Number, "Exclui", Err.Description, Err.HelpFile, Err.HelpContext)

        End Try

        Exit Function

    End Function

End Class
