' Stands in for AS.Comum.modVinculaMaterialFabricante of the maker's shared library: materials
' found by the code their manufacturer gives them (bar code, FabricanteMaterial.cdCodigoBarra).
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Module modVinculaMaterialFabricante

        ''' <summary>
        ''' The material code linked to manufacturer code parCodigoFabrica (of material type
        ''' parTipoMaterial: 1 consumption, 2 goods, 3 works; 0 any); "" when there is none.
        ''' </summary>
        Public Function funProcuraCdMaterialFabrica(ByVal parCodigoFabrica As Object, Optional ByVal parTipoMaterial As Integer = 0) As String
            Dim locCodigo As String = Trim(CStr(If(TypeOf parCodigoFabrica Is DBNull, "", If(parCodigoFabrica, ""))))
            If locCodigo = "" Then Return ""
            Dim locSQL As String = "SELECT MIN(FM.cdMaterial) FROM FabricanteMaterial FM INNER JOIN Produto P ON P.cdMaterial = FM.cdMaterial WHERE FM.cdCodigoBarra = @p0"
            Dim locValor As Object
            If parTipoMaterial > 0 Then
                locValor = modXLIB.ValorConsulta(locSQL & " AND P.tpMaterial = @p1", locCodigo, parTipoMaterial)
            Else
                locValor = modXLIB.ValorConsulta(locSQL, locCodigo)
            End If
            Return If(locValor Is Nothing, "", CStr(locValor))
        End Function

    End Module

End Namespace
