''' <summary>
''' Holds the Win32 OFSTRUCT record, with szPathName marshalled inline as 129 bytes, a size
''' InitializeUDT matches because ReDim 128 gives indexes 0 to 128. Clone assigns a CloneArray6
''' result to the array so the copy does not share the original's array reference.
''' </summary>
Public Structure OFSTRUCT
    Implements ICloneable
    Public cBytes As Byte
    Public fFixedDisk As Byte
    Public nErrCode As Short
    Public Reserved1 As Short
    Public Reserved2 As Short
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=129, ArraySubType:=System.Runtime.InteropServices.UnmanagedType.U1)> Public szPathName() As Byte

    Public Sub New(dummyArg As Boolean)
        Me.InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        ReDim Me.szPathName(128)
    End Sub

    Public Function Clone() As OFSTRUCT
        Clone = Me
        Clone.szPathName = VBLibrary.VB6Support.CloneArray6(Of Byte)(Me.szPathName, False)
    End Function

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function
End Structure
