' Part of CMComum, the product's shared code: CM.Comum.clsExclusaoFornecedoresNaoUtilizados, the
' one-off clean-up of the main program's menu: removes the suppliers registered with neither CPF nor
' CNPJ that no movement, note or material uses.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Class clsExclusaoFornecedoresNaoUtilizados

        ''' <summary>
        ''' Exclui, numa transação, os fornecedores sem CPF/CNPJ (NrCGCCPF vazio) que nenhum movimento
        ''' nem material usa, com seus endereços, contatos e categorias; informa quantos foram excluídos.
        ''' </summary>
        Public Sub ExcluiFornecedoresSemDocumentos()
            Const vlSemDocumento As String = "(SELECT F.cdFornecedor FROM Fornecedor F" &
                                              " WHERE COALESCE(TRIM(F.NrCGCCPF), '') = ''" &
                                              " AND NOT EXISTS (SELECT 1 FROM Movimento M WHERE M.cdFornecedor = F.cdFornecedor)" &
                                              " AND NOT EXISTS (SELECT 1 FROM MaterialFornecedor MF WHERE MF.cdFornecedor = F.cdFornecedor))"
            Try
                supBeginTrans()
                For Each vlTabela As String In {"EnderecoFornecedor", "ContatosFornecedor", "CategoriaFornecedor"}
                    supExecutaParametros("DELETE FROM " & vlTabela & " WHERE cdFornecedor IN " & vlSemDocumento)
                Next
                Dim vlExcluidos As Integer = supExecutaParametros("DELETE FROM Fornecedor WHERE cdFornecedor IN " & vlSemDocumento)
                supCommitTrans()
                supSMsgBox("Exclusão concluída: " & vlExcluidos & " fornecedor(es) sem CPF/CNPJ excluído(s).", MsgBoxStyle.Information)
            Catch ex As Exception
                If glbInTransacao Then supRollback()
                supSMsgBox("Erro na exclusão dos fornecedores: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

    End Class

End Namespace
