' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.VBLibrary
    Public Class VB6BorderStyleConstants
    End Class
    Public Class VB6ControlArray
    End Class
    Public Class VB6FixedString
    End Class
    Public Class VB6PictureBox
    End Class
End Namespace
