' Part of CMComum, the product's shared code: the preferences of the user (storeroom, organ and
' project proposed by the screens), kept in PerfilUsuario by user, section and key.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' As preferências do usuário: Inicializa lê as da seção, Configura muda uma (na memória) e
    ''' Grava as guarda. Lidas, as padrões (Almoxarifado_padrao, Orgao_padrao, Projeto_Padrao) passam
    ''' aos globais das telas.
    ''' </summary>
    Public Class clsPerfilUsuario

        Private mcdUsuario As Integer
        Private ReadOnly mValores As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Shared Function Chave(ByVal parChave As String, ByVal parSecao As String) As String
            Return Trim(parSecao) & "|" & Trim(parChave)
        End Function

        ''' <summary>Lê as preferências do usuário na seção e aplica as padrões.</summary>
        Public Function Inicializa(ByVal parcdUsuario As Object, ByVal parSecao As String) As Boolean
            mcdUsuario = CInt(Val(CStr(If(parcdUsuario, 0))))
            mValores.Clear()
            Try
                Dim vlRecordset As DAORecordset = Nothing
                If Not supCreateRecordsetParametros("SELECT dsSecao, dsChave, dsValor FROM PerfilUsuario WHERE cdUsuario = @p0 AND dsSecao = @p1",
                                                    vlRecordset, mcdUsuario, Trim(parSecao)) Then Return False
                Do While Not vlRecordset.EOF
                    mValores(Chave(CStr(vlRecordset("dsChave").Value), CStr(vlRecordset("dsSecao").Value))) = If(vlRecordset("dsValor").Value Is Nothing, "", CStr(vlRecordset("dsValor").Value))
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()
            Catch ex As Exception
                Return False
            End Try
            AplicaPadrao("Almoxarifado_padrao", parSecao, modCMLIB.glbcdAlmoxarifadoPadrao)
            AplicaPadrao("Orgao_padrao", parSecao, modCMLIB.glbcdOrgaoPadrao)
            AplicaPadrao("Projeto_Padrao", parSecao, modCMLIB.glbcdProjetoPadrao)
            Return True
        End Function

        Private Sub AplicaPadrao(ByVal parChave As String, ByVal parSecao As String, ByRef parGlobal As Integer)
            Dim vlValor As String = Nothing
            If mValores.TryGetValue(Chave(parChave, parSecao), vlValor) AndAlso Trim(vlValor) <> "" Then parGlobal = CInt(Val(vlValor))
        End Sub

        ''' <summary>Muda uma preferência (gravada por Grava).</summary>
        Public Function Configura(ByVal parChave As String, ByVal parSecao As String, ByVal parValor As Object) As Boolean
            If String.IsNullOrWhiteSpace(parChave) Then Return False
            mValores(Chave(parChave, parSecao)) = Trim(CStr(If(parValor, "")))
            Return True
        End Function

        ''' <summary>Grava as preferências do usuário (o menu identifica a rotina no log).</summary>
        Public Function Grava(Optional ByVal parMenu As Object = Nothing) As Boolean
            ' Preferences configured before any were read (the session's user signs in after the
            ' start-up read) are the signed-in user's.
            If mcdUsuario = 0 Then mcdUsuario = glbCdUsuario
            Try
                For Each vlItem As KeyValuePair(Of String, String) In mValores
                    Dim vlPartes() As String = vlItem.Key.Split("|"c)
                    If supExecutaParametros("UPDATE PerfilUsuario SET dsValor = @p0 WHERE cdUsuario = @p1 AND dsSecao = @p2 AND dsChave = @p3",
                                            vlItem.Value, mcdUsuario, vlPartes(0), vlPartes(1)) = 0 Then
                        supExecutaParametros("INSERT INTO PerfilUsuario (cdUsuario, dsSecao, dsChave, dsValor) VALUES (@p0, @p1, @p2, @p3)",
                                             mcdUsuario, vlPartes(0), vlPartes(1), vlItem.Value)
                    End If
                Next
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na gravação das preferências do usuário:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

    End Class

End Namespace
