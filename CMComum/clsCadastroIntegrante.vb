' Part of CMComum, the product's shared code: CM.Comum.clsCadastroIntegrante, a person who can sit on
' the inventory committees — table INTEGRANTE (ID, CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Class clsCadastroIntegrante

        Public Property ID As Integer
        Public Property Codigo As Integer
        Public Property Nome As String = ""
        Public Property CPF As String = ""

        ''' <summary>Carrega o integrante pelo ID (0 = integrante novo, em branco). True quando existe.</summary>
        Public Function Inicializa(ByVal parID As Integer) As Boolean
            ID = 0 : Codigo = 0 : Nome = "" : CPF = ""
            If parID = 0 Then Return False
            Dim vlIntegrante As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT ID, CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF FROM INTEGRANTE WHERE ID = @p0", vlIntegrante, parID) Then Return False
            Dim vlAchou As Boolean = Not vlIntegrante.EOF
            If vlAchou Then
                ID = funInteiro(vlIntegrante("ID").Value)
                Codigo = funInteiro(vlIntegrante("CODIGO_INTEGRANTE").Value)
                Nome = funTexto(vlIntegrante("NOME_INTEGRANTE").Value)
                CPF = funTexto(vlIntegrante("CPF").Value)
            End If
            vlIntegrante.Close()
            Return vlAchou
        End Function

        ''' <summary>ID do integrante de código informado (0 quando não existe).</summary>
        Public Function RetornaID(ByVal parCodigo As Object) As Integer
            Return funInteiro(funValor("SELECT ID FROM INTEGRANTE WHERE CODIGO_INTEGRANTE = @p0", CInt(Val(CStr(parCodigo)))))
        End Function

        ''' <summary>Consulta (F2) dos integrantes; devolve o código escolhido (0 quando nenhum).</summary>
        Public Function ConsultaF2() As Integer
            Return CInt(Val(funAbreConsulta("SELECT CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF FROM INTEGRANTE ORDER BY NOME_INTEGRANTE", "Não há integrantes cadastrados.")))
        End Function

        ''' <summary>True quando outro integrante (não este) já tem o CPF informado.</summary>
        Public Function ExisteCPF(ByVal parCPF As String) As Boolean
            Dim vlCPF As String = funSoDigitos(parCPF)
            If vlCPF = "" Then Return False
            Return funValor("SELECT ID FROM INTEGRANTE WHERE CPF = @p0 AND ID <> @p1", vlCPF, ID) IsNot Nothing
        End Function

        ''' <summary>Grava o integrante (um integrante novo recebe o próximo código). True quando gravou.</summary>
        Public Function Grava() As Boolean
            Try
                supBeginTrans()
                If ID = 0 Then
                    Codigo = funInteiro(funValor("SELECT COALESCE(MAX(CODIGO_INTEGRANTE), 0) + 1 FROM INTEGRANTE"))
                    supExecutaParametros("INSERT INTO INTEGRANTE (CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF) VALUES (@p0, @p1, @p2)", Codigo, Trim(Nome), funSoDigitos(CPF))
                    ID = RetornaID(Codigo)
                Else
                    supExecutaParametros("UPDATE INTEGRANTE SET NOME_INTEGRANTE = @p0, CPF = @p1 WHERE ID = @p2", Trim(Nome), funSoDigitos(CPF), ID)
                End If
                supCommitTrans()
                supSMsgBox("Integrante " & Codigo & " gravado com sucesso.", MsgBoxStyle.Information)
                Return True
            Catch ex As Exception
                If glbInTransacao Then supRollback()
                supSMsgBox("Erro na gravação do integrante: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui o integrante, com confirmação; recusa quando ele é membro de alguma comissão.</summary>
        Public Function Exclui() As Boolean
            If ID = 0 Then Return False
            If funValor("SELECT ID_COMISSAO_INVENTARIO FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE CODIGO_INTEGRANTE = @p0 LIMIT 1", Codigo) IsNot Nothing Then
                supSMsgBox("O integrante é membro de comissão de inventário. Exclusão não permitida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not supConfirmaExclusao() Then Return False
            Try
                supExecutaParametros("DELETE FROM INTEGRANTE WHERE ID = @p0", ID)
                ID = 0 : Codigo = 0 : Nome = "" : CPF = ""
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exclusão do integrante: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        Private Shared Function funSoDigitos(ByVal parTexto As String) As String
            Return New String(If(parTexto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

    End Class

End Namespace
