' Part of CMComum, the product's shared code: CM.Comum.clsComissaoInvetario, an inventory committee
' (ordinance, name, publication and validity dates) and its members (person and post) — tables
' COMISSAO_INVENTARIO (ID, NUMERO_PORTARIA, NOME_COMISSAO, DATA_PUBLICACAO, DATA_INICIO_VIGENCIA,
' DATA_FINAL_VIGENCIA) and COMISSAO_INVENTARIO_INTEGRANTE (ID_COMISSAO_INVENTARIO, CODIGO_INTEGRANTE,
' CODIGO_CARGO). The member fields (Codigo_Integrante ...) are those of the member at Membros.Index.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' Holds one committee record and its member list. Inicializa fills both, the screen edits them
    ''' through the properties below, and Grava writes everything back in one transaction.
    ''' </summary>
    Public Class clsComissaoInvetario

        ''' <summary>Um membro da comissão.</summary>
        Public Class clsMembro
            Public Codigo_Integrante As Integer
            Public Nome_Integrante As String = ""
            Public Codigo_Cargo As Integer
            Public Descricao_Cargo As String = ""
        End Class

        ''' <summary>Os membros da comissão, com um cursor (Index, a partir de 1) como o da grade.</summary>
        Public Class clsMembros
            ''' <summary>
            ''' The list is the only store of members. Index is 1-based, so position i lives at
            ''' glfLista(i - 1), and Index 0 means no current member.
            ''' </summary>
            Private ReadOnly glfLista As New List(Of clsMembro)

            Public Property Index As Integer

            Public ReadOnly Property Count As Integer
                Get
                    Return glfLista.Count
                End Get
            End Property

            Public ReadOnly Property EOF As Boolean
                Get
                    ' True for Index 0, which is what DeleteAll and an empty load leave, and for
                    ' any position past the end. For example, with 3 members, Index 4 after a
                    ' MoveNext from the last member is EOF.
                    Return Index < 1 OrElse Index > glfLista.Count
                End Get
            End Property

            ''' <summary>O membro no cursor (Nothing fora da lista).</summary>
            Friend ReadOnly Property Atual As clsMembro
                Get
                    If EOF Then Return Nothing
                    ' Converts the 1-based cursor to the list's 0-based position.
                    Return glfLista(Index - 1)
                End Get
            End Property

            ''' <summary>
            ''' Lets Inicializa append rows without moving the cursor per row, and lets Grava walk
            ''' every member whatever the cursor points at.
            ''' </summary>
            Friend ReadOnly Property Lista As List(Of clsMembro)
                Get
                    Return glfLista
                End Get
            End Property

            ''' <summary>Acrescenta um membro em branco no fim e põe o cursor nele.</summary>
            Public Sub Insert()
                glfLista.Add(New clsMembro)
                ' The cursor moves onto the new blank member, so the Codigo_Integrante,
                ' Nome_Integrante and similar setters called next fill that member.
                Index = glfLista.Count
            End Sub

            ''' <summary>Remove o membro do cursor.</summary>
            Public Sub Delete()
                If EOF Then Exit Sub
                glfLista.RemoveAt(Index - 1)
                ' Removing from the middle leaves Index on the member that followed. Removing the
                ' last steps back: with 3 members and Index 3, Index becomes 2. Emptying the list
                ' sets Index to 0, which is EOF.
                If Index > glfLista.Count Then Index = glfLista.Count
            End Sub

            Public Sub DeleteAll()
                glfLista.Clear()
                Index = 0
            End Sub

            Public Sub MoveFirst()
                ' Sets 1 even on an empty list, where EOF then stays true because Count is 0.
                Index = 1
            End Sub

            Public Sub MoveNext()
                ' There is no bound check, so loops stop on EOF becoming true rather than here.
                Index += 1
            End Sub
        End Class

        Public Property ID As Integer
        Public Property NumeroPortaria As String = ""
        Public Property NomeComissao As String = ""
        ''' <summary>Datas no formato das telas (dd/mm/aaaa).</summary>
        Public Property DataPublicacao As String = ""
        Public Property DataInicioVigencia As String = ""
        Public Property DataFinalVigencia As String = ""
        Public ReadOnly Property Membros As New clsMembros

        Public Property Codigo_Integrante As Integer
            Get
                ' When the cursor is off the list, these four properties read 0 or "" and ignore
                ' writes. A value set before any Insert or load is therefore lost.
                Return If(Membros.Atual Is Nothing, 0, Membros.Atual.Codigo_Integrante)
            End Get
            Set(value As Integer)
                If Membros.Atual IsNot Nothing Then Membros.Atual.Codigo_Integrante = value
            End Set
        End Property

        Public Property Nome_Integrante As String
            Get
                Return If(Membros.Atual Is Nothing, "", Membros.Atual.Nome_Integrante)
            End Get
            Set(value As String)
                If Membros.Atual IsNot Nothing Then Membros.Atual.Nome_Integrante = value
            End Set
        End Property

        Public Property Codigo_Cargo As Integer
            Get
                Return If(Membros.Atual Is Nothing, 0, Membros.Atual.Codigo_Cargo)
            End Get
            Set(value As Integer)
                If Membros.Atual IsNot Nothing Then Membros.Atual.Codigo_Cargo = value
            End Set
        End Property

        Public Property Descricao_Cargo As String
            Get
                Return If(Membros.Atual Is Nothing, "", Membros.Atual.Descricao_Cargo)
            End Get
            Set(value As String)
                If Membros.Atual IsNot Nothing Then Membros.Atual.Descricao_Cargo = value
            End Set
        End Property

        ''' <summary>Carrega a comissão e seus membros pelo ID (0 = comissão nova). True quando existe.</summary>
        Public Function Inicializa(ByVal parID As Integer) As Boolean
            ' Clears everything first, so an ID of 0, a missing row or a failed query leaves a
            ' blank new committee.
            ID = 0 : NumeroPortaria = "" : NomeComissao = "" : DataPublicacao = "" : DataInicioVigencia = "" : DataFinalVigencia = ""
            Membros.DeleteAll()
            If parID = 0 Then Return False

            Dim vlComissao As DAORecordset = Nothing
            ' If the query cannot be opened, the function returns False before any field is
            ' loaded.
            If Not supCreateRecordsetParametros("SELECT ID, NUMERO_PORTARIA, NOME_COMISSAO, DATA_PUBLICACAO, DATA_INICIO_VIGENCIA, DATA_FINAL_VIGENCIA" &
                                                " FROM COMISSAO_INVENTARIO WHERE ID = @p0", vlComissao, parID) Then Return False
            ' A missing ID closes the recordset and reports False with the fields already cleared.
            If vlComissao.EOF Then
                vlComissao.Close()
                Return False
            End If
            ID = funInteiro(vlComissao("ID").Value)
            NumeroPortaria = funTexto(vlComissao("NUMERO_PORTARIA").Value)
            NomeComissao = funTexto(vlComissao("NOME_COMISSAO").Value)
            ' The three dates come back as screen text. Grava turns them back with funData.
            DataPublicacao = funTextoData(vlComissao("DATA_PUBLICACAO").Value)
            DataInicioVigencia = funTextoData(vlComissao("DATA_INICIO_VIGENCIA").Value)
            DataFinalVigencia = funTextoData(vlComissao("DATA_FINAL_VIGENCIA").Value)
            vlComissao.Close()

            Dim vlMembros As DAORecordset = Nothing
            ' The LEFT JOINs keep a member row even when no INTEGRANTE or CARGO row matches its
            ' codes. Members are ordered by person name.
            If Not supCreateRecordsetParametros("SELECT M.CODIGO_INTEGRANTE, I.NOME_INTEGRANTE, M.CODIGO_CARGO, C.DESCRICAO" &
                                                " FROM COMISSAO_INVENTARIO_INTEGRANTE M" &
                                                " LEFT JOIN INTEGRANTE I ON I.CODIGO_INTEGRANTE = M.CODIGO_INTEGRANTE" &
                                                " LEFT JOIN CARGO C ON C.CODIGO_CARGO = M.CODIGO_CARGO" &
                                                " WHERE M.ID_COMISSAO_INVENTARIO = @p0 ORDER BY I.NOME_INTEGRANTE", vlMembros, ID) Then Return False
            ' Reaching this point means the header fields are loaded, so a failure of the member
            ' query returns False with the header filled and no members.
            Do While Not vlMembros.EOF
                ' Rows go straight into Lista instead of through Insert, so the cursor is set only
                ' once, after the loop.
                Membros.Lista.Add(New clsMembro With {
                    .Codigo_Integrante = funInteiro(vlMembros("CODIGO_INTEGRANTE").Value),
                    .Nome_Integrante = funTexto(vlMembros("NOME_INTEGRANTE").Value),
                    .Codigo_Cargo = funInteiro(vlMembros("CODIGO_CARGO").Value),
                    .Descricao_Cargo = funTexto(vlMembros("DESCRICAO").Value)})
                vlMembros.MoveNext()
            Loop
            vlMembros.Close()
            ' Puts the cursor on the first member, or on 0 when the committee has none.
            Membros.Index = If(Membros.Count > 0, 1, 0)
            Return True
        End Function

        ''' <summary>ID da comissão do número de portaria (0 quando não existe).</summary>
        Public Function RetornaID(ByVal parNumeroPortaria As String) As Integer
            ' The ordinance number is trimmed before lookup, the same way Grava trims it on
            ' insert.
            Return funInteiro(funValor("SELECT ID FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = @p0", Trim(If(parNumeroPortaria, ""))))
        End Function

        ''' <summary>Consulta (F2) das comissões; devolve o número da portaria escolhida ("" quando nenhuma).</summary>
        Public Function ConsultaF2() As String
            ' The result of funAbreConsulta is kept before the global selection is cleared on the
            ' next line.
            Dim vlPortaria As String = funAbreConsulta("SELECT NUMERO_PORTARIA, NOME_COMISSAO, DATA_INICIO_VIGENCIA, DATA_FINAL_VIGENCIA FROM COMISSAO_INVENTARIO ORDER BY NUMERO_PORTARIA",
                                                       "Não há comissões de inventário cadastradas.")
            glbItemSelect = ""
            Return vlPortaria
        End Function

        ''' <summary>Grava a comissão e seus membros numa transação. True quando gravou.</summary>
        Public Function Grava() As Boolean
            Try
                supBeginTrans()
                ' A new committee gets its ID back by looking up its ordinance number. This relies
                ' on that number finding the row just inserted.
                If ID = 0 Then
                    supExecutaParametros("INSERT INTO COMISSAO_INVENTARIO (NUMERO_PORTARIA, NOME_COMISSAO, DATA_PUBLICACAO, DATA_INICIO_VIGENCIA, DATA_FINAL_VIGENCIA)" &
                                         " VALUES (@p0, @p1, @p2, @p3, @p4)",
                                         Trim(NumeroPortaria), Trim(NomeComissao), funData(DataPublicacao), funData(DataInicioVigencia), funData(DataFinalVigencia))
                    ID = RetornaID(NumeroPortaria)
                Else
                    ' The update leaves NUMERO_PORTARIA unchanged, so the ordinance number set on
                    ' insert stays as it was.
                    supExecutaParametros("UPDATE COMISSAO_INVENTARIO SET NOME_COMISSAO = @p0, DATA_PUBLICACAO = @p1, DATA_INICIO_VIGENCIA = @p2, DATA_FINAL_VIGENCIA = @p3 WHERE ID = @p4",
                                         Trim(NomeComissao), funData(DataPublicacao), funData(DataInicioVigencia), funData(DataFinalVigencia), ID)
                    ' Members are replaced wholesale: old rows are deleted here and the whole list
                    ' is reinserted below. Removed members disappear, and the order follows the
                    ' list.
                    supExecutaParametros("DELETE FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE ID_COMISSAO_INVENTARIO = @p0", ID)
                End If
                ' Runs for both branches, writing every member whatever the cursor position.
                For Each vlMembro As clsMembro In Membros.Lista
                    supExecutaParametros("INSERT INTO COMISSAO_INVENTARIO_INTEGRANTE (ID_COMISSAO_INVENTARIO, CODIGO_INTEGRANTE, CODIGO_CARGO) VALUES (@p0, @p1, @p2)",
                                         ID, vlMembro.Codigo_Integrante, vlMembro.Codigo_Cargo)
                Next
                supCommitTrans()
                supSMsgBox("Comissão de inventário gravada com sucesso.", MsgBoxStyle.Information)
                Return True
            Catch ex As Exception
                ' Rolls back only when a transaction is open, so an error raised before it opens
                ' just shows the message.
                If glbInTransacao Then supRollback()
                supSMsgBox("Erro na gravação da comissão de inventário: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui a comissão e seus membros, com confirmação; recusa quando algum inventário a usa.</summary>
        Public Function Exclui() As Boolean
            If ID = 0 Then Return False
            ' The link to INVENTARIO is checked before the confirmation, so the user is not asked
            ' about a deletion that would be refused.
            If funValor("SELECT ID_COMISSAO_INVENTARIO FROM INVENTARIO WHERE ID_COMISSAO_INVENTARIO = @p0 LIMIT 1", ID) IsNot Nothing Then
                supSMsgBox("A comissão está vinculada a inventário(s). Exclusão não permitida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not supConfirmaExclusao() Then Return False
            Try
                supBeginTrans()
                ' Member rows are deleted before the committee row, inside one transaction, so
                ' either both go or neither does.
                supExecutaParametros("DELETE FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE ID_COMISSAO_INVENTARIO = @p0", ID)
                supExecutaParametros("DELETE FROM COMISSAO_INVENTARIO WHERE ID = @p0", ID)
                supCommitTrans()
                Return True
            Catch ex As Exception
                If glbInTransacao Then supRollback()
                supSMsgBox("Erro na exclusão da comissão de inventário: " & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

    End Class

End Namespace
