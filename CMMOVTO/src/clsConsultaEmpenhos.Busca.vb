' The loading of the commitments (empenhos) that clsConsultaEmpenhos reads, which the first commit
' lacks. Commitments belong to the public accounting system (CP) a year is integrated with
' (ParametrosIntegracaoCMCP with idIntegracao 2 names the folder of its CPODBC.INI). That system is
' another product and is not part of this installation, so this is a plain stand-in: it finds the
' year's integration and reports that the commitments cannot be read.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Partial Friend Class clsConsultaEmpenhos

    Private Structure typIntegracaoCP
        Dim dtExercicio As Short
        Dim inAtivado As Short
        Dim dsCaminho As String
    End Structure

    ''' <summary>Integration of each exercise with CP; element 0 unused.</summary>
    Private glfMatrizIntegracaoCP() As typIntegracaoCP

    Private Function BuscaEmpenhos(ByVal parAnoExericio As Short, ByVal parcdUG As Short, ByVal parcdFornecedor As Integer) As Boolean
        Dim locRs As DAORecordset = Nothing
        Dim locCaminho As String

        locMsgRetorno = ""
        If glfMatrizIntegracaoCP Is Nothing Then
            ReDim glfMatrizIntegracaoCP(0)
            If Not supCreateRecordsetParametros("SELECT dtExercicio, idIntegracao, dsCaminho FROM ParametrosIntegracaoCMCP ORDER BY dtExercicio", locRs) Then Return False
            While Not locRs.EOF
                ReDim Preserve glfMatrizIntegracaoCP(UBound(glfMatrizIntegracaoCP) + 1)
                With glfMatrizIntegracaoCP(UBound(glfMatrizIntegracaoCP))
                    .dtExercicio = CShort(locRs("dtExercicio").Value)
                    .inAtivado = If(Val(locRs("idIntegracao").Value & "") = 2, 1S, 0S)
                    .dsCaminho = locRs("dsCaminho").Value & ""
                End With
                locRs.MoveNext()
            End While
            locRs.Close()
        End If

        locCaminho = funRetornaCaminhoCPODBCPorAno(parAnoExericio)
        If locCaminho = "" Then
            locMsgRetorno = "O exercício " & parAnoExericio & " não está integrado com a Contabilidade Pública."
        Else
            locMsgRetorno = "Os empenhos da Unidade Gestora " & parcdUG & " estão na Contabilidade Pública (" & locCaminho & "), que não faz parte desta instalação."
        End If
        Return False
    End Function

End Class
