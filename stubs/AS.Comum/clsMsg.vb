' Stands in for AS.Comum.clsMsg of the maker's shared library: the messages to the user
' (warning, information, yes/no questions) through SULibrary's message box.
Imports SULibrary.modSULIB

Namespace Global.AS.Comum

    Public NotInheritable Class clsMsg

        Private Sub New()
        End Sub

        Public Shared Sub Exclamacao(ByVal parMensagem As String)
            supSMsgBox(parMensagem, vbExclamation)
        End Sub

        Public Shared Sub Informacao(ByVal parMensagem As String)
            supSMsgBox(parMensagem, vbInformation)
        End Sub

        ''' <summary>Asks yes/no with Yes as the default button (No with parPadraoSim False); True for Yes.</summary>
        Public Shared Function Pergunta(ByVal parMensagem As String, Optional ByVal parPadraoSim As Boolean = True) As Boolean
            Return supFMsgBox(parMensagem, vbQuestion Or vbYesNo Or If(parPadraoSim, vbDefaultButton1, vbDefaultButton2), If(parPadraoSim, 0, 1)) = vbYes
        End Function

        ''' <summary>Asks yes/no with No as the default button; True for Yes.</summary>
        Public Shared Function PerguntaNao(ByVal parMensagem As String, Optional ByVal parPadraoSim As Boolean = False) As Boolean
            Return Pergunta(parMensagem, parPadraoSim)
        End Function

    End Class

End Namespace
