' Stands in for SULibrary.clsContainer: an in-memory table the programs fill (AddField + Insert, or
' LoadFromSQL / LoadFromRecordset) and read row by row like a recordset, mostly behind the grids:
' Index is the current row (1 = first, 0 = none), FieldByName("x")/Fields("x") its fields with
' AsString/AsInteger/AsCurrency/AsDate/AsBoolean/Value, Locate/LocateWhere find a row,
' SaveIndex/LoadIndex keep and restore the current row.
Imports System.Globalization
Imports VBLibrary

Namespace Global.SULibrary

    Public Class clsContainer

        Private ReadOnly glfNomes As New List(Of String)
        Private ReadOnly glfTipos As New List(Of enuContainerDataType)
        Private ReadOnly glfIndice As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly glfLinhas As New List(Of Object())
        Private glfAtual As Integer
        Private glfGuardado As Integer

        Public Property Name As String = ""

        ''' <summary>Adds a field (column) of the given type.</summary>
        Public Sub AddField(parNome As String, Optional parTipo As enuContainerDataType = enuContainerDataType.String)
            If glfIndice.ContainsKey(parNome) Then Exit Sub
            glfIndice.Add(parNome, glfNomes.Count)
            glfNomes.Add(parNome)
            glfTipos.Add(parTipo)
            For i As Integer = 0 To glfLinhas.Count - 1
                Dim locLinha As Object() = glfLinhas(i)
                ReDim Preserve locLinha(glfNomes.Count - 1)
                locLinha(glfNomes.Count - 1) = DBNull.Value
                glfLinhas(i) = locLinha
            Next
        End Sub

        Public Function FieldExists(parNome As String) As Boolean
            Return glfIndice.ContainsKey(parNome)
        End Function

        ''' <summary>Takes away every field and row.</summary>
        Public Sub DeleteFields()
            glfNomes.Clear() : glfTipos.Clear() : glfIndice.Clear() : glfLinhas.Clear()
            glfAtual = 0
        End Sub

        ''' <summary>Takes away every row.</summary>
        Public Sub DeleteAll()
            glfLinhas.Clear()
            glfAtual = 0
        End Sub

        ''' <summary>Adds an empty row at the end and makes it the current one.</summary>
        Public Sub Insert()
            Dim locLinha(Math.Max(0, glfNomes.Count - 1)) As Object
            For i As Integer = 0 To locLinha.Length - 1
                locLinha(i) = DBNull.Value
            Next
            glfLinhas.Add(locLinha)
            glfAtual = glfLinhas.Count
        End Sub

        ''' <summary>Takes away the current row; the next one (or the new last) becomes current.</summary>
        Public Sub Delete()
            If glfAtual < 1 OrElse glfAtual > glfLinhas.Count Then Exit Sub
            glfLinhas.RemoveAt(glfAtual - 1)
            If glfAtual > glfLinhas.Count Then glfAtual = glfLinhas.Count
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return glfLinhas.Count
            End Get
        End Property

        ''' <summary>The current row, 1 = first.</summary>
        Public Property Index As Integer
            Get
                Return glfAtual
            End Get
            Set(value As Integer)
                glfAtual = value
            End Set
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return glfAtual < 1 OrElse glfAtual > glfLinhas.Count
            End Get
        End Property

        Public Sub MoveFirst()
            glfAtual = If(glfLinhas.Count > 0, 1, 0)
        End Sub

        Public Sub MoveNext()
            If glfAtual <= glfLinhas.Count Then glfAtual += 1
        End Sub

        Public Sub SaveIndex()
            glfGuardado = glfAtual
        End Sub

        Public Sub LoadIndex()
            glfAtual = glfGuardado
        End Sub

        Public Function FieldByName(parNome As String) As clsContainerField
            Dim locIndice As Integer
            If Not glfIndice.TryGetValue(parNome, locIndice) Then Throw New ArgumentException("Campo inexistente no container: " & parNome)
            Return New clsContainerField(Me, locIndice)
        End Function

        ''' <summary>The field of the current row by name or position (container!campo, container("campo")).</summary>
        Default Public ReadOnly Property Item(parCampo As Object) As clsContainerField
            Get
                Return Fields(parCampo)
            End Get
        End Property

        Public Function Fields(parCampo As Object) As clsContainerField
            If TypeOf parCampo Is String Then Return FieldByName(CStr(parCampo))
            Return New clsContainerField(Me, CInt(parCampo))
        End Function

        ''' <summary>Moves to the first row whose field equals the value; False (position kept) when none.</summary>
        Public Function Locate(parCampo As String, parValor As Object) As Boolean
            Dim locIndice As Integer = FieldByName(parCampo).Indice
            For i As Integer = 0 To glfLinhas.Count - 1
                If Iguais(glfLinhas(i)(locIndice), parValor) Then
                    glfAtual = i + 1
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Moves to the first row that meets "campo = valor [And campo = valor ...]"; False when none.</summary>
        Public Function LocateWhere(parCondicao As String, Optional parDoInicio As Boolean = True) As Boolean
            Dim locCondicoes As New List(Of KeyValuePair(Of Integer, String))
            For Each locParte As String In System.Text.RegularExpressions.Regex.Split(parCondicao, "\s+and\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim locIgual As Integer = locParte.IndexOf("="c)
                Dim locValor As String = locParte.Substring(locIgual + 1).Trim().Trim("'"c, """"c)
                locCondicoes.Add(New KeyValuePair(Of Integer, String)(FieldByName(locParte.Substring(0, locIgual).Trim()).Indice, locValor))
            Next
            For i As Integer = If(parDoInicio, 0, Math.Max(0, glfAtual - 1)) To glfLinhas.Count - 1
                Dim locLinha As Object() = glfLinhas(i)
                If locCondicoes.All(Function(c) Iguais(locLinha(c.Key), c.Value)) Then
                    glfAtual = i + 1
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Fields and rows of a query (parDatabase Nothing: the program's database); the first row becomes current. False on an error (shown).</summary>
        Public Function LoadFromSQL(parSQL As String, Optional parDatabase As DAODatabase = Nothing, Optional parOpcoes As Integer = 0, Optional parAcrescenta As Boolean = False) As Boolean
            Dim locRecordset As DAORecordset = Nothing
            If Not supConsultaSQL(parSQL, parOpcoes, parDatabase, locRecordset) Then Return False
            LoadFromRecordset(locRecordset, parAcrescenta)
            Return True
        End Function

        ''' <summary>Fields and rows of a recordset (appended to the rows there are when parAcrescenta); the first row becomes current.</summary>
        Public Sub LoadFromRecordset(parRecordset As DAORecordset, Optional parAcrescenta As Boolean = False)
            If Not parAcrescenta Then DeleteFields()
            For i As Integer = 0 To parRecordset.Fields.Count - 1
                AddField(parRecordset.Fields(i).Name, enuContainerDataType.String)
            Next
            parRecordset.MoveFirst()
            Do Until parRecordset.EOF
                Insert()
                For i As Integer = 0 To parRecordset.Fields.Count - 1
                    glfLinhas(glfAtual - 1)(glfIndice(parRecordset.Fields(i).Name)) = parRecordset.Fields(i).Value
                Next
                parRecordset.MoveNext()
            Loop
            MoveFirst()
        End Sub

        ''' <summary>The fields (not the rows) of another container.</summary>
        Public Sub LoadFieldsFromContainer(parOutro As clsContainer)
            DeleteFields()
            For i As Integer = 0 To parOutro.glfNomes.Count - 1
                AddField(parOutro.glfNomes(i), parOutro.glfTipos(i))
            Next
        End Sub

        ''' <summary>Copies the current row of another container (fields of the same names) into the current row (the caller inserts it first); on an empty container a row is started.</summary>
        Public Sub LoadRecordFromContainer(parOutro As clsContainer)
            If glfAtual < 1 OrElse glfAtual > glfLinhas.Count Then Insert()
            For i As Integer = 0 To parOutro.glfNomes.Count - 1
                If glfIndice.ContainsKey(parOutro.glfNomes(i)) Then glfLinhas(glfAtual - 1)(glfIndice(parOutro.glfNomes(i))) = parOutro.Valor(i)
            Next
        End Sub

        ' ---- used by clsContainerField

        Friend Function Valor(parIndice As Integer) As Object
            If glfAtual < 1 OrElse glfAtual > glfLinhas.Count Then Throw New InvalidOperationException("Nenhum registro corrente no container.")
            Return glfLinhas(glfAtual - 1)(parIndice)
        End Function

        ''' <summary>Sets a field of the current row; on an empty container the first row is started (the footers of TCE/RJ set their fields before Grava inserts the row).</summary>
        Friend Sub AtribuiValor(parIndice As Integer, parValor As Object)
            If glfLinhas.Count = 0 Then Insert()
            If glfAtual < 1 OrElse glfAtual > glfLinhas.Count Then Throw New InvalidOperationException("Nenhum registro corrente no container.")
            glfLinhas(glfAtual - 1)(parIndice) = If(parValor, DBNull.Value)
        End Sub

        Friend Function NomeCampo(parIndice As Integer) As String
            Return glfNomes(parIndice)
        End Function

        Private Shared Function Iguais(parValor As Object, parProcurado As Object) As Boolean
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return parProcurado Is Nothing OrElse TypeOf parProcurado Is DBNull
            If parProcurado Is Nothing OrElse TypeOf parProcurado Is DBNull Then Return False
            Dim a As Decimal, b As Decimal
            If Decimal.TryParse(CStr(parValor), NumberStyles.Any, CultureInfo.CurrentCulture, a) AndAlso Decimal.TryParse(CStr(parProcurado), NumberStyles.Any, CultureInfo.CurrentCulture, b) Then Return a = b
            Return String.Equals(CStr(parValor).Trim(), CStr(parProcurado).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

    ''' <summary>A field of the current row of a clsContainer.</summary>
    Public Class clsContainerField

        Private ReadOnly glfContainer As clsContainer
        Friend ReadOnly Indice As Integer

        Friend Sub New(parContainer As clsContainer, parIndice As Integer)
            glfContainer = parContainer
            Indice = parIndice
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return glfContainer.NomeCampo(Indice)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return glfContainer.Valor(Indice)
            End Get
            Set(value As Object)
                glfContainer.AtribuiValor(Indice, value)
            End Set
        End Property

        Public Property AsString As String
            Get
                Dim locValor As Object = Value
                If locValor Is Nothing OrElse TypeOf locValor Is DBNull Then Return ""
                Return CStr(locValor)
            End Get
            Set(value As String)
                Me.Value = value
            End Set
        End Property

        ' No value: Nothing, NULL or a blank text (AsInteger ... AsBoolean give their type's default).
        Private Function Vazio() As Boolean
            Dim locValor As Object = Value
            Return locValor Is Nothing OrElse TypeOf locValor Is DBNull OrElse CStr(locValor).Trim() = ""
        End Function

        Public Property AsInteger As Integer
            Get
                Return If(Vazio(), 0, CInt(Value))
            End Get
            Set(value As Integer)
                Me.Value = value
            End Set
        End Property

        Public Property AsCurrency As Decimal
            Get
                Return If(Vazio(), 0D, CDec(Value))
            End Get
            Set(value As Decimal)
                Me.Value = value
            End Set
        End Property

        Public Property AsDate As Date
            Get
                Return If(Vazio(), Nothing, CDate(Value))
            End Get
            Set(value As Date)
                Me.Value = value
            End Set
        End Property

        Public Property AsBoolean As Boolean
            Get
                Return If(Vazio(), False, CBool(Value))
            End Get
            Set(value As Boolean)
                Me.Value = value
            End Set
        End Property

        ''' <summary>The value as part of a container's memory only (not written back to a table); kept as a mark.</summary>
        Public Property MemoryField As Boolean

        ''' <summary>The lines of a text value joined with parSeparador.</summary>
        Public Function Join(parSeparador As String) As String
            Dim locValor As Object = Value
            If TypeOf locValor Is IEnumerable AndAlso Not TypeOf locValor Is String Then
                Return String.Join(parSeparador, DirectCast(locValor, IEnumerable).Cast(Of Object)().Select(Function(o) CStr(o)))
            End If
            Return AsString
        End Function

    End Class

End Namespace
