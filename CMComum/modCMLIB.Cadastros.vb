' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the checks and look-ups
' of the registration screens of the main program: materials linked to a classification, the units
' of measure of the state's audit court (TCE), the material types and the help topics.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>Tipo do material (Produto.tpMaterial).</summary>
    Public Enum tpMaterial
        MaterialdeConsumo = 1
        Bempatrimonial = 2
    End Enum

    Partial Public Module modCMLIB

        ''' <summary>Tópico de ajuda da tela de integração com a contabilidade (não há arquivo de ajuda: tópico geral).</summary>
        Public Const C_HELPFORMCP_INTEGRACAO As Integer = 0

        ''' <summary>
        ''' True quando há materiais vinculados à classificação (código reduzido). Com parMensagem, os
        ''' materiais (até 10) são acrescentados ao texto de parTexto e ele é mostrado ao usuário.
        ''' </summary>
        Public Function PesquisaMaterial(ByVal parcdClasseReduzido As Integer, ByVal parMensagem As Boolean, ByRef parTexto As String) As Boolean
            Dim vlMateriais As DAORecordset = Nothing
            Dim vlLista As New System.Text.StringBuilder
            If Not supCreateRecordsetParametros("SELECT cdMaterial, dsMaterial FROM Produto WHERE cdClasseReduzido = @p0 ORDER BY cdMaterial LIMIT 10", vlMateriais, parcdClasseReduzido) Then Return True
            Dim vlAchou As Boolean = Not vlMateriais.EOF
            Do While Not vlMateriais.EOF
                vlLista.Append(vbCrLf & funInteiro(vlMateriais("cdMaterial").Value) & " - " & funTexto(vlMateriais("dsMaterial").Value))
                vlMateriais.MoveNext()
            Loop
            vlMateriais.Close()
            If vlAchou AndAlso parMensagem Then
                If String.IsNullOrEmpty(parTexto) Then parTexto = "Há materiais vinculados a esta classificação. Operação não permitida." & vbCrLf & "Materiais vinculados:"
                parTexto &= vlLista.ToString()
                supSMsgBox(parTexto, MsgBoxStyle.Exclamation)
            End If
            Return vlAchou
        End Function

        ''' <summary>
        ''' Consulta (F2) das unidades de medida do tribunal de contas da UF da entidade; devolve a sigla
        ''' escolhida (Nothing quando nenhuma).
        ''' </summary>
        Public Function funConsultaUnidadeMedidaTCE(ByVal parsgUF As String, ByVal parcdPais As Integer, ByVal parcdUF As Integer) As String
            Dim vlSigla As String = funAbreConsulta("SELECT SG_UNIDADE_MEDIDA, DS_UNIDADE_MEDIDA FROM UNIDADE_MEDIDA_TCE" &
                                                    " WHERE CD_PAIS = " & parcdPais & " AND CD_UF = " & parcdUF & " ORDER BY SG_UNIDADE_MEDIDA",
                                                    "Não há unidades de medida do tribunal de contas cadastradas para a UF " & parsgUF & ".")
            glbItemSelect = ""
            Return If(vlSigla = "", Nothing, vlSigla)
        End Function

        ''' <summary>Descrição da unidade de medida do tribunal de contas da UF ("" quando não cadastrada).</summary>
        Public Function funRetornaDescricaoUnidadeMedidaTCE(ByVal parSigla As String, ByVal parcdPais As Integer, ByVal parcdUF As Integer) As String
            Return funTexto(funValor("SELECT DS_UNIDADE_MEDIDA FROM UNIDADE_MEDIDA_TCE WHERE UPPER(SG_UNIDADE_MEDIDA) = @p0 AND CD_PAIS = @p1 AND CD_UF = @p2",
                                     UCase(Trim(If(parSigla, ""))), parcdPais, parcdUF))
        End Function

        ''' <summary>Chave (PK_ID) da unidade de medida do tribunal de contas da UF da entidade pela sigla (0 quando não há).</summary>
        Public Function funRetornaPKIDSGUnidadeMedidaTCE(ByVal parSigla As String) As Integer
            Return funInteiro(funValor("SELECT PK_ID FROM UNIDADE_MEDIDA_TCE WHERE UPPER(SG_UNIDADE_MEDIDA) = @p0 AND CD_PAIS = @p1 AND CD_UF = @p2",
                                       UCase(Trim(If(parSigla, ""))), glbcdPais, [AS].Comum.modXLIB.glbcdUF))
        End Function

        ''' <summary>Sigla da unidade de medida do tribunal de contas pela chave (Nothing quando não há).</summary>
        Public Function funRetornaSGUnidadeMedidaTCE(ByVal parPK_ID As Object) As String
            If parPK_ID Is Nothing OrElse TypeOf parPK_ID Is DBNull OrElse Val(CStr(parPK_ID)) = 0 Then Return Nothing
            Dim vlSigla As String = funTexto(funValor("SELECT SG_UNIDADE_MEDIDA FROM UNIDADE_MEDIDA_TCE WHERE PK_ID = @p0", CInt(Val(CStr(parPK_ID)))))
            Return If(vlSigla = "", Nothing, vlSigla)
        End Function

    End Module

End Namespace
