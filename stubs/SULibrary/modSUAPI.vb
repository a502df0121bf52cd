' Stands in for the Windows API declarations SULibrary gave the programs (user32, hhctrl.ocx) and
' their constants. Mono has no user32: the functions the programs reach get a managed body over
' Windows Forms (FindWindow looks among this program's open windows, SetWindowLong's
' GWL_HWNDPARENT sets the owner form, GetKeyState answers for Shift/Ctrl/Alt, HtmlHelp opens the
' help file with the system's viewer or says it is missing); the menu walk (GetMenuItemCount,
' GetMenuString, GetSubMenu) stays a plain declaration, which nothing starts.
Namespace Global.SULibrary

    Public Module modSUAPI

        Public Const MF_BYPOSITION As Integer = &H400
        Public Const HH_DISPLAY_TOPIC As Integer = 0
        Public Const SW_SHOWNORMAL As Integer = 1

        Public Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As Integer) As Integer
        Public Declare Function GetMenuString Lib "user32" Alias "GetMenuStringA" (ByVal hMenu As Integer, ByVal wIDItem As Integer, ByVal lpString As String, ByVal nMaxCount As Integer, ByVal wFlag As Integer) As Integer
        Public Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer

        ''' <summary>The handle of this program's open window titled lpWindowName (0 when none).</summary>
        Public Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
            For Each locForm As Form In Application.OpenForms
                If locForm.Text = lpWindowName Then Return locForm.Handle.ToInt32()
            Next
            Return 0
        End Function

        ''' <summary>Only GWL_HWNDPARENT (-8): the window dwNewLong becomes the owner of hWnd. Returns the previous owner's handle.</summary>
        Public Function SetWindowLong(ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
            Dim locForm As Form = TryCast(Control.FromHandle(New IntPtr(hWnd)), Form)
            If nIndex <> -8 OrElse locForm Is Nothing Then Return 0
            Dim locAnterior As Integer = If(locForm.Owner Is Nothing, 0, locForm.Owner.Handle.ToInt32())
            Dim locDono As Form = TryCast(Control.FromHandle(New IntPtr(dwNewLong)), Form)
            If locDono IsNot locForm Then locForm.Owner = locDono
            Return locAnterior
        End Function

        ''' <summary>Negative while the key is down: known for Shift, Ctrl and Alt (Control.ModifierKeys); 0 for other keys.</summary>
        Public Function GetKeyState(ByVal nVirtKey As Integer) As Short
            Select Case nVirtKey
                Case Keys.ShiftKey : Return If((Control.ModifierKeys And Keys.Shift) <> 0, CShort(-128), CShort(0))
                Case Keys.ControlKey : Return If((Control.ModifierKeys And Keys.Control) <> 0, CShort(-128), CShort(0))
                Case Keys.Menu : Return If((Control.ModifierKeys And Keys.Alt) <> 0, CShort(-128), CShort(0))
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>
        ''' Help viewer of the original (hhctrl.ocx), managed: the help file the caller names is opened
        ''' with the system's viewer when it is there (the viewer's process id is returned); when it is
        ''' not, the user is told so and 0 is returned.
        ''' </summary>
        Public Function HtmlHelp(ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
            Dim locArquivo As String = If(pszFile, "").Trim()
            If locArquivo <> "" AndAlso Not IO.Path.IsPathRooted(locArquivo) Then locArquivo = IO.Path.Combine(supCaminhoAplicacao(), locArquivo)
            If locArquivo = "" OrElse Not IO.File.Exists(locArquivo) Then
                supSMsgBox("Arquivo de ajuda não encontrado" & If(locArquivo = "", ".", ": " & locArquivo), MsgBoxStyle.Exclamation)
                Return 0
            End If
            Using locVisualizador As Process = Process.Start(New ProcessStartInfo(locArquivo) With {.UseShellExecute = True})
                Return If(locVisualizador Is Nothing, 0, locVisualizador.Id)
            End Using
        End Function

    End Module

End Namespace
