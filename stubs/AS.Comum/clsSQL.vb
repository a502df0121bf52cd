' Stands in for AS.Comum.clsSQL of the maker's shared library: SQL literals of values (text,
' number, date) and short ways to run a query or a statement on the program's database
' (SULibrary.modSUSQL.glbDataBaseODBC, through the data layer's T-SQL adaptation).
Imports System.Globalization
Imports SULibrary
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public NotInheritable Class clsSQL

        Private Sub New()
        End Sub

        ''' <summary>parTexto as a SQL text literal (quotes doubled); with parVazioNulo an empty text is NULL.</summary>
        Public Shared Function StringToSQL(ByVal parTexto As Object, Optional ByVal parVazioNulo As Boolean = True) As String
            Dim locTexto As String = If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", CStr(parTexto))
            If parVazioNulo AndAlso locTexto = "" Then Return "NULL"
            Return "'" & locTexto.Replace("'", "''") & "'"
        End Function

        ''' <summary>A number as a SQL literal (point as decimal separator).</summary>
        Public Shared Function ValorToSQL(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return "NULL"
            Return Convert.ToDecimal(parValor, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A date as a SQL literal 'yyyy-mm-dd'.</summary>
        Public Shared Function DataToSQL(ByVal parData As Object) As String
            If parData Is Nothing OrElse TypeOf parData Is DBNull OrElse Not IsDate(parData) Then Return "NULL"
            Return "'" & CDate(parData).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>A date and time as a SQL literal 'yyyy-mm-dd hh:mm:ss'.</summary>
        Public Shared Function DataHoraToSQL(ByVal parData As Object) As String
            If parData Is Nothing OrElse TypeOf parData Is DBNull OrElse Not IsDate(parData) Then Return "NULL"
            Return "'" & CDate(parData).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>Runs a statement; returns the rows it changed. A failure is raised to the caller.</summary>
        Public Shared Function Executa(ByVal parSQL As String, Optional ByVal parOpcoes As Integer = 0) As Integer
            Return Banco().Executa(parSQL, Nothing, False)
        End Function

        ''' <summary>Runs a query into parRecordset. A failure is raised to the caller.</summary>
        Public Shared Function Consulta(ByVal parSQL As String, ByRef parRecordset As DAORecordset, Optional ByVal parOpcoes As Integer = 0) As Boolean
            Dim locRs As DAORecordset = Nothing
            Banco().Executa(parSQL, Nothing, True, locRs)
            parRecordset = If(locRs, New DAORecordset())
            Return True
        End Function

        ''' <summary>Runs a query into parRecordset; a failure is shown and gives False.</summary>
        Public Shared Function ConsultaSqlPadrao(ByVal parSQL As String, ByRef parRecordset As DAORecordset, Optional ByVal parOpcoes As Integer = 0) As Boolean
            Return supCreateRecordset(parSQL, parOpcoes, Nothing, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, parRecordset)
        End Function

        ''' <summary>True when the query brings at least one row (on parBanco, or the program's database).</summary>
        Public Shared Function ConsultaTemRegistros(ByVal parSQL As String, Optional ByVal parBanco As DAODatabase = Nothing) As Boolean
            Dim locRs As DAORecordset = Nothing
            Banco(parBanco).Executa(parSQL, Nothing, True, locRs)
            Return locRs IsNot Nothing AndAlso Not locRs.EOF
        End Function

        ''' <summary>The first column of the first row as a Decimal (0 when none or NULL).</summary>
        Public Shared Function LerValorAsDecimal(ByVal parSQL As String) As Decimal
            Dim locValor As Object = PrimeiroValor(parSQL)
            Return If(locValor Is Nothing, 0D, Convert.ToDecimal(locValor, CultureInfo.InvariantCulture))
        End Function

        ''' <summary>The first column of the first row as a Date (Date.MinValue when none or NULL).</summary>
        Public Shared Function LerValorAsDate(ByVal parSQL As String) As Date
            Dim locValor As Object = PrimeiroValor(parSQL)
            Return If(locValor Is Nothing, Date.MinValue, CDate(locValor))
        End Function

        Private Shared Function PrimeiroValor(parSQL As String) As Object
            Dim locRs As DAORecordset = Nothing
            Banco().Executa(parSQL, Nothing, True, locRs)
            If locRs Is Nothing OrElse locRs.EOF Then Return Nothing
            Dim locValor As Object = locRs(0).Value
            Return If(TypeOf locValor Is DBNull, Nothing, locValor)
        End Function

        Private Shared Function Banco(Optional parBanco As DAODatabase = Nothing) As DAODatabase
            If parBanco IsNot Nothing Then Return parBanco
            If glbDataBaseODBC Is Nothing Then Throw New InvalidOperationException("O banco de dados não foi aberto.")
            Return glbDataBaseODBC
        End Function

    End Class

End Namespace
