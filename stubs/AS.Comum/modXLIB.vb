' Stands in for AS.Comum.modXLIB of the maker's shared library: the globals and routines shared
' by the maker's systems (entity and running system, parameters of ParametrosGerais, masks,
' connections to the integrated systems' databases, program end). The lookups (funConsultaTabela
' ...) are in modXLIB.Consulta.vb, the look-ups of one value (funProcura*) in modXLIB.Procura.vb.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Partial Public Module modXLIB

        ' ---------------------------------------------------------------- entity and system

        ''' <summary>The running system and its integrations.</summary>
        Public glbSistema As New clsSistema With {.Sistema = enuSistemas.Almoxarifado, .IdentificadorSistema = "GartaTor"}

        ''' <summary>The entity using the system (country and state).</summary>
        Public glbPrefeitura As New clsPrefeitura

        ''' <summary>Federal state code of the entity (parameter cdUF).</summary>
        Public glbcdUF As Integer

        ''' <summary>True when departments (órgãos) are kept per year (parameter inControlaOrgaoAno).</summary>
        Public glbInControlaOrgaoAno As Boolean

        ''' <summary>-1 when requisitions may stay pending (parameter inRequisicaoPendente), else 0.</summary>
        Public glbinRequisicaoPendente As Integer

        ''' <summary>-1 while the material being moved has expiry control (lots), else 0.</summary>
        Public glbInControleVenc As Integer

        ''' <summary>-1 when the movement date is earlier than the warehouse's last movement, else 0.</summary>
        Public glbDtAnterior As Short

        ''' <summary>Help context of the menu entry that opened the current screen.</summary>
        Public glbContextID As Integer
        Public glbContextIDFuncao As Integer

        ' ---------------------------------------------------------------- masks

        ''' <summary>Classification mask (parameter dsMascaraClassificacao).</summary>
        Public glbMascClasse As String = ""

        ''' <summary>Location (department) mask (parameter dsMascaraLocalizacao).</summary>
        Public glbMascLocal As String = ""

        ' ---------------------------------------------------------------- values handed to lookups

        ''' <summary>Value handed to a lookup (funConsultaTabela) by its caller, e.g. the year.</summary>
        Public glbParametro As String = ""

        ''' <summary>Condition handed to a lookup (funConsultaTabela) by its caller.</summary>
        Public glbCondicaoSQL As String = ""

        ' ---------------------------------------------------------------- other systems' databases

        ''' <summary>Database of the asset system (AF), when integrated.</summary>
        Public glbDataBaseAF As DAODatabase
        Public glbDataBaseODBCAF As DAODatabase
        Public glbPlataformaAF As Integer = 2

        ''' <summary>Database of the purchasing system (LC), when integrated.</summary>
        Public glbDataBaseLC As DAODatabase
        Public glbDataBaseODBCLC As DAODatabase
        Public glbPlataformaLC As Integer = 2

        ''' <summary>Platform of the accounting system (CP) database, when integrated.</summary>
        Public glbPlataformaCP As Integer = 2

        ' ---------------------------------------------------------------- program end

        ''' <summary>Ends the program: closes the other systems' databases and the program's own.</summary>
        Public Sub EncerraSistema()
            For Each locBanco As DAODatabase In {glbDataBaseAF, glbDataBaseODBCAF, glbDataBaseLC, glbDataBaseODBCLC}
                Try
                    If locBanco IsNot Nothing Then locBanco.Close()
                Catch
                End Try
            Next
            supEncerraAplicacao()
        End Sub

        ''' <summary>The user a run without sign-in works as: the lowest user code in Usuario (0 when there is none).</summary>
        Public Function RetornaPrimeiroUsuarioDisponivel() As Integer
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT MIN(cdUsuario) AS cdUsuario FROM Usuario", locRs) Then Return 0
            If locRs.EOF OrElse IsDBNull(locRs("cdUsuario").Value) Then Return 0
            Return CInt(locRs("cdUsuario").Value)
        End Function

        ' ---------------------------------------------------------------- parameters (ParametrosGerais)

        ''' <summary>The value of parameter parNome (ParametrosGerais.dsValor for dsChave); "" when it is not there.</summary>
        Public Function funLeParametro(ByVal parNome As String) As String
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT dsValor FROM ParametrosGerais WHERE dsChave = @p0", locRs, Trim(parNome)) Then Return ""
            If locRs.EOF OrElse locRs("dsValor").Value Is Nothing Then Return ""
            Return CStr(locRs("dsValor").Value)
        End Function

        ''' <summary>
        ''' Saves parameter parNome (names may come padded with blanks; SQL Server compares them
        ''' without the trailing ones, so they are trimmed) with parValor, inside the open
        ''' transaction. A failure is shown and gives False.
        ''' </summary>
        Public Function funGravaParametro(ByVal parNome As String, ByVal parValor As Object) As Boolean
            Try
                Dim locValor As String = ValorParametro(parValor)
                If supExecutaParametros("UPDATE ParametrosGerais SET dsValor = @p1 WHERE dsChave = @p0", Trim(parNome), locValor) = 0 Then
                    supExecutaParametros("INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", Trim(parNome), locValor)
                End If
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível gravar o parâmetro " & Trim(parNome) & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>As funGravaParametro, in the ParametrosGerais of another system's database (parBancoODBC).</summary>
        Public Function funGravaParametroEx(ByVal parNome As String, ByVal parValor As Object, parBanco As DAODatabase, parBancoODBC As DAODatabase, parPlataforma As Integer) As Boolean
            Dim locNome As String = Replace(Trim(parNome), "'", "''")
            Dim locValor As String = Replace(ValorParametro(parValor), "'", "''")
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordset("SELECT dsChave FROM ParametrosGerais WHERE dsChave = '" & locNome & "'", 0, parBanco, parBancoODBC, TipoRecordset.Snapshot, parPlataforma, locRs) Then Return False
            If locRs.EOF Then
                Return supCreateRecordset("INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES ('" & locNome & "', '" & locValor & "')", 0, parBanco, parBancoODBC, TipoRecordset.Snapshot, parPlataforma)
            End If
            Return supCreateRecordset("UPDATE ParametrosGerais SET dsValor = '" & locValor & "' WHERE dsChave = '" & locNome & "'", 0, parBanco, parBancoODBC, TipoRecordset.Snapshot, parPlataforma)
        End Function

        ''' <summary>A parameter value as stored: True/False as -1/0 (as VB6 wrote them), Nothing as "".</summary>
        Private Function ValorParametro(parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            If TypeOf parValor Is Boolean Then Return If(CBool(parValor), "-1", "0")
            Return CStr(parValor)
        End Function

        ' ---------------------------------------------------------------- updates and news

        ''' <summary>
        ''' Shows the news of the version (parArquivo, an XML file beside the program). At start-up
        ''' (parSempre False) they are shown once per version; from the menu (True) always, and
        ''' "no news" is said when the file is missing.
        ''' </summary>
        Public Sub sugExibeNovidades(ByVal parArquivo As String, ByVal parVersao As Long, ByVal parSistema As Integer, ByVal parDono As Object, ByVal parSempre As Boolean)
            Dim locCaminho As String = IO.Path.Combine(supCaminhoAplicacao(), parArquivo)
            If Not IO.File.Exists(locCaminho) Then
                If parSempre Then supSMsgBox("Não há novidades registradas para esta versão (" & clsVersaoSistema.CompletaFormatada & ").", vbInformation)
                Exit Sub
            End If
            Dim locChave As String = "NovidadesVistas_" & IO.Path.GetFileNameWithoutExtension(parArquivo)
            If Not parSempre AndAlso funLeParametro(locChave) = clsVersaoSistema.CompletaFormatada Then Exit Sub
            Dim locTexto As New Text.StringBuilder()
            Try
                For Each locElemento As XElement In XDocument.Load(locCaminho).Descendants()
                    If Not locElemento.HasElements AndAlso Trim(locElemento.Value) <> "" Then locTexto.AppendLine(Trim(locElemento.Value))
                Next
            Catch ex As Exception
                locTexto.AppendLine(IO.File.ReadAllText(locCaminho))
            End Try
            supSMsgBox("Novidades da versão " & clsVersaoSistema.CompletaFormatada & vbCrLf & vbCrLf & locTexto.ToString(), vbInformation)
            If Not parSempre Then funGravaParametro(locChave, clsVersaoSistema.CompletaFormatada)
        End Sub

        ''' <summary>
        ''' Ends an update that was downloaded in the background while the program ran. There is no
        ''' update service here, so no update is ever pending and nothing is done.
        ''' </summary>
        Public Sub FinalizaAtualizacaoSilenciosa(ByVal parDono As Object)
        End Sub

        ' ---------------------------------------------------------------- exclusive access

        ''' <summary>
        ''' True when the program is the only one connected to its database (parNomeBase), which
        ''' jobs that change shared data (parTipo) require. Otherwise the user is told and False.
        ''' </summary>
        Public Function funAcessoExclusivo(ByVal parNomeBase As String, ByVal parTipo As Enum_TipoAcessoExclusivo, ByVal parMensagem As String) As Boolean
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT COUNT(*) AS qtConexoes FROM pg_stat_activity WHERE datname = current_database() AND pid <> pg_backend_pid() AND backend_type = 'client backend'", locRs) Then Return False
            Dim locOutros As Integer = If(locRs.EOF, 0, CInt(locRs("qtConexoes").Value))
            If locOutros = 0 Then Return True
            supSMsgBox("Esta operação exige acesso exclusivo à base de dados " & parNomeBase & "." & vbCrLf &
                       "Há " & locOutros & " outra(s) conexão(ões) abertas. Feche os demais módulos e estações e tente novamente." &
                       If(String.IsNullOrEmpty(parMensagem), "", vbCrLf & parMensagem), vbExclamation)
            Return False
        End Function

        ' ---------------------------------------------------------------- screens

        ''' <summary>Gives the screen the help context of the menu entry that opened it.</summary>
        Public Sub funMudaHelp(ByVal parForm As Object)
            If parForm Is Nothing OrElse glbContextIDFuncao = 0 Then Exit Sub
            Try
                parForm.HelpContextID = glbContextIDFuncao
            Catch ex As MissingMemberException
            End Try
        End Sub

    End Module

End Namespace
