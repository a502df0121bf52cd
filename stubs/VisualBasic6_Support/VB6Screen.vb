' Stands in for VisualBasic6_Support's Screen6: VB6's Screen object (VB6Screen; the one instance is
' VisualBasic6Support.Screen6) — the mouse pointer shown over every form of the program, and the
' screen's size (in pixels).
Namespace Global.VisualBasic6_Support

    Public NotInheritable Class VB6Screen

        Friend Sub New()
        End Sub

        Private mMousePointer As VBLibrary.VBRUN.MousePointerConstants

        ''' <summary>vbHourglass shows the wait cursor over all forms; any other value the normal one (without a desktop, as in the web API, there is no cursor).</summary>
        Public Property MousePointer As VBLibrary.VBRUN.MousePointerConstants
            Get
                Return mMousePointer
            End Get
            Set(ByVal value As VBLibrary.VBRUN.MousePointerConstants)
                mMousePointer = value
                If SULibrary.modSULIB.supAmbienteConsole() Then Return
                Dim wait As Boolean = (value = VBLibrary.VBRUN.MousePointerConstants.vbHourglass)
                Application.UseWaitCursor = wait
                Cursor.Current = If(wait, Cursors.WaitCursor, Cursors.Default)
            End Set
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return Screen.PrimaryScreen.Bounds.Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Screen.PrimaryScreen.Bounds.Height
            End Get
        End Property

    End Class

End Namespace
