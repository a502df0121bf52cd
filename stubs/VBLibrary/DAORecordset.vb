' Stands in for VBLibrary.DAORecordset, DAOField and DAOFields: the recordset the data layer
' (SULibrary.modSUSQL.supCreateRecordset, DAODatabase.OpenRecordset) hands back. Here it holds the
' rows a PostgreSQL query returned (read whole through Npgsql), with a current-row cursor as DAO
' has: EOF/BOF, MoveFirst/MoveNext/MovePrevious/MoveLast, FindFirst, RecordCount, rs("name"),
' rs!name, rs.Fields("name"). Column names are found without regard to case, as SQL Server gives
' them; a NULL reads as Nothing (see DAOField.Value).
Imports System.Globalization

Namespace Global.VBLibrary

    Public Class DAORecordset

        Private ReadOnly glfNomes As List(Of String)
        Private ReadOnly glfIndice As Dictionary(Of String, Integer)
        Private ReadOnly glfLinhas As List(Of Object())
        Private glfPosicao As Integer
        Private glfFields As DAOFields

        ''' <summary>An empty, closed recordset (a variable declared As New DAORecordset).</summary>
        Public Sub New()
            Me.New(New List(Of String), New List(Of Object()))
        End Sub

        Public Sub New(parNomes As List(Of String), parLinhas As List(Of Object()))
            glfNomes = parNomes
            glfLinhas = parLinhas
            glfIndice = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To parNomes.Count - 1
                If Not glfIndice.ContainsKey(parNomes(i)) Then glfIndice.Add(parNomes(i), i)
            Next
            glfPosicao = 0
        End Sub

        ''' <summary>The field of the current row, by name or by position: rs("x"), rs!x.</summary>
        Default Public ReadOnly Property Item(parCampo As String) As DAOField
            Get
                Return New DAOField(Me, IndiceCampo(parCampo))
            End Get
        End Property

        Default Public ReadOnly Property Item(parIndice As Integer) As DAOField
            Get
                Return New DAOField(Me, IndiceCampo(parIndice))
            End Get
        End Property

        Public ReadOnly Property Fields As DAOFields
            Get
                If glfFields Is Nothing Then glfFields = New DAOFields(Me)
                Return glfFields
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return glfPosicao >= glfLinhas.Count OrElse glfLinhas.Count = 0
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return glfPosicao < 0 OrElse glfLinhas.Count = 0
            End Get
        End Property

        ''' <summary>Rows read (the whole result is read at once, so this is the full count).</summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return glfLinhas.Count
            End Get
        End Property

        Public Sub MoveFirst()
            glfPosicao = 0
        End Sub

        Public Sub MoveNext()
            If glfPosicao < glfLinhas.Count Then glfPosicao += 1
        End Sub

        Public Sub MovePrevious()
            If glfPosicao >= 0 Then glfPosicao -= 1
        End Sub

        Public Sub MoveLast(Optional parOpcoes As Integer = 0)
            glfPosicao = If(glfLinhas.Count = 0, 0, glfLinhas.Count - 1)
        End Sub

        ''' <summary>
        ''' Moves to the first row that meets a DAO criteria of the form "campo = valor" (parts
        ''' joined by AND); the position stays when none does.
        ''' </summary>
        Public Sub FindFirst(parCriterio As String)
            Dim locCondicoes As New List(Of KeyValuePair(Of Integer, String))
            For Each locParte As String In System.Text.RegularExpressions.Regex.Split(parCriterio, "\s+AND\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim locIgual As Integer = locParte.IndexOf("="c)
                If locIgual < 0 Then Throw New ArgumentException("Critério não suportado: " & parCriterio)
                Dim locValor As String = locParte.Substring(locIgual + 1).Trim()
                If locValor.Length >= 2 AndAlso (locValor.StartsWith("'") OrElse locValor.StartsWith("""")) Then
                    locValor = locValor.Substring(1, locValor.Length - 2)
                End If
                locCondicoes.Add(New KeyValuePair(Of Integer, String)(IndiceCampo(locParte.Substring(0, locIgual).Trim().Trim("["c, "]"c)), locValor))
            Next
            For i As Integer = 0 To glfLinhas.Count - 1
                Dim locAchou As Boolean = True
                For Each locCondicao In locCondicoes
                    If Not ValorIgual(glfLinhas(i)(locCondicao.Key), locCondicao.Value) Then locAchou = False : Exit For
                Next
                If locAchou Then
                    glfPosicao = i
                    NoMatch = False
                    Exit Sub
                End If
            Next
            NoMatch = True
        End Sub

        ''' <summary>True when the last FindFirst found no row.</summary>
        Public Property NoMatch As Boolean

        ''' <summary>A copy with its own cursor over the same rows (DAO Clone).</summary>
        Public Function Clone() As DAORecordset
            Return New DAORecordset(glfNomes, glfLinhas)
        End Function

        Public Sub Close()
            glfPosicao = 0
        End Sub

        ' ---- used by DAOField / DAOFields ----

        Friend ReadOnly Property Nomes As List(Of String)
            Get
                Return glfNomes
            End Get
        End Property

        Friend Function IndiceCampo(parCampo As Object) As Integer
            If TypeOf parCampo Is String Then
                Dim locIndice As Integer
                If glfIndice.TryGetValue(DirectCast(parCampo, String).Trim(), locIndice) Then Return locIndice
                ' "Item not found in this collection", as DAO raises it.
                Throw New IndexOutOfRangeException("Item não encontrado nesta coleção: " & CStr(parCampo))
            End If
            Dim locPosicao As Integer = CInt(parCampo)
            If locPosicao < 0 OrElse locPosicao >= glfNomes.Count Then Throw New IndexOutOfRangeException("Item não encontrado nesta coleção: " & locPosicao)
            Return locPosicao
        End Function

        Friend Function ValorAtual(parIndice As Integer) As Object
            If glfPosicao < 0 OrElse glfPosicao >= glfLinhas.Count Then
                ' "No current record", as DAO raises it.
                Throw New InvalidOperationException("Nenhum registro corrente.")
            End If
            Return glfLinhas(glfPosicao)(parIndice)
        End Function

        Friend Sub AtribuiValor(parIndice As Integer, parValor As Object)
            If glfPosicao < 0 OrElse glfPosicao >= glfLinhas.Count Then Throw New InvalidOperationException("Nenhum registro corrente.")
            glfLinhas(glfPosicao)(parIndice) = If(parValor, DBNull.Value)
        End Sub

        Private Shared Function ValorIgual(parValor As Object, parTexto As String) As Boolean
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return parTexto.Equals("NULL", StringComparison.OrdinalIgnoreCase)
            If TypeOf parValor Is String Then Return String.Equals(CStr(parValor).TrimEnd(), parTexto.TrimEnd(), StringComparison.OrdinalIgnoreCase)
            Dim locNumero As Decimal
            If Decimal.TryParse(parTexto, NumberStyles.Any, CultureInfo.InvariantCulture, locNumero) AndAlso IsNumeric(parValor) Then
                Return CDec(parValor) = locNumero
            End If
            Return String.Equals(CStr(parValor), parTexto, StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

    ''' <summary>One column of the current row of a DAORecordset.</summary>
    Public Class DAOField

        Private ReadOnly glfRecordset As DAORecordset
        Private ReadOnly glfIndice As Integer

        Friend Sub New(parRecordset As DAORecordset, parIndice As Integer)
            glfRecordset = parRecordset
            glfIndice = parIndice
        End Sub

        ''' <summary>
        ''' The value in the current row; NULL reads as Nothing, which the callers take as "" or 0
        ''' (txt.Text = rs("x").Value, funTrataNullStr(rs("x").Value) As String, Value &lt;&gt; Value)
        ''' and IsNull still tells.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim locValor As Object = glfRecordset.ValorAtual(glfIndice)
                Return If(TypeOf locValor Is DBNull, Nothing, locValor)
            End Get
            Set(value As Object)
                glfRecordset.AtribuiValor(glfIndice, value)
            End Set
        End Property

        Public ReadOnly Property Name As String
            Get
                Return glfRecordset.Nomes(glfIndice)
            End Get
        End Property

        ''' <summary>Size in bytes of a long (text/binary) value in the current row.</summary>
        Public ReadOnly Property FieldSize As Integer
            Get
                Dim locValor As Object = Value
                If TypeOf locValor Is Byte() Then Return DirectCast(locValor, Byte()).Length
                If locValor Is Nothing OrElse TypeOf locValor Is DBNull Then Return 0
                Return CStr(locValor).Length
            End Get
        End Property

        ''' <summary>A piece of a long binary value, from parInicio, at most parTamanho bytes.</summary>
        Public Function GetChunk(parInicio As Integer, parTamanho As Integer) As Byte()
            Dim locValor As Object = Value
            Dim locBytes As Byte() = If(TypeOf locValor Is Byte(), DirectCast(locValor, Byte()), System.Text.Encoding.Default.GetBytes(CStr(locValor)))
            Dim locQuantos As Integer = Math.Max(0, Math.Min(parTamanho, locBytes.Length - parInicio))
            Dim locParte(locQuantos - 1) As Byte
            Array.Copy(locBytes, parInicio, locParte, 0, locQuantos)
            Return locParte
        End Function

        Public Overrides Function ToString() As String
            Dim locValor As Object = Value
            If locValor Is Nothing OrElse TypeOf locValor Is DBNull Then Return ""
            Return CStr(locValor)
        End Function

    End Class

    ''' <summary>The Fields collection of a DAORecordset.</summary>
    Public Class DAOFields
        Implements IEnumerable

        Private ReadOnly glfRecordset As DAORecordset

        Friend Sub New(parRecordset As DAORecordset)
            glfRecordset = parRecordset
        End Sub

        Default Public ReadOnly Property Item(parCampo As String) As DAOField
            Get
                Return glfRecordset.Item(parCampo)
            End Get
        End Property

        Default Public ReadOnly Property Item(parIndice As Integer) As DAOField
            Get
                Return glfRecordset.Item(parIndice)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return glfRecordset.Nomes.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim locCampos As New List(Of DAOField)
            For i As Integer = 0 To Count - 1
                locCampos.Add(glfRecordset.Item(i))
            Next
            Return locCampos.GetEnumerator()
        End Function

    End Class

End Namespace
