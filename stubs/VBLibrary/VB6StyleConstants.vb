' Stands in for VBLibrary's VB6 style enumerations (BorderStyle, BackStyle, Appearance of VB6
' controls, check box values, VBMSGBOXStyle of message boxes) that the converted code assigns; the many spellings are the converter's, all
' mapped to the VB6 values.
Namespace Global.VBLibrary

    Public Enum VB6BorderStyleConstants
        vbBSNone = 0
        None = 0
        vb6None = 0
        VB6_None = 0
        VB6NoBorder = 0
        VbBorderStyleNone = 0
        vb_None = 0
        vbFixedSingle = 1
        FixedSingle = 1
        Fixed_Single = 1
        vbBSSingle = 1
        VB6FixedSingle = 1
        VB6_FixedSingle = 1
        VB6BorderStyleFixedSingle = 1
        vb_Fixed_Single = 1
    End Enum

    Public Enum VB6BackStyleConstants
        vbTransparent = 0
        Transparent = 0
        VB6Transparent = 0
        VB6_Transparent = 0
        vbBSTransparent = 0
        OpaqueTransparent = 0
        Opaque = 1
    End Enum

    Public Enum VB6AppearanceConstants
        vbFlat = 0
        VB6Flat = 0
        vbAppearFlat = 0
    End Enum

    ''' <summary>Check box values under the name the converter gave them in some files.</summary>
    Public Enum Button_Value
        vbUnchecked = 0
        vbChecked = 1
    End Enum

    Public Enum VBMSGBOXStyle
        Critical = 16
        Exclamation = 48
        Information = 64
    End Enum

End Namespace
