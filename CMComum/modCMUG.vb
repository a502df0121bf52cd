' Part of CMComum, the product's shared code: CM.Comum.modCMUG, the management units (Unidade
' Gestora) — UNIDADEGESTORA (cdUnidadeGestora, dtVigencia, dsUnidadeGestora, idTipoInstituicao; one
' row per validity), the unit of each storeroom (Almoxarifado.cdUnidadeGestora, -1 = none) and the
' user's access to a unit through the storerooms he may use (PermissaoAlmoxarifado).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modCMUG

        ''' <summary>Descrição da unidade gestora na sua vigência mais recente ("" quando não cadastrada).</summary>
        Public Function FunRetornaDsUnidadeGestora(ByVal parcdUnidadeGestora As Object) As String
            Return funTexto(funValor("SELECT dsUnidadeGestora FROM UnidadeGestora WHERE cdUnidadeGestora = @p0 ORDER BY dtVigencia DESC LIMIT 1", CInt(Val(CStr(parcdUnidadeGestora)))))
        End Function

        ''' <summary>True quando a unidade gestora está cadastrada; senão, com parMensagem, informa o usuário.</summary>
        Public Function funValidaUnidadeGestora(ByVal parcdUnidadeGestora As Object, Optional ByVal parMensagem As Boolean = True) As Boolean
            If funValor("SELECT cdUnidadeGestora FROM UnidadeGestora WHERE cdUnidadeGestora = @p0 LIMIT 1", CInt(Val(CStr(parcdUnidadeGestora)))) IsNot Nothing Then Return True
            If parMensagem Then supSMsgBox("Unidade Gestora não cadastrada.", MsgBoxStyle.Exclamation)
            Return False
        End Function

        ''' <summary>
        ''' A unidade gestora do almoxarifado; 0, com o motivo em parMensagem, quando o almoxarifado não
        ''' está vinculado a nenhuma.
        ''' </summary>
        Public Function funProcuraUGAlmoxarifado(ByVal parcdAlmoxarifado As Object, Optional ByRef parMensagem As String = "") As Integer
            Dim vlUG As Integer = funInteiro(funValor("SELECT cdUnidadeGestora FROM Almoxarifado WHERE cdAlmoxarifado = @p0", CInt(Val(CStr(parcdAlmoxarifado)))))
            If vlUG <= 0 Then
                parMensagem = "O almoxarifado " & CInt(Val(CStr(parcdAlmoxarifado))) & " não está vinculado a nenhuma Unidade Gestora. O relacionamento deve ser feito no cadastro do almoxarifado."
                Return 0
            End If
            Return vlUG
        End Function

        ''' <summary>
        ''' True quando o usuário tem acesso à unidade gestora (a algum almoxarifado dela, pelo
        ''' Almoxarifado.cdUnidadeGestora ou por UNIDADEGESTORAxALMOXARIFADO); as unidades de 9990 em
        ''' diante valem por todas, e basta o acesso a algum almoxarifado. Senão, com parMensagem,
        ''' informa o usuário.
        ''' </summary>
        Public Function fugValidaPermissaoUG(ByVal parcdUsuario As Integer, ByVal parcdUnidadeGestora As Object, Optional ByVal parMensagem As Boolean = True) As Boolean
            Dim vlUG As Integer = CInt(Val(CStr(parcdUnidadeGestora)))
            If funValor("SELECT A.cdAlmoxarifado FROM Almoxarifado A JOIN PermissaoAlmoxarifado P ON P.cdAlmoxarifado = A.cdAlmoxarifado" &
                        " WHERE P.cdUsuario = @p1 AND (@p0 >= 9990 OR A.cdUnidadeGestora = @p0" &
                        " OR A.cdAlmoxarifado IN (SELECT U.cdAlmoxarifado FROM UnidadeGestoraXAlmoxarifado U WHERE U.cdUnidadeGestora = @p0)) LIMIT 1",
                        vlUG, parcdUsuario) IsNot Nothing Then Return True
            If parMensagem Then supSMsgBox("Usuário sem permissão de acesso a esta Unidade Gestora.", MsgBoxStyle.Exclamation)
            Return False
        End Function

        ''' <summary>
        ''' Consiste o almoxarifado contra a unidade gestora informada (9999 = qualquer uma): ele deve
        ''' estar vinculado a uma unidade gestora e, informada uma, a ela. O motivo da recusa vai em
        ''' parMensagem.
        ''' </summary>
        Public Function fugValidaAlmoxarifadoPorUGInformada(ByVal parcdAlmoxarifado As Object, ByVal parcdUnidadeGestora As Integer, ByRef parMensagem As String) As Boolean
            Dim vlUG As Integer = funProcuraUGAlmoxarifado(parcdAlmoxarifado, parMensagem)
            If vlUG = 0 Then Return False
            If parcdUnidadeGestora <> 9999 AndAlso parcdUnidadeGestora <> 0 AndAlso vlUG <> parcdUnidadeGestora Then
                parMensagem = "O almoxarifado " & CInt(Val(CStr(parcdAlmoxarifado))) & " não pertence à Unidade Gestora " & parcdUnidadeGestora & "."
                Return False
            End If
            parMensagem = ""
            Return True
        End Function

        ''' <summary>
        ''' Os almoxarifados da unidade gestora a que o usuário tem acesso, separados por vírgula (para
        ''' um IN do SQL); sem nenhum, o motivo vai em parMensagem e volta "0".
        ''' </summary>
        Public Function fugRetornaAlmoxarifadosPermitidosUG(ByVal parcdUnidadeGestora As Object, ByRef parMensagem As String) As String
            Dim vlAlmoxarifados As DAORecordset = Nothing
            Dim vlLista As New List(Of String)
            parMensagem = ""
            If Not supCreateRecordsetParametros("SELECT A.cdAlmoxarifado FROM Almoxarifado A JOIN PermissaoAlmoxarifado P ON P.cdAlmoxarifado = A.cdAlmoxarifado" &
                                                " WHERE A.cdUnidadeGestora = @p0 AND P.cdUsuario = @p1 ORDER BY A.cdAlmoxarifado",
                                                vlAlmoxarifados, CInt(Val(CStr(parcdUnidadeGestora))), glbCdUsuario) Then
                parMensagem = "Não foi possível ler os almoxarifados da Unidade Gestora."
                Return "0"
            End If
            Do While Not vlAlmoxarifados.EOF
                vlLista.Add(CStr(funInteiro(vlAlmoxarifados(0).Value)))
                vlAlmoxarifados.MoveNext()
            Loop
            vlAlmoxarifados.Close()
            If vlLista.Count = 0 Then
                parMensagem = "Usuário sem permissão de acesso a nenhum almoxarifado da Unidade Gestora " & CInt(Val(CStr(parcdUnidadeGestora))) & "."
                Return "0"
            End If
            Return String.Join(",", vlLista)
        End Function

        ''' <summary>A unidade gestora da administração direta (idTipoInstituicao 1); 0 quando não há.</summary>
        Public Function funRetornaUGAdministracaoDireta() As Integer
            Return funInteiro(funValor("SELECT cdUnidadeGestora FROM UnidadeGestora WHERE idTipoInstituicao = 1 ORDER BY cdUnidadeGestora LIMIT 1"))
        End Function

        ''' <summary>
        ''' Consulta (F2) das unidades gestoras vigentes no ano (a vigência mais recente até o fim do ano);
        ''' o código escolhido fica em glbItemSelect.
        ''' </summary>
        Public Sub funConsultaUGVigentes(ByVal parAno As Integer)
            Dim vlCodigo As String = funAbreConsulta("SELECT cdUnidadeGestora, dsUnidadeGestora FROM UnidadeGestora U" &
                                                     " WHERE dtVigencia = (SELECT MAX(V.dtVigencia) FROM UnidadeGestora V WHERE V.cdUnidadeGestora = U.cdUnidadeGestora" &
                                                     " AND V.dtVigencia <= '" & parAno & "-12-31')" &
                                                     " ORDER BY cdUnidadeGestora", "Não há Unidades Gestoras vigentes no exercício " & parAno & ".")
            glbItemSelect = vlCodigo
        End Sub

        ''' <summary>A data de vigência da unidade gestora válida no ano (a mais recente até o fim dele); Date.MinValue quando não há.</summary>
        Public Function funProcuraDataVigenciaUGVigentes(ByVal parAno As Object, ByVal parcdUnidadeGestora As Object) As Date
            Dim vlData As Object = funValor("SELECT MAX(dtVigencia) FROM UnidadeGestora WHERE cdUnidadeGestora = @p0 AND dtVigencia < @p1",
                                            CInt(Val(CStr(parcdUnidadeGestora))), New Date(CInt(Val(CStr(parAno))) + 1, 1, 1))
            Return If(vlData Is Nothing, Date.MinValue, CDate(vlData))
        End Function

    End Module

End Namespace
