' Stands in for VBLibrary.DAODatabase (and DAOEnums): a database connection as DAO/ODBC gave it
' to the programs. Here it is a PostgreSQL 15 connection through Npgsql, which stands in for the
' SQL Server the code was written for: every SQL text goes through the T-SQL adaptation of
' SULibrary (modSUSQLAdaptacao) on its way in. Connect gives the connection in ODBC form
' ("ODBC;DSN=...;UID=...;PWD=...;SERVER=...;PORT=...;DATABASE=...;"), DATABASE last, as the
' callers cut it.
Imports Npgsql

Namespace Global.VBLibrary

    Public Class DAODatabase

        Private glfConexao As NpgsqlConnection
        Private glfTransacao As NpgsqlTransaction
        Private ReadOnly glfConnect As String
        Private ReadOnly glfNome As String

        ''' <summary>Seconds a statement may run; 0 waits without limit.</summary>
        Public Property QueryTimeout As Integer = 60

        ''' <summary>Opens the database named by an ODBC connect string (SERVER, PORT, DATABASE, UID, PWD; SCHEMA: its tables read first).</summary>
        Public Sub New(parConnect As String)
            Dim locChaves As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each locParte As String In parConnect.Split(";"c)
                Dim locIgual As Integer = locParte.IndexOf("="c)
                If locIgual > 0 Then locChaves(locParte.Substring(0, locIgual).Trim()) = locParte.Substring(locIgual + 1).Trim()
            Next
            Dim locValor = Function(parChave As String, parPadrao As String) If(locChaves.ContainsKey(parChave) AndAlso locChaves(parChave) <> "", locChaves(parChave), parPadrao)
            Dim locConstrutor As New NpgsqlConnectionStringBuilder()
            locConstrutor.Host = locValor("SERVER", "127.0.0.1")
            locConstrutor.Port = CInt(locValor("PORT", "5432"))
            locConstrutor.Database = locValor("DATABASE", "")
            locConstrutor.Username = locValor("UID", "")
            locConstrutor.Password = locValor("PWD", "")
            If locValor("SCHEMA", "") <> "" Then locConstrutor.SearchPath = locValor("SCHEMA", "") & ", public"
            glfNome = locConstrutor.Database
            glfConnect = "ODBC;DSN=" & locValor("DSN", glfNome) & ";UID=" & locConstrutor.Username & ";PWD=" & locConstrutor.Password &
                         ";SERVER=" & locConstrutor.Host & ";PORT=" & locConstrutor.Port & ";DATABASE=" & glfNome & ";"
            glfConexao = New NpgsqlConnection(locConstrutor.ConnectionString)
            glfConexao.Open()
            ' Dates written as text are read month first, as SQL Server (us_english) reads them.
            ExecutaSimples("SET DateStyle TO ISO, MDY")
        End Sub

        ''' <summary>
        ''' DAO's OpenDatabase: an ODBC connect string ("ODBC;...;DATABASE=...") opens that database;
        ''' an Access file (.MDB) can't be opened here and raises an error, as a missing file would.
        ''' </summary>
        Public Shared Function OpenDatabase(parNome As String, Optional parExclusivo As Object = Nothing, Optional parSomenteLeitura As Object = Nothing, Optional parConnect As Object = Nothing) As DAODatabase
            Dim locConnect As String = If(parConnect Is Nothing OrElse TypeOf parConnect Is DBNull, "", CStr(parConnect))
            If locConnect.StartsWith("ODBC", StringComparison.OrdinalIgnoreCase) Then Return New DAODatabase(locConnect)
            Throw New IO.FileNotFoundException("Banco de dados Access não disponível: " & parNome, parNome)
        End Function

        Public ReadOnly Property Connect As String
            Get
                Return glfConnect
            End Get
        End Property

        ''' <summary>The table definitions (DAO TableDefs): read from the database when asked, nothing is kept to refresh.</summary>
        Public ReadOnly Property TableDefs As New DAOTableDefs()

        Public ReadOnly Property Name As String
            Get
                Return glfNome
            End Get
        End Property

        Public Sub Close()
            If glfTransacao IsNot Nothing Then
                glfTransacao.Rollback()
                glfTransacao = Nothing
            End If
            If glfConexao IsNot Nothing Then glfConexao.Close()
            glfConexao = Nothing
        End Sub

        ''' <summary>Runs a statement that returns no rows (options as DAO's, not needed here).</summary>
        Public Sub Execute(parSQL As String, Optional parOpcoes As Object = Nothing)
            Executa(parSQL, Nothing, False)
        End Sub

        ''' <summary>Runs a query and returns its rows (type/options/lock as DAO's; every recordset is read whole).</summary>
        Public Function OpenRecordset(parSQL As String, Optional parTipo As Object = Nothing, Optional parOpcoes As Object = Nothing, Optional parLock As Object = Nothing) As DAORecordset
            Dim locRecordset As DAORecordset = Nothing
            Executa(parSQL, Nothing, True, locRecordset)
            Return If(locRecordset, New DAORecordset())
        End Function

        ' ---- used by SULibrary.modSUSQL ----

        Friend Sub IniciaTransacao()
            If glfTransacao Is Nothing Then glfTransacao = Conexao.BeginTransaction()
        End Sub

        Friend Sub ConfirmaTransacao()
            If glfTransacao IsNot Nothing Then glfTransacao.Commit()
            glfTransacao = Nothing
        End Sub

        Friend Sub DesfazTransacao()
            If glfTransacao IsNot Nothing Then glfTransacao.Rollback()
            glfTransacao = Nothing
        End Sub

        ''' <summary>
        ''' Runs SQL (adapted from T-SQL unless parAdaptar is False) with optional parameters. When
        ''' the SQL yields rows, the first result that has columns comes back in parRecordset.
        ''' Returns the rows affected. Inside a transaction a failing statement is undone alone
        ''' (savepoint), as SQL Server leaves the transaction open after a statement error.
        ''' </summary>
        Friend Function Executa(parSQL As String, parParametros As IDictionary(Of String, Object), parQuerLinhas As Boolean,
                                Optional ByRef parRecordset As DAORecordset = Nothing, Optional parAdaptar As Boolean = True) As Integer
            Dim locSQL As String = If(parAdaptar, Global.SULibrary.modSUSQLAdaptacao.supAdaptaSQL(parSQL), parSQL)
            If glfTransacao IsNot Nothing Then ExecutaSimples("SAVEPOINT sulib_comando")
            Try
                Dim locAfetadas As Integer
                Using locComando As New NpgsqlCommand(locSQL, Conexao, glfTransacao)
                    locComando.CommandTimeout = QueryTimeout
                    If parParametros IsNot Nothing Then
                        For Each locParametro In parParametros
                            locComando.Parameters.AddWithValue(locParametro.Key, If(locParametro.Value, DBNull.Value))
                        Next
                    End If
                    Using locLeitor As NpgsqlDataReader = locComando.ExecuteReader()
                        Do
                            If locLeitor.FieldCount > 0 AndAlso parRecordset Is Nothing AndAlso parQuerLinhas Then
                                Dim locNomes As New List(Of String)
                                For i As Integer = 0 To locLeitor.FieldCount - 1
                                    locNomes.Add(locLeitor.GetName(i))
                                Next
                                Dim locLinhas As New List(Of Object())
                                While locLeitor.Read()
                                    Dim locLinha(locLeitor.FieldCount - 1) As Object
                                    For i As Integer = 0 To locLeitor.FieldCount - 1
                                        locLinha(i) = LeValor(locLeitor, i)
                                    Next
                                    locLinhas.Add(locLinha)
                                End While
                                parRecordset = New DAORecordset(locNomes, locLinhas)
                            End If
                        Loop While locLeitor.NextResult()
                        locAfetadas = locLeitor.RecordsAffected
                    End Using
                End Using
                If glfTransacao IsNot Nothing Then ExecutaSimples("RELEASE SAVEPOINT sulib_comando")
                Return locAfetadas
            Catch
                If glfTransacao IsNot Nothing AndAlso glfConexao IsNot Nothing Then ExecutaSimples("ROLLBACK TO SAVEPOINT sulib_comando")
                Throw
            End Try
        End Function

        Private ReadOnly Property Conexao As NpgsqlConnection
            Get
                If glfConexao Is Nothing Then Throw New InvalidOperationException("A conexão com o banco de dados está fechada.")
                Return glfConexao
            End Get
        End Property

        Private Sub ExecutaSimples(parSQL As String)
            Using locComando As New NpgsqlCommand(parSQL, Conexao, glfTransacao)
                locComando.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>A column value as SQL Server/ODBC handed it: NULL as DBNull, time of day as a Date.</summary>
        Private Shared Function LeValor(parLeitor As NpgsqlDataReader, parIndice As Integer) As Object
            If parLeitor.IsDBNull(parIndice) Then Return DBNull.Value
            Dim locValor As Object = parLeitor.GetValue(parIndice)
            If TypeOf locValor Is TimeSpan Then Return New Date(1899, 12, 30).Add(DirectCast(locValor, TimeSpan))
            If TypeOf locValor Is Char Then Return CStr(locValor)
            Return locValor
        End Function

    End Class

    ''' <summary>DAO's TableDefs collection: Refresh re-reads the table definitions, which are not kept here.</summary>
    Public Class DAOTableDefs
        Public Sub Refresh()
        End Sub
    End Class

    ''' <summary>DAO's engine: compacting an Access file, which there is none of here.</summary>
    Public Class DAODBEngine
        Public Sub CompactDatabase(parOrigem As String, parDestino As String, Optional parLocale As Object = Nothing, Optional parOpcoes As Object = Nothing, Optional parSenha As Object = Nothing)
            Throw New IO.FileNotFoundException("Banco de dados Access não disponível: " & parOrigem, parOrigem)
        End Sub
    End Class

    ''' <summary>DAO's workspace: other databases are opened through it.</summary>
    Public Class DAOWorkspace
        Public Function OpenDatabase(parNome As String, Optional parExclusivo As Object = Nothing, Optional parSomenteLeitura As Object = Nothing, Optional parConnect As Object = Nothing) As DAODatabase
            Return DAODatabase.OpenDatabase(parNome, parExclusivo, parSomenteLeitura, parConnect)
        End Function
    End Class

    ''' <summary>DAO's enumerations, as the callers of OpenRecordset name them.</summary>
    Public Class DAOEnums
        Public Enum RecordsetTypeEnum
            dbOpenSnapshot = 4
        End Enum
    End Class

End Namespace
