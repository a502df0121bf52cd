''' <summary>
''' Holds the Win32 OSVERSIONINFOEX record, with the service-pack text kept in a 128-character
''' VB6FixedString that InitializeUDT creates and the Boolean constructor, ignoring its argument,
''' calls. Clone copies every field by structure assignment, then replaces the fixed string with its
''' own Clone so both copies do not share one object.
''' </summary>
Public Structure OSVERSIONINFOEX
    Implements ICloneable
    Public dwOSVersionInfoSize As Integer
    Public dwMajorVersion As Integer
    Public dwMinorVersion As Integer
    Public dwBuildNumber As Integer
    Public dwPlatformId As Integer
    Public szCSDVersion As VBLibrary.VB6FixedString
    Public wServicePackMajor As Short
    Public wServicePackMinor As Short
    Public wSuiteMask As Short
    Public wProductType As Byte
    Public wReserved As Byte

    Public Sub New(dummyArg As Boolean)
        Me.InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        Me.szCSDVersion = New VBLibrary.VB6FixedString(128)
    End Sub

    Public Function Clone() As OSVERSIONINFOEX
        Clone = Me
        Clone.szCSDVersion = Me.szCSDVersion.Clone()
    End Function

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function
End Structure
