' Stands in for SUControls.SUData (a VB6 Data/ADO data control the designer keeps on some screens;
' the code reads no data through it) and SUCommonDialog (the VB6 common dialog: holds the Windows
' Forms file, colour, font and print dialogs).
Namespace Global.SUControls
    Public Class SUData
        Inherits VBLibrary.VB6UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Property Caption() As String = ""
        Public Property Connect() As String = ""
        Public Property [ReadOnly]() As Boolean
        Public Property RecordPointer() As Integer
        Public Property RefreshPending() As Boolean
        Public Property ToolTipText() As String = ""

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SUCommonDialog
        Inherits System.ComponentModel.Component

        Public Property ColorDialog() As ColorDialog
        Public Property FontDialog() As FontDialog
        Public Property OpenFileDialog() As OpenFileDialog
        Public Property PrintDialog() As PrintDialog
        Public Property SaveFileDialog() As SaveFileDialog
        Public Property DefaultExt() As String = ""
        Public Property FontSize() As Single
        Public Property Name() As String = ""
        Public Property Name6() As String = ""
        Public Property ParentForm() As Form
    End Class
End Namespace
