' Stands in for VBLibrary.Constants, VBLibrary.VBRDO and VBLibrary.VB6: VB6 constants reached through
' those names (message box styles, key codes, check box values, data-access kinds) and VB6's Format as VB6.Format.
Namespace Global.VBLibrary

    Public NotInheritable Class Constants
        Public Const vbOKOnly As MsgBoxStyle = MsgBoxStyle.OkOnly
        Public Const vbCritical As MsgBoxStyle = MsgBoxStyle.Critical
        Public Const vbExclamation As MsgBoxStyle = MsgBoxStyle.Exclamation
        Public Const vbKeyTab As Integer = 9
        Public Const vbKeyReturn As Integer = 13
        Public Const vbKeyDelete As Integer = 46
        Public Const vbDefault As VBRUN.MousePointerConstants = VBRUN.MousePointerConstants.vbDefault
        Public Const dbOpenSnapshot As Integer = 4
        Public Const dbExecSQL As SULibrary.TipoRecordset = SULibrary.TipoRecordset.Execute
    End Class

    ''' <summary>RDO statement kinds passed to supCreateRecordset: a statement without rows, or a query.</summary>
    Public Enum VBRDO
        VBRDO_EXECUTE = SULibrary.TipoRecordset.Execute
        VBRDO_EXECUTEQUERY = SULibrary.TipoRecordset.dbOpenSnapshot
    End Enum

    Public NotInheritable Class VB6
        Public Const vbUnchecked As VBRUN.CheckBoxConstants = VBRUN.CheckBoxConstants.vbUnchecked
        Public Const vbChecked As VBRUN.CheckBoxConstants = VBRUN.CheckBoxConstants.vbChecked

        Public Shared Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return VB6Methods.Format6(Expression, Style)
        End Function
    End Class

End Namespace
