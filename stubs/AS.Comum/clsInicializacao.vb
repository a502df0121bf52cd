' Stands in for AS.Comum.clsInicializacao of the maker's shared library: the start-up object of a
' layer of the system. This base prepares the AS layer once the database is open: the entity
' (modXLIB.glbPrefeitura, glbcdUF), the running system and its integrations (glbSistema), the
' masks and the flags kept in ParametrosGerais. Each layer (Torravo.AS, CM.Comum, Torravo.CM)
' derives from it and adds its own; the web API calls Inicializar(name) on each when it starts
' and InicializarUsuario() after the sign-in; the programs call InicializarSistema.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsInicializacao

        ''' <summary>Prepares this layer for the system named parIdentificador (e.g. "GartaTor").</summary>
        Public Overridable Function Inicializar(ByVal parIdentificador As String) As Boolean
            Try
                modXLIB.IniciaFiltroTeclado()
                CarregaEntidade()
                CarregaSistema(parIdentificador)
                modXLIB.glbMascClasse = Trim(modXLIB.funLeParametro("dsMascaraClassificacao"))
                modXLIB.glbMascLocal = Trim(modXLIB.funLeParametro("dsMascaraLocalizacao"))
                modXLIB.glbInControlaOrgaoAno = Val(modXLIB.funLeParametro("inControlaOrgaoAno")) <> 0
                modXLIB.glbinRequisicaoPendente = If(Val(modXLIB.funLeParametro("inRequisicaoPendente")) <> 0, -1, 0)
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível inicializar o sistema." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>Prepares the system at the program's start (parVerifica: the caller checks as it goes).</summary>
        Public Overridable Function InicializarSistema(ByVal parIdentificador As String, ByVal parVerifica As Boolean) As Boolean
            Return Inicializar(parIdentificador)
        End Function

        ''' <summary>Prepares this layer for the user who has just signed in; the AS layer keeps nothing per user.</summary>
        Public Overridable Function InicializarUsuario() As Boolean
            Return True
        End Function

        ''' <summary>The entity's country and state (parameters cdPais, cdUF, UF).</summary>
        Protected Sub CarregaEntidade()
            With modXLIB.glbPrefeitura
                .cdPais = CInt(Val(modXLIB.funLeParametro("cdPais")))
                .cdUF = CInt(Val(modXLIB.funLeParametro("cdUF")))
                .sgUF = UCase(Trim(modXLIB.funLeParametro("UF")))
                modXLIB.glbcdUF = .cdUF
            End With
        End Sub

        ''' <summary>
        ''' The running system (the materials control system), its database and the integrations
        ''' set up in its tables: asset system (ParametrosIntegracaoCMAF), purchasing system
        ''' (IntegraParametrosLCCM), SP (IntegraParametrosCMSP); idIntegracao 2 means integrated.
        ''' </summary>
        Protected Sub CarregaSistema(ByVal parIdentificador As String)
            Dim locSistema As New clsSistema With {
                .Sistema = enuSistemas.Almoxarifado,
                .IdentificadorSistema = If(String.IsNullOrEmpty(parIdentificador), clsSistema.SistemaCM.IdentificadorSistema, parIdentificador),
                .Integrado = True,
                .Icon = clsSistema.SistemaCM.Icon}
            If glbDataBaseODBC IsNot Nothing Then locSistema.NomeBase = glbDataBaseODBC.Name
            CarregaIntegracao(locSistema.IntegracaoAF, "ParametrosIntegracaoCMAF")
            CarregaIntegracao(locSistema.IntegracaoLC, "IntegraParametrosLCCM")
            CarregaIntegracao(locSistema.IntegracaoSP, "IntegraParametrosCMSP")
            modXLIB.glbSistema = locSistema
        End Sub

        Private Shared Sub CarregaIntegracao(parIntegracao As clsSistema, parTabela As String)
            ' A base without the integration's table is not integrated: read without a message.
            Dim locRs As DAORecordset
            Try
                If glbDataBaseODBC Is Nothing Then Exit Sub
                locRs = glbDataBaseODBC.OpenRecordset("SELECT idIntegracao, dsCaminho FROM " & parTabela)
            Catch
                Exit Sub
            End Try
            If locRs Is Nothing OrElse locRs.EOF Then Exit Sub
            parIntegracao.Integrado = Not IsDBNull(locRs("idIntegracao").Value) AndAlso CInt(locRs("idIntegracao").Value) = 2
            If parIntegracao.Integrado AndAlso locRs("dsCaminho").Value IsNot Nothing Then parIntegracao.NomeBase = Trim(CStr(locRs("dsCaminho").Value))
        End Sub

    End Class

End Namespace
