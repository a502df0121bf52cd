''' <summary>
''' Keeps clsCancelTransfObject items in a base list that starts empty, and picks out the items
''' marked Selecionado.
''' </summary>
Public Class clsListaCancelTransf
    Inherits [AS].Comum.clsListaObj(Of clsCancelTransfObject)

    Sub New()
        MyBase.New(New List(Of clsCancelTransfObject))
    End Sub

    Public Overrides Sub OrdenaPadrao()

    End Sub

    ''' <summary>
    ''' Listar os materiais selecionados
    ''' </summary>
    Friend Function Selecionados() As List(Of clsCancelTransfObject)
        ' FindAll returns a new list, which is empty when no item is selected.
        Return glpLista.FindAll(Function(x) x.Selecionado)
    End Function

End Class
