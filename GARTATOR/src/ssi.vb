''' <summary>
''' Declares two value types, OFSTRUCT and OSVERSIONINFOEX, with fixed-size text buffers for native
''' interop. Each has a constructor whose Boolean argument is ignored; that constructor calls
''' InitializeUDT to allocate the buffer. For OFSTRUCT the buffer is szPathName, where ReDim 128
''' gives indices 0 through 128 and so 129 bytes, matching the inline SizeConst of 128 + 1. For
''' OSVERSIONINFOEX it is a 128-character VB6FixedString. Clone first copies the structure by
''' assignment and then replaces its buffer with the result of CloneArray6 or szCSDVersion.Clone.
''' The ICloneable implementation returns that same clone, boxed.
''' </summary>
Public Structure OFSTRUCT
    Implements ICloneable

    Dim cBytes As Byte
    Dim fFixedDisk As Byte
    Dim nErrCode As Short
    Dim Reserved1 As Short
    Dim Reserved2 As Short
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, ArraySubType:=System.Runtime.InteropServices.UnmanagedType.U1, SizeConst:=128 + 1)> Dim szPathName() As Byte

    Public Sub New(ByVal dummyArg As Boolean)
        InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        ReDim szPathName(128)
    End Sub

    Public Function Clone() As OFSTRUCT
        Dim c As OFSTRUCT

        c = Me
        c.szPathName = VBLibrary.VB6Support.CloneArray6(Me.szPathName, False)

        Clone = c
    End Function

    Private Function System_ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Me.Clone()
    End Function
End Structure

Public Structure OSVERSIONINFOEX
    Implements ICloneable

    Dim dwOSVersionInfoSize As Integer
    Dim dwMajorVersion As Integer
    Dim dwMinorVersion As Integer
    Dim dwBuildNumber As Integer
    Dim dwPlatformId As Integer
    Dim szCSDVersion As VBLibrary.VB6FixedString
    Dim wServicePackMajor As Short
    Dim wServicePackMinor As Short
    Dim wSuiteMask As Short
    Dim wProductType As Byte
    Dim wReserved As Byte

    Public Sub New(ByVal dummyArg As Boolean)
        InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        szCSDVersion = New VBLibrary.VB6FixedString(128)
    End Sub

    Public Function Clone() As OSVERSIONINFOEX
        Dim c As OSVERSIONINFOEX

        c = Me
        c.szCSDVersion = Me.szCSDVersion.Clone

        Clone = c
    End Function

    Private Function System_ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Me.Clone()
    End Function
End Structure
