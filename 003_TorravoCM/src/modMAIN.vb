Imports CM.Comum
Imports System.Runtime.InteropServices
Imports VBLibrary
''' <summary>
''' Minimized, off-taskbar start-up form; Load runs Main, then Shown checks mdiPrincipal.
''' </summary>
Public Class AppMainForm


    Private Sub AppMainForm_Load(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles Me.Load

        Main()

    End Sub

    Private Sub AppMainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        ' While mdiPrincipal is visible this form stays open but hidden until mdiPrincipal
        ' unloads; otherwise it closes at once.
        If Not mdiPrincipal Is Nothing AndAlso mdiPrincipal.Visible Then

            Me.SendToBack()
            Me.Hide()
            mdiPrincipal.Focus()

            AddHandler mdiPrincipal.Unload, _
                       Sub(ByRef Cancel As Short)
                           Me.Close()
                       End Sub

        Else

            Me.Close()

        End If


    End Sub

End Class

Public Structure OFSTRUCT
    Implements System.ICloneable

    Public cBytes As Byte
    Public fFixedDisk As Byte
    Public nErrCode As Short
    Public Reserved1 As Short
    Public Reserved2 As Short
    ''' <summary>
    ''' New Byte(128) makes 129 elements, matching SizeConst for by-value marshalling.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=129, ArraySubType:=UnmanagedType.U1)> _
    Public szPathName() As Byte

    ''' <summary>
    ''' The Boolean is unused; a structure cannot declare a parameterless constructor, and the
    ''' default one leaves the buffer Nothing.
    ''' </summary>
    Public Sub New(ByVal dummyArg As Boolean)
        InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        szPathName = New Byte(128) {}
    End Sub

    ''' <summary>
    ''' The array is cloned so copies do not share one buffer.
    ''' </summary>
    Public Function Clone() As OFSTRUCT
        Dim copia As OFSTRUCT = Me
        copia.szPathName = VB6Support.CloneArray6(szPathName, False)
        Return copia
    End Function

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function
End Structure

Public Structure OSVERSIONINFOEX
    Implements System.ICloneable

    Public dwOSVersionInfoSize As Integer
    Public dwMajorVersion As Integer
    Public dwMinorVersion As Integer
    Public dwBuildNumber As Integer
    Public dwPlatformId As Integer
    Public szCSDVersion As VB6FixedString
    Public wServicePackMajor As Short
    Public wServicePackMinor As Short
    Public wSuiteMask As Short
    Public wProductType As Byte
    Public wReserved As Byte

    Public Sub New(ByVal dummyArg As Boolean)
        InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        szCSDVersion = New VB6FixedString(128)
    End Sub

    Public Function Clone() As OSVERSIONINFOEX
        Dim copia As OSVERSIONINFOEX = Me
        copia.szCSDVersion = szCSDVersion.Clone()
        Return copia
    End Function

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function
End Structure
