' Stands in for VBLibrary's global VB6 constants that the code names bare (with Imports
' VBLibrary): check box values, mouse pointers, Show's modal flag, key codes and the Shift mask,
' with VB6's values.
Namespace Global.VBLibrary

    Public Module VB6Constants
        Public Const vbUnchecked As VBRUN.CheckBoxConstants = VBRUN.CheckBoxConstants.vbUnchecked
        Public Const vbChecked As VBRUN.CheckBoxConstants = VBRUN.CheckBoxConstants.vbChecked
        Public Const vbDefault As VBRUN.MousePointerConstants = VBRUN.MousePointerConstants.vbDefault
        Public Const vbHourglass As VBRUN.MousePointerConstants = VBRUN.MousePointerConstants.vbHourglass
        Public Const vbModeless As Integer = 0
        Public Const vbModal As Integer = 1
        Public Const vbShiftMask As Integer = 1
        Public Const vbKeyBack As Integer = 8
        Public Const vbKeyReturn As Integer = 13
        Public Const vbKeySpace As Integer = 32
        Public Const vbKeyInsert As Integer = 45
        Public Const vbKeyDelete As Integer = 46
        Public Const vbKey9 As Integer = 57
        Public Const vbKeyA As Integer = 65
        Public Const vbKeyX As Integer = 88
        Public Const vbKeyF2 As Integer = 113
    End Module

End Namespace
