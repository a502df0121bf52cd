' Stands in for nothing of the original library: SQL Server is not here, PostgreSQL 15 stands in
' for it. This module adapts the SQL Server (T-SQL) text the programs send to what PostgreSQL
' reads, on its way through VBLibrary.DAODatabase. The given SQL in the programs stays as written.
' What a SQL function does more simply (isnull, getdate, iif, val, len, replicate, dateadd, datediff,
' datepart, year/month/day, charindex, `+` on text, sysobjects) is in database/functions.sql;
' here only what a function can't do: TOP n, [names], "text", N'text', #dates#, '> =' as '>=', CONVERT(type, x,
' style), CAST types, dateparts as words, @@IDENTITY/@@VERSION, dbo. prefixes, OUTER/CROSS APPLY,
' SET NOCOUNT, LIKE without regard to case, DELETE without FROM or with *, IF NOT EXISTS ... CREATE TABLE, COLLATE,
' DROP PROCEDURE of a procedure not there, IF OBJECT_ID(...) IS NOT NULL DROP TABLE,
' EXEC[UTE] procedure @a = v, ... as CALL procedure(a => v, ...) (also a batch that begins with the
' procedure's name; numbers and True/False given as literals of the parameter's type), a table's name
' alone as SELECT * FROM it, IF EXISTS (...) DROP TABLE, a number run into a word, Access's #n#
' numbers and * in LIKE patterns, COALESCE(x, n) as ISNULL(x, n), a bare number among a CASE's
' results as an untyped literal, the ORDER BY of a UNION by column names, msdb.dbo.X as msdb.X,
' base.dbo.X as public.X, SET IDENTITY_INSERT, INFORMATION_SCHEMA as the connected database's.
Imports System.Text
Imports System.Globalization

Namespace Global.SULibrary

    Friend Module modSUSQLAdaptacao

        Private Enum TipoToken
            Espaco
            Palavra
            Numero
            Texto        ' a finished PostgreSQL string literal
            Identificador ' a finished PostgreSQL identifier
            Simbolo
        End Enum

        Private Class Token
            Public Tipo As TipoToken
            Public Texto As String
            Public Sub New(parTipo As TipoToken, parTexto As String)
                Tipo = parTipo
                Texto = parTexto
            End Sub
            Public Function [Is](parPalavra As String) As Boolean
                Return Tipo = TipoToken.Palavra AndAlso String.Equals(Texto, parPalavra, StringComparison.OrdinalIgnoreCase)
            End Function
            Public Function Sym(parSimbolo As String) As Boolean
                Return Tipo = TipoToken.Simbolo AndAlso Texto = parSimbolo
            End Function
        End Class

        Private ReadOnly glfReservadas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "all", "analyse", "analyze", "and", "any", "array", "as", "asc", "asymmetric", "both", "case", "cast", "check",
            "collate", "column", "constraint", "create", "current_catalog", "current_date", "current_role", "current_time",
            "current_timestamp", "current_user", "default", "deferrable", "desc", "distinct", "do", "else", "end", "except",
            "false", "fetch", "for", "foreign", "from", "grant", "group", "having", "in", "initially", "intersect", "into",
            "lateral", "leading", "limit", "localtime", "localtimestamp", "not", "null", "offset", "on", "only", "or", "order",
            "placing", "primary", "references", "returning", "select", "session_user", "some", "symmetric", "table", "then",
            "to", "trailing", "true", "union", "unique", "user", "using", "variadic", "when", "where", "window", "with"}

        ''' <summary>Statements of one word (not table names).</summary>
        Private ReadOnly glfComandos As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "BEGIN", "COMMIT", "ROLLBACK", "END", "CHECKPOINT", "VACUUM", "ANALYZE", "RESET", "SHOW", "TABLE", "VALUES"}

        ''' <summary>The T-SQL text turned into PostgreSQL.</summary>
        Public Function supAdaptaSQL(parSQL As String) As String
            If String.IsNullOrEmpty(parSQL) Then Return parSQL
            Dim locTokens As List(Of Token) = Tokeniza(parSQL)
            ' A table's name alone opens the whole table (DAO's OpenRecordset("Tabela")).
            Dim locUteis As List(Of Token) = locTokens.Where(Function(t) t.Tipo <> TipoToken.Espaco).ToList()
            If locUteis.Count = 1 AndAlso (locUteis(0).Tipo = TipoToken.Palavra OrElse locUteis(0).Tipo = TipoToken.Identificador) AndAlso Not locUteis(0).Texto.StartsWith("@") AndAlso Not glfComandos.Contains(locUteis(0).Texto) Then
                locTokens = Tokeniza("SELECT * FROM " & parSQL.Trim())
            End If
            SeparaNumeros(locTokens)
            ChamadaSemExecute(locTokens)
            TrocaPalavras(locTokens)
            TrocaExecute(locTokens)
            TrocaComandos(locTokens)
            TrocaCoalesce(locTokens)
            TrocaCaseNumeros(locTokens)
            TrocaOrdemUniao(locTokens)
            TrocaConvert(locTokens)
            TrocaCast(locTokens)
            TrocaPartesData(locTokens)
            TrocaApply(locTokens)
            TrocaTop(locTokens)
            Dim locSaida As New StringBuilder()
            For Each locToken As Token In locTokens
                locSaida.Append(locToken.Texto)
            Next
            Return locSaida.ToString()
        End Function

        ' ---------------------------------------------------------------- tokens

        Private Function Tokeniza(parSQL As String) As List(Of Token)
            Dim locTokens As New List(Of Token)
            Dim i As Integer = 0
            Dim n As Integer = parSQL.Length
            While i < n
                Dim c As Char = parSQL(i)
                If Char.IsWhiteSpace(c) Then
                    Dim j As Integer = i
                    While j < n AndAlso Char.IsWhiteSpace(parSQL(j)) : j += 1 : End While
                    locTokens.Add(New Token(TipoToken.Espaco, parSQL.Substring(i, j - i))) : i = j
                ElseIf c = "-"c AndAlso i + 1 < n AndAlso parSQL(i + 1) = "-"c Then
                    Dim j As Integer = parSQL.IndexOf(ControlChars.Lf, i)
                    If j < 0 Then j = n
                    locTokens.Add(New Token(TipoToken.Espaco, parSQL.Substring(i, j - i))) : i = j
                ElseIf c = "/"c AndAlso i + 1 < n AndAlso parSQL(i + 1) = "*"c Then
                    Dim j As Integer = parSQL.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    j = If(j < 0, n, j + 2)
                    locTokens.Add(New Token(TipoToken.Espaco, parSQL.Substring(i, j - i))) : i = j
                ElseIf c = "'"c OrElse c = """"c Then
                    ' 'text' stays; "text" (a string in the code's SQL) becomes 'text'.
                    Dim locConteudo As New StringBuilder()
                    Dim j As Integer = i + 1
                    While j < n
                        If parSQL(j) = c Then
                            If j + 1 < n AndAlso parSQL(j + 1) = c Then
                                locConteudo.Append(c) : j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        locConteudo.Append(parSQL(j)) : j += 1
                    End While
                    locTokens.Add(New Token(TipoToken.Texto, "'" & locConteudo.ToString().Replace("'", "''") & "'"))
                    i = Math.Min(j + 1, n)
                ElseIf c = "["c Then
                    Dim j As Integer = parSQL.IndexOf("]"c, i + 1)
                    If j < 0 Then j = n
                    locTokens.Add(New Token(TipoToken.Identificador, Identificador(parSQL.Substring(i + 1, Math.Max(0, j - i - 1)))))
                    i = Math.Min(j + 1, n)
                ElseIf c = "#"c AndAlso System.Text.RegularExpressions.Regex.IsMatch(parSQL.Substring(i), "^#\d+(\.\d+)?#") Then
                    ' Access's #n# number (between #5# And #10#).
                    Dim locFim As Integer = parSQL.IndexOf("#"c, i + 1)
                    locTokens.Add(New Token(TipoToken.Numero, parSQL.Substring(i + 1, locFim - i - 1)))
                    i = locFim + 1
                ElseIf c = "#"c AndAlso DataAccess(parSQL, i) IsNot Nothing Then
                    Dim locFim As Integer = parSQL.IndexOf("#"c, i + 1)
                    locTokens.Add(New Token(TipoToken.Texto, DataAccess(parSQL, i)))
                    i = locFim + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                    Dim j As Integer = i + 1
                    While j < n AndAlso (Char.IsLetterOrDigit(parSQL(j)) OrElse parSQL(j) = "_"c OrElse parSQL(j) = "@"c OrElse parSQL(j) = "#"c OrElse parSQL(j) = "$"c) : j += 1 : End While
                    Dim locPalavra As String = parSQL.Substring(i, j - i)
                    If (locPalavra = "N" OrElse locPalavra = "n") AndAlso j < n AndAlso parSQL(j) = "'"c Then
                        i = j : Continue While ' N'text' is 'text'
                    End If
                    locTokens.Add(New Token(TipoToken.Palavra, locPalavra)) : i = j
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(parSQL(i + 1))) Then
                    Dim j As Integer = i + 1
                    While j < n AndAlso (Char.IsDigit(parSQL(j)) OrElse parSQL(j) = "."c) : j += 1 : End While
                    Dim locExpoente = System.Text.RegularExpressions.Regex.Match(parSQL.Substring(j), "^[eE][-+]?\d+")
                    If locExpoente.Success Then j += locExpoente.Length
                    locTokens.Add(New Token(TipoToken.Numero, parSQL.Substring(i, j - i))) : i = j
                Else
                    Dim locDois As String = If(i + 1 < n, parSQL.Substring(i, 2), "")
                    ' T-SQL also reads "> =", "< =", "! =", "< >" with blanks inside as one operator.
                    Dim locDepois As Integer = i + 1
                    While locDepois < n AndAlso Char.IsWhiteSpace(parSQL(locDepois)) : locDepois += 1 : End While
                    If locDepois > i + 1 AndAlso locDepois < n AndAlso "<>!".Contains(c) AndAlso (parSQL(locDepois) = "="c OrElse (c = "<"c AndAlso parSQL(locDepois) = ">"c)) Then
                        locTokens.Add(New Token(TipoToken.Simbolo, c & parSQL(locDepois))) : i = locDepois + 1 : Continue While
                    End If
                    If locDois = "<>" OrElse locDois = "<=" OrElse locDois = ">=" OrElse locDois = "!=" OrElse locDois = "::" Then
                        locTokens.Add(New Token(TipoToken.Simbolo, locDois)) : i += 2
                    Else
                        locTokens.Add(New Token(TipoToken.Simbolo, c.ToString())) : i += 1
                    End If
                End If
            End While
            Return locTokens
        End Function

        ''' <summary>An Access #date# literal at parInicio as a PostgreSQL timestamp literal, or Nothing.</summary>
        Private Function DataAccess(parSQL As String, parInicio As Integer) As String
            Dim locFim As Integer = parSQL.IndexOf("#"c, parInicio + 1)
            If locFim < 0 OrElse locFim - parInicio > 25 Then Return Nothing
            Dim locTexto As String = parSQL.Substring(parInicio + 1, locFim - parInicio - 1).Trim()
            Dim locData As Date
            If Date.TryParse(locTexto, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, locData) Then
                Return "TIMESTAMP '" & locData.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
            End If
            Return Nothing
        End Function

        ''' <summary>A [bracketed] name: plain when PostgreSQL reads it so, else quoted in lower case.</summary>
        Private Function Identificador(parNome As String) As String
            If System.Text.RegularExpressions.Regex.IsMatch(parNome, "^[A-Za-z_][A-Za-z0-9_]*$") AndAlso Not glfReservadas.Contains(parNome) Then Return parNome
            Return """" & parNome.ToLowerInvariant().Replace("""", """""") & """"
        End Function

        ' ---------------------------------------------------------------- helpers

        Private Function Proximo(parTokens As List(Of Token), parDe As Integer) As Integer
            Dim i As Integer = parDe
            While i < parTokens.Count AndAlso parTokens(i).Tipo = TipoToken.Espaco : i += 1 : End While
            Return i
        End Function

        Private Function Anterior(parTokens As List(Of Token), parDe As Integer) As Integer
            Dim i As Integer = parDe
            While i >= 0 AndAlso parTokens(i).Tipo = TipoToken.Espaco : i -= 1 : End While
            Return i
        End Function

        ''' <summary>Index of the ")" that closes the "(" at parAbre.</summary>
        Private Function FechaParentese(parTokens As List(Of Token), parAbre As Integer) As Integer
            Dim locNivel As Integer = 0
            For i As Integer = parAbre To parTokens.Count - 1
                If parTokens(i).Sym("(") Then locNivel += 1
                If parTokens(i).Sym(")") Then
                    locNivel -= 1
                    If locNivel = 0 Then Return i
                End If
            Next
            Return parTokens.Count - 1
        End Function

        ''' <summary>Top-level comma-separated arguments between parAbre "(" and parFecha ")".</summary>
        Private Function Argumentos(parTokens As List(Of Token), parAbre As Integer, parFecha As Integer) As List(Of String)
            Dim locArgs As New List(Of String)
            Dim locAtual As New StringBuilder()
            Dim locNivel As Integer = 0
            For i As Integer = parAbre + 1 To parFecha - 1
                Dim t As Token = parTokens(i)
                If t.Sym("(") Then locNivel += 1
                If t.Sym(")") Then locNivel -= 1
                If t.Sym(",") AndAlso locNivel = 0 Then
                    locArgs.Add(locAtual.ToString().Trim()) : locAtual.Clear()
                Else
                    locAtual.Append(t.Texto)
                End If
            Next
            locArgs.Add(locAtual.ToString().Trim())
            Return locArgs
        End Function

        Private Sub Substitui(parTokens As List(Of Token), parDe As Integer, parAte As Integer, parTexto As String)
            parTokens.RemoveRange(parDe, parAte - parDe + 1)
            parTokens.Insert(parDe, New Token(TipoToken.Simbolo, parTexto))
        End Sub

        ''' <summary>A SQL Server type name as PostgreSQL's (MONEY, DATETIME, TINYINT, NVARCHAR ...).</summary>
        Private Function TipoPostgres(parTipo As String) As String
            Dim locTipo As String = parTipo.Trim()
            Dim locBase As String = System.Text.RegularExpressions.Regex.Match(locTipo, "^\w+").Value.ToUpperInvariant()
            Dim locResto As String = locTipo.Substring(locBase.Length).Trim()
            Select Case locBase
                Case "MONEY" : Return "numeric(19,4)"
                Case "SMALLMONEY" : Return "numeric(10,4)"
                Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return "timestamp"
                Case "TINYINT" : Return "smallint"
                Case "BIT" : Return "smallint"
                Case "FLOAT" : Return "double precision"
                Case "NVARCHAR", "VARCHAR" : Return If(locResto = "" OrElse locResto.ToUpperInvariant().Contains("MAX"), "varchar", "varchar" & locResto)
                Case "NCHAR" : Return "char" & locResto
                Case "NTEXT", "TEXT" : Return "text"
                Case "NUMERIC", "DECIMAL" : Return If(locResto = "", "numeric(18,0)", "numeric" & locResto)
                Case "INT" : Return "integer"
                Case Else : Return locTipo
            End Select
        End Function

        ' ---------------------------------------------------------------- rewrites

        ''' <summary>Single words: @@IDENTITY, @@VERSION, dbo. prefixes, LIKE, SET NOCOUNT, # temporary tables.</summary>
        Private Sub TrocaPalavras(parTokens As List(Of Token))
            Dim i As Integer = 0
            While i < parTokens.Count
                Dim t As Token = parTokens(i)
                If t.Is("@@IDENTITY") Then
                    t.Texto = "lastval()"
                ElseIf t.Is("@@VERSION") Then
                    t.Texto = "version()"
                ElseIf t.Is("LIKE") Then
                    t.Texto = "ILIKE"
                    ' Access's * in a pattern (Like '1.2*') is %; a backslash is no escape in T-SQL.
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    If p < parTokens.Count AndAlso parTokens(p).Tipo = TipoToken.Texto Then
                        If parTokens(p).Texto.Contains("*") AndAlso Not parTokens(p).Texto.Contains("%") Then parTokens(p).Texto = parTokens(p).Texto.Replace("*", "%")
                        Dim q As Integer = Proximo(parTokens, p + 1)
                        If parTokens(p).Texto.Contains("\") AndAlso Not (q < parTokens.Count AndAlso parTokens(q).Is("ESCAPE")) Then parTokens.Insert(p + 1, New Token(TipoToken.Simbolo, " ESCAPE ''"))
                    End If
                ElseIf t.Tipo = TipoToken.Palavra AndAlso t.Texto.StartsWith("#") AndAlso t.Texto.Length > 1 Then
                    ' #temporary tables: PostgreSQL names can't start with #.
                    t.Texto = "tmp_" & t.Texto.TrimStart("#"c)
                    Dim a As Integer = Anterior(parTokens, i - 1)
                    If a >= 0 AndAlso parTokens(a).Is("INTO") Then t.Texto = "TEMP " & t.Texto
                    If a >= 0 AndAlso parTokens(a).Is("TABLE") Then
                        Dim b As Integer = Anterior(parTokens, a - 1)
                        If b >= 0 AndAlso parTokens(b).Is("CREATE") Then parTokens(a).Texto = "TEMP TABLE"
                    End If
                ElseIf t.Is("dbo") OrElse (t.Tipo = TipoToken.Identificador AndAlso String.Equals(t.Texto, "dbo", StringComparison.OrdinalIgnoreCase)) Then
                    ' dbo.X and base.dbo.X name X of the database the program is connected to.
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    If p < parTokens.Count AndAlso parTokens(p).Sym(".") Then
                        Dim a As Integer = Anterior(parTokens, i - 1)
                        Dim locDe As Integer = i
                        If a >= 0 AndAlso parTokens(a).Sym(".") Then
                            Dim b As Integer = Anterior(parTokens, a - 1)
                            If b >= 0 AndAlso (parTokens(b).Tipo = TipoToken.Palavra OrElse parTokens(b).Tipo = TipoToken.Identificador) AndAlso Not parTokens(b).Is("msdb") AndAlso Not parTokens(b).Is("master") Then locDe = b Else locDe = -1
                            ' msdb.dbo.X is X of the schema msdb (SQL Server Agent's stand-in, database/functions.sql).
                            If b >= 0 AndAlso parTokens(b).Is("msdb") Then locDe = i
                        End If
                        If locDe >= 0 AndAlso locDe < i Then
                            ' base.dbo.X: X of the program's own database (the schema public), also
                            ' from the connection to a second database (CMVELHO.INI: its schema).
                            parTokens(i).Texto = "public"
                            parTokens.RemoveRange(locDe, i - locDe)
                            i = locDe + 1
                            Continue While
                        ElseIf locDe >= 0 Then
                            parTokens.RemoveRange(locDe, p - locDe + 1)
                            i = locDe
                            Continue While
                        End If
                    End If
                ElseIf t.Is("INFORMATION_SCHEMA") Then
                    t.Texto = "sulib_information_schema"
                ElseIf t.Is("SET") Then
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    If p < parTokens.Count AndAlso parTokens(p).Is("IDENTITY_INSERT") Then
                        ' SET IDENTITY_INSERT t ON/OFF: PostgreSQL takes the values given for a serial column.
                        Dim q As Integer = p
                        While q < parTokens.Count - 1 AndAlso Not (parTokens(q).Is("ON") OrElse parTokens(q).Is("OFF"))
                            q += 1
                        End While
                        parTokens.RemoveRange(i, q - i + 1)
                        Continue While
                    End If
                    If p < parTokens.Count AndAlso parTokens(p).Is("NOCOUNT") Then
                        Dim q As Integer = Proximo(parTokens, p + 1)
                        If q < parTokens.Count Then
                            Dim r As Integer = Proximo(parTokens, q + 1)
                            If r < parTokens.Count AndAlso parTokens(r).Sym(";") Then q = r
                            parTokens.RemoveRange(i, q - i + 1)
                            Continue While
                        End If
                    End If
                End If
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' EXEC[UTE] name @a = v, @b = w (a statement of its own) as CALL name(a => v, b => w);
        ''' positional arguments stay in order. A text argument written 'mm/dd/yyyy' (SQL Server's
        ''' default date order) becomes 'yyyy-mm-dd', as PostgreSQL reads it whatever its DateStyle.
        ''' </summary>
        Private Sub TrocaExecute(parTokens As List(Of Token))
            Dim i As Integer = 0
            While i < parTokens.Count
                If Not (parTokens(i).Is("EXEC") OrElse parTokens(i).Is("EXECUTE")) Then i += 1 : Continue While
                Dim a As Integer = Anterior(parTokens, i - 1)
                Dim p As Integer = Proximo(parTokens, i + 1)
                If (a >= 0 AndAlso Not parTokens(a).Sym(";")) OrElse p >= parTokens.Count OrElse parTokens(p).Tipo <> TipoToken.Palavra OrElse parTokens(p).Texto.StartsWith("@") Then i += 1 : Continue While
                ' the procedure's name, schema included (msdb.sp_help_job)
                Dim locProcedimento As String = parTokens(p).Texto
                While p + 2 < parTokens.Count AndAlso parTokens(p + 1).Sym(".") AndAlso parTokens(p + 2).Tipo = TipoToken.Palavra
                    locProcedimento &= "." & parTokens(p + 2).Texto : p += 2
                End While
                Dim locFim As Integer = p + 1
                While locFim < parTokens.Count AndAlso Not parTokens(locFim).Sym(";") : locFim += 1 : End While
                Dim locArgs As New List(Of String)
                Dim locAtual As New List(Of Token)
                Dim locNivel As Integer = 0
                For j As Integer = p + 1 To locFim
                    If j = locFim OrElse (parTokens(j).Sym(",") AndAlso locNivel = 0) Then
                        Dim locUteis As List(Of Token) = locAtual.Where(Function(t) t.Tipo <> TipoToken.Espaco).ToList()
                        If locUteis.Count > 0 Then
                            Dim locNome As String = ""
                            If locUteis.Count > 2 AndAlso locUteis(0).Texto.StartsWith("@") AndAlso locUteis(1).Sym("=") Then
                                locNome = locUteis(0).Texto.TrimStart("@"c) & " => "
                                locUteis.RemoveRange(0, 2)
                            End If
                            Dim locValor As String = String.Join(" ", locUteis.Select(Function(t) t.Texto))
                            Dim locData = System.Text.RegularExpressions.Regex.Match(locValor, "^'(\d{1,2})/(\d{1,2})/(\d{4})'$")
                            If locData.Success Then locValor = "'" & locData.Groups(3).Value & "-" & locData.Groups(1).Value.PadLeft(2, "0"c) & "-" & locData.Groups(2).Value.PadLeft(2, "0"c) & "'"
                            ' A number or True/False takes the parameter's type, as SQL Server converts it (a bit given 0).
                            If System.Text.RegularExpressions.Regex.IsMatch(locValor, "^(-\s*)?[0-9.]+$|^(?i:true|false)$") Then locValor = "'" & locValor.Replace(" ", "") & "'"
                            locArgs.Add(locNome & locValor)
                        End If
                        locAtual.Clear()
                    Else
                        If parTokens(j).Sym("(") Then locNivel += 1
                        If parTokens(j).Sym(")") Then locNivel -= 1
                        locAtual.Add(parTokens(j))
                    End If
                Next
                Substitui(parTokens, i, locFim - 1, "CALL " & locProcedimento & "(" & String.Join(", ", locArgs) & ")")
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' Statement forms of T-SQL: DELETE without FROM (and Access's DELETE * FROM); "IF NOT EXISTS (... sysobjects ...) CREATE
        ''' TABLE x" as CREATE TABLE IF NOT EXISTS; COLLATE with SQL Server's collations (dropped).
        ''' </summary>
        Private Sub TrocaComandos(parTokens As List(Of Token))
            Dim i As Integer = 0
            While i < parTokens.Count
                Dim t As Token = parTokens(i)
                If t.Is("DELETE") Then
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    If p < parTokens.Count AndAlso parTokens(p).Sym("*") Then parTokens.RemoveAt(p) : p = Proximo(parTokens, i + 1) ' Access's DELETE * FROM
                    If p < parTokens.Count AndAlso (parTokens(p).Tipo = TipoToken.Palavra OrElse parTokens(p).Tipo = TipoToken.Identificador) AndAlso Not parTokens(p).Is("FROM") Then
                        parTokens.Insert(i + 1, New Token(TipoToken.Simbolo, " FROM"))
                    End If
                ElseIf t.Is("DROP") Then
                    ' DROP PROCEDURE x: the callers ignore a failure and create it again (IF EXISTS).
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    Dim q As Integer = If(p < parTokens.Count, Proximo(parTokens, p + 1), parTokens.Count)
                    If q < parTokens.Count AndAlso parTokens(p).Is("PROCEDURE") AndAlso Not parTokens(q).Is("IF") Then parTokens.Insert(p + 1, New Token(TipoToken.Simbolo, " IF EXISTS"))
                ElseIf t.Is("COLLATE") Then
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    If p < parTokens.Count AndAlso parTokens(p).Tipo = TipoToken.Palavra Then
                        parTokens.RemoveRange(i, p - i + 1)
                        Continue While
                    End If
                ElseIf t.Is("IF") Then
                    Dim p As Integer = Proximo(parTokens, i + 1)
                    Dim q As Integer = If(p < parTokens.Count, Proximo(parTokens, p + 1), parTokens.Count)
                    Dim a As Integer = If(q < parTokens.Count, Proximo(parTokens, q + 1), parTokens.Count)
                    If a < parTokens.Count AndAlso parTokens(p).Is("NOT") AndAlso parTokens(q).Is("EXISTS") AndAlso parTokens(a).Sym("(") Then
                        If CondicaoDaTabela(parTokens, i, Proximo(parTokens, FechaParentese(parTokens, a) + 1), "CREATE", " IF NOT EXISTS") Then Continue While
                    ElseIf p < parTokens.Count AndAlso parTokens(p).Is("EXISTS") AndAlso q < parTokens.Count AndAlso parTokens(q).Sym("(") Then
                        ' IF EXISTS (... sysobjects ...) DROP TABLE x: DROP TABLE IF EXISTS x.
                        If CondicaoDaTabela(parTokens, i, Proximo(parTokens, FechaParentese(parTokens, q) + 1), "DROP", " IF EXISTS") Then Continue While
                    ElseIf p < parTokens.Count AndAlso parTokens(p).Is("OBJECT_ID") AndAlso q < parTokens.Count AndAlso parTokens(q).Sym("(") Then
                        ' IF OBJECT_ID('tempdb..x') IS NOT NULL BEGIN DROP TABLE x END: DROP TABLE IF EXISTS x.
                        Dim c As Integer = FechaParentese(parTokens, q)
                        For Each locPalavra As String In {"IS", "NOT", "NULL"}
                            c = Proximo(parTokens, c + 1)
                            If c >= parTokens.Count OrElse Not parTokens(c).Is(locPalavra) Then Exit For
                        Next
                        c = Proximo(parTokens, c + 1)
                        Dim locBegin As Boolean = c < parTokens.Count AndAlso parTokens(c).Is("BEGIN")
                        If locBegin Then c = Proximo(parTokens, c + 1)
                        If CondicaoDaTabela(parTokens, i, c, "DROP", " IF EXISTS", locBegin) Then Continue While
                    End If
                End If
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' The IF at parIf whose condition is followed at parComando by CREATE/DROP (parVerbo) TABLE x:
        ''' the condition becomes that statement's IF [NOT] EXISTS (parClausula), and the END closing a
        ''' BEGIN (parBegin) after x goes. False when no such statement follows.
        ''' </summary>
        Private Function CondicaoDaTabela(parTokens As List(Of Token), parIf As Integer, parComando As Integer, parVerbo As String, parClausula As String, Optional parBegin As Boolean = False) As Boolean
            Dim d As Integer = If(parComando < parTokens.Count, Proximo(parTokens, parComando + 1), parTokens.Count)
            If d >= parTokens.Count OrElse Not parTokens(parComando).Is(parVerbo) OrElse Not parTokens(d).Is("TABLE") Then Return False
            If parBegin Then
                Dim e As Integer = Proximo(parTokens, d + 1)
                Dim g As Integer = If(e < parTokens.Count, Proximo(parTokens, e + 1), parTokens.Count)
                If g < parTokens.Count AndAlso parTokens(g).Is("END") Then parTokens.RemoveAt(g)
            End If
            parTokens.Insert(d + 1, New Token(TipoToken.Simbolo, parClausula))
            parTokens.RemoveRange(parIf, parComando - parIf)
            Return True
        End Function

        ''' <summary>A number run into a word, which T-SQL reads apart ("9311UNION", "97210AND"): a blank between.</summary>
        Private Sub SeparaNumeros(parTokens As List(Of Token))
            For i As Integer = parTokens.Count - 2 To 0 Step -1
                If parTokens(i).Tipo = TipoToken.Numero AndAlso parTokens(i + 1).Tipo = TipoToken.Palavra Then parTokens.Insert(i + 1, New Token(TipoToken.Espaco, " "))
            Next
        End Sub

        ''' <summary>A batch that begins with a procedure's name and its @arguments (MSDB.DBO.sp_help_job @execution_status = 1) runs it, as EXEC does.</summary>
        Private Sub ChamadaSemExecute(parTokens As List(Of Token))
            Dim p As Integer = Proximo(parTokens, 0)
            If p >= parTokens.Count OrElse parTokens(p).Tipo <> TipoToken.Palavra OrElse parTokens(p).Texto.StartsWith("@") Then Return
            If {"SET", "DECLARE", "SELECT", "PRINT", "RETURN", "IF", "WHILE", "EXEC", "EXECUTE", "INSERT", "UPDATE", "DELETE", "FETCH", "OPEN", "CLOSE", "DEALLOCATE"}.Contains(parTokens(p).Texto.ToUpperInvariant()) Then Return
            Dim q As Integer = p
            While q + 2 < parTokens.Count AndAlso parTokens(q + 1).Sym(".") AndAlso parTokens(q + 2).Tipo = TipoToken.Palavra : q += 2 : End While
            Dim r As Integer = Proximo(parTokens, q + 1)
            If r < parTokens.Count AndAlso parTokens(r).Tipo = TipoToken.Palavra AndAlso parTokens(r).Texto.StartsWith("@") AndAlso Not parTokens(r).Texto.StartsWith("@@") Then
                parTokens.Insert(p, New Token(TipoToken.Palavra, "EXEC"))
                parTokens.Insert(p + 1, New Token(TipoToken.Espaco, " "))
            End If
        End Sub

        ''' <summary>COALESCE(x, n) with a number n: ISNULL(x, n), which converts n to x's type as SQL Server does (a date given 0).</summary>
        Private Sub TrocaCoalesce(parTokens As List(Of Token))
            For i As Integer = 0 To parTokens.Count - 1
                If Not parTokens(i).Is("COALESCE") Then Continue For
                Dim a As Integer = Proximo(parTokens, i + 1)
                If a >= parTokens.Count OrElse Not parTokens(a).Sym("(") Then Continue For
                Dim locArgs As List(Of String) = Argumentos(parTokens, a, FechaParentese(parTokens, a))
                If locArgs.Count = 2 AndAlso System.Text.RegularExpressions.Regex.IsMatch(locArgs(1), "^-?\s*[0-9]+$") Then parTokens(i).Texto = "isnull"
            Next
        End Sub

        '''
        ''' A CASE whose results mix an expression with a bare number (THEN RIGHT('0000' + ...) ELSE 0,
        ''' which T-SQL reads by type precedence) gives the number as an untyped literal ('0'), so it
        ''' takes the type of the other results, as PostgreSQL wants one type for them all.
        '''
        Private Sub TrocaCaseNumeros(parTokens As List(Of Token))
            For i As Integer = 0 To parTokens.Count - 1
                If Not parTokens(i).Is("CASE") Then Continue For
                ' The results of this CASE: the tokens after each THEN/ELSE up to the next WHEN, ELSE or END of it.
                Dim locResultados As New List(Of List(Of Integer))
                Dim locAtual As List(Of Integer) = Nothing
                Dim locCase As Integer = 0, locParentese As Integer = 0
                For j As Integer = i + 1 To parTokens.Count - 1
                    Dim t As Token = parTokens(j)
                    If t.Tipo = TipoToken.Espaco Then Continue For
                    If locCase = 0 AndAlso locParentese = 0 AndAlso (t.Is("WHEN") OrElse t.Is("ELSE") OrElse t.Is("THEN") OrElse t.Is("END")) Then
                        locAtual = Nothing
                        If t.Is("THEN") OrElse t.Is("ELSE") Then
                            locAtual = New List(Of Integer)
                            locResultados.Add(locAtual)
                        End If
                        If t.Is("END") Then Exit For
                        Continue For
                    End If
                    If t.Is("CASE") Then locCase += 1
                    If t.Is("END") Then locCase -= 1
                    If t.Sym("(") Then locParentese += 1
                    If t.Sym(")") Then locParentese -= 1
                    If locAtual IsNot Nothing Then locAtual.Add(j)
                Next
                Dim locNumero = Function(r As List(Of Integer)) r.Count = 1 AndAlso parTokens(r(0)).Tipo = TipoToken.Numero
                Dim locLiteral = Function(r As List(Of Integer)) locNumero(r) OrElse (r.Count = 1 AndAlso (parTokens(r(0)).Tipo = TipoToken.Texto OrElse parTokens(r(0)).Is("NULL")))
                If Not locResultados.Any(Function(r) locNumero(r)) OrElse locResultados.All(Function(r) locLiteral(r)) Then Continue For
                For Each r In locResultados.Where(Function(x) locNumero(x))
                    parTokens(r(0)) = New Token(TipoToken.Texto, "'" & parTokens(r(0)).Texto & "'")
                Next
            Next
        End Sub

        ''' <summary>The ORDER BY of a UNION names its columns by their names alone (ORDER BY MOVIMENTO.nrLancamento: nrLancamento), as PostgreSQL reads them.</summary>
        Private Sub TrocaOrdemUniao(parTokens As List(Of Token))
            Dim locNivel As Integer = 0
            Dim locUniao As Boolean = False
            Dim locOrdem As Integer = -1
            For i As Integer = 0 To parTokens.Count - 1
                If parTokens(i).Sym("(") Then locNivel += 1
                If parTokens(i).Sym(")") Then locNivel -= 1
                If locNivel = 0 AndAlso parTokens(i).Is("UNION") Then locUniao = True
                If locNivel = 0 AndAlso locUniao AndAlso parTokens(i).Is("ORDER") Then locOrdem = i
            Next
            If locOrdem < 0 Then Return
            For i As Integer = parTokens.Count - 3 To locOrdem Step -1
                If (parTokens(i).Tipo = TipoToken.Palavra OrElse parTokens(i).Tipo = TipoToken.Identificador) AndAlso parTokens(i + 1).Sym(".") AndAlso
                   (parTokens(i + 2).Tipo = TipoToken.Palavra OrElse parTokens(i + 2).Tipo = TipoToken.Identificador) Then parTokens.RemoveRange(i, 2)
            Next
        End Sub

        ''' <summary>CONVERT(type, expr [, style]) as CAST or to_char/to_timestamp with the style's pattern.</summary>
        Private Sub TrocaConvert(parTokens As List(Of Token))
            For i As Integer = parTokens.Count - 1 To 0 Step -1
                If Not parTokens(i).Is("CONVERT") Then Continue For
                Dim a As Integer = Proximo(parTokens, i + 1)
                If a >= parTokens.Count OrElse Not parTokens(a).Sym("(") Then Continue For
                Dim f As Integer = FechaParentese(parTokens, a)
                Dim locArgs As List(Of String) = Argumentos(parTokens, a, f)
                If locArgs.Count < 2 Then Continue For
                Dim locTipo As String = TipoPostgres(locArgs(0))
                Dim locTexto As String
                Dim locFormato As String = If(locArgs.Count > 2, FormatoEstilo(locArgs(2)), Nothing)
                If locFormato IsNot Nothing AndAlso (locTipo.StartsWith("varchar") OrElse locTipo.StartsWith("char") OrElse locTipo = "text") Then
                    locTexto = "CAST(to_char(" & locArgs(1) & ", '" & locFormato & "') AS " & locTipo & ")"
                ElseIf locFormato IsNot Nothing AndAlso locTipo = "timestamp" Then
                    locTexto = "CAST(to_timestamp(CAST(" & locArgs(1) & " AS text), '" & locFormato & "') AS timestamp)"
                Else
                    locTexto = "CAST(" & locArgs(1) & " AS " & locTipo & ")"
                End If
                Substitui(parTokens, i, f, locTexto)
            Next
        End Sub

        ''' <summary>The to_char pattern of a SQL Server CONVERT style.</summary>
        Private Function FormatoEstilo(parEstilo As String) As String
            Select Case Val(parEstilo)
                Case 1 : Return "MM/DD/YY"
                Case 101 : Return "MM/DD/YYYY"
                Case 2 : Return "YY.MM.DD"
                Case 102 : Return "YYYY.MM.DD"
                Case 3 : Return "DD/MM/YY"
                Case 103 : Return "DD/MM/YYYY"
                Case 4 : Return "DD.MM.YY"
                Case 104 : Return "DD.MM.YYYY"
                Case 5 : Return "DD-MM-YY"
                Case 105 : Return "DD-MM-YYYY"
                Case 8, 108 : Return "HH24:MI:SS"
                Case 10 : Return "MM-DD-YY"
                Case 110 : Return "MM-DD-YYYY"
                Case 11 : Return "YY/MM/DD"
                Case 111 : Return "YYYY/MM/DD"
                Case 12 : Return "YYMMDD"
                Case 112 : Return "YYYYMMDD"
                Case 20, 120 : Return "YYYY-MM-DD HH24:MI:SS"
                Case 21, 121 : Return "YYYY-MM-DD HH24:MI:SS.MS"
                Case 23 : Return "YYYY-MM-DD"
                Case 126 : Return "YYYY-MM-DD""T""HH24:MI:SS.MS"
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>CAST(x AS MONEY/DATETIME/...) with PostgreSQL's type names.</summary>
        Private Sub TrocaCast(parTokens As List(Of Token))
            For i As Integer = parTokens.Count - 1 To 0 Step -1
                If Not parTokens(i).Is("CAST") Then Continue For
                Dim a As Integer = Proximo(parTokens, i + 1)
                If a >= parTokens.Count OrElse Not parTokens(a).Sym("(") Then Continue For
                Dim f As Integer = FechaParentese(parTokens, a)
                ' the last top-level AS inside the parentheses
                Dim locNivel As Integer = 0
                Dim locAs As Integer = -1
                For j As Integer = a + 1 To f - 1
                    If parTokens(j).Sym("(") Then locNivel += 1
                    If parTokens(j).Sym(")") Then locNivel -= 1
                    If locNivel = 0 AndAlso parTokens(j).Is("AS") Then locAs = j
                Next
                If locAs < 0 Then Continue For
                Dim locTipo As New StringBuilder()
                For j As Integer = locAs + 1 To f - 1
                    locTipo.Append(parTokens(j).Texto)
                Next
                Substitui(parTokens, locAs + 1, f - 1, " " & TipoPostgres(locTipo.ToString()))
            Next
        End Sub

        ''' <summary>DATEADD(dd, ...), DATEDIFF(month, ...), DATEPART(yy, ...): the datepart word as text, for the functions in functions.sql.</summary>
        Private Sub TrocaPartesData(parTokens As List(Of Token))
            For i As Integer = 0 To parTokens.Count - 1
                If Not (parTokens(i).Is("DATEADD") OrElse parTokens(i).Is("DATEDIFF") OrElse parTokens(i).Is("DATEPART") OrElse parTokens(i).Is("DATENAME")) Then Continue For
                Dim a As Integer = Proximo(parTokens, i + 1)
                If a >= parTokens.Count OrElse Not parTokens(a).Sym("(") Then Continue For
                Dim p As Integer = Proximo(parTokens, a + 1)
                If p < parTokens.Count AndAlso parTokens(p).Tipo = TipoToken.Palavra Then
                    parTokens(p) = New Token(TipoToken.Texto, "'" & parTokens(p).Texto.ToLowerInvariant() & "'")
                End If
            Next
        End Sub

        ''' <summary>OUTER APPLY (subquery) alias → LEFT JOIN LATERAL (subquery) alias ON TRUE; CROSS APPLY → CROSS JOIN LATERAL.</summary>
        Private Sub TrocaApply(parTokens As List(Of Token))
            For i As Integer = parTokens.Count - 1 To 0 Step -1
                If Not (parTokens(i).Is("OUTER") OrElse parTokens(i).Is("CROSS")) Then Continue For
                Dim p As Integer = Proximo(parTokens, i + 1)
                If p >= parTokens.Count OrElse Not parTokens(p).Is("APPLY") Then Continue For
                Dim locExterno As Boolean = parTokens(i).Is("OUTER")
                Dim a As Integer = Proximo(parTokens, p + 1)
                If locExterno AndAlso a < parTokens.Count AndAlso parTokens(a).Sym("(") Then
                    Dim f As Integer = FechaParentese(parTokens, a)
                    Dim locAlias As Integer = Proximo(parTokens, f + 1)
                    If locAlias < parTokens.Count AndAlso parTokens(locAlias).Is("AS") Then locAlias = Proximo(parTokens, locAlias + 1)
                    If locAlias < parTokens.Count Then parTokens.Insert(locAlias + 1, New Token(TipoToken.Simbolo, " ON TRUE"))
                End If
                Substitui(parTokens, i, p, If(locExterno, "LEFT JOIN LATERAL", "CROSS JOIN LATERAL"))
            Next
        End Sub

        ''' <summary>SELECT [DISTINCT] TOP n ... → SELECT [DISTINCT] ... LIMIT n, at the end of that SELECT's level.</summary>
        Private Sub TrocaTop(parTokens As List(Of Token))
            For i As Integer = parTokens.Count - 1 To 0 Step -1
                If Not parTokens(i).Is("TOP") Then Continue For
                Dim a As Integer = Anterior(parTokens, i - 1)
                If a < 0 Then Continue For
                If parTokens(a).Is("DISTINCT") OrElse parTokens(a).Is("ALL") Then a = Anterior(parTokens, a - 1)
                If a < 0 OrElse Not parTokens(a).Is("SELECT") Then Continue For
                Dim p As Integer = Proximo(parTokens, i + 1)
                If p >= parTokens.Count Then Continue For
                Dim locQuantos As String
                Dim locFimTop As Integer
                If parTokens(p).Sym("(") Then
                    locFimTop = FechaParentese(parTokens, p)
                    Dim locTexto As New StringBuilder()
                    For j As Integer = p To locFimTop
                        locTexto.Append(parTokens(j).Texto)
                    Next
                    locQuantos = locTexto.ToString()
                Else
                    locFimTop = p
                    locQuantos = parTokens(p).Texto
                End If
                Dim q As Integer = Proximo(parTokens, locFimTop + 1)
                Dim locPercent As Boolean = q < parTokens.Count AndAlso parTokens(q).Is("PERCENT")
                If locPercent Then locFimTop = q
                ' the end of this SELECT: the ")" closing its level, a ";" or the end of the text
                Dim locNivel As Integer = 0
                Dim locFim As Integer = parTokens.Count
                For j As Integer = locFimTop + 1 To parTokens.Count - 1
                    If parTokens(j).Sym("(") Then locNivel += 1
                    If parTokens(j).Sym(")") Then
                        If locNivel = 0 Then locFim = j : Exit For
                        locNivel -= 1
                    End If
                    If locNivel = 0 AndAlso parTokens(j).Sym(";") Then locFim = j : Exit For
                Next
                ' trailing blanks stay after the LIMIT
                Dim locAntes As Integer = Anterior(parTokens, locFim - 1)
                If Not locPercent Then parTokens.Insert(locAntes + 1, New Token(TipoToken.Simbolo, " LIMIT " & locQuantos))
                parTokens.RemoveRange(i, locFimTop - i + 1)
            Next
        End Sub

    End Module

End Namespace
