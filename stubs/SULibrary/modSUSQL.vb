' Stands in for SULibrary.modSUSQL, the data layer of the programs: it opens the database the
' INI names (supAbreBancoDadosODBC), runs the programs' SQL (supCreateRecordset, supConsultaSQL,
' supExecutaSQL, supValorSQL), keeps the transaction (supBeginTrans/supCommitTrans/supRollback) and
' formats values for SQL text. SQL Server is not here: PostgreSQL 15 stands in for it through
' Npgsql (VBLibrary.DAODatabase), and every SQL text is adapted from T-SQL on its way
' (modSUSQLAdaptacao). glbPlataforma stays 2 (SQL Server).
Imports System.Globalization
Imports VBLibrary

Namespace Global.SULibrary

    Public Module modSUSQL

        ''' <summary>The program's database connection (ODBC in the original).</summary>
        Public glbDataBaseODBC As DAODatabase

        ''' <summary>1 = Access, 2 = SQL Server, 3 = Oracle. Always 2 here.</summary>
        Public glbPlataforma As Integer = 2

        ''' <summary>Rows of the last supCreateRecordset called without a recordset of its own.</summary>
        Public glbSnapShot As DAORecordset

        ''' <summary>Connect string handed to the lookup windows (supConsultaTabela2).</summary>
        Public glbConnect As String = ""

        ''' <summary>DAO workspace of the original, through which other databases are opened (OpenDatabase).</summary>
        Public glbWorkSpace As New DAOWorkspace()

        ''' <summary>True while a transaction opened by supBeginTrans is open.</summary>
        Public glbInTransacao As Boolean

        ''' <summary>Kinds of supCreateRecordset (TipoRecordset values) as the parameter screens name them.</summary>
        Public Const TPR_SNAPSHOT As Integer = TipoRecordset.Snapshot
        Public Const TPR_INSERT As Integer = TipoRecordset.Execute

        ''' <summary>
        ''' Opens the database named in section parSecao (SERVER, PORT, DATABASE, UID, PWD) of the
        ''' INI file parArquivoINI (a name beside the program, or a full path; found whatever the
        ''' case of its name). Without parDatabase the connection becomes glbDataBaseODBC. A failure
        ''' is shown and gives False.
        ''' </summary>
        Public Function supAbreBancoDadosODBC(parArquivoINI As String, parSecao As String) As Boolean
            Return supAbreBancoDadosODBC(parArquivoINI, parSecao, glbDataBaseODBC)
        End Function

        Public Function supAbreBancoDadosODBC(parArquivoINI As String, parSecao As String, ByRef parDatabase As DAODatabase) As Boolean
            Try
                Dim locArquivo As String = parArquivoINI
                If Not IO.Path.IsPathRooted(supCaminhoLocal(locArquivo)) Then
                    locArquivo = IO.Path.Combine(supCaminhoAplicacao(), locArquivo)
                End If
                locArquivo = supLocalizaArquivo(locArquivo)
                If Not IO.File.Exists(locArquivo) Then
                    supSMsgBox("Arquivo de configuração não encontrado: " & parArquivoINI, vbCritical)
                    Return False
                End If
                Dim locConnect As String = "ODBC"
                For Each locChave As String In {"DSN", "SERVER", "PORT", "DATABASE", "UID", "PWD", "SCHEMA"}
                    locConnect &= ";" & locChave & "=" & supLeINI(locArquivo, parSecao, locChave)
                Next
                ' A second database of the server (CMVELHO.INI: SCHEMA, no DATABASE) is a schema of the program's.
                If supLeINI(locArquivo, parSecao, "DATABASE") = "" AndAlso glbDataBaseODBC IsNot Nothing Then locConnect &= ";DATABASE=" & glbDataBaseODBC.Name
                parDatabase = New DAODatabase(locConnect)
                glbPlataforma = 2
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível conectar ao banco de dados." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs parSQL on the database (parDatabaseODBC; parDatabase on platform 1). Rows come back in
        ''' glbSnapShot. A statement without rows just runs. An error is shown here and gives False.
        ''' </summary>
        Public Function supCreateRecordset(parSQL As String, Optional parOpcoes As Integer = 0, Optional parDatabase As DAODatabase = Nothing,
                                           Optional parDatabaseODBC As DAODatabase = Nothing, Optional parTipo As TipoRecordset = TipoRecordset.Snapshot,
                                           Optional parPlataforma As Integer = 2) As Boolean
            Dim locRecordset As DAORecordset = Nothing
            If Not ExecutaComMensagem(parSQL, If(parPlataforma = 1, parDatabase, parDatabaseODBC), locRecordset) Then Return False
            If locRecordset IsNot Nothing Then glbSnapShot = locRecordset
            Return True
        End Function

        ''' <summary>As above, with the rows in parRecordset (an empty recordset for a statement without rows).</summary>
        Public Function supCreateRecordset(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase,
                                           parDatabaseODBC As DAODatabase, parTipo As TipoRecordset,
                                           parPlataforma As Integer, ByRef parRecordset As DAORecordset) As Boolean
            Dim locRecordset As DAORecordset = Nothing
            If Not ExecutaComMensagem(parSQL, If(parPlataforma = 1, parDatabase, parDatabaseODBC), locRecordset) Then Return False
            parRecordset = If(locRecordset, New DAORecordset())
            Return True
        End Function

        ''' <summary>Runs a query into parRecordset; an error is shown and gives False.</summary>
        Public Function supConsultaSQL(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase, ByRef parRecordset As DAORecordset) As Boolean
            Dim locRecordset As DAORecordset = Nothing
            If Not ExecutaComMensagem(parSQL, parDatabase, locRecordset) Then Return False
            parRecordset = If(locRecordset, New DAORecordset())
            Return True
        End Function

        ''' <summary>Runs a statement (parDatabase Nothing: the program's database); an error is shown and gives False.</summary>
        Public Function supExecutaSQL(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase) As Boolean
            Return ExecutaComMensagem(parSQL, parDatabase, Nothing)
        End Function

        ''' <summary>The value of column parCampo in the first row of parSQL; parPadrao when there is no row or it is NULL.</summary>
        Public Function supValorSQL(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase, parCampo As String, parPadrao As Object) As Object
            Dim locRecordset As DAORecordset = Nothing
            If Not ExecutaComMensagem(parSQL, parDatabase, locRecordset) Then Return parPadrao
            If locRecordset Is Nothing OrElse locRecordset.EOF Then Return parPadrao
            Dim locValor As Object = locRecordset(parCampo).Value
            Return If(locValor Is Nothing OrElse TypeOf locValor Is DBNull, parPadrao, locValor)
        End Function

        ''' <summary>
        ''' Runs a query written with parameters @p0, @p1 ... (parValores in that order) on the
        ''' program's database, inside the open transaction; the rows come back in parRecordset.
        ''' An error is shown and gives False.
        ''' </summary>
        Public Function supCreateRecordsetParametros(parSQL As String, ByRef parRecordset As DAORecordset, ParamArray parValores() As Object) As Boolean
            Try
                Dim locRecordset As DAORecordset = Nothing
                BancoOuPadrao(Nothing).Executa(parSQL, Parametros(parValores), True, locRecordset)
                parRecordset = If(locRecordset, New DAORecordset())
                Return True
            Catch ex As Exception
                supSMsgBox("Erro ao acessar o banco de dados:" & vbCrLf & ex.Message & vbCrLf & vbCrLf & parSQL, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>Runs a statement written with parameters @p0, @p1 ...; returns the rows it changed. An error is raised to the caller.</summary>
        Public Function supExecutaParametros(parSQL As String, ParamArray parValores() As Object) As Integer
            Return BancoOuPadrao(Nothing).Executa(parSQL, Parametros(parValores), False)
        End Function

        Private Function Parametros(parValores() As Object) As Dictionary(Of String, Object)
            Dim locParametros As New Dictionary(Of String, Object)
            For i As Integer = 0 To If(parValores Is Nothing, -1, parValores.Length - 1)
                locParametros.Add("p" & i, parValores(i))
            Next
            Return locParametros
        End Function

        ''' <summary>
        ''' Takes the named multi-user lock (e.g. "CTRLMULTIUSUARIO" plus a warehouse code) for the
        ''' open transaction: another program asking for the same name waits until this transaction
        ''' ends. An error is shown and gives False.
        ''' </summary>
        Public Function supBloqueiaTabela(parDatabase As DAODatabase, parNome As String, Optional parPlataforma As Integer = 2) As Boolean
            Try
                BancoOuPadrao(parDatabase).Executa("SELECT pg_advisory_xact_lock(hashtext(@nome))", New Dictionary(Of String, Object) From {{"nome", UCase(If(parNome, ""))}}, False, Nothing, False)
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível bloquear " & parNome & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>The rows of parSQL as objects of T: each column goes to the property (or field) of T of its name, whatever the case.</summary>
        Public Function supEnumeraSQL(Of T As New)(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase) As IEnumerable(Of T)
            Dim locRecordset As DAORecordset = Nothing
            Dim locLista As New List(Of T)
            If Not ExecutaComMensagem(parSQL, parDatabase, locRecordset) OrElse locRecordset Is Nothing Then Return locLista
            Dim locTipo As Type = GetType(T)
            Const locFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase
            Do Until locRecordset.EOF
                Dim locItem As New T()
                For i As Integer = 0 To locRecordset.Fields.Count - 1
                    Dim locCampo As DAOField = locRecordset.Fields(i)
                    Dim locValor As Object = locCampo.Value
                    If TypeOf locValor Is DBNull Then locValor = Nothing
                    Dim locPropriedade As Reflection.PropertyInfo = locTipo.GetProperty(locCampo.Name, locFlags)
                    If locPropriedade IsNot Nothing AndAlso locPropriedade.CanWrite Then
                        locPropriedade.SetValue(locItem, Converte(locValor, locPropriedade.PropertyType), Nothing)
                    Else
                        Dim locMembro As Reflection.FieldInfo = locTipo.GetField(locCampo.Name, locFlags)
                        If locMembro IsNot Nothing Then locMembro.SetValue(locItem, Converte(locValor, locMembro.FieldType))
                    End If
                Next
                locLista.Add(locItem)
                locRecordset.MoveNext()
            Loop
            Return locLista
        End Function

        Private Function Converte(parValor As Object, parTipo As Type) As Object
            If parValor Is Nothing Then Return If(parTipo.IsValueType, Activator.CreateInstance(parTipo), Nothing)
            Dim locTipo As Type = If(Nullable.GetUnderlyingType(parTipo), parTipo)
            If locTipo.IsEnum Then Return [Enum].ToObject(locTipo, parValor)
            If locTipo Is GetType(Object) Then Return parValor
            Return Convert.ChangeType(parValor, locTipo, CultureInfo.InvariantCulture)
        End Function

        Public Sub supBeginTrans()
            BancoOuPadrao(Nothing).IniciaTransacao()
            glbInTransacao = True
        End Sub

        Public Sub supCommitTrans()
            If glbDataBaseODBC IsNot Nothing Then glbDataBaseODBC.ConfirmaTransacao()
            glbInTransacao = False
        End Sub

        Public Sub supRollback()
            If glbDataBaseODBC IsNot Nothing Then glbDataBaseODBC.DesfazTransacao()
            glbInTransacao = False
        End Sub

        ''' <summary>A date (or date text) as a SQL literal: 'yyyy-mm-dd' ('yyyy-mm-dd hh:mm:ss' with a time of day).</summary>
        Public Function supRetornaDataSQL(parData As Object) As String
            Dim locData As Date = CDate(parData)
            If locData.TimeOfDay = TimeSpan.Zero Then Return "'" & locData.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
            Return "'" & locData.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>A number (or number text written with the user's separators) with a point as decimal separator and no grouping, for SQL.</summary>
        Public Function supConverteNumeroFormatoAmericano(parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return "0"
            If TypeOf parValor Is String Then
                Dim locTexto As String = Trim(CStr(parValor))
                If locTexto = "" Then Return "0"
                Dim locNumero As Decimal
                If Decimal.TryParse(locTexto, NumberStyles.Any, CultureInfo.CurrentCulture, locNumero) Then
                    Return locNumero.ToString(CultureInfo.InvariantCulture)
                End If
                Return locTexto.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "").Replace(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
            End If
            Return Convert.ToDecimal(parValor, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        End Function

        ' ---------------------------------------------------------------- inner

        Private Function BancoOuPadrao(parDatabase As DAODatabase) As DAODatabase
            If parDatabase IsNot Nothing Then Return parDatabase
            If glbDataBaseODBC Is Nothing Then Throw New InvalidOperationException("O banco de dados não foi aberto.")
            Return glbDataBaseODBC
        End Function

        Private Function ExecutaComMensagem(parSQL As String, parDatabase As DAODatabase, ByRef parRecordset As DAORecordset) As Boolean
            Try
                BancoOuPadrao(parDatabase).Executa(parSQL, Nothing, True, parRecordset)
                Return True
            Catch ex As Exception
                supSMsgBox("Erro ao acessar o banco de dados:" & vbCrLf & ex.Message & vbCrLf & vbCrLf & parSQL, vbCritical)
                Return False
            End Try
        End Function

    End Module

End Namespace
