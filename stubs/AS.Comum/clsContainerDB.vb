' Stands in for AS.Comum.clsContainerDB of the maker's shared library: the rows of one table held
' in a SULibrary.clsContainer (Data, filled by the caller, e.g. Data.LoadFromSQL), written back
' by Executar as Servico says: update the rows by their key fields (CamposChave), inserting those
' not found (ccctUpdateWithInsert), or delete them (ccctDelete). Only the table's own columns
' are written (fields kept in memory only, or not in the table, are left out); the values go as
' parameters, inside the caller's transaction.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsContainerDB

        Private glfTabela As String = ""
        Private glfColunas As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The rows (and fields) of the table.</summary>
        Public ReadOnly Property Data As New clsContainer

        ''' <summary>What Executar does.</summary>
        Public Property Servico As enumContainerDBServico = enumContainerDBServico.ccctUpdateWithInsert

        ''' <summary>The key fields, separated by commas or blanks.</summary>
        Public Property CamposChave As String = ""

        ''' <summary>The fields an update changes (all the table's fields but the key when empty).</summary>
        Public Property CamposUpdate As String = ""

        ''' <summary>The database: the program's (BdCM).</summary>
        Public Property Banco As enuBancoSuprimentos

        ''' <summary>Names the table (parTabela) of the container and its database.</summary>
        Public Function Inicializar(ByVal parTabela As String, Optional ByVal parBanco As enuBancoSuprimentos = enuBancoSuprimentos.BdCM) As Boolean
            glfTabela = Trim(parTabela)
            Banco = parBanco
            Data.Name = glfTabela
            Return glfTabela <> ""
        End Function

        ''' <summary>Writes every row of Data to the table as Servico says; False when a statement fails.</summary>
        Public Function Executar(Optional ByVal parEmTransacao As Boolean = True) As Boolean
            Try
                glfColunas = ColunasDaTabela()
                Dim locColunas As Dictionary(Of String, String) = glfColunas
                Dim locCampos As New List(Of String)
                For Each locNome As String In NomesCampos()
                    If locColunas.ContainsKey(locNome) AndAlso Not Data.FieldByName(locNome).MemoryField Then locCampos.Add(locNome)
                Next
                Dim locChaves As List(Of String) = Lista(CamposChave)
                If locChaves.Count = 0 Then Throw New InvalidOperationException("Campos chave de " & glfTabela & " não informados.")
                Dim locUpdate As List(Of String) = Lista(CamposUpdate)
                If locUpdate.Count = 0 Then locUpdate = locCampos.Where(Function(c) Not locChaves.Contains(c, StringComparer.OrdinalIgnoreCase)).ToList()

                Data.SaveIndex()
                Data.MoveFirst()
                Do Until Data.EOF
                    If Servico = enumContainerDBServico.ccctDelete Then
                        Dim locValores As New List(Of Object)
                        supExecutaParametros("DELETE FROM " & glfTabela & " WHERE " & Condicao(locChaves, locValores), locValores.ToArray())
                    Else
                        Dim locChaveCompleta As Boolean = locChaves.All(Function(c) Not Vazio(Data.FieldByName(c).Value))
                        Dim locAlteradas As Integer = 0
                        If locChaveCompleta AndAlso locUpdate.Count > 0 Then
                            Dim locValores As New List(Of Object)
                            Dim locSet As String = String.Join(", ", locUpdate.Select(Function(c)
                                                                                          locValores.Add(Valor(c))
                                                                                          Return c & " = @p" & (locValores.Count - 1)
                                                                                      End Function))
                            Dim locWhere As String = Condicao(locChaves, locValores)
                            locAlteradas = supExecutaParametros("UPDATE " & glfTabela & " SET " & locSet & " WHERE " & locWhere, locValores.ToArray())
                        ElseIf locChaveCompleta Then
                            Dim locValores As New List(Of Object)
                            Dim locExiste As DAORecordset = Nothing
                            supCreateRecordsetParametros("SELECT 1 FROM " & glfTabela & " WHERE " & Condicao(locChaves, locValores), locExiste, locValores.ToArray())
                            If locExiste IsNot Nothing AndAlso Not locExiste.EOF Then locAlteradas = 1
                        End If
                        If locAlteradas = 0 Then
                            Dim locInsere As List(Of String) = locCampos.Where(Function(c) Not Vazio(Data.FieldByName(c).Value)).ToList()
                            Dim locValores As List(Of Object) = locInsere.Select(Function(c) Valor(c)).ToList()
                            supExecutaParametros("INSERT INTO " & glfTabela & " (" & String.Join(", ", locInsere) & ") VALUES (" &
                                                 String.Join(", ", Enumerable.Range(0, locInsere.Count).Select(Function(i) "@p" & i)) & ")", locValores.ToArray())
                        End If
                    End If
                    Data.MoveNext()
                Loop
                Data.LoadIndex()
                Return True
            Catch ex As Exception
                Data.LoadIndex()
                Trace.WriteLine("clsContainerDB.Executar (" & glfTabela & "): " & ex.Message)
                Return False
            End Try
        End Function

        ' ---------------------------------------------------------------- inner

        ''' <summary>"k1 = @pN AND k2 = @pN+1" for the current row, adding the values to parValores.</summary>
        Private Function Condicao(parChaves As List(Of String), parValores As List(Of Object)) As String
            Dim locPartes As New List(Of String)
            For Each locChave As String In parChaves
                parValores.Add(Valor(locChave))
                locPartes.Add(locChave & " = @p" & (parValores.Count - 1))
            Next
            Return String.Join(" AND ", locPartes)
        End Function

        ''' <summary>The field's value of the current row, as the column's type wants it (NULL when empty).</summary>
        Private Function Valor(parCampo As String) As Object
            Dim locValor As Object = Data.FieldByName(parCampo).Value
            If Vazio(locValor) Then Return DBNull.Value
            Dim locTipo As String = ""
            glfColunas.TryGetValue(parCampo, locTipo)
            Select Case locTipo
                Case "integer", "smallint", "bigint"
                    If TypeOf locValor Is String AndAlso Trim(CStr(locValor)) = "" Then Return DBNull.Value
                    Dim locNumero As Long = CLng(Val(CStr(locValor)))
                    Return If(locTipo = "smallint", CObj(CShort(locNumero)), If(locTipo = "integer", CObj(CInt(locNumero)), CObj(locNumero)))
                Case "numeric", "double precision", "real", "money"
                    If TypeOf locValor Is String AndAlso Trim(CStr(locValor)) = "" Then Return DBNull.Value
                    Return CDec(locValor)
                Case "timestamp without time zone", "date", "timestamp with time zone"
                    If TypeOf locValor Is String AndAlso Not IsDate(locValor) Then Return DBNull.Value
                    Return CDate(locValor)
                Case "character varying", "character", "text"
                    Return CStr(locValor)
                Case Else
                    Return locValor
            End Select
        End Function

        Private Shared Function Vazio(parValor As Object) As Boolean
            Return parValor Is Nothing OrElse TypeOf parValor Is DBNull
        End Function

        Private Shared Function Lista(parCampos As String) As List(Of String)
            Return If(parCampos, "").Split(New Char() {","c, " "c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(c) c.Trim()).ToList()
        End Function

        ''' <summary>The names of Data's fields, in order.</summary>
        Private Function NomesCampos() As List(Of String)
            Dim locNomes As New List(Of String)
            Do
                Try
                    locNomes.Add(Data.NomeCampo(locNomes.Count))
                Catch ex As ArgumentOutOfRangeException
                    Exit Do
                End Try
            Loop
            Return locNomes
        End Function

        ''' <summary>The columns of the table and their types (names compared without case).</summary>
        Private Function ColunasDaTabela() As Dictionary(Of String, String)
            Dim locColunas As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim locRs As DAORecordset = Nothing
            If supCreateRecordsetParametros("SELECT column_name, data_type FROM information_schema.columns WHERE lower(table_name) = lower(@p0)", locRs, glfTabela) Then
                Do Until locRs.EOF
                    locColunas(CStr(locRs(0).Value)) = CStr(locRs(1).Value)
                    locRs.MoveNext()
                Loop
            End If
            Return locColunas
        End Function

    End Class

End Namespace
