' Part of CMComum, the product's shared code: CM.Comum.clsCentroCustoMascara, the mask of the cost
' centre codes of a year — table CENTRO_CUSTO_MASCARA (ID, ANO_EXERCICIO, MASCARA). The mask is kept
' with # for each digit (like the other masks of the parameters); the screen shows 9.
Imports System.Text.RegularExpressions
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Class clsCentroCustoMascara

        Private glfMascara As String = ""

        Public Property ID As Integer
        Public Property AnoExercicio As Integer

        ''' <summary>True quando o exercício carregado não tem máscara gravada.</summary>
        Public Property EOF As Boolean = True

        ''' <summary>A máscara (# = dígito); atribuída com 9 ou #.</summary>
        Public Property Mascara As String
            Get
                Return glfMascara
            End Get
            Set(value As String)
                glfMascara = Trim(If(value, "")).Replace("9", "#")
            End Set
        End Property

        ''' <summary>Carrega a máscara do exercício (EOF quando não há).</summary>
        Public Sub Inicializa(ByVal parAnoExercicio As Object)
            AnoExercicio = CInt(Val(CStr(parAnoExercicio)))
            ID = 0 : glfMascara = "" : EOF = True
            Dim vlMascara As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT ID, MASCARA FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", vlMascara, AnoExercicio) Then Exit Sub
            If Not vlMascara.EOF Then
                ID = funInteiro(vlMascara("ID").Value)
                glfMascara = funTexto(vlMascara("MASCARA").Value)
                EOF = False
            End If
            vlMascara.Close()
        End Sub

        ''' <summary>
        ''' A máscara do exercício, para editar os códigos dos centros de custo; carrega também o ID. Sem
        ''' máscara no exercício, informa o usuário e o ID fica 0.
        ''' </summary>
        Public Function RetornaMascara(ByVal parAnoExercicio As Object) As String
            Inicializa(parAnoExercicio)
            If EOF Then supSMsgBox("Não há máscara de centro de custo cadastrada para o exercício " & AnoExercicio & ".", MsgBoxStyle.Exclamation)
            Return glfMascara
        End Function

        ''' <summary>True enquanto nenhum centro de custo usa a máscara (ela pode ser alterada ou excluída).</summary>
        Public ReadOnly Property PermiteAlterarExcluirMascara As Boolean
            Get
                If ID = 0 Then Return True
                Return funValor("SELECT ID FROM CENTRO_CUSTO WHERE FK_CENTRO_CUSTO_MASCARA = @p0 LIMIT 1", ID) Is Nothing
            End Get
        End Property

        ''' <summary>
        ''' Consiste a máscara digitada: níveis de 9 separados por ponto, até 12 dígitos. Se inválida,
        ''' informa o usuário.
        ''' </summary>
        Public Function ConsisteMascara(ByVal parMascara As String, ByVal parCampo As Object) As Boolean
            Dim vlMascara As String = Trim(If(parMascara, "")).Replace("#", "9")
            If vlMascara = "" Then Return True
            If Not Regex.IsMatch(vlMascara, "^9+(\.9+)*$") OrElse vlMascara.Replace(".", "").Length > 12 Then
                supSMsgBox("Máscara inválida. Use 9 para cada dígito e ponto entre os níveis, até 12 dígitos (ex.: 99.99.9999).", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>Consulta (F2) dos exercícios com máscara.</summary>
        Public Sub ConsultaTabela()
            funAbreConsulta("SELECT ANO_EXERCICIO, MASCARA FROM CENTRO_CUSTO_MASCARA ORDER BY ANO_EXERCICIO DESC", "Não há máscaras de centro de custo cadastradas.")
        End Sub

        ''' <summary>Grava a máscara do exercício, na transação aberta pelo chamador.</summary>
        Public Function Grava(ByVal parMenu As Object) As Boolean
            If AnoExercicio = 0 OrElse glfMascara = "" Then Return False
            Try
                If ID = 0 Then
                    supExecutaParametros("INSERT INTO CENTRO_CUSTO_MASCARA (ANO_EXERCICIO, MASCARA) VALUES (@p0, @p1)", AnoExercicio, glfMascara)
                    ID = funInteiro(funValor("SELECT ID FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", AnoExercicio))
                Else
                    supExecutaParametros("UPDATE CENTRO_CUSTO_MASCARA SET MASCARA = @p0 WHERE ID = @p1", glfMascara, ID)
                End If
                EOF = False
                Return supLogAtualizacao(parMenu, "GRAVA MASCARA CENTRO CUSTO-Exercicio:" & AnoExercicio & ";Mascara:" & glfMascara)
            Catch ex As Exception
                supSMsgBox("Erro na gravação da máscara: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui a máscara do exercício, na transação aberta pelo chamador.</summary>
        Public Function Exclui(ByVal parMenu As Object) As Boolean
            If ID = 0 Then Return False
            Try
                supExecutaParametros("DELETE FROM CENTRO_CUSTO_MASCARA WHERE ID = @p0", ID)
                ID = 0 : EOF = True
                Return supLogAtualizacao(parMenu, "EXC MASCARA CENTRO CUSTO-Exercicio:" & AnoExercicio)
            Catch ex As Exception
                supSMsgBox("Erro na exclusão da máscara: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

    End Class

End Namespace
