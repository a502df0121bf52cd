' Stands in for SULibrary.clsQuery: a query object the code builds line by line (Append, with
' String.Format arguments), then runs: Open reads its rows (Field, HasRecords, Iterate over every
' row), Execute runs it as a statement. Runs on the program's database (or the one given) through
' the data layer (T-SQL adapted for PostgreSQL); an error is raised to the caller.
Imports VBLibrary

Namespace Global.SULibrary

    Public Class clsQuery
        Implements IDisposable

        Private ReadOnly glfTexto As New Text.StringBuilder()
        Private ReadOnly glfDatabase As DAODatabase
        Private glfRecordset As DAORecordset

        Public Sub New()
        End Sub

        Public Sub New(parSQL As String, parDatabase As DAODatabase)
            If Not String.IsNullOrEmpty(parSQL) Then glfTexto.Append(parSQL)
            glfDatabase = parDatabase
        End Sub

        ''' <summary>True: Append takes its text as it is ({ and } are not placeholders).</summary>
        Private glfSemFormato As Boolean

        ''' <summary>A query on the program's database whose text is taken as it is (the caller formats it).</summary>
        Public Shared Function NewRaw(parSQL As String) As clsQuery
            Return New clsQuery(parSQL, Nothing) With {.glfSemFormato = True}
        End Function

        ''' <summary>Adds a line to the SQL (with {0}, {1} ... filled from parArgumentos).</summary>
        Public Sub Append(parSQL As String, ParamArray parArgumentos() As Object)
            If glfTexto.Length > 0 Then glfTexto.AppendLine()
            glfTexto.Append(If(glfSemFormato OrElse parArgumentos Is Nothing OrElse parArgumentos.Length = 0, parSQL, String.Format(parSQL, parArgumentos)))
        End Sub

        ''' <summary>Reads the rows of the query (of parSQL when given); the first row becomes current.</summary>
        Public Sub Open(Optional parSQL As String = "", Optional parOpcoes As Integer = -1)
            Dim locRecordset As DAORecordset = Nothing
            Banco().Executa(TextoSQL(parSQL), Nothing, True, locRecordset)
            glfRecordset = If(locRecordset, New DAORecordset())
        End Sub

        ''' <summary>Runs the query (parSQL when given) as a statement; returns the rows it changed.</summary>
        Public Function Execute(Optional parSQL As String = "") As Integer
            Return Banco().Executa(TextoSQL(parSQL), Nothing, False)
        End Function

        Public ReadOnly Property HasRecords As Boolean
            Get
                Return glfRecordset IsNot Nothing AndAlso glfRecordset.RecordCount > 0
            End Get
        End Property

        ''' <summary>Runs parAcao once for every row read, that row being current.</summary>
        Public Sub Iterate(parAcao As Action)
            If glfRecordset Is Nothing Then Exit Sub
            glfRecordset.MoveFirst()
            Do Until glfRecordset.EOF
                parAcao()
                glfRecordset.MoveNext()
            Loop
        End Sub

        Public Function Field(parNome As String) As clsQueryField
            If glfRecordset Is Nothing Then Throw New InvalidOperationException("A consulta não foi aberta.")
            Return New clsQueryField(glfRecordset(parNome).Value)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            glfRecordset = Nothing
        End Sub

        Private Function TextoSQL(parSQL As String) As String
            Return If(String.IsNullOrEmpty(parSQL), glfTexto.ToString(), parSQL)
        End Function

        Private Function Banco() As DAODatabase
            Dim locBanco As DAODatabase = If(glfDatabase, glbDataBaseODBC)
            If locBanco Is Nothing Then Throw New InvalidOperationException("O banco de dados não foi aberto.")
            Return locBanco
        End Function

    End Class

    ''' <summary>A column of the current row of a clsQuery; NULL reads as 0, "", False or no date.</summary>
    Public Class clsQueryField

        Private ReadOnly glfValor As Object

        Friend Sub New(parValor As Object)
            glfValor = parValor
        End Sub

        Private ReadOnly Property Nulo As Boolean
            Get
                Return glfValor Is Nothing OrElse TypeOf glfValor Is DBNull
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return glfValor
            End Get
        End Property

        Public ReadOnly Property AsString As String
            Get
                Return If(Nulo, "", CStr(glfValor))
            End Get
        End Property

        Public ReadOnly Property AsShort As Short
            Get
                Return If(Nulo, 0S, CShort(glfValor))
            End Get
        End Property

        Public ReadOnly Property AsInteger As Integer
            Get
                Return If(Nulo, 0, CInt(glfValor))
            End Get
        End Property

        Public ReadOnly Property AsDecimal As Decimal
            Get
                Return If(Nulo, 0D, CDec(glfValor))
            End Get
        End Property

        Public ReadOnly Property AsDate As Date
            Get
                Return If(Nulo, Nothing, CDate(glfValor))
            End Get
        End Property

        Public ReadOnly Property AsBoolean As Boolean
            Get
                Return Not Nulo AndAlso CBool(glfValor)
            End Get
        End Property

    End Class

End Namespace
