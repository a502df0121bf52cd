' Stands in for the integration client of the maker's financial system (namespace
' TorravoFinanceiro: clsIntegrador and its service FinanceiroServico), through which CMMOVTO asks the
' accounting system (CP) about commitments. That system is another product and is not here: the
' connection is always refused, with the reason in DescricaoErro.
Imports SULibrary

Namespace Global.TorravoFinanceiro

    ''' <summary>The financial system's service, as registered with clsIntegrador.</summary>
    Public Class FinanceiroServico
    End Class

    Public Class clsIntegrador

        Private glfServico As Type

        ''' <summary>Why the last operation failed.</summary>
        Public ReadOnly Property DescricaoErro As String = ""

        ''' <summary>Names the service the client talks to.</summary>
        Public Sub Registra(Of T)()
            glfServico = GetType(T)
        End Sub

        ''' <summary>Connects to system parSistema at parCaminho; always False here (the system is not installed).</summary>
        Public Function Conecta(ByVal parSistema As String, ByVal parCaminho As String, ByVal parRemoto As Boolean) As Boolean
            _DescricaoErro = "O sistema " & parSistema & " não está disponível nesta instalação (" & parCaminho & ")."
            Return False
        End Function

        ''' <summary>Runs command parComando with the rows of parRequisicao; without a connection it fails, the reason in parRetorno's field Retorno.</summary>
        Public Function Executa2(ByVal parComando As String, ByVal parRequisicao As clsContainer, ByVal parRetorno As clsContainer) As Boolean
            _DescricaoErro = "Sem conexão com o sistema para executar " & parComando & "."
            parRetorno.DeleteFields()
            parRetorno.AddField("Retorno", enuContainerDataType.String)
            parRetorno.Insert()
            parRetorno.FieldByName("Retorno").AsString = DescricaoErro
            Return False
        End Function

        Public Sub Desconecta()
        End Sub

    End Class

End Namespace
