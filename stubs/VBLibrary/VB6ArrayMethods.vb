' Stands in for VBLibrary.VB6ArrayMethods: VB6 array statements and functions (UBound, LBound,
' ReDim, ReDim Preserve, Erase) over .NET arrays, which always start at 0. New elements are made
' as VB6 makes them: objects of a class are created, and a structure's Initialize, where it has
' one, is run.
Imports System.Reflection

Namespace Global.VBLibrary

    Public Module VB6ArrayMethods

        ''' <summary>
        ''' UBound; 0 for an array never dimensioned, as for one ReDim'ed to 0: the callers keep slot 0
        ''' unused (For i = 1 To UBound6(a), UBound6(a) = 0 for an empty list, ReDim Preserve
        ''' a(UBound6(a) + 1) for the next item).
        ''' </summary>
        Public Function UBound6(ByVal Array As Array, Optional ByVal Rank As Integer = 1) As Integer
            If Array Is Nothing Then Return 0
            Return UBound(Array, Rank)
        End Function

        Public Function LBound6(ByVal Array As Array, Optional ByVal Rank As Integer = 1) As Integer
            Return LBound(Array, Rank)
        End Function

        ''' <summary>VB6 ReDim a(lower To upper): a new array of fresh elements (lower is always 0 in .NET).</summary>
        Public Sub Redim6(Of T)(ByRef Array As T(), ByVal Lower As Integer, ByVal Upper As Integer)
            Array = New T(Upper) {}
            Fill(Array, 0)
        End Sub

        ''' <summary>VB6 ReDim Preserve a(lower To upper): keeps the elements that still fit, makes the new ones.</summary>
        Public Sub RedimPreserve6(Of T)(ByRef Array As T(), ByVal Lower As Integer, ByVal Upper As Integer)
            Dim kept As Integer = If(Array Is Nothing, 0, Math.Min(Array.Length, Upper + 1))
            System.Array.Resize(Array, Upper + 1)
            Fill(Array, kept)
        End Sub

        ''' <summary>VB6 Erase of a dynamic array: the array is released.</summary>
        Public Sub Erase6(Of T)(ByRef Array As T())
            Array = Nothing
        End Sub

        Private Sub Fill(Of T)(ByVal array As T(), ByVal from As Integer)
            Dim type As Type = GetType(T)
            If type Is GetType(String) OrElse type.IsArray OrElse type.IsAbstract OrElse type.IsInterface Then Return
            If type.IsValueType Then
                Dim init As MethodInfo = type.GetMethod("Initialize", BindingFlags.Public Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing)
                If init Is Nothing Then Return
                For i As Integer = from To array.Length - 1
                    Dim boxed As Object = array(i)
                    init.Invoke(boxed, Nothing)
                    array(i) = DirectCast(boxed, T)
                Next
            ElseIf type.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso Not GetType(Control).IsAssignableFrom(type) Then
                For i As Integer = from To array.Length - 1
                    array(i) = Activator.CreateInstance(Of T)()
                Next
            End If
        End Sub

    End Module

End Namespace
