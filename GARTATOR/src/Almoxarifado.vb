' Written for GARTATOR: Almoxarifado and AlmoxarifadoRepository are missing from the first commit.
' clrControleEstoque (trgParametrosMensais) is their caller: it checks that a warehouse code exists
' and shows its description.
Imports SULibrary

''' <summary>A warehouse (table ALMOXARIFADO).</summary>
Public Class Almoxarifado
    Public Property cdAlmoxarifado As Integer
    Public Property dsAlmoxarifado As String
End Class

Public Class AlmoxarifadoRepository

    ''' <summary>The warehouse of that code, or Nothing when there is none.</summary>
    Public Function Recuperar(parCdAlmoxarifado As Integer) As Almoxarifado
        Dim rs As DAORecordset = Nothing
        If Not modSUSQL.supCreateRecordsetParametros("SELECT cdAlmoxarifado, dsAlmoxarifado FROM ALMOXARIFADO WHERE cdAlmoxarifado = @p0", rs, parCdAlmoxarifado) Then
            Throw New ApplicationException("Não foi possível ler o almoxarifado " & parCdAlmoxarifado & ".")
        End If
        Recuperar = Nothing
        If Not rs.EOF Then
            Recuperar = New Almoxarifado With {.cdAlmoxarifado = CInt(rs("cdAlmoxarifado").Value), .dsAlmoxarifado = CStr(rs("dsAlmoxarifado").Value)}
        End If
        rs.Close()
    End Function

End Class
