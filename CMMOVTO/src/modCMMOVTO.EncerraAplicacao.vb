Imports SULibrary

Partial Public Module modCMMOVTO

#Region "Área de declaração de objetos e variáveis do módulo"

    'Descrição: Usado para inibi pela tela o caracter digitado
    'Parametro: keyascii representação numérica de um caractere digitado
    'Retorno: Retorna a representação numerica do caracter digitado ou 0, conforme o caso, para inibir na tela o caracter digitado
    Public Function funInibeCaracter(ByVal parKeyAscii As Short) As Short

        ' Starting from the input means the exception path still returns the typed key unchanged.
        Dim localKeyAscii As Short = parKeyAscii

        Try
            Select Case parKeyAscii
                ' Listed characters and code 168 become 0, which suppresses the key. Others, such
                ' as "-", "/" and "_", pass through.
                Case Asc("!"), Asc(""""), Asc("#"), Asc("$"), Asc("%"), Asc("&"), Asc("'"), Asc("("), Asc(")"), Asc("*"), Asc("+"), _
                    Asc(","), Asc("."), Asc(":"), Asc(";"), Asc("<"), Asc("="), Asc(">"), Asc("?"), Asc("@"), Asc("["), Asc("\"), Asc("]"), _
                    Asc("}"), Asc("{"), 168
                    localKeyAscii = 0
                Case Else
                    localKeyAscii = parKeyAscii
            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

        Return localKeyAscii
    End Function

    'Descrição: Encerra a aplicação
    'Parametros: -
    'Retorno: -
    Public Sub EncerraAplicacao()

        Call supEncerraAplicacao()

        ' End stops the process at once, and it runs only on desktop. Otherwise control returns to
        ' the caller.
        If supAmbienteDesktop Then
            End
        End If

    End Sub

#End Region

End Module
