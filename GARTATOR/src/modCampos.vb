' Written for GARTATOR: funFormataCampo is called unqualified by clrParametroEtiqueta and
' frmParametroEtiqueta, while the first commit has it only as a member of clrParametroFormulario
' (frmParametroFormulario calls it there). The label screens get the same sample text from it.
Friend Module modCampos

    ''' <summary>Sample text of a numeric field (clrParametroFormulario.funFormataCampo).</summary>
    Friend Function funFormataCampo(ByVal pvlTamanhoCampo As Int16, ByVal pvlDecimaisCampo As Int16, ByVal pMascaraCampo As String) As String
        Return clrParametroFormulario.funFormataCampo(pvlTamanhoCampo, pvlDecimaisCampo, pMascaraCampo)
    End Function

End Module
