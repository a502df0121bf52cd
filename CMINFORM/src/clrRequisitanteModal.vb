Imports SULibrary
Imports SUControls

' The window of modCMINFORM.subRequisitanteModal (missing in the first commit, written from that
' caller): it shows a requisitioner's organ and every level above it, one label a level, the top
' level in lblRequisitante(0), and closes on CmdFecha.
Public Class clrRequisitanteModal
    Inherits SUControlador

    ''' <summary>The level labels of the form, top level first.</summary>
    Public Property lblRequisitante As ISULabel()
    Public WithEvents CmdFecha As ISUCommandButton

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub CmdFecha_Click()
        Form.Close()
    End Sub
End Class
