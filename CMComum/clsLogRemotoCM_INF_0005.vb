' Part of CMComum, the product's shared code: Torravo.CM.clsLogRemotoCM_INF_0005, the monthly usage
' record of the supplier registry that the main program makes at start-up (parameter
' LoggerApp_CadFornecedor holds the month of the last one). There is no remote service here: the
' record goes to the program's own access log.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.Torravo.CM

    Public Class clsLogRemotoCM_INF_0005

        ''' <summary>Registra no log de acesso quantos fornecedores há e quantos estão sem CPF/CNPJ.</summary>
        Public Sub GravaLog()
            Try
                Dim vlTotal As Object = Global.CM.Comum.modCMConsulta.funValor("SELECT COUNT(*) FROM Fornecedor")
                Dim vlSemDocumento As Object = Global.CM.Comum.modCMConsulta.funValor("SELECT COUNT(*) FROM Fornecedor WHERE COALESCE(TRIM(NrCGCCPF), '') = ''")
                supLog("CM_INF_0005", "Cadastro de fornecedores: " & Global.CM.Comum.modCMConsulta.funInteiro(vlTotal) & " fornecedor(es), " &
                       Global.CM.Comum.modCMConsulta.funInteiro(vlSemDocumento) & " sem CPF/CNPJ")
            Catch ex As Exception
                ' O registro de uso não impede a entrada no sistema.
            End Try
        End Sub

    End Class

End Namespace
