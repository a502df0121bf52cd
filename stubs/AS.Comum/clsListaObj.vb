' Stands in for AS.Comum.clsListaObj(Of T) of the maker's shared library: the base of the typed
' lists the programs keep (a List(Of T) the derived class holds in glpLista and orders by default
' with OrdenaPadrao), with finding, filtering, removing and ordering in place.
Namespace Global.AS.Comum

    Public Class clsListaObj(Of T)

        Protected glpLista As List(Of T)

        Public Sub New(ByVal parLista As List(Of T))
            glpLista = If(parLista, New List(Of T))
        End Sub

        ''' <summary>Puts the list in its default order (the derived list says which).</summary>
        Public Overridable Sub OrdenaPadrao()
        End Sub

        Public Sub Adiciona(ByVal parItem As T)
            glpLista.Add(parItem)
        End Sub

        Public ReadOnly Property PossuiRegistros As Boolean
            Get
                Return glpLista.Count > 0
            End Get
        End Property

        Public ReadOnly Property RetornaNumeroRegistros As Integer
            Get
                Return glpLista.Count
            End Get
        End Property

        ''' <summary>The item at parIndice (0 = first).</summary>
        Public Function RetornaItemListaPorIndice(ByVal parIndice As Integer) As T
            Return glpLista(parIndice)
        End Function

        Public Function RetornaLista() As List(Of T)
            Return glpLista
        End Function

        Public Function ToList() As List(Of T)
            Return New List(Of T)(glpLista)
        End Function

        Public Function First() As T
            Return glpLista.First()
        End Function

        Public Function Find(ByVal parCondicao As Predicate(Of T)) As T
            Return glpLista.Find(parCondicao)
        End Function

        Public Function FindAll(ByVal parCondicao As Predicate(Of T)) As List(Of T)
            Return glpLista.FindAll(parCondicao)
        End Function

        Public Function FindIndex(ByVal parItem As T) As Integer
            Return glpLista.IndexOf(parItem)
        End Function

        Public Sub RemoveWhere(ByVal parCondicao As Predicate(Of T))
            glpLista.RemoveAll(parCondicao)
        End Sub

        ''' <summary>Orders the list in place by parChave (then parChave2).</summary>
        Public Sub OrderBy(ByVal parChave As Func(Of T, Object), Optional ByVal parChave2 As Func(Of T, Object) = Nothing)
            Dim locOrdem As IOrderedEnumerable(Of T) = glpLista.OrderBy(parChave)
            If parChave2 IsNot Nothing Then locOrdem = locOrdem.ThenBy(parChave2)
            glpLista = locOrdem.ToList()
        End Sub

        ''' <summary>Orders the list in place by parChave (then parChave2), highest first.</summary>
        Public Sub OrderByDesc(ByVal parChave As Func(Of T, Object), Optional ByVal parChave2 As Func(Of T, Object) = Nothing)
            Dim locOrdem As IOrderedEnumerable(Of T) = glpLista.OrderByDescending(parChave)
            If parChave2 IsNot Nothing Then locOrdem = locOrdem.ThenByDescending(parChave2)
            glpLista = locOrdem.ToList()
        End Sub

    End Class

End Namespace
