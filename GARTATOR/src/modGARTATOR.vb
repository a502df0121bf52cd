' Startup and database-consistency routines for the application. Main opens the configuration and
' the ODBC connection, validates the license, the user and the entity parameters, and shows the
' main MDI window. It then runs a fixed series of checks on the data. The checks share the global
' glbSQL string, which is reused both as SQL text and as the text of the next message box. They
' also share the global glbSnapShot recordset, which is read after supCreateRecordset calls that
' pass no recordset variable. Two checks write a monthly log in the application folder, and other
' helpers compute next free codes or open and close a second integrated database held in modXLIB
' globals.
Imports System.Text
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports VisualBasic6_Support

Module modGARTATOR

    ''' <summary>
    ''' Returns 0 when a query cannot be opened or an error is handled. Returns 1 when some
    ''' almoxarifado still has cdUnidadeGestora -1, or when no UNIDADEGESTORA row has
    ''' idTipoInstituicao 1. Returns 2 when neither problem exists. The second query runs only if
    ''' the first found nothing, so at most one warning is shown per call.
    ''' </summary>
    Public Function funVerificaUGxAlmoxarifado() As Short

        Dim CDRSAux As DAORecordset
        Dim CDRSAux2 As DAORecordset
        Dim strRetorno As String

        On Error GoTo TrataErro

        strRetorno = ""

        funVerificaUGxAlmoxarifado = 0

        ' TOP 10 with ORDER BY makes the message list at most the ten lowest unlinked
        ' cdAlmoxarifado codes. Any further ones appear on a later call once these are linked.
        glbSQL = "SELECT TOP 10 * FROM ALMOXARIFADO WHERE cdUnidadeGestora = -1 ORDER BY cdAlmoxarifado"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, CDRSAux) Then Exit Function

        If CDRSAux.EOF = False Then

            funVerificaUGxAlmoxarifado = 1

            Do Until CDRSAux.EOF

                ' Each row adds a line such as "12-Central" (code, hyphen, description) to the
                ' list embedded in the warning.
                strRetorno = strRetorno & CDRSAux("cdAlmoxarifado").Value & "-" & CDRSAux("dsAlmoxarifado").Value & vbNewLine

                CDRSAux.MoveNext()

            Loop

            ' glbSQL is reused from here on as the message buffer, so its SQL text is gone after
            ' this point.
            glbSQL = "Atenção!" & vbNewLine

            glbSQL = glbSQL & "É necessário que cada almoxarifado esteja relacionado a uma Unidade Gestora para realizar qualquer movimentação. Os almoxarifados abaixo listados ainda não foram vinculados a nenhuma Unidade Gestora:" & vbNewLine

            glbSQL = glbSQL & strRetorno & vbNewLine

            glbSQL = glbSQL & "O relacionamento deve ser realizado no cadastro do próprio almoxarifado, em Tabelas\Almoxarifado."

            ' The offer to open the almoxarifado registration directly is made only while that
            ' menu is enabled. Otherwise the same text is shown as a plain warning with no
            ' question.
            If mdiPrincipal.mnuAlmoxarifado.Enabled Then

                glbSQL = glbSQL & vbNewLine & vbNewLine & "Deseja relacionar a Unidade Gestora ao almoxarifado agora?"

                If supFMsgBox(glbSQL, vbQuestion + vbYesNo, 7) = vbYes Then

                    ' The menu's click handler is invoked directly, so the form opens as if the
                    ' user had picked the menu item.
                    Call mdiPrincipal.mnuAlmoxarifado_Click()

                End If

            Else

                supSMsgBox(glbSQL, vbExclamation)

            End If

        Else

            glbSQL = "SELECT * FROM UNIDADEGESTORA"

            glbSQL = glbSQL & " WHERE idTipoInstituicao = 1"

            ' If this query fails, the first recordset is closed before leaving, and the result
            ' stays 0.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, CDRSAux2) Then
                CDRSAux.Close()
                Exit Function
            End If

            ' An empty result means no Unidade Gestora has idTipoInstituicao 1, so the result is
            ' 1. Both recordsets are closed here because Exit Function skips the common Close at
            ' the end.
            If CDRSAux2.EOF = True Then

                funVerificaUGxAlmoxarifado = 1

                supSMsgBox("Para continuar a utilização do produto é necessário cadastrar uma Unidade Gestora do tipo Administração Direta. Essa manutenção pode ser realizada no próprio cadastro da Unidade Gestora.", vbExclamation)

                CDRSAux2.Close()

                CDRSAux.Close()

                Exit Function

            Else

                funVerificaUGxAlmoxarifado = 2

                CDRSAux2.Close()

            End If

        End If

        ' This line is reached from the warning branch and from the branch that returns 2;
        ' CDRSAux2 has already been closed in the latter.
        CDRSAux.Close()

        Exit Function

TrataErro:

        ' An error shows a translated message and leaves with whatever value was set before the
        ' failure: 0, 1 or 2.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Function

        Resume Next
    End Function

    ''' <summary>
    ''' Returns one more than the highest cdTipoFormato in TipoArquivo, or 1 when no maximum is
    ''' found; a highest value of 7 gives 8. The value is read from glbSnapShot, filled by the
    ''' supCreateRecordset call that passes no recordset variable.
    ''' </summary>
    Public Function funProxCodArquivo() As Integer

        Dim strSQL As String

        On Error GoTo TrataErro

        strSQL = "Select Max(cdTipoFormato) as MaxcdArquivoa from TipoArquivo"

        ' The default is set before the query, so the result is 1 when the maximum is Null or when
        ' the handler resumes past the read.
        funProxCodArquivo = 1
        If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma) Then
            ' A failed query is turned into a raised error, so the handler below decides through
            ' supVerificaErro what happens next.
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot.Item("MaxcdArquivoa")) Then
            funProxCodArquivo = glbSnapShot.Item("MaxcdArquivoa").Value + 1
        End If


        glbSnapShot.Close()

        Exit Function

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro picks the reaction. A result of 1 resumes after the failing statement, 2
        ' calls supLimpaForm with no form, and any other value leaves the function.
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Nothing)
            Case Else
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Returns 0 when the query cannot be opened or an exception is caught, and 1 when Localizacao
    ''' has no cdLocalReduzido. Otherwise it returns the highest cdLocalReduzido plus 1, so a
    ''' highest value of 41 gives 42.
    ''' </summary>
    Public Function FunProcuraProximoCodigoLocalizacao() As Integer

        Dim CDRSAux As DAORecordset

        FunProcuraProximoCodigoLocalizacao = 0

        Try

            ' MAX returns one row even for an empty table, holding Null, so the Null test below
            ' covers the empty case.
            If Not supCreateRecordset("SELECT MAX(cdLocalReduzido) AS PROXIMO FROM Localizacao", 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, CDRSAux) Then Exit Function

            If Not IsNull(CDRSAux.Item("Proximo")) Then
                FunProcuraProximoCodigoLocalizacao = CDRSAux.Item("Proximo").Value + 1
            Else
                FunProcuraProximoCodigoLocalizacao = 1
            End If

            CDRSAux.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' Runs its work at most once per calendar month. The Transf log name carries the two-digit
    ''' month and the four-digit year, and while that month's file exists the whole check is
    ''' skipped. The analysis runs on the server as a T-SQL batch that fills the
    ''' VerificaTransferencia table, whose rows are then copied into the log.
    ''' </summary>
    Public Sub FunVerifica_Inconsistencia_Transferencia()

        Dim objProgresso As New SULibrary.clsProgresso

        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' IIf(Month < 10, 0 & Month, Month) pads the month: month 3 yields "03", and month 11
        ' stays "11".
        If VB6Methods.Dir6(supCaminhoAplicacao() & "\" & "Transf" & (IIf(Month(Today) < 10, 0 & Month(Today), Month(Today))) & "" & Year(Today) & ".log", vbNormal) = "" Then

            ' Lets pending window messages be processed before the progress window is shown.
            VB6Methods.DoEvents6()

            With objProgresso

                .Mensagem(1) = "Verificando base de dados..."

                .Mensagem(2) = ""

                .Mensagem(3) = "Por Favor, Aguarde..."

                .Mensagem(4) = ""

                .TipoImagem = xlLIB_LogProgresso_Auditoria

                ' The progress window has no cancel button, so the server batch cannot be
                ' interrupted from it.
                .BotaoCancela = False

                .MostraJanela()

            End With

            ' Creates the work table only when sysobjects holds no user table of that name, so
            ' later runs reuse it. This syntax depends on SQL Server system tables.
            glbSQL = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[VerificaTransferencia]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)"
            glbSQL = glbSQL & " CREATE TABLE [dbo].[VerificaTransferencia] ("
            glbSQL = glbSQL & "     [Descricao] [varchar] (130) COLLATE Latin1_General_CI_AS NULL "
            glbSQL = glbSQL & " ) "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                objProgresso.EscondeJanela()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            glbSQL = "  DECLARE @CDALMOXARIFADO AS INT," & vbCrLf
            glbSQL = glbSQL & "         @CDMATERIAL     AS INT," & vbCrLf
            glbSQL = glbSQL & "         @NRDOCUMENTO    AS VARCHAR(10)," & vbCrLf
            glbSQL = glbSQL & "         @CDALMOXARIFADODESTINO AS INT," & vbCrLf
            glbSQL = glbSQL & "         @QTDESAIDA      AS MONEY," & vbCrLf
            glbSQL = glbSQL & "         @QTDEENTRADA    AS MONEY," & vbCrLf
            glbSQL = glbSQL & "         @DTMOVIMENTO    AS DATETIME" & vbCrLf
            glbSQL = glbSQL & " SET NOCOUNT ON" & vbCrLf
            ' The table is emptied at the start of the batch, so it only holds the results of the
            ' latest run.
            glbSQL = glbSQL & " DELETE FROM VerificaTransferencia" & vbCrLf
            glbSQL = glbSQL & " " & vbCrLf

            ' The outer cursor walks every MOVIMENTO row with cdOperacao 5 in the current year,
            ' ordered by document number. The year comes from the client's clock and is
            ' concatenated into the SQL text.
            glbSQL = glbSQL & " DECLARE Cursor_P CURSOR LOCAL FORWARD_ONLY FOR" & vbCrLf
            glbSQL = glbSQL & " SELECT CDALMOXARIFADO, CDMATERIAL, NRDOCUMENTO, CDALMOXARIFADODESTINO, QTDESAIDA, DTMOVIMENTO" & vbCrLf
            glbSQL = glbSQL & " FROM MOVIMENTO" & vbCrLf
            glbSQL = glbSQL & " WHERE cdOperacao = 5" & vbCrLf
            glbSQL = glbSQL & " AND YEAR(dtmovimento) = " & Year(Today)
            glbSQL = glbSQL & " ORDER BY NRDOCUMENTO" & vbCrLf
            glbSQL = glbSQL & " OPEN Cursor_P" & vbCrLf
            glbSQL = glbSQL & " FETCH NEXT" & vbCrLf
            glbSQL = glbSQL & "  From Cursor_P" & vbCrLf
            glbSQL = glbSQL & "  INTO @CDALMOXARIFADO, @CDMATERIAL, @NRDOCUMENTO, @CDALMOXARIFADODESTINO, @QTDESAIDA, @DTMOVIMENTO" & vbCrLf
            glbSQL = glbSQL & " WHILE @@FETCH_STATUS = 0" & vbCrLf
            glbSQL = glbSQL & " BEGIN" & vbCrLf
            ' For each outer row, a fresh inner cursor looks for the counterpart row with
            ' cdOperacao 6. That row has the same material and document, is stored under the
            ' destination almoxarifado, and has the outer row's almoxarifado as its origin.
            ' Cursor_Q is declared, opened, closed and deallocated inside every pass, because a
            ' cursor name cannot be declared again while it still exists.
            glbSQL = glbSQL & "     DECLARE Cursor_Q CURSOR LOCAL FORWARD_ONLY FOR" & vbCrLf
            glbSQL = glbSQL & "     SELECT QTDEENTRADA FROM MOVIMENTO" & vbCrLf
            glbSQL = glbSQL & "     WHERE CDALMOXARIFADO = @CDALMOXARIFADODESTINO" & vbCrLf
            glbSQL = glbSQL & "     AND CDOPERACAO = 6" & vbCrLf
            glbSQL = glbSQL & "     AND CDMATERIAL = @CDMATERIAL" & vbCrLf
            glbSQL = glbSQL & "     AND CDALMOXARIFADOORIGEM = @CDALMOXARIFADO" & vbCrLf
            glbSQL = glbSQL & "     AND NRDOCUMENTO = @NRDOCUMENTO" & vbCrLf
            glbSQL = glbSQL & "     OPEN Cursor_Q" & vbCrLf
            glbSQL = glbSQL & "     FETCH NEXT" & vbCrLf
            glbSQL = glbSQL & "      From Cursor_Q" & vbCrLf
            glbSQL = glbSQL & "      INTO @QTDEENTRADA" & vbCrLf
            ' A fetch status of -1 on the first fetch means the inner query found no row, so only
            ' missing counterparts are recorded.
            glbSQL = glbSQL & "     IF  @@FETCH_STATUS = -1 -- CASO NÃO ENCONTRE O REGISTRO" & vbCrLf
            glbSQL = glbSQL & "         BEGIN" & vbCrLf
            ' Each description concatenates document, material, origin, destination and date into
            ' a varchar(130) column, which bounds the stored text.
            glbSQL = glbSQL & "                 INSERT INTO VERIFICATRANSFERENCIA VALUES ('NÃO ENCONTROU A TRANSFERENCIA - NR.DOCUMENTO:' + @NRDOCUMENTO +'  MAT:'+CAST(@CDMATERIAL AS VARCHAR(6)) +' ALMOX.ORIGEM:' + CAST(@CDALMOXARIFADO AS VARCHAR(5))+ '  ALMOX.DESTINO:' + CAST(@CDALMOXARIFADODESTINO AS VARCHAR(5)) + '   DATA:' + CAST(@DTMOVIMENTO AS VARCHAR(12)))" & vbCrLf
            glbSQL = glbSQL & "         End" & vbCrLf
            glbSQL = glbSQL & "     Close Cursor_Q" & vbCrLf
            glbSQL = glbSQL & "     DEALLOCATE Cursor_Q" & vbCrLf
            glbSQL = glbSQL & " FETCH NEXT" & vbCrLf
            glbSQL = glbSQL & "  From Cursor_P" & vbCrLf
            glbSQL = glbSQL & "  INTO @CDALMOXARIFADO, @CDMATERIAL, @NRDOCUMENTO, @CDALMOXARIFADODESTINO, @QTDESAIDA, @DTMOVIMENTO" & vbCrLf
            glbSQL = glbSQL & " End" & vbCrLf
            glbSQL = glbSQL & " Close Cursor_P" & vbCrLf
            glbSQL = glbSQL & " DEALLOCATE Cursor_P" & vbCrLf
            glbSQL = glbSQL & " SET NOCOUNT OFF" & vbCrLf

            ' The whole batch is sent as one command, and its findings stay in
            ' VerificaTransferencia for the SELECT that follows.
            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                objProgresso.EscondeJanela()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            objProgresso.EscondeJanela()

            objProgresso = Nothing

            glbSQL = "SELECT * FROM VERIFICATRANSFERENCIA"

            ' No recordset variable is passed here, so the loop below reads the result through
            ' glbSnapShot.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma) Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' The log is opened by bare name as file number 1 in append mode, so it lands in the
            ' current directory. Main sets the current directory to the application folder, which
            ' is where the existence test above looks.
            VB6FileMethods.FileOpen6(1, "Transf" & (IIf(Month(Today) < 10, 0 & Month(Today), Month(Today))) & "" & Year(Today) & ".log", OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)

            ' The header line is written even when nothing is found, so the file exists after
            ' every run and the check does not repeat until the next month.
            VB6FileMethods.FilePrintLine6(1, "Usuário:" & glbCdUsuario & "   Data de criação do arquivo:" & Now)

            Do While glbSnapShot.EOF <> True

                VB6FileMethods.FilePrintLine6(1, glbSnapShot.Item("Descricao").Value)

                glbSnapShot.MoveNext()

            Loop

            VB6FileMethods.FileClose6(1)

            ' RecordCount is read after the loop has reached the end, so it counts every row
            ' written to the log.
            If glbSnapShot.RecordCount > 0 Then

                glbSQL = "Atenção!" & vbNewLine

                glbSQL = glbSQL & "Foram encontradas inconsistências nos registros de transferência nesta base de dados." & vbNewLine

                glbSQL = glbSQL & String.Format("Favor entrar em contato com o suporte técnico do {0}.", "GOVBR CM") & vbNewLine

                glbSQL = glbSQL & "As inconsistências estão relacionadas no arquivo Transf" & (IIf(Month(Today) < 10, 0 & Month(Today), Month(Today))) & "" & Year(Today) & ".log " & vbNewLine

                glbSQL = glbSQL & "que está em " & supCaminhoAplicacao() & vbNewLine

                supSMsgBox(glbSQL, vbExclamation)

            End If

            glbSnapShot.Close()

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' On error the message is shown, the progress window is hidden, and execution resumes after the
' failing statement, so the remaining steps still run.
TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        objProgresso.EscondeJanela()

        objProgresso = Nothing

        Resume Next

    End Sub

    ''' <summary>
    ''' Follows the same monthly pattern with a Class log built by Path.Combine. The query finds
    ''' products tied to a classification with INNATUREZA = 'S', which the messages call the
    ''' synthetic level. Here the log is created only when such products exist, so a database with
    ''' no findings is checked again on every call.
    ''' </summary>
    Public Sub FunVerifica_Inconsistencia_Classificacao()

        Dim CDRSAux As DAORecordset

        Dim objProgresso As New SULibrary.clsProgresso
        Dim NomeArqui As String
        Dim CaminhoArqui As String
        Dim DescricaoMaterial As String

        NomeArqui = "Class" & (IIf(Month(Today) < 10, 0 & Month(Today), Month(Today))) & "" & Year(Today) & ".log"
        DescricaoMaterial = ""

        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        CaminhoArqui = System.IO.Path.Combine(supCaminhoAplicacao(), NomeArqui)

        If String.IsNullOrEmpty(VB6Methods.Dir6(CaminhoArqui, vbNormal)) Then

            VB6Methods.DoEvents6()

            With objProgresso

                .Mensagem(1) = "Verificando base de dados"

                .Mensagem(2) = ""

                .Mensagem(3) = "Por Favor, Aguarde..."

                .Mensagem(4) = ""

                .TipoImagem = xlLIB_LogProgresso_Auditoria

                .BotaoCancela = False

                .MostraJanela()

            End With

            ' Each UNION branch joins PRODUTO to the classification table for its TPMATERIAL value
            ' (1, 2 or 3). It tags its rows with X, which the loop uses to choose the type label
            ' and the description lookup.
            glbSQL = "SELECT '1' AS X, P.CDMATERIAL, P.DAMATERIAL, C.CDCLASSIFICACAO, C.DSCLASSIFICACAO"
            glbSQL = glbSQL & " FROM PRODUTO AS P, CLASSIFICACAO AS C"
            glbSQL = glbSQL & " WHERE P.CDCLASSEREDUZIDO = C.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & " AND TPMATERIAL = 1"
            ' The correlated subquery returns the product's own CDCLASSEREDUZIDO only when that
            ' classification has INNATUREZA 'S', so the equality keeps exactly those products.
            glbSQL = glbSQL & " AND P.CDCLASSEREDUZIDO = (SELECT CDCLASSEREDUZIDO FROM CLASSIFICACAO"
            glbSQL = glbSQL & "                            WHERE CLASSIFICACAO.CDCLASSEREDUZIDO = P.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & "                            AND INNATUREZA = 'S')"
            ' UNION drops duplicate rows, but X differs per branch, so only identical rows within
            ' one branch collapse.
            glbSQL = glbSQL & " UNION "
            glbSQL = glbSQL & " SELECT '2' AS X, P.CDMATERIAL, P.DAMATERIAL, C2.CDCLASSIFICACAO, C2.DSCLASSIFICACAO"
            glbSQL = glbSQL & " FROM PRODUTO AS P, CLASSIFICACAO_BENS AS C2"
            glbSQL = glbSQL & " WHERE P.CDCLASSEREDUZIDO = C2.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & " AND TPMATERIAL = 2"
            glbSQL = glbSQL & " AND P.CDCLASSEREDUZIDO = (SELECT CDCLASSEREDUZIDO FROM CLASSIFICACAO_BENS"
            glbSQL = glbSQL & "                            WHERE CLASSIFICACAO_BENS.CDCLASSEREDUZIDO = P.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & "                            AND INNATUREZA = 'S')"
            glbSQL = glbSQL & " UNION "
            glbSQL = glbSQL & " SELECT '3' AS X, P.CDMATERIAL, P.DAMATERIAL, C3.CDCLASSIFICACAO, C3.DSCLASSIFICACAO"
            glbSQL = glbSQL & " FROM PRODUTO AS P, CLASSIFICACAO_OBRAS AS C3"
            glbSQL = glbSQL & " WHERE P.CDCLASSEREDUZIDO = C3.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & " AND TPMATERIAL = 3"
            glbSQL = glbSQL & " AND P.CDCLASSEREDUZIDO = (SELECT CDCLASSEREDUZIDO FROM CLASSIFICACAO_OBRAS"
            glbSQL = glbSQL & "                            WHERE CLASSIFICACAO_OBRAS.CDCLASSEREDUZIDO = P.CDCLASSEREDUZIDO"
            glbSQL = glbSQL & "                            AND INNATUREZA = 'S')"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, CDRSAux) Then
                objProgresso.EscondeJanela()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' File number 1 is opened and the header written only when at least one row exists.
            ' The RecordCount test after the loop closes it under the same condition.
            If CDRSAux.EOF = False Then
                VB6FileMethods.FileOpen6(1, CaminhoArqui, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
                VB6FileMethods.FilePrintLine6(1, "Licença de Uso.....: " & glbGenericas.NumeroSerieCopia & " - " & glbGenericas.NomeCliente)
                VB6FileMethods.FilePrintLine6(1, "Versão do sistema..: " & clsVersaoSistema.Completa)
                VB6FileMethods.FilePrintLine6(1, "Usuário............: " & glbCdUsuario & "-" & glbnmUsuario)
                VB6FileMethods.FilePrintLine6(1, "Criação do arquivo.: " & Now)
                VB6FileMethods.FilePrintLine6(1, "")
                VB6FileMethods.FilePrintLine6(1, "Foram encontradas inconsistências nos registros de Classificação nesta base de dados.")
                VB6FileMethods.FilePrintLine6(1, "Há materiais vinculados a classificação de nível sintético. Esta inconsistência pode ocasionar divergências na emissão do balancete e de outros relatórios.")
                VB6FileMethods.FilePrintLine6(1, "Para eliminar a inconsistência da base de dados, será necessário acessar a funcionalidade do módulo principal Tabelas\Produto\Material de Consumo, carregar os dados referentes aos produtos listados no arquivo " & CaminhoArqui & " e alterar o campo ""Classificação"", efetuando a gravação desta alteração.")
                VB6FileMethods.FilePrintLine6(1, String.Format("Obs: Qualquer dúvida, favor entrar em contato com o suporte técnico do {0}.", "GOVBR CM"))
                VB6FileMethods.FilePrintLine6(1, "Os materiais que apresentam inconsistências estão listados em " & CaminhoArqui)
                VB6FileMethods.FilePrintLine6(1, "")
                ' The column header matches the width of each line built below: an 8-digit code, a
                ' hyphen, a 50-character description, a type label padded to 7 characters, then
                ' the classification.
                VB6FileMethods.FilePrintLine6(1, "Material Descrição                                           Tipo     Classificação")
            End If

            Do Until CDRSAux.EOF

                DescricaoMaterial = ""

                ' X arrives as the text '1', '2' or '3' and is converted for comparison with the
                ' numeric cases. Any value other than 1 or 2 is treated as obras.
                Select Case (CDRSAux!x.Value)
                    Case 1
                        ' Format6 with "00000000" pads the code to eight digits, and Left(text &
                        ' Space(50), 50) pads or cuts the description to 50 characters. Material
                        ' 42 named "Papel" becomes 00000042-Papel followed by 45 spaces.
                        DescricaoMaterial = VB6Methods.Format6(CDRSAux!cdMaterial.Value, "00000000", 0, 0) & "-" & Left(CDRSAux!daMaterial.Value & Space(50), 50)
                        DescricaoMaterial = DescricaoMaterial & "  Consumo"
                        ' The classification description is fetched per row with the lookup for
                        ' the matching table, so each listed material costs one extra lookup.
                        DescricaoMaterial = DescricaoMaterial & "  " & CDRSAux!cdClassificacao.Value & "-" & modPROCURA.funProcuradsClassificacao(CDRSAux!cdClassificacao.Value)
                    Case 2
                        DescricaoMaterial = VB6Methods.Format6(CDRSAux!cdMaterial.Value, "00000000", 0, 0) & "-" & Left(CDRSAux!daMaterial.Value & Space(50), 50)
                        DescricaoMaterial = DescricaoMaterial & "  Bens   "
                        DescricaoMaterial = DescricaoMaterial & "  " & CDRSAux!cdClassificacao.Value & "-" & modPROCURA.funProcuradsClassificacaoBens(CDRSAux!cdClassificacao.Value)
                    Case Else
                        DescricaoMaterial = VB6Methods.Format6(CDRSAux!cdMaterial.Value, "00000000", 0, 0) & "-" & Left(CDRSAux!daMaterial.Value & Space(50), 50)
                        DescricaoMaterial = DescricaoMaterial & "  Obras  "
                        DescricaoMaterial = DescricaoMaterial & "  " & CDRSAux!cdClassificacao.Value & "-" & modPROCURA.funProcuradsClassificacaoObras(CDRSAux!cdClassificacao.Value)
                End Select

                VB6FileMethods.FilePrintLine6(1, DescricaoMaterial)

                CDRSAux.MoveNext()

            Loop

            If CDRSAux.RecordCount > 0 Then

                VB6FileMethods.FilePrintLine6(1, "")
                VB6FileMethods.FilePrintLine6(1, "Total de registros listados: " & CDRSAux.RecordCount)
                VB6FileMethods.FileClose6(1)

            End If

            objProgresso.EscondeJanela()

            objProgresso = Nothing

            ' The message repeats the log text and offers to open the log, which was already
            ' closed above.
            If CDRSAux.RecordCount > 0 Then

                glbSQL = "Atenção!" & vbNewLine
                glbSQL = glbSQL & "Foram encontradas inconsistências nos registros de Classificação nesta base de dados." & vbNewLine
                glbSQL = glbSQL & "Há materiais vinculados a classificação de nível sintético. Esta inconsistência pode ocasionar divergências na emissão do balancete e de outros relatórios." & vbNewLine
                glbSQL = glbSQL & "Para eliminar a inconsistência da base de dados, será necessário acessar a funcionalidade do módulo principal Tabelas\Produto\Material de Consumo, carregar os dados referentes aos produtos listados no arquivo Class" & (IIf(Month(Today) < 10, 0 & Month(Today), Month(Today))) & "" & Year(Today) & ".log e alterar o campo ""Classificação"", efetuando a gravação desta alteração." & vbNewLine
                glbSQL = glbSQL & String.Format("Obs: Qualquer dúvida, favor entrar em contato com o suporte técnico do {0}.", "GOVBR CM") & vbNewLine
                glbSQL = glbSQL & "Os materiais que apresentam inconsistências estão listados em " & CaminhoArqui & vbNewLine

                glbSQL = glbSQL & vbCr & vbCr & "Deseja visualizar os materiais que fazem parte dessa inconsistência?"

                If supFMsgBox(glbSQL, vbYesNo + vbExclamation, 0) = vbYes Then

                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                    supAbreArquivo(Nothing, CaminhoArqui)

                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                End If

            End If

            ' CDRSAux is closed only here because RecordCount is still read in the steps above.
            CDRSAux.Close()

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        objProgresso.EscondeJanela()

        objProgresso = Nothing

        ' On Error Resume Next lets the handler get past FileClose6 even if closing file 1 raises
        ' an error, for example when the failure happened before the file was opened.
        On Error Resume Next
        VB6FileMethods.FileClose6(1)

        Resume Next

    End Sub

    ''' <summary>
    ''' Startup entry point, where each failed step calls modXLIB.EncerraSistema. Order matters:
    ''' later steps use the connection opened by supAbreBancoDadosODBC and the globals loaded during
    ''' initialization. An exception inside the inner block is shown and then ends the system, while
    ''' one raised earlier is only shown by the outer Catch.
    ''' </summary>
    Sub Main()

        Try

            If Not glbRotinas.Inicializa(clsSistema.SistemaCM.IdentificadorSistema, clsVersaoSistema.Sistema) Then
                modXLIB.EncerraSistema()
            End If

            '' Impede a 2a. execução
            If Not SULibrary.modSULIB.supModoDesenvolvimento() Then
                ' The single-instance test is skipped in development mode, so several copies can
                ' run while debugging.
                glbGenericas.CodigoIdentificadorSistema = clsSistema.SistemaCM.IdentificadorSistema
                If glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    SULibrary.modSULIB.supSMsgBox(String.Format("Já existe uma instância do {0} sendo executada!", "GOVBR CM"), 48)
                    modXLIB.EncerraSistema()
                End If
            End If

            Try
                If glbProtecaoTela.TempoEspera <> glbProtecaoTela.TempoEspera Then
                    SULibrary.modSULIB.supSMsgBox("Ocorreu um erro na chamada ao componente SUROTINAS.DLL. Reinstale-o através do aplicativo SUREINST.EXE. (" & Trim(Err.Number) & ")", 16)
                    modXLIB.EncerraSistema()
                End If
            Catch
            End Try

            ' Startup is refused while a window titled as the Movimentações or Informações module
            ' for the same client is active.
            If supAplicacaoAtiva("CM [Módulo de Movimentações] - " & glbGenericas.NomeCliente, False) Then
                SULibrary.modSULIB.supSMsgBox("Não é possível iniciar uma aplicação" & vbCr & "se algum de seus módulos não foi fechado adequadamente. " & vbCr & "Feche-os e reinicialize a aplicação.", vbExclamation)
                modXLIB.EncerraSistema()
            End If

            If supAplicacaoAtiva("CM [Módulo de Informações] - " & glbGenericas.NomeCliente, False) Then
                SULibrary.modSULIB.supSMsgBox("Não é possível iniciar uma aplicação" & vbCr & "se algum de seus módulos não foi fechado adequadamente. " & vbCr & "Feche-os e reinicialize a aplicação.", vbExclamation)
                modXLIB.EncerraSistema()
            End If

            Dim objInic As clsInicializacao

            Try

                ' The INI path is built in the application folder, adding a backslash only when
                ' the folder lacks one. Both "D:\App" and "D:\App\" give D:\App\GARTATOR.INI.
                Dim nomeArquivoINI As String = SULibrary.modSULIB.supCaminhoAplicacao() & If(Right(SULibrary.modSULIB.supCaminhoAplicacao(), 1) = "\", "", "\") & "GARTATOR.INI"

                ' A missing INI is created holding the application folder, platform 2 and ODBC32
                ' entries with placeholder text; the ODBC open below then reads these entries.
                If VB6Methods.Dir6(nomeArquivoINI, vbNormal) = "" Then
                    WritePrivateProfileString("DATABASE", "PATH", SULibrary.modSULIB.supCaminhoAplicacao(), nomeArquivoINI)
                    WritePrivateProfileString("DATABASE", "PLATAFORMA", "2", nomeArquivoINI)
                    WritePrivateProfileString("ODBC32", "DSN", "<NOME DO DSN>", nomeArquivoINI)
                    WritePrivateProfileString("ODBC32", "DATABASE", "<NOME DO BANCO>", nomeArquivoINI)
                    WritePrivateProfileString("ODBC32", "UID", "<NOME DO USUARIO>", nomeArquivoINI)
                    WritePrivateProfileString("ODBC32", "PWD", "<SENHA DO USUARIO>", nomeArquivoINI)
                End If

                'Pasta Default do Usuário
                ChDrive(SULibrary.modSULIB.supCaminhoAplicacao())
                ' The current directory is set to the application folder, which the transferência
                ' log relies on when it opens its file by name alone. Errors in this block are
                ' ignored.
                ChDir(SULibrary.modSULIB.supCaminhoAplicacao())

            Catch
            End Try

            If Not SULibrary.modSULIB.supLePathSistema("GARTATOR.MDB@NAOPOSSUIBANCOANEXADO@", SULibrary.modSULIB.supCaminhoAplicacao() & If(Right(SULibrary.modSULIB.supCaminhoAplicacao(), 1) = "\", "", "\") & "GARTATOR.INI", False) Then
                modXLIB.EncerraSistema()
            End If

            ' The main ODBC connection is opened from the ODBC32 section of GARTATOR.INI, and most
            ' queries in this module go through it.
            If Not SULibrary.modSUSQL.supAbreBancoDadosODBC("GARTATOR.INI", "ODBC32") Then
                modXLIB.EncerraSistema()
            End If

            ' Platform 1 is refused with a message asking the user to reconfigure the INI file.
            If SULibrary.modSUSQL.glbPlataforma = 1 Then
                SULibrary.modSULIB.supSMsgBox(String.Format("O {0} não trabalha com a Plataforma ACCESS.", "GOVBR CM") & vbNewLine & "Favor reconfigurar seu arquivo GartaTor.INI.", 48)
                modXLIB.EncerraSistema()
            End If

            ' A QueryTimeout of 0 removes the query time limit, so long batches such as the
            ' transferência cursor are not cut off.
            SULibrary.modSUSQL.glbDataBaseODBC.QueryTimeout = 0

            objInic = New clsInicializacao()

            '' Verificação normal da Inicialização do Sistema
            If Not objInic.InicializarSistema(clsSistema.SistemaCM.IdentificadorSistema, True) Then
                ' When initialization fails, glbUsuarioXXX, glbDatabase and glbDataBaseODBC are
                ' each closed only when not Nothing, before the system ends.
                If Not SULibrary.modSULIB.glbUsuarioXXX Is Nothing Then
                    SULibrary.modSULIB.glbUsuarioXXX.Close()
                End If
                If Not SULibrary.modSULIB.glbDatabase Is Nothing Then
                    SULibrary.modSULIB.glbDatabase.Close()
                End If
                If Not SULibrary.modSUSQL.glbDataBaseODBC Is Nothing Then
                    SULibrary.modSUSQL.glbDataBaseODBC.Close()
                End If
                modXLIB.EncerraSistema()
            End If

            Try

                '' --------------------------------------------
                ''  Introduzido Verificação Licenca de uso
                '' --------------------------------------------
                If Not SULibrary.modSULIB.supVerificaLicencaUso(False, True) Then
                    If Not SULibrary.modSULIB.glbDatabase Is Nothing Then
                        SULibrary.modSULIB.glbDatabase.Close()
                    End If
                    modXLIB.EncerraSistema()
                End If
                '' --------------------------------------------

                '' Somente a disponibilidade da Licença quando o usuário logout
                '' ---------------------------------------------------------------
                If Not SULibrary.modSULIB.supUsuarioDisponivel() Then
                    If Not SULibrary.modSULIB.glbUsuarioXXX Is Nothing Then
                        SULibrary.modSULIB.glbUsuarioXXX.Close()
                    End If
                    If Not SULibrary.modSULIB.glbDatabase Is Nothing Then
                        SULibrary.modSULIB.glbDatabase.Close()
                    End If
                    modXLIB.EncerraSistema()
                End If
                '' ---------------------------------------------------------------

                'Validação dos parâmetros globais
                Dim p As Integer

                p = 0

                ' Loops until glbcdPais and glbcdUF are both nonzero. Each pass shows the entity
                ' configuration form and reloads the global parameters, and p counts the attempts
                ' for the limit test after the third. In a console environment no form can be
                ' shown, so the system is ended at once.
                While Not (modCMLIB.glbcdPais <> 0 And modXLIB.glbcdUF <> 0)

                    If modCMLIB.glbcdPais = 0 Or modXLIB.glbcdUF = 0 Then

                        SULibrary.modSULIB.supSMsgBox(String.Format("Para a correta utilização do {0} é necessário informar os dados da Entidade", "GOVBR CM"), vbInformation)

                        If SULibrary.modSULIB.supAmbienteConsole() Then
                            modXLIB.EncerraSistema()
                        End If

                        Dim frmConfigura As New frmCONFIGURAENTIDADE

                        Call frmConfigura.ShowDialog()

                        If Not modCMLIB.fugCarregaParametrosGlobais() Then
                            modXLIB.EncerraSistema()
                        End If

                        p = p + 1

                        If p >= 3 And modCMLIB.glbcdPais = 0 And modXLIB.glbcdUF = 0 Then
                            SULibrary.modSULIB.supSMsgBox("Os dados da Entidade não foram informados." & vbNewLine & vbNewLine & "Número de tentativas excedeu o limite, o sistema será finalizado.", 16)
                            SULibrary.modSUSQL.glbDataBaseODBC.Close()
                            modXLIB.EncerraSistema()
                        End If

                    End If

                End While

                If Not SULibrary.modSULIB.supModoDesenvolvimento() Then
                    SULibrary.modSULIB.supMostraJanelaAbertura()
                End If

                ' Console runs take the first available user instead of showing the MDI window and
                ' asking for authentication.
                If SULibrary.modSULIB.supAmbienteConsole() Then

                    SULibrary.modSULIB.glbCdUsuario = modXLIB.RetornaPrimeiroUsuarioDisponivel()

                Else

                    'Altera o cursor para os forms não carregados
                    mdiPrincipal.Enabled = False

                    'Coloca o icone na tela principal
                    mdiPrincipal.Icon = clsSistema.SistemaCM.Icon
                    ' The window is shown while disabled and is enabled only after authentication,
                    ' the news display and screen protection are done.
                    mdiPrincipal.Show(0, Nothing)

                    'necessário para outro módulo do CM que chama esta
                    'mesma rotina, pois esta rotina não pode definir uma
                    'parent, conforme o código acima
                    glbGenericas.MDI = mdiPrincipal

                    ' A failed authentication leaves Main before the menu adjustment and the data
                    ' checks below.
                    If Not SULibrary.modSULIB.supAutenticacao() Then
                        Exit Sub
                    End If

                    'Obter informações da atualização e exibe as novidades
                    modXLIB.sugExibeNovidades("NovidadesCM.xml", 0L, 0, Nothing, False)

                    'Inicialização dos dados da classe Proteção de Tela
                    glbProtecaoTela.Habilitada = True

                    mdiPrincipal.Enabled = True

                    mdiPrincipal.SetFocus()

                End If

                objInic.AjustaMenuPorClientePrincipal(mdiPrincipal, Nothing)

                ' Only platform 2 runs the classification check. On other platforms the
                ' Agendamento menu is disabled instead.
                If glbPlataforma <> 2 Then

                    mdiPrincipal.mnuAgendamento.Enabled = False

                Else

                    FunVerifica_Inconsistencia_Classificacao()

                End If

                'Verificar se os estoques estão atualizando com 8 decimais
                modCMLIB.subVerificaAtualizacaoMovimento8Decimais()

                ' The return value is ignored here, so the check acts only through its messages
                ' and the form it may open.
                Call funVerificaUGxAlmoxarifado()

                ' Stored procedures are recreated after the data checks, and a failure there only
                ' shows a message.
                Call subRecriaStoredProcedures()

                'Caso a variavel para armazenar o mes em que foi gerado o log não agenda o log para ser enviado.
                If Val(modXLIB.funLeParametro("LoggerApp_CadFornecedor")) <> Now().Month Then

                    ' The parameter holds the month number of the last run. A stored 4 with a
                    ' current month of 5 causes one GravaLog call and stores 5. Only the month is
                    ' kept, not the year.
                    Dim t As New clsLogRemotoCM_INF_0005()

                    t.GravaLog()

                    modXLIB.funGravaParametro("LoggerApp_CadFornecedor", Now().Month)

                End If

                ' funNrserie is called with a fixed serial. The pending-movement recalculation
                ' below runs only when it returns True and the current user code is one of the
                ' three listed.
                Dim usuarioDemo As Boolean = modControleVersao.funNrserie("09871028670")
                'Recalcular estoque para produtos com erro
                If usuarioDemo And (SULibrary.modSULIB.glbCdUsuario = 2 Or SULibrary.modSULIB.glbCdUsuario = 270 Or SULibrary.modSULIB.glbCdUsuario = 252) Then
                    modCMLIB.subVerificaRecalculoMovimentoPendente()
                End If

                modXLIB.FinalizaAtualizacaoSilenciosa(mdiPrincipal)

            Catch
                ' Any exception in the main startup block is shown and then ends the system.
                modTrataErrosCompat.ExibeException(Nothing)
                modXLIB.EncerraSistema()

            End Try

        Catch
            modTrataErrosCompat.ExibeException(Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Opens the integrated database named in ParametrosIntegracaoCMAF and checks that both
    ''' databases carry the same nrVersao. Returns False on a failed query, a failed parameter
    ''' write, a failed ODBC open or a version mismatch, and True otherwise, including when no
    ''' integration is set up. The opened connection stays in modXLIB.glbDataBaseAF or
    ''' glbDataBaseODBCAF until FechaBaseAF is called.
    ''' </summary>
    Public Function AbreBaseAF(ByRef verCaminho As DAORecordset, ByRef locCaminho As String)

        Dim mensagem As New StringBuilder()

        glbSQL = "SELECT * FROM ParametrosIntegracaoCMAF"

        If Not supCreateRecordset(glbSQL, 0, SULibrary.modSULIB.glbDatabase, SULibrary.modSUSQL.glbDataBaseODBC, 2, glbPlataforma, verCaminho) Then
            AbreBaseAF = False
            Exit Function
        End If

        locCaminho = ""
        ' Only a first row with idIntegracao 2 yields a path. Any other value, or an empty table,
        ' leaves locCaminho empty, so nothing is opened and the result is True.
        If Not verCaminho.EOF Then
            If verCaminho("idIntegracao").Value = 2 Then
                locCaminho = verCaminho("dsCaminho").Value
                ' inIntegradoAF is stored before the other base is opened, and a failure to store
                ' it ends with False.
                If Not modXLIB.funGravaParametro("inIntegradoAF", -1) Then
                    AbreBaseAF = False
                    Exit Function
                End If
                ' A trailing backslash is dropped so the file names appended below get exactly
                ' one: "D:\Base\" becomes D:\Base and then D:\Base\AFcetil.MDB.
                If Right(locCaminho, 1) = "\" Then
                    locCaminho = Left(locCaminho, VB6Methods.Len6(locCaminho) - 1)
                End If
            End If
        End If

        If Trim(locCaminho) <> "" Then

            If SULibrary.modSUSQL.glbPlataforma = 1 Then

                modXLIB.glbDataBaseAF = VB6Methods.DBEngine6.OpenDatabase(locCaminho & "\AFcetil.MDB", False, False, Nothing)

                ' The error number selects the message: 3024 and 3029 get their own texts as
                ' written, and any other number gets the generic one.
                If Err.Number <> 0 Then
                    Select Case Err.Number
                        Case 3024
                            supSMsgBox(String.Format("Banco de dados do sistema {0} não encontrado.", "GOVBR AF") & vbCr & vbCr & "Erro " & Err.Number & " - " & supRetornaErroTraduzido(Err, False), vbExclamation)
                        Case 3029
                            supSMsgBox(String.Format("Senha de acesso ao banco de dados inválida - {0}.", "GOVBR AF") & vbCr & vbCr & "Erro " & Err.Number & " - " & supRetornaErroTraduzido(Err, False), vbExclamation)
                        Case Else
                            supSMsgBox(String.Format("Banco de dados inexistente ou corrompido - {0}.", "GOVBR AF") & vbCr & vbCr & "Erro " & Err.Number & " - " & supRetornaErroTraduzido(Err, False), vbExclamation)
                    End Select

                End If

            Else

                If Not supAbreBancoDadosODBC(locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "AFCETIL.INI", "ODBC32", modXLIB.glbDataBaseODBCAF) Then
                    AbreBaseAF = False
                    Exit Function
                End If

            End If

            glbSQL = "SELECT * FROM ParametrosIntegracaoCMAF"
            ' The same parameter table is read from the integrated base, using its own platform
            ' global, into glbSnapShot for the version comparison.
            If Not supCreateRecordset(glbSQL, 0, modXLIB.glbDataBaseAF, modXLIB.glbDataBaseODBCAF, 2, modXLIB.glbPlataformaAF) Then
                AbreBaseAF = False
                Exit Function
            End If

            ' The versions must match exactly. On a mismatch both recordsets are closed and the
            ' user is told to have the databases restored.
            If verCaminho("nrVersao").Value <> glbSnapShot("nrVersao").Value Then
                mensagem.Clear()
                mensagem.AppendLine(String.Format("Existe erro na versão do programa de integração do {0} - {1}", "GOVBR CM", "GOVBR AF"))
                mensagem.AppendLine(String.Format("Versão {0} = ", "GOVBR CM") & verCaminho("nrVersao").Value)
                mensagem.AppendLine(String.Format("Versão {0} = ", "GOVBR AF") & glbSnapShot("nrVersao").Value)
                mensagem.AppendLine("Peça ao administrador dos sistemas para restaurar os Bancos de Dados.")
                supSMsgBox(mensagem.ToString, vbExclamation)
                glbSnapShot.Close()
                verCaminho.Close()
                AbreBaseAF = False
                Exit Function
            End If

            glbSnapShot.Close()

        End If

        ' verCaminho is closed on the success path too, so the caller gets it back closed.
        verCaminho.Close()

        AbreBaseAF = True

    End Function

    ''' <summary>
    ''' Closes whichever integrated connection AbreBaseAF opened and resets both globals to Nothing,
    ''' so a second call finds nothing to close.
    ''' </summary>
    Sub FechaBaseAF()

        If Not modXLIB.glbDataBaseAF Is Nothing Then
            modXLIB.glbDataBaseAF.Close()
        End If
        If Not modXLIB.glbDataBaseODBCAF Is Nothing Then
            modXLIB.glbDataBaseODBCAF.Close()
        End If
        modXLIB.glbDataBaseAF = Nothing
        modXLIB.glbDataBaseODBCAF = Nothing

    End Sub

    Private Sub subRecriaStoredProcedures()
        On Error GoTo TrataErro

        ' A False result also falls through into TrataErro, so the message is shown both for a raised
        ' error and for a False return.
        If modRECALC.fun_RecriaStore() Then
            Exit Sub
        End If

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Sempre devemos encerrar a aplicação por essa funcionalidade para que o objeto de conexão com o Banco seja fechado.
    ''' </summary>
    Public Sub [EncerraAplicacao]()
        SULibrary.modSULIB.supEncerraAplicacao()
        ' End stops the process only in a desktop environment. Elsewhere, control returns to the
        ' caller after supEncerraAplicacao.
        If supAmbienteDesktop() Then End
    End Sub

End Module
