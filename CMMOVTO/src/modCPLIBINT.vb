' Opens and configures the connections to the CP database and to its per-year movement database
' for one calling system, then loads which months of movement are blocked. funAbreBancoDadosCP
' first reads the ParametrosIntegracao row for that system and year to get a folder and an
' integration type. It then reads the platform and ODBC credentials from CPodbc.ini or CPE.ini in
' that folder and opens glbDataBaseCPODBC and glbDatabaseMvtoODBC. It applies platform-specific
' session settings and fills glbMesBloqueado. The public handles and modXLIB.glbPlataformaCP it
' sets are shared module state. glbDatabase/glbDataBaseODBC (or the company database for GPCETIL)
' and glbWorkSpace must already be open before it is called.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUControleErros
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary.modSUCRYPTO

Partial Module modCPLIBINT
    Public glbDataBaseIN As DAODatabase
    Public glbDatabaseINODBC As DAODatabase
    Public glbDatabaseCP, glbDatabaseMvto As DAODatabase
    Public glbNomeDataBaseCP As String = ""
    Public glbNomeDataBaseMvto As String = ""
    Public glbDataBaseCPODBC As DAODatabase
    Public glbDatabaseMvtoODBC As DAODatabase
    Public glbDataBaseEmpresa As DAODatabase
    Public glbDataBaseEmpresaODBC As DAODatabase

    Public glbidAPagar As Short
    Public glbidLiquidacao As Short
    Public glbSomenteUmaUG As Short
    Public glbBaseRPPS As Short
    Public glbEmpenhoComplementar As Short
    Public glbCdUgCriacao As Short
    Public glbTipoLicitacao As Short

    ''' <summary>
    ''' Declared with upper bound 12, so it has elements 0..12; funAbreBancoDadosCP uses only 1..12,
    ''' one per month, and index 0 is left untouched.
    ''' </summary>
    Public glbMesBloqueado(12) As Short
    Public glbUFPrefeitura As New VB6FixedString(2)

    Public GlbSqlDespesa As String = ""

    Private locPlataformaCP As Short
    Private snpMovimento, snpParametrosIntegracaoPP, snpParametrosIntegracaoCP, snpParametrosIntegracaoTP, snpMovimentoIntegracaoCP, snpMovimentoIntegracaoCM As DAORecordset
    Private snpMovimentoIntegracaoPP, snpMovimentoIntegracaoLC, snpMovimentoIntegracaoTP, snpMovimentoIntegracaoGP, snpReceita, snpDespesa, snpEmpenho, snpValoresEmpenho As DAORecordset
    Private snpParametrosIntegracao, snpEvento, snpLancamentoEvento, snpContaContabil, snpSaldoContaContabil As DAORecordset
    Private snpMovimentoIntegracao, snpParametrosNumeracao, snpComplementoHistorico As DAORecordset
    Private CAT_MUNICIPIO, locTipoProcesso As Short
    Private locSequencia As Integer

    Public glbPrimeiroMovimentoGPCP As Short
    ''' <summary>
    ''' Reset to False at the start of each funAbreBancoDadosCP call.
    ''' </summary>
    Private glbAbriuBanco As Short
    ' Informações passadas pelo Web gerenciador...
    Public glbcdGrupoEvento As Short
    Public glbidClasseEvento As Short
    Public glbcdEvento As Short

    Public GlbCotaPorDespesa As Short
    Public GlbCdCampo As Short

    ''' <summary>
    ''' Folder taken from dsCaminho of the integration parameters; the INI files are read from here
    ''' and the process changes its current directory to it.
    ''' </summary>
    Private locCaminho As String = ""
    ''' <summary>
    ''' Current directory saved before the change to locCaminho, so TrataErro can restore drive and
    ''' folder.
    ''' </summary>
    Private locSalvaCaminho As String = ""

    ''' <summary>
    ''' Returns 0 for an unknown system, a missing parameter row, an integration type other than 1,
    ''' 2 or 3, or any failure. It returns -1 when idIntegracao is 1, and also -1 on full success,
    ''' because True converts to -1 in a Short. Callers therefore cannot tell those two cases apart
    ''' by the result.
    ''' </summary>
    Public Function funAbreBancoDadosCP(parSistema As String, parAnoMovimento As Short) As Short
        On Error GoTo TrataErro
        locSalvaCaminho = VB6VariantMethods.CurDir6("")

        Dim locSQL As String
        Dim AcName As String = ""
        Dim AcPassWord As String = ""
        Dim locDataBasePassword As String = ""
        Dim locSelect As String = ""
        Dim SQLDataBase As String
        Dim locNomeDataBaseMvto As String = ""

        Dim snpMovimentosIntegracao As DAORecordset
        Dim snpIntegracaoCMCP As DAORecordset

        Dim locIntegracao As Short

        Dim locRetorno As Short
        Dim idx As Short
        Dim locMovimentoBloqueado As DAORecordset

        glbAbriuBanco = False
        funAbreBancoDadosCP = 0
        ' Only these six system names, compared case-insensitively, are accepted; any other name
        ' returns 0 without touching any connection.
        If UCase(parSistema) <> "ARCETIL" And UCase(parSistema) <> "TPCETIL" And UCase(parSistema) <> "LCCETIL" And UCase(parSistema) <> "GARTATOR" And UCase(parSistema) <> "PPCETIL" And UCase(parSistema) <> "GPCETIL" Then Exit Function

        ' The table name uses the first two letters of parSistema as passed, not upper-cased, e.g.
        ' "ARCETIL" reads ParametrosIntegracaoARCP.
        glbSQL = "SELECT * FROM ParametrosIntegracao" & Mid(parSistema, 1, 2) & "CP"
        glbSQL = glbSQL & " WHERE dtExercicio = " & CStr(parAnoMovimento)
        ' GPCETIL keeps its parameters in the company database; every other system reads them from
        ' the main database.
        If UCase(parSistema) = "GPCETIL" Then
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseEmpresa, glbDataBaseEmpresaODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentosIntegracao) Then
                Exit Function
            End If
        Else
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentosIntegracao) Then
                Exit Function
            End If
        End If

        If Not snpMovimentosIntegracao.EOF Then
            locCaminho = If(IsNull(snpMovimentosIntegracao("dsCaminho")), " ", snpMovimentosIntegracao("dsCaminho").Value)
            locIntegracao = snpMovimentosIntegracao("idIntegracao").Value
        Else
            snpMovimentosIntegracao.Close()
            Exit Function
        End If
        snpMovimentosIntegracao.Close()

        If locIntegracao = 1 Then ' ODBC
            funAbreBancoDadosCP = -1
            Exit Function
        End If

        If locIntegracao <> 2 And locIntegracao <> 3 Then
            Exit Function
        End If

        ' From here on, errors no longer jump to TrataErro; the code goes on and only checks
        ' Err.Number at certain points. Err is not cleared in between, so an error left by any
        ' earlier step, such as ChDir, is also reported at those checks.
        On Error Resume Next
        locSalvaCaminho = VB6VariantMethods.CurDir6("")
        ChDrive(Left(locCaminho, 2))
        ChDir(locCaminho)

        ' Pegando a plataforma do banco de dados...
        AcName = Space$(128)
        locSQL = "DATABASE"
        SQLDataBase = "PLATAFORMA"
        locDataBasePassword = ""
        ' GetPrivateProfileString copies into the 128-space buffer and returns the count of
        ' characters copied, so Left(AcName, locRetorno) trims the padding. The helper variables
        ' swap roles between calls: here locSQL holds the section and SQLDataBase the key, while
        ' elsewhere locDataBasePassword holds the section.
        locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
        locDataBasePassword, AcName, Len(AcName), _
        locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")

        If locRetorno > 0 Then
            ' A missing PLATAFORMA key leaves locRetorno at 0, so the platform defaults to 1 and
            ' every ODBC block below is skipped.
            locPlataformaCP = CShort(Left(AcName, locRetorno))
        Else
            locPlataformaCP = 1
        End If

        ' Shared with modXLIB so other code and the later checks read the same platform value.
        modXLIB.glbPlataformaCP = locPlataformaCP

        ' Builds a string of the form "ODBC;DSN=..;DATABASE=..;UID=..;PWD=..;". DSN, DATABASE and
        ' UID are left out when their key is missing, while PWD is always appended, empty if
        ' absent.
        If locPlataformaCP <> 1 Then

            ' Conectando no SQL Server...
            locSelect = "ODBC;"

            AcName = Space$(128)
            locDataBasePassword = "ODBC32"
            SQLDataBase = "DSN"
            locSQL = ""
            locRetorno = GetPrivateProfileString(locDataBasePassword, SQLDataBase, _
            locSQL, AcName, Len(AcName), _
            locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")

            If locRetorno > 0 Then
                locSelect = locSelect & "DSN=" & Left(AcName, locRetorno) & ";"
            End If

            AcName = Space$(128)
            locSQL = "ODBC32"
            SQLDataBase = "DATABASE"
            locDataBasePassword = ""
            locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
                locDataBasePassword, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")

            If locRetorno > 0 Then
                locSelect = locSelect & "DATABASE=" & Left(AcName, locRetorno) & ";"
            End If

            AcName = Space$(128)

            locDataBasePassword = "ODBC32"
            SQLDataBase = "UID"
            locSQL = ""
            locRetorno = GetPrivateProfileString(locDataBasePassword, SQLDataBase, _
                locSQL, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")

            If locRetorno > 0 Then
                AcPassWord = Left(AcName, locRetorno)
                locSelect = locSelect & "UID=" & AcPassWord & ";"
            End If

            AcName = Space$(128)

            locSQL = "ODBC32"
            SQLDataBase = "PWD"
            locDataBasePassword = ""
            locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
                locDataBasePassword, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")

            If locRetorno > 0 Then
                ' The stored password is passed through supDescriptografaXOR with the UID value as
                ' its second argument, so the UID must be read before the PWD.
                locDataBasePassword = supDescriptografaXOR(Left(AcName, locRetorno), AcPassWord)
                locSelect = locSelect & "PWD=" & locDataBasePassword & ";"
            Else
                locSelect = locSelect & "PWD=;"
            End If

            If locPlataformaCP = 2 Then
                glbSQL = "SELECT * FROM ParametrosIntegracaoCMCP WHERE dtExercicio = " & CStr(parAnoMovimento)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpIntegracaoCMCP) Then
                    supRollback()
                    Exit Function
                End If

                ' The CP connection itself is opened only when the CMCP parameters say
                ' idIntegracao 2. It is opened from CPODBC.INI in that row's dsCaminho, section
                ' ODBC32, and glbinIntegradoCP and glbdsCaminhoCP are set for the rest of the
                ' program.
                If snpIntegracaoCMCP.RecordCount > 0 Then
                    If snpIntegracaoCMCP("idIntegracao").Value = 2 Then
                        glbinIntegradoCP = True
                        glbdsCaminhoCP = snpIntegracaoCMCP("dsCaminho").Value

                        If Not supAbreBancoDadosODBC(glbdsCaminhoCP & If(Right(glbdsCaminhoCP, 1) = "\", "", "\") & "CPODBC.INI", "ODBC32", glbDataBaseCPODBC) Then
                            snpIntegracaoCMCP.Close()
                            Exit Function
                        End If

                    End If
                End If
                snpIntegracaoCMCP.Close()
            End If

            If Err.Number > 0 Then
                supSMsgBox("M0089 - Não foi possível abrir o banco de dados através de uma conexão ODBC." & vbCr & vbCr & supRetornaErroTraduzido(Err, True), vbCritical)
                Exit Function
            End If

            ' Platform 2 gets SQL Server commands and platform 3 gets Oracle-style ALTER SESSION
            ' settings; platform 1 gets neither.
            If locPlataformaCP = 2 Then
                ' Configurando o ambiente de trabalho...
                glbSQL = "SELECT distinct(hostprocess) FROM master.dbo.sysprocesses WHERE hostname <> '' AND upper(db_name(dbid)) = 'CPCETIL'"
                ' Counts the distinct host processes connected to CPCETIL; when exactly one is
                ' found, the database is switched to MULTI_USER.
                If Not supCreateRecordset(glbSQL, 128, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.Dynaset, locPlataformaCP) Then Exit Function
                If glbSnapShot.RecordCount = 1 Then
                    glbSQL = "ALTER DATABASE CPCETIL SET MULTI_USER"
                    If Not supCreateRecordset(glbSQL, 128, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.DBSql, locPlataformaCP) Then
                        glbSnapShot.Close()
                        Exit Function
                    End If
                End If
                glbSnapShot.Close()

                glbSQL = "SET LANGUAGE us_english"
                If Not supCreateRecordset(glbSQL, 128, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.DBSql, locPlataformaCP) Then Exit Function

                ' DAO QueryTimeout is in seconds, so 3600 allows one hour per query.
                glbDataBaseCPODBC.QueryTimeout = 3600
            ElseIf locPlataformaCP = 3 Then
                ' Configurando o ambiente de trabalho...
                glbSQL = "ALTER SESSION SET NLS_DATE_FORMAT = 'DD/MM/YYYY' NLS_NUMERIC_CHARACTERS='.,' NLS_LANGUAGE='BRAZILIAN PORTUGUESE' NLS_TERRITORY='BRAZIL'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.DBSql, modXLIB.glbPlataformaCP) Then Exit Function
            End If
        End If

        ' Integração via ODBC (MovimentoIntegracao...)
        If locPlataformaCP <> 1 Then

            ' On platform 2 the movement database name comes from CPodbc.ini. The text before
            ' "CPC" is kept, then "CPE" and the year are appended, e.g. "ABCCPCETIL" with year
            ' 2024 gives "ABCCPE2024".
            If locPlataformaCP = 2 Then
                AcName = Space$(128)
                locSQL = "ODBC32"
                SQLDataBase = "DATABASE"
                locDataBasePassword = ""
                locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
                locDataBasePassword, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPodbc.ini")
                If locRetorno > 0 Then
                    locNomeDataBaseMvto = Left(AcName, locRetorno)
                    locRetorno = InStr(UCase(AcName), "CPC")
                    locNomeDataBaseMvto = Left(AcName, (locRetorno - 1)) & "CPE" & CStr(parAnoMovimento)
                End If

                If locPlataformaCP = 2 Then
                    ' Keeps the CP connect string up to and including "DATABASE=" and appends the
                    ' new name. For "ODBC;DSN=x;DATABASE=ABCCPCETIL;UID=u", InStr gives 12 and
                    ' Left(…, 20) yields "ODBC;DSN=x;DATABASE=", so anything after the old
                    ' database name, such as UID, is not carried over.
                    glbDatabaseMvtoODBC = glbWorkSpace.OpenDatabase("", False, False, Left(glbDataBaseCPODBC.Connect, InStr(glbDataBaseCPODBC.Connect, "DATABASE=") + 8) & locNomeDataBaseMvto & ";")
                End If

                If Err.Number > 0 Then
                    supSMsgBox("M0089 - Não foi possível abrir o banco de dados através de uma conexão ODBC." & vbCr & vbCr & supRetornaErroTraduzido(Err, True), vbCritical)
                    ' Failing to open the movement database ends the whole application rather than
                    ' just returning 0.
                    EncerraAplicacao()
                    Exit Function
                Else
                    ' Platform 2 skips the CPE.ini reading below and goes straight to session
                    ' setup.
                    GoTo Passou
                End If
            End If

            ' Conectando no SQL Server...
            locSelect = "ODBC;"

            AcName = Space$(128)
            locDataBasePassword = "ODBC32"
            SQLDataBase = "DSN"
            locSQL = ""
            locRetorno = GetPrivateProfileString(locDataBasePassword, SQLDataBase, _
            locSQL, AcName, Len(AcName), _
            locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPE.ini")

            If locRetorno > 0 Then
                locSelect = locSelect & "DSN=" & Left(AcName, locRetorno) & ";"
            End If

            AcName = Space$(128)
            locSQL = "ODBC32"
            SQLDataBase = "DATABASE"
            locDataBasePassword = ""
            locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
                locDataBasePassword, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPE.ini")

            If locRetorno > 0 Then
                locSelect = locSelect & "DATABASE=" & Left(AcName, locRetorno) & ";"
            End If

            AcName = Space$(128)
            locDataBasePassword = "ODBC32"
            SQLDataBase = "UID"
            locSQL = ""
            locRetorno = GetPrivateProfileString(locDataBasePassword, SQLDataBase, _
                locSQL, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPE.ini")

            If locRetorno > 0 Then
                AcPassWord = Left(AcName, locRetorno)
                locSelect = locSelect & "UID=" & AcPassWord & ";"
            End If

            AcName = Space$(128)
            locSQL = "ODBC32"
            SQLDataBase = "PWD"
            locDataBasePassword = ""
            locRetorno = GetPrivateProfileString(locSQL, SQLDataBase, _
                locDataBasePassword, AcName, Len(AcName), _
                locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "CPE.ini")

            If locRetorno > 0 Then
                locDataBasePassword = supDescriptografaXOR(Left(AcName, locRetorno), AcPassWord)
                locSelect = locSelect & "PWD=" & locDataBasePassword & ";"
            Else
                locSelect = locSelect & "PWD=;"
            End If

            If modXLIB.glbPlataformaCP <> 1 Then
                glbDatabaseMvtoODBC = glbWorkSpace.OpenDatabase("", False, False, locSelect)
            End If

            If Err.Number > 0 Then
                supSMsgBox("M0089 - Não foi possível abrir o banco de dados através de uma conexão ODBC." & vbCr & vbCr & supRetornaErroTraduzido(Err, True), vbCritical)
                EncerraAplicacao()
                Exit Function
            End If

' Same session setup as for the CP connection, now applied to the movement connection.
Passou:
            If locPlataformaCP = 2 Then
                ' Configurando o ambiente de trabalho...
                glbSQL = "SELECT distinct(hostprocess) FROM master.dbo.sysprocesses WHERE hostname <> '' AND upper(db_name(dbid)) = 'CPCETIL'"
                If Not supCreateRecordset(glbSQL, 128, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.Dynaset, locPlataformaCP) Then Exit Function
                If glbSnapShot.RecordCount = 1 Then
                    glbSQL = "ALTER DATABASE CPCETIL SET MULTI_USER"
                    If Not supCreateRecordset(glbSQL, 128, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.DBSql, locPlataformaCP) Then
                        glbSnapShot.Close()
                        Exit Function
                    End If
                End If
                glbSnapShot.Close()
                glbSQL = "SET LANGUAGE us_english"
                If Not supCreateRecordset(glbSQL, 128, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.DBSql, locPlataformaCP) Then Exit Function
                glbDatabaseMvtoODBC.QueryTimeout = 3600

            ElseIf locPlataformaCP = 3 Then
                ' Configurando o ambiente de trabalho...
                glbSQL = "ALTER SESSION SET NLS_DATE_FORMAT = 'DD/MM/YYYY' NLS_NUMERIC_CHARACTERS='.,' NLS_LANGUAGE='BRAZILIAN PORTUGUESE' NLS_TERRITORY='BRAZIL'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.DBSql, modXLIB.glbPlataformaCP) Then Exit Function
            End If
        End If

        ' Clears every month first, so a month with no MovimentoBloqueado row counts as open.
        For idx = 1 To 12

            glbMesBloqueado(idx) = False

        Next

        ' Failure to read the blocked months closes the databases through funFechaBanco and
        ' returns 0.
        glbSQL = "SELECT * From MovimentoBloqueado WHERE dtMesMovimento BETWEEN 1 AND 12 "
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.Dynaset, locPlataformaCP, locMovimentoBloqueado) Then
            If Not funFechaBanco(-1, -1) Then Exit Function
            Exit Function
        End If

        If Not locMovimentoBloqueado.EOF Then
            While Not locMovimentoBloqueado.EOF
                ' A month is blocked only when idMesBloqueado is 1; if a month has several rows,
                ' the last one read wins.
                glbMesBloqueado(locMovimentoBloqueado("dtMesMovimento").Value) = (locMovimentoBloqueado("idMesBloqueado").Value = 1)
                locMovimentoBloqueado.MoveNext()
            End While
        End If
        locMovimentoBloqueado.Close()

        ' On success the current directory stays at locCaminho; it is restored only in TrataErro.
        funAbreBancoDadosCP = True
        Exit Function

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        ChDrive(Left(locSalvaCaminho, 2))
        ChDir(locSalvaCaminho)
        Exit Function

        Resume
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                If Not funFechaBanco(-1, -1) Then Exit Function
        End Select
        Resume
    End Function

End Module
