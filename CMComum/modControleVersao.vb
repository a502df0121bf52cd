' Part of CMComum, the product's shared code: the copy's identification used by the programs to
' switch behaviours that a few clients (named by the serial number of their copy) asked for.
Namespace Global.CM.Comum

    Public Module modControleVersao

        ''' <summary>
        ''' A cópia instalada é a do número de série informado (só os dígitos são comparados). Não
        ''' libera nada da licença: apenas diz de qual cliente é a cópia.
        ''' </summary>
        Public Function funNrserie(ByVal parNrSerie As String) As Boolean
            Dim vlCopia As String = SoDigitos(Global.Torravo.CM.modRotinas.glbGenericas.NumeroSerieCopia)
            Return vlCopia <> "" AndAlso vlCopia = SoDigitos(parNrSerie)
        End Function

        Private Function SoDigitos(ByVal parTexto As String) As String
            Return New String((If(parTexto, "")).Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

    End Module

End Namespace
