' Win32-style structures laid out sequentially so their fields marshal in declared order for
' native calls: process start-up input and output, a point, a rectangle, and a window message.
' Handles and pointers are held as 32-bit Integer fields.
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential)> _
Public Structure STARTUPINFO
    ''' <summary>
    ''' By the usual Win32 convention, cb is set to the structure's byte size before the structure
    ''' is passed to a native call.
    ''' </summary>
    Dim cb As Integer
    Dim lpReserved As String
    Dim lpDesktop As String
    Dim lpTitle As String
    Dim dwX As Integer
    Dim dwY As Integer
    Dim dwXSize As Integer
    Dim dwYSize As Integer
    Dim dwXCountChars As Integer
    Dim dwYCountChars As Integer
    Dim dwFillAttribute As Integer
    Dim dwFlags As Integer
    Dim wShowWindow As Int16
    Dim cbReserved2 As Int16
    Dim lpReserved2 As Integer
    Dim hStdInput As Integer
    Dim hStdOutput As Integer
    Dim hStdError As Integer
End Structure

<StructLayout(LayoutKind.Sequential)> _
Public Structure PROCESS_INFORMATION
    Dim hProcess As Integer
    Dim hThread As Integer
    Dim dwProcessID As Integer
    Dim dwThreadID As Integer
End Structure

<StructLayout(LayoutKind.Sequential)> _
Public Structure POINTAPI
    Public X As Integer
    Public Y As Integer
End Structure

<StructLayout(LayoutKind.Sequential)> _
Public Structure RECT
    Public Left As Integer
    Public Top As Integer
    Public Right As Integer
    Public Bottom As Integer
End Structure

<StructLayout(LayoutKind.Sequential)> _
Public Structure MSG
    Public hWnd As Integer
    Public message As Integer
    Public wParam As Integer
    Public lParam As Integer
    Public time As Integer
    ''' <summary>
    ''' The point is embedded inline, so MSG marshals as five integers followed by X and Y.
    ''' </summary>
    Public pt As POINTAPI
End Structure
