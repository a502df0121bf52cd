' Stands in for VBLibrary.VB6Form: the base of the converted forms, a Windows Forms Form with
' the VB6 Form members the code calls (hWnd, Caption, MousePointer, ActiveControl, SetFocus,
' Show Modal/OwnerForm, the VB6 Controls collection that also holds the menu items, and the
' design-time ScaleMode, FillColor and DDE LinkMode/LinkTopic, kept as set: there is no DDE here).
Namespace Global.VBLibrary

    Public Class VB6Form
        Inherits Form

        ''' <summary>VB6 hWnd: the window handle as a number.</summary>
        Public ReadOnly Property hWnd As Integer
            Get
                Return Handle.ToInt32()
            End Get
        End Property

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private mMousePointer As VBRUN.MousePointerConstants

        ''' <summary>VB6 MousePointer of the form: the cursor shown over it.</summary>
        Public Property MousePointer As VBRUN.MousePointerConstants
            Get
                Return mMousePointer
            End Get
            Set(ByVal value As VBRUN.MousePointerConstants)
                mMousePointer = value
                Select Case value
                    Case VBRUN.MousePointerConstants.vbHourglass : Cursor = Cursors.WaitCursor
                    Case VBRUN.MousePointerConstants.vbArrow : Cursor = Cursors.Arrow
                    Case VBRUN.MousePointerConstants.vbIbeam : Cursor = Cursors.IBeam
                    Case Else : Cursor = Cursors.Default
                End Select
            End Set
        End Property

        ''' <summary>VB6 ActiveControl: the control that has the focus on this form.</summary>
        Public ReadOnly Property ActiveControl6 As Control
            Get
                Return ActiveControl
            End Get
        End Property

        ''' <summary>VB6 SetFocus: brings the form forward with the focus.</summary>
        Public Sub SetFocus()
            Activate()
            Focus()
        End Sub

        ''' <summary>VB6 ScaleMode, kept as set: the converted code measures in pixels whatever it holds.</summary>
        Public Property ScaleMode As VBRUN.ScaleModeConstants
        Public Property FillColor As Color
        Public Property LinkMode As Short
        Public Property LinkTopic As String

        ''' <summary>VB6 Show: Modal 1 (vbModal) shows the form as a dialog, 0 shows it and returns.</summary>
        Public Overridable Overloads Sub Show(ByVal Modal As Integer, Optional ByVal OwnerForm As Object = Nothing)
            Dim owner As IWin32Window = TryCast(OwnerForm, IWin32Window)
            If Modal = 1 Then
                If owner Is Nothing Then ShowDialog() Else ShowDialog(owner)
            ElseIf owner Is Nothing Then
                Show()
            Else
                Show(owner)
            End If
        End Sub

        ''' <summary>
        ''' VB6 Controls: every control of the form, nested ones too, and every menu item of its
        ''' menu strips, as VB6 counts menus among a form's controls.
        ''' </summary>
        Public ReadOnly Property Controls6 As List(Of Object)
            Get
                Dim all As New List(Of Object)
                AddControls(Me, all)
                Return all
            End Get
        End Property

        Private Shared Sub AddControls(ByVal parent As Control, ByVal all As List(Of Object))
            For Each c As Control In parent.Controls
                all.Add(c)
                Dim strip As ToolStrip = TryCast(c, ToolStrip)
                If strip IsNot Nothing Then AddItems(strip.Items, all)
                AddControls(c, all)
            Next
        End Sub

        Private Shared Sub AddItems(ByVal items As ToolStripItemCollection, ByVal all As List(Of Object))
            For Each item As ToolStripItem In items
                all.Add(item)
                Dim dropDown As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
                If dropDown IsNot Nothing Then AddItems(dropDown.DropDownItems, all)
            Next
        End Sub

    End Class

End Namespace
