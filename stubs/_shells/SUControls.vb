' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.SUControls
    Public Interface ISUButtonBar
    End Interface
    Public Interface ISUCheckBox
    End Interface
    Public Interface ISUComboBox
    End Interface
    Public Interface ISUCommandButton
    End Interface
    Public Interface ISUForm
    End Interface
    Public Interface ISUFrame
    End Interface
    Public Interface ISUGrid
    End Interface
    Public Interface ISULabel
    End Interface
    Public Interface ISUMask
    End Interface
    Public Interface ISUMenu
    End Interface
    Public Interface ISUOptionButton
    End Interface
    Public Interface ISUPictureBox
    End Interface
    Public Interface ISUSSTab
    End Interface
    Public Interface ISUTextBox
    End Interface
    Public Class SUButtonBar
    End Class
    Public Class SUButtonBarButton
    End Class
    Public Class SUCheckBox
    End Class
    Public Class SUComboBox
    End Class
    Public Class SUCommandButton
    End Class
    Public Class SUForm
    End Class
    Public Class SUFrame
    End Class
    Public Class SUGrid
    End Class
    Public Class SUGridColumn
    End Class
    Public Class SUGridLayout
    End Class
    Public Class SUGridVListItem
    End Class
    Public Class SUHScrollBar
    End Class
    Public Class SUImageList
    End Class
    Public Class SULabel
    End Class
    Public Class SULine
    End Class
    Public Class SUMainMenu
    End Class
    Public Class SUMask
    End Class
    Public Class SUMdiForm
    End Class
    Public Class SUMenu
    End Class
    Public Class SUOptionButton
    End Class
    Public Class SUPictureBox
    End Class
    Public Class SUSSPanel
    End Class
    Public Class SUSSTab
    End Class
    Public Class SUStatusBar
    End Class
    Public Class SUStatusBarPanel
    End Class
    Public Class SUTab
    End Class
    Public Class SUTabAssist
    End Class
    Public Class SUTextBox
    End Class
    Public Class SUTimer
    End Class
    Public Class SUVScrollBar
    End Class
End Namespace
