' Stands in for AS.ValidadorSefaz of the maker's shared library: the validation of NF-e (electronic
' invoices) at SEFAZ, the tax authority's web service, with the user's certificate. No SEFAZ
' service can be reached here: every request is answered with the validator's error reply
' (<ERRO>), which the callers treat as "no answer for the notes".
Imports System.Security

Namespace Global.AS.ValidadorSefaz

    Public NotInheritable Class Validador

        Private Sub New()
        End Sub

        ''' <summary>Validates the notes listed in parArquivo (XML: NFES/NFE with nrNFE and cUF); returns the reply XML.</summary>
        Public Shared Function ValidarSefaz(ByVal parArquivo As String) As String
            Return "<ERRO>" & SecurityElement.Escape("Serviço de validação da SEFAZ não disponível nesta instalação (" & IO.Path.GetFileName(If(parArquivo, "")) & ").") & "</ERRO>"
        End Function

    End Class

End Namespace
