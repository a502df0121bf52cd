' Stands in for VBLibrary.VB6ControlArray(Of T): a VB6 control array. The converted designers
' build it from the elements the form holds (named x_000, x_002 ...); an element's index is the
' number after the last "_" of its Name (its position when the name carries none). Load makes a
' new element like the lowest one, on the same parent, hidden (as VB6 does); Unload removes it.
' The elements may be controls or menu items (both carry a Name).
Imports System.Reflection

Namespace Global.VBLibrary

    Public Class VB6ControlArray(Of T As Class)

        Private ReadOnly mItems As New SortedDictionary(Of Integer, T)

        Public Sub New(ByVal ParamArray items() As T)
            For i As Integer = 0 To items.Length - 1
                If items(i) IsNot Nothing Then mItems(IndexOf(items(i), i)) = items(i)
            Next
        End Sub

        Private Shared Function IndexOf(ByVal item As T, ByVal position As Integer) As Integer
            Dim name As String = TryCast(NameOf_(item), String)
            Dim n As Integer
            If name IsNot Nothing AndAlso name.Contains("_") AndAlso
               Integer.TryParse(name.Substring(name.LastIndexOf("_"c) + 1), n) Then Return n
            Return position
        End Function

        Private Shared Function NameOf_(ByVal item As T) As Object
            Dim p As PropertyInfo = item.GetType().GetProperty("Name", GetType(String))
            Return If(p Is Nothing, Nothing, p.GetValue(item, Nothing))
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Dim value As T = Nothing
                If Not mItems.TryGetValue(index, value) Then
                    Throw New IndexOutOfRangeException("Control array element '" & index & "' doesn't exist")
                End If
                Return value
            End Get
        End Property

        ''' <summary>VB6 Load: a new element at index, made like the lowest element and hidden.</summary>
        Public Sub Load(ByVal index As Integer)
            If mItems.ContainsKey(index) Then
                Throw New InvalidOperationException("Object already loaded: element " & index)
            End If
            Dim model As T = mItems.Values.First()
            Dim element As T = DirectCast(Activator.CreateInstance(model.GetType()), T)
            Dim source As Control = TryCast(model, Control)
            Dim target As Control = TryCast(element, Control)
            If source IsNot Nothing AndAlso target IsNot Nothing Then
                For Each name As String In {"Appearance", "BorderStyle", "BackStyle", "AutoSize", "TextAlign",
                                            "Alignment", "Font", "ForeColor", "BackColor", "Size", "Location",
                                            "Enabled", "Text", "Cursor"}
                    Dim p As PropertyInfo = FindProperty(target.GetType(), name)
                    If p IsNot Nothing AndAlso p.CanRead AndAlso p.CanWrite Then p.SetValue(target, p.GetValue(source, Nothing), Nothing)
                Next
                target.Name = BaseName(source.Name) & "_" & index.ToString("000")
                target.Visible = False
                If source.Parent IsNot Nothing Then source.Parent.Controls.Add(target)
            End If
            mItems(index) = element
        End Sub

        ''' <summary>VB6 Unload: takes the element off its parent and out of the array.</summary>
        Public Sub Unload(ByVal index As Integer)
            Dim element As T = Item(index)
            mItems.Remove(index)
            Dim c As Control = TryCast(element, Control)
            If c IsNot Nothing Then
                If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
                c.Dispose()
            End If
        End Sub

        Private Shared Function FindProperty(ByVal type As Type, ByVal name As String) As PropertyInfo
            ' The most derived declaration wins (a control may shadow a base property with its own type).
            While type IsNot Nothing
                Dim p As PropertyInfo = type.GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                If p IsNot Nothing Then Return p
                type = type.BaseType
            End While
            Return Nothing
        End Function

        Private Shared Function BaseName(ByVal name As String) As String
            If name Is Nothing OrElse Not name.Contains("_") Then Return name
            Return name.Substring(0, name.LastIndexOf("_"c))
        End Function

    End Class

End Namespace
