' Written for GARTATOR: funFormataCampo is called unqualified by clrParametroEtiqueta and
' frmParametroEtiqueta, while the first commit has it only as a member of clrParametroFormulario
' (frmParametroFormulario calls it there). The label screens get the same sample text here.
Imports VBLibrary
Imports VBLibrary.VB6Methods

Friend Module modCampos

    ''' <summary>
    ''' Sample text of a numeric field: nines for its size (decimals after a comma), formatted with its
    ''' mask. Example: size 8, 2 decimals, "#0.00" formats "99999,99".
    ''' </summary>
    Friend Function funFormataCampo(ByVal pvlTamanhoCampo As Int16, ByVal pvlDecimaisCampo As Int16, ByVal pMascaraCampo As String) As String
        Try
            Dim VL_tamint As Integer = If(pvlDecimaisCampo > 0, pvlDecimaisCampo + 1, 0)
            Dim VL_Total As String = String6(pvlTamanhoCampo - VL_tamint, "9")
            If pvlDecimaisCampo > 0 Then
                VL_Total = VL_Total & "," & String6(pvlDecimaisCampo, "9")
            End If
            If pvlTamanhoCampo > 15 Then
                Return Format6((Val(VL_Total) - 10), pMascaraCampo, 0, 0)
            End If
            Return Format6(VL_Total, pMascaraCampo, 0, 0)
        Catch
            Call supTrataErro(Err, Nothing)
            Return String.Empty
        End Try
    End Function

End Module
