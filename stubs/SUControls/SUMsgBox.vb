' Stands in for SUControls.SUMsgBox: the library's message box; the code uses only its style
' constants (the VB MsgBox values), passed on to SULibrary's supSMsgBox.
Namespace Global.SUControls
    Public NotInheritable Class SUMsgBox
        Public Enum SUMsgBoxStyle
            vbOKOnly = MsgBoxStyle.OkOnly
            vbCritical = MsgBoxStyle.Critical
        End Enum
    End Class
End Namespace
