' Part of CMComum, the product's shared code: CM.Comum.clsCargo, a post (cargo) of the members of
' the inventory committees — table CARGO (ID, CODIGO_CARGO, DESCRICAO).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Class clsCargo

        Public Property ID As Integer
        Public Property Codigo As Integer
        Public Property Descricao As String = ""

        ''' <summary>Carrega o cargo pelo ID (0 = cargo novo, em branco). True quando o cargo existe.</summary>
        Public Function Inicializa(ByVal parID As Integer) As Boolean
            ID = 0 : Codigo = 0 : Descricao = ""
            If parID = 0 Then Return False
            Dim vlCargo As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT ID, CODIGO_CARGO, DESCRICAO FROM CARGO WHERE ID = @p0", vlCargo, parID) Then Return False
            Dim vlAchou As Boolean = Not vlCargo.EOF
            If vlAchou Then
                ID = funInteiro(vlCargo("ID").Value)
                Codigo = funInteiro(vlCargo("CODIGO_CARGO").Value)
                Descricao = funTexto(vlCargo("DESCRICAO").Value)
            End If
            vlCargo.Close()
            Return vlAchou
        End Function

        ''' <summary>ID do cargo de código informado (0 quando não existe).</summary>
        Public Function RetornaID(ByVal parCodigo As Object) As Integer
            Return funInteiro(funValor("SELECT ID FROM CARGO WHERE CODIGO_CARGO = @p0", CInt(Val(CStr(parCodigo)))))
        End Function

        ''' <summary>Consulta (F2) dos cargos; devolve o código escolhido (0 quando nenhum).</summary>
        Public Function ConsultaF2() As Integer
            Return CInt(Val(funAbreConsulta("SELECT CODIGO_CARGO, DESCRICAO FROM CARGO ORDER BY DESCRICAO", "Não há cargos cadastrados.")))
        End Function

        ''' <summary>Grava o cargo (um cargo novo recebe o próximo código). True quando gravou.</summary>
        Public Function Grava() As Boolean
            Try
                supBeginTrans()
                If ID = 0 Then
                    Codigo = funInteiro(funValor("SELECT COALESCE(MAX(CODIGO_CARGO), 0) + 1 FROM CARGO"))
                    supExecutaParametros("INSERT INTO CARGO (CODIGO_CARGO, DESCRICAO) VALUES (@p0, @p1)", Codigo, Trim(Descricao))
                    ID = RetornaID(Codigo)
                Else
                    supExecutaParametros("UPDATE CARGO SET DESCRICAO = @p0 WHERE ID = @p1", Trim(Descricao), ID)
                End If
                supCommitTrans()
                supSMsgBox("Cargo " & Codigo & " gravado com sucesso.", MsgBoxStyle.Information)
                Return True
            Catch ex As Exception
                If glbInTransacao Then supRollback()
                supSMsgBox("Erro na gravação do cargo: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui o cargo, com confirmação; recusa quando algum integrante de comissão o usa.</summary>
        Public Function Exclui() As Boolean
            If ID = 0 Then Return False
            If funValor("SELECT ID_COMISSAO_INVENTARIO FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE CODIGO_CARGO = @p0 LIMIT 1", Codigo) IsNot Nothing Then
                supSMsgBox("Existe(m) comissão(ões) de inventário com integrante neste cargo. Exclusão não permitida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not supConfirmaExclusao() Then Return False
            Try
                supExecutaParametros("DELETE FROM CARGO WHERE ID = @p0", ID)
                ID = 0 : Codigo = 0 : Descricao = ""
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exclusão do cargo: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

    End Class

End Namespace
