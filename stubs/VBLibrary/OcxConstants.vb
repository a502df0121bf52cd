' Stands in for the constant groups of the ActiveX controls the converted designers still name
' through VBLibrary: Threed (Sheridan 3D panel) and MSComctlLib (TreeView label editing).
Namespace Global.VBLibrary.Threed

    Public Enum Constants_Alignment
        vbAlignLeft = 0
    End Enum

    Public Enum Constants_BackStyle
        vb3DNormal = 1
    End Enum

    Public Enum Constants_FloodType
        vb3Flat = 0
    End Enum

    Public Enum Constants_PictureBackgroundStyle
        vb3Tiled = 1
    End Enum

End Namespace

Namespace Global.VBLibrary.MSComctlLib

    Public Enum LabelEditConstants
        tvwManual = 1
    End Enum

End Namespace
