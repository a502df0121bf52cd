' Stands in for AS.Comum.clsBaseDAO and clsBaseDAOServices of the maker's shared library: the base
' of the classes that stand for one row of one table (clsDAO_<TABLE>): its public properties are
' the table's columns, ID its key (filled by the database on insert). Grava inserts or updates
' the row, Exclui deletes it, MontaSqlConsulta writes the query of the table; GravaLote saves a
' list of rows and logs each under the menu entry. Values go as parameters, inside the caller's
' transaction; a failure is raised to the caller.
Imports System.Reflection
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public MustInherit Class clsBaseDAO

        ''' <summary>Key of the row; 0 until it is saved.</summary>
        Public Property ID As Integer

        ''' <summary>The table: the class name without its "clsDAO_" prefix.</summary>
        Public Overridable ReadOnly Property NomeTabela As String
            Get
                Dim locNome As String = Me.GetType().Name
                Return If(locNome.StartsWith("clsDAO_", StringComparison.OrdinalIgnoreCase), locNome.Substring(7), locNome)
            End Get
        End Property

        ''' <summary>The columns: the public read-write properties of the derived class (ID apart).</summary>
        Private Function Colunas() As List(Of PropertyInfo)
            Return Me.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public).
                Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso
                                  p.DeclaringType IsNot GetType(clsBaseDAO)).ToList()
        End Function

        ''' <summary>Inserts the row (ID 0; ID then takes the new key) or updates it by ID.</summary>
        Public Overridable Function Grava() As Boolean
            Dim locColunas As List(Of PropertyInfo) = Colunas()
            Dim locValores As List(Of Object) = locColunas.Select(Function(p) If(p.GetValue(Me, Nothing), DBNull.Value)).ToList()
            If ID = 0 Then
                Dim locRs As DAORecordset = Nothing
                Dim locSQL As String = "INSERT INTO " & NomeTabela & " (" & String.Join(", ", locColunas.Select(Function(p) p.Name)) & ") VALUES (" &
                                       String.Join(", ", Enumerable.Range(0, locColunas.Count).Select(Function(i) "@p" & i)) & ") RETURNING ID"
                If Not supCreateRecordsetParametros(locSQL, locRs, locValores.ToArray()) Then Throw New InvalidOperationException("Não foi possível gravar em " & NomeTabela & ".")
                If Not locRs.EOF Then ID = CInt(locRs(0).Value)
            Else
                locValores.Add(ID)
                supExecutaParametros("UPDATE " & NomeTabela & " SET " & String.Join(", ", locColunas.Select(Function(p, i) p.Name & " = @p" & i)) &
                                     " WHERE ID = @p" & locColunas.Count, locValores.ToArray())
            End If
            Return True
        End Function

        ''' <summary>Deletes the row by ID.</summary>
        Public Overridable Function Exclui() As Boolean
            supExecutaParametros("DELETE FROM " & NomeTabela & " WHERE ID = @p0", ID)
            Return True
        End Function

        ''' <summary>The query of the table: parCampos ("" for all) and a WHERE/ORDER text of the caller's.</summary>
        Public Function MontaSqlConsulta(ByVal parCampos As String, ByVal parCondicao As String) As String
            Return "SELECT " & If(String.IsNullOrWhiteSpace(parCampos), "*", parCampos) & " FROM " & NomeTabela & " " & If(parCondicao, "")
        End Function

    End Class

    Public NotInheritable Class clsBaseDAOServices

        Private Sub New()
        End Sub

        ''' <summary>Saves every row of the list, logging each under parMenu.</summary>
        Public Shared Sub GravaLote(ByVal parMenu As Object, ByVal parLista As IEnumerable(Of clsBaseDAO))
            For Each locItem As clsBaseDAO In parLista
                locItem.Grava()
                supLogAtualizacao(parMenu, "GRAVA " & locItem.NomeTabela & ";ID:" & locItem.ID)
            Next
        End Sub

    End Class

End Namespace
