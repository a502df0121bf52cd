' Stands in for AS.Comum.clsMaterialService and clsCadastroCorporativoService of the maker's
' shared library: the material lookup of the movement screens, and the check of a supplier
' against the suppliers' register (Fornecedor) when a supplier code is typed.
Imports SULibrary.modSULIB

Namespace Global.AS.Comum

    Public NotInheritable Class clsMaterialService

        Private Sub New()
        End Sub

        ''' <summary>The lookup of the materials of type parTipoMaterial (0: all); the chosen code comes back in glbItemSelect.</summary>
        Public Shared Sub ConsultaF2(ByVal parTipoMaterial As Integer, ByVal parSomenteDesbloqueados As Boolean)
            Dim locSQL As String = "SELECT cdMaterial, daMaterial, tpMaterial FROM Produto WHERE 1 = 1"
            If parTipoMaterial > 0 Then locSQL &= " AND tpMaterial = " & parTipoMaterial
            If parSomenteDesbloqueados Then locSQL &= " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
            glbTituloConsulta = "Materiais"
            glbCampo = "cdMaterial @daMaterial tpMaterial"
            glbNomeColunas = "[Código] [Descrição] [Tipo]"
            glbTamanhoColunas = "[8] [50] [4]"
            glbRetorno = "cdMaterial"
            glbSQL = locSQL & " ORDER BY daMaterial"
            supConsultaTabela2(glbTituloConsulta, glbSQL, 0, Nothing)
        End Sub

    End Class

    Public NotInheritable Class clsCadastroCorporativoService

        Private Sub New()
        End Sub

        ''' <summary>
        ''' True when supplier parCodigo is in the suppliers' register; otherwise the user is told
        ''' and the focus goes back to parCampo.
        ''' </summary>
        Public Shared Function ValidaFornecedor(ByVal parCodigo As Object, Optional ByVal parCampo As Object = Nothing) As Boolean
            If modPROCURA.funProcuraNmFornecedor(parCodigo) <> "" Then Return True
            supSMsgBox("Fornecedor " & CStr(If(parCodigo, "")) & " não cadastrado no cadastro de fornecedores.", vbExclamation)
            If parCampo IsNot Nothing Then supVoltaCampo(parCampo)
            Return False
        End Function

    End Class

End Namespace
