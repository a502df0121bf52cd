' Stands in for the Scripting runtime (Scripting.Dictionary from CreateObject6, IOMode of
' VB6FileSystemObject.OpenTextFile) as VBLibrary offers it.
Namespace Global.VBLibrary.Scripting

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    ''' <summary>Scripting.Dictionary: keys compared as given (binary compare), Add fails on a repeated key.</summary>
    Public Class Dictionary
        Private ReadOnly mItems As New Dictionary(Of Object, Object)

        Public Sub Add(ByVal Key As Object, ByVal Item As Object)
            mItems.Add(Key, Item)
        End Sub

        ''' <summary>Reading a key that isn't there adds it empty, as Scripting.Dictionary does.</summary>
        Default Public ReadOnly Property Item(ByVal Key As Object) As Object
            Get
                If Not mItems.ContainsKey(Key) Then mItems(Key) = Nothing
                Return mItems(Key)
            End Get
        End Property
    End Class

End Namespace
