' Stands in for VBLibrary.VB6FixedString: a VB6 fixed-length string (String * n). Value always
' holds exactly n characters: what is set is cut to n or padded with spaces; a new one holds
' n Chr(0), as VB6 fills it.
Namespace Global.VBLibrary

    Public Class VB6FixedString

        Private ReadOnly mLength As Integer
        Private mValue As String

        Public Sub New(ByVal length As Integer)
            mLength = length
            mValue = New String(ChrW(0), length)
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mValue = If(value.Length >= mLength, value.Substring(0, mLength), value.PadRight(mLength))
            End Set
        End Property

        Public Function Clone() As VB6FixedString
            Dim copy As New VB6FixedString(mLength)
            copy.mValue = mValue
            Return copy
        End Function

    End Class

End Namespace
