' Stands in for VBLibrary.VBRUN: the VB6 runtime constant groups (VBRUN type library) that the
' converted forms assign to control properties (Align, BorderStyle, FillStyle, MousePointer ...).
' Values are those of VB6.
Namespace Global.VBLibrary.VBRUN

    Public Enum MousePointerConstants
        vbDefault = 0
        vbArrow = 1
        vbIbeam = 3
        vbHourglass = 11
    End Enum

    Public Enum AlignConstants
        vbAlignNone = 0
        None = 0
        vbAlignTop = 1
        Top = 1
        alTop = 1
        VB6_Align_Top = 1
        vbAlignBottom = 2
    End Enum

    Public Enum FormBorderStyleConstants
        vbFixedSingle = 1
        FixedSingle = 1
        VB6_FixedSingle = 1
        Fixed3DSingle = 1
        vbFixedDialog = 3
        vbSizableToolWindow = 5
    End Enum

    Public Enum BorderStyleConstants
        vbBSNone = 0
    End Enum

    Public Enum BackStyleConstants
        vbTransparent = 0
    End Enum

    Public Enum FillStyleConstants
        vbFSSolid = 0
        Solid = 0
        vbSolid = 0
        VB6_Solid = 0
    End Enum

    Public Enum KeyCodeConstants
        vbKeyTab = 9
        vbKeyReturn = 13
        vbKeyShift = 16
    End Enum

    Public Enum CheckBoxConstants
        vbUnchecked = 0
        vbChecked = 1
    End Enum

    Public Enum ButtonConstants
        vbButtonGraphical = 1
    End Enum

    Public Enum ComboBoxConstants
        vbComboDropdownList = 2
        ddlDropDownList = 2
    End Enum

    Public Enum StartUpPositionConstants
        vbStartUpManual = 0
        Manual = 0
    End Enum

    Public Enum ScrollBarConstants
        vbBoth = 3
    End Enum

    Public Enum ScaleModeConstants
        vbUser = 0
    End Enum

    Public Enum DragConstants
        vbBeginDrag = 1
    End Enum

    ''' <summary>Flags of VB6PictureBox.Line: a plain line, or a box filled with the colour (VB6 "BF").</summary>
    <Flags>
    Public Enum GraphicsOptions
        BoxFilled = 8
    End Enum

    ''' <summary>Message box styles; both VB6 (vbCritical) and .NET (Critical) names, as files that
    ''' import VBRUN use MsgBoxStyle.Critical too.</summary>
    Public Enum MsgBoxStyle
        OkOnly = 0
        YesNo = 4
        vbCritical = 16
        Critical = 16
        Question = 32
        vbExclamation = 48
        Exclamation = 48
    End Enum

    Public Enum FileAttribute
        Normal = 0
    End Enum

    ''' <summary>Globals reached as VBRUN.vbCritical / VBRUN.vbExclamation, or bare with Imports VBLibrary.VBRUN.</summary>
    Public Module VBRUNGlobals
        Public Const vbBSNone As BorderStyleConstants = BorderStyleConstants.vbBSNone

        ''' <summary>VB6's Screen object under its own name (the same one as VisualBasic6_Support's Screen6).</summary>
        Public ReadOnly Property Screen As VisualBasic6_Support.VB6Screen
            Get
                Return VisualBasic6_Support.VisualBasic6Support.Screen6
            End Get
        End Property
        Public Const vbCritical As Microsoft.VisualBasic.MsgBoxStyle = Microsoft.VisualBasic.MsgBoxStyle.Critical
        Public Const vbExclamation As Microsoft.VisualBasic.MsgBoxStyle = Microsoft.VisualBasic.MsgBoxStyle.Exclamation
    End Module

End Namespace
