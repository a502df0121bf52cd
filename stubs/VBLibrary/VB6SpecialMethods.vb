' Stands in for VBLibrary.VB6SpecialMethods: forms of VB6 calls that have no .NET statement —
' ByVal in a call's argument list, and the automatic instance of a variable declared As New.
Namespace Global.VBLibrary

    Public Module VB6SpecialMethods

        ''' <summary>VB6 "ByVal x" in a call: the value itself, so the callee can't change the caller's variable.</summary>
        Public Function ByVal6(Of T)(ByVal Value As T) As T
            Return Value
        End Function

        ''' <summary>A variable declared As New: the instance held, or a new one when there is none or it was closed.</summary>
        Public Function AutoNewForm6(Of T As {Class, New})(ByRef Instance As T) As T
            Dim control As Control = TryCast(Instance, Control)
            If Instance Is Nothing OrElse (control IsNot Nothing AndAlso control.IsDisposed) Then Instance = New T()
            Return Instance
        End Function

    End Module

End Namespace
