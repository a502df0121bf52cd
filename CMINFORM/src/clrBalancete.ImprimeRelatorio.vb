' Produces a stock balance report for each storeroom the current user may access, showing the
' previous balance, entries, exits and current balance for each material, with quantity and value
' lines and subtotals by classification. It first makes sure stored procedure SP_CMR00002 exists.
' It then picks the storerooms and, for each one, runs the procedure and reads table CMR00002
' joined with Produto and UnidadeMedida, ordered by classification. Running totals are kept in the
' class fields locqtde, locValor and locSaldoClasse, with class breaks tracked in locQuebraClasse;
' these are set before each call to subTotalClasse and subTotalNivelSuperior. The required order
' is supInicializaRelatorio, then supBeginTrans with the table lock, then the loops, then
' supCommitTrans, then the grand totals and the optional log statistics, then
' supFinalizaRelatorio, and last the optional copy of the report file into table Arquivos.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports VBLibrary
Imports VBLibrary.VB6
Imports VBLibrary.VB6.Collection
Imports VBLibrary.Support
Imports VisualBasic6_Support
Imports SULibrary
Imports SULibrary.ExecutaRelatorioSQL
Imports SULibrary.VB6Util
Imports SUControls
Imports CM.Comum
Imports CM.Comum.Tela
Imports [AS].Comum
Imports [AS].Comum.Procedimentos

Partial Public Class clrBalancete
    Inherits SUControlador


    ''' <summary>
    ''' Most early failures leave by Exit Sub or by jumping to Label_Error, which restores the mouse
    ''' pointer and closes the log and the storeroom recordset. Failures during the per-material
    ''' loops only end those loops, so the grand totals are still printed.
    ''' </summary>
    Private Sub subImprimeRelatorioStored()

        ' Any runtime error before the log setup jumps to Trata_Erro. The handler is later
        ' replaced by Resume Next and then switched off with On Error GoTo 0, so errors after the
        ' log setup are no longer routed here.
        On Error GoTo Trata_Erro

        ' Holds the current material's four values: index 0 is the previous balance, 1 is entries,
        ' 2 is exits and 3 is the current balance. They are zeroed for every row and are used only
        ' for the per-material difference check that is logged.
        Dim TotalSaldo(0 To 3) As Double
        ' Is True at the start of each storeroom and becomes False after the first material line
        ' is printed. At a class break it selects which branch decides whether subTotalClasse and
        ' subTotalNivelSuperior are called.
        Dim ImprimeSaldoSintetico As Boolean
        ' Set for each material row. It is True when the material has any movement or a non-zero
        ' previous quantity, and only then are its detail lines printed.
        Dim ListarMatSemSaldo As Boolean
        Dim Natureza As String = ""
        ' Holds a classification code whose subtree was found to have no balance. Later rows whose
        ' code starts with it are skipped when their previous quantity is zero.
        Dim LastClassSaldoZero As String = ""
        ' Holds the last classification whose subtree was checked, so the balance lookup in
        ' SaldoMensal runs once per classification and not once per material.
        Dim LastClass As String = ""
        ' Passed to supTiraMascara and then used to size locSaldoClasse. Later it holds nrNivel of
        ' the current class row, which limits the level loops to indexes 1 through i-1.
        Dim i As Short
        Dim Arquivo As Integer
        Dim InicioRelatorio, FimRelatorio As Date
        ' Contadora counts materials that were listed. Contadora2 counts materials that were
        ' skipped or had no movement. Both are used only in the log statistics.
        Dim Contadora, Contadora2 As Integer
        Dim Tempo As Long
        Dim nmArquivoLog As String = ""
        Dim gerarLog As Boolean
        Dim nmArquivoRelatorio As String = ""
        ' These five are filled by supParametrosConfiguracaoRelatorio. Only TipoImpressora is used
        ' later: a value of -1 skips the offer to store the report in the database.
        Dim TipoImpressora As Short
        Dim Porta As String
        Dim TamanhoFolha As Short
        Dim NumeroColunas As Short
        Dim Orientacao As Short

        ' Shows the hourglass for the whole run. Label_Error switches it back to the default
        ' pointer.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "DROP PROCEDURE SP_CMR00002"
        ' Drops the procedure before the existence check below, so that check normally finds
        ' nothing and FunCria_SP_CMR00002 recreates it on every run. The return value of this call
        ' is ignored.
        Call supCreateRecordset(glbSQL, 640, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma)


        glbSQL = "SELECT name FROM sysobjects WHERE name = 'SP_CMR00002' AND type = 'P'"
        ' Looks in the SQL Server catalog for a procedure (type 'P') with this name. If the query
        ' itself fails, the sub exits at once and leaves the hourglass showing.
        If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpAlmoxarifado) = False Then Exit Sub

        If snpAlmoxarifado.EOF = True Then
            ' When the procedure has to be created and creation fails, the pointer is reset here
            ' before leaving, because Exit Sub skips Label_Error.
            If FunCria_SP_CMR00002() = False Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
        End If

        ' Closed here because the same recordset variable is reused below for the storeroom list.
        snpAlmoxarifado.Close()


        ' When the command line contains #DESENVOLVIMENTO#, storerooms are read straight from
        ' Almoxarifado without requiring SaldoMensal rows. The user permission and the screen
        ' filters still apply.
        If InStr(1, Command(), "#DESENVOLVIMENTO#") > 0 Then

            glbSQL = "SELECT Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, Almoxarifado.cdUnidadeGestora"
            glbSQL = glbSQL & " FROM Almoxarifado"
            glbSQL = glbSQL & " INNER JOIN UNIDADEGESTORAxALMOXARIFADO UGxA ON"
            glbSQL = glbSQL & " UGxA.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            glbSQL = glbSQL & " WHERE Almoxarifado.cdAlmoxarifado In "
            glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & " ) "

            If mskCdUnidadeGestora.Text <> "" Then
                ' Only a unit code below 9990 adds a filter. For example, "0012" gives 12 and
                ' filters on it, while "9999" lists every permitted unit. Val also turns text with
                ' no digits into 0.
                If Val(mskCdUnidadeGestora.Text) < 9990 Then glbSQL = glbSQL + " AND Almoxarifado.cdUnidadeGestora = " & Val(mskCdUnidadeGestora.Text)
            End If

            If Not mskcdAlmoxarifado.Text = "" Then
                ' Val keeps only the leading numeric part of the field, so "0005" becomes 5 in the
                ' SQL.
                glbSQL = glbSQL & " And Almoxarifado.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            ' Repeats the permission test on the joined UNIDADEGESTORAxALMOXARIFADO row, so each
            ' storeroom must be permitted through both tables.
            glbSQL = glbSQL + " AND UGxA.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PERMISSAOALMOXARIFADO WHERE CdUsuario = " & glbCdUsuario & ")"

            ' The order chosen here is the order in which storerooms are printed and later listed
            ' in the summary section.
            If optAlmoxarifadoNumerico.Value = True Then
                glbSQL = glbSQL + " ORDER BY Almoxarifado.cdAlmoxarifado "
            Else
                glbSQL = glbSQL + " ORDER BY dsAlmoxarifado "
            End If

        Else

            ' DISTINCT is needed because joining SaldoMensal, Produto and Classificacao produces
            ' one row per monthly balance. Without it a storeroom would be printed once for each
            ' balance it holds.
            glbSQL = "SELECT DISTINCT Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, Almoxarifado.cdUnidadeGestora, Almoxarifado.cdUnidadeGestora"
            glbSQL = glbSQL & " FROM SaldoMensal, Produto, Classificacao, Almoxarifado"
            glbSQL = glbSQL & " INNER JOIN UNIDADEGESTORAxALMOXARIFADO UGxA ON"
            glbSQL = glbSQL & " UGxA.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            glbSQL = glbSQL & " WHERE Almoxarifado.cdAlmoxarifado = SaldoMensal.cdAlmoxarifado"
            glbSQL = glbSQL & " AND SaldoMensal.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"

            If mskAnoReferencia.Text <> "" Then
                ' Rebuilds mesAnoSaldo as yyyymm so it can be compared as text. For example, 32024
                ' is padded to "032024"; the right four characters give "2024" and the left two
                ' give "03", so the result is "202403". This is then compared with locdtInicio
                ' formatted the same way.
                glbSQL = glbSQL & " AND (right(SaldoMensal.mesAnoSaldo,4) + left(replicate('0', 6 - len(SaldoMensal.mesAnoSaldo)) + LTrim(SaldoMensal.mesAnoSaldo),2)  "
                glbSQL = glbSQL & " >= " & VB6Methods.Format6(VB6Methods.CDate6(locdtInicio.FormattedText), "yyyymm", 0, 0) & " ) "
            Else
                glbSQL = glbSQL & " AND (right(SaldoMensal.mesAnoSaldo,4) + left(replicate('0', 6 - len(SaldoMensal.mesAnoSaldo)) + LTrim(SaldoMensal.mesAnoSaldo),2)  "
                glbSQL = glbSQL & " <= " & VB6Methods.Format6(VB6Methods.CDate6(locdtInicio.FormattedText), "yyyymm", 0, 0) & " ) "
            End If

            glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            If Not String.IsNullOrEmpty(mskCdUnidadeGestora.Text) Then
                ' In this branch, any unit code that contains "9999" disables the unit filter. The
                ' development branch instead compares the value against 9990.
                If Not mskCdUnidadeGestora.Text.Contains("9999") Then
                    glbSQL = glbSQL & " AND Almoxarifado.cdUnidadeGestora = " & Val(mskCdUnidadeGestora.Text)
                End If
            End If

            If Not mskcdAlmoxarifado.Text = "" Then
                glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            If Not mskcdClasseReduzido.Text = "" Then
                ' locLike selects between an exact match on the reduced class code and a prefix
                ' match on locCdClassificacao. Quotes inside the prefix are doubled, and '*' is
                ' appended as the wildcard.
                If locLike = False Then
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                Else
                    glbSQL = glbSQL + " AND cdClassificacao LIKE '" & Replace(locCdClassificacao, "'", "''") & "*'"
                End If
            End If

            If Not mskcdMaterial.Text = "" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            End If

            ' Same double permission test as in the development branch, applied through the
            ' UNIDADEGESTORAxALMOXARIFADO join.
            glbSQL = glbSQL & " AND UGxA.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PERMISSAOALMOXARIFADO WHERE CdUsuario = " & glbCdUsuario & ")"

            If optAlmoxarifadoNumerico.Value = True Then
                glbSQL = glbSQL + " ORDER BY Almoxarifado.cdAlmoxarifado "
            Else
                glbSQL = glbSQL + " ORDER BY dsAlmoxarifado "
            End If
        End If

        ' This recordset drives the outer loop and is read again for the storeroom summary. When
        ' it is empty, the user is told and control goes to Label_Error, which closes it.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpAlmoxarifado) = False Then Exit Sub
        If snpAlmoxarifado.EOF = True Then
            supSMsgBox("Não existem dados a imprimir !", vbExclamation)
            GoTo Label_Error
        End If

        ' locSaldoSemMovimento accumulates across every storeroom, so it is reset once here. The
        ' per-storeroom counterpart is reset each time a storeroom has material rows.
        locSaldoSemMovimento = 0

        ' Report number 51 is opened with the header built by Parametros_Cab(). If this fails,
        ' nothing has been printed and control goes to cleanup.
        If supInicializaRelatorio(51, Parametros_Cab(), Nothing) = False Then GoTo Label_Error

        ' What matters here is the value i holds after this call, since it sizes the level array.
        ' The string result lands in glbSQL, which is overwritten before glbSQL is used again.
        glbSQL = supTiraMascara(glbMascClasse, i)

        ' ReDim with upper bound i gives indexes 0 through i, one slot per level. The loop clears
        ' all eight quantity and value accumulators in each slot.
        ReDim locSaldoClasse(i)
        For locIndice = VB6ArrayMethods.LBound6(locSaldoClasse, 1) To VB6ArrayMethods.UBound6(locSaldoClasse, 1)
            locSaldoClasse(locIndice).qtdeAnterior = 0
            locSaldoClasse(locIndice).qtdeEntrada = 0
            locSaldoClasse(locIndice).qtdeSaida = 0
            locSaldoClasse(locIndice).qtdeAtual = 0
            locSaldoClasse(locIndice).sldAnterior = 0
            locSaldoClasse(locIndice).sldEntrada = 0
            locSaldoClasse(locIndice).sldSaida = 0
            locSaldoClasse(locIndice).sldAtual = 0
        Next

        ' Errors are ignored while the log file is prepared. A missing old log, a bad name or a
        ' failed open must not stop the report; they only leave gerarLog False.
        On Error Resume Next
        gerarLog = False
        ' Gets an unused file number. The same number is closed at the end and again at
        ' Label_Error.
        Arquivo = VB6FileMethods.FreeFile6(0)

        'Retorno das variaveis abaixo.
        Call supParametrosConfiguracaoRelatorio("R", TipoImpressora, Porta, TamanhoFolha, NumeroColunas, Orientacao)

        Dim newParametrosRelatorio As New clsParametrosRelatorio()

        ' Loads the settings of report 51. Its dsNomeArquivo is used only when glbNomeArquivoDisco
        ' is empty.
        newParametrosRelatorio.Carrega(51)

        nmArquivoRelatorio = glbNomeArquivoDisco
        ' The log name is everything before the first dot of the report path. For example,
        ' C:\Rel\CMR051.txt gives C:\Rel\CMR051, and ".log" is added below. When the name is
        ' empty, InStr returns 0, the Mid call fails, and Resume Next skips it.
        nmArquivoLog = Mid(nmArquivoRelatorio, 1, InStr(nmArquivoRelatorio, ".") - 1)

        If nmArquivoRelatorio = Nothing Then
            ' An empty string equals Nothing in Visual Basic, so this also covers a blank global
            ' name. The "@@@" placeholder becomes the user code padded to three digits, so user 7
            ' gives "007".
            nmArquivoRelatorio = App6.Path & "\" & newParametrosRelatorio.dsNomeArquivo.Replace("@@@", VB6Methods.Format6(glbCdUsuario, "000", 0, 0))
            nmArquivoLog = Mid(nmArquivoRelatorio, 1, InStr(nmArquivoRelatorio, ".") - 1)
        End If

        nmArquivoLog = nmArquivoLog & ".log"

        ' Deletes the previous run's log. An error when no such file exists is ignored by Resume
        ' Next.
        Kill(nmArquivoLog)

        ' Err is cleared so the check below reflects only the open call. Any earlier ignored error
        ' would otherwise keep gerarLog False.
        Err.Number = 0
        VB6FileMethods.FileOpen6(Arquivo, nmArquivoLog, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        If Err.Number = 0 Then
            gerarLog = True
        End If

        ' Switches error handling off. From here on, runtime errors are raised to the caller
        ' instead of going to Trata_Erro.
        On Error GoTo 0

        ' TimeOfDay holds only the clock time. The start and end times are compared with DateDiff6
        ' in the log statistics.
        InicioRelatorio = TimeOfDay
        Contadora = 0
        Contadora2 = 0

        If gerarLog = True Then
            VB6FileMethods.FilePrintLine6(Arquivo, "Inicio do Processamento: " & InicioRelatorio)
        End If

        ' The whole storeroom loop runs inside one transaction that holds a lock on
        ' CTRLMULTIUSUARIO. If the lock fails, the transaction is rolled back and nothing is
        ' printed past the header. supCommitTrans runs once after the loop.
        Call supBeginTrans()

        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
            Call supRollback()
            GoTo Label_Error
        End If

        ' One pass per storeroom. Each pass executes SP_CMR00002 for that storeroom and prints its
        ' materials and its total.
        Do While snpAlmoxarifado.EOF = False

            ' Checked here and again inside the material loop, so a cancellation stops between
            ' rows. The transaction is still committed and the grand totals are still printed
            ' afterwards.
            If glbRelatorioCancelado = True Then Exit Do

            ' Codes are padded to four digits, so unit 5 prints as "0005". The unit description
            ' comes from FunRetornaDsUnidadeGestora.
            locLinha = "UNIDADE GESTORA No. " & VB6Methods.Format6(snpAlmoxarifado!cdUnidadeGestora.Value, "0000", 0, 0)
            locLinha = locLinha + " - " & FunRetornaDsUnidadeGestora(snpAlmoxarifado!cdUnidadeGestora.Value)
            Call supImprimeLinha(locLinha, "<N>")

            locLinha = "ALMOXARIFADO No. " & VB6Methods.Format6(snpAlmoxarifado!cdAlmoxarifado.Value, "0000", 0, 0)
            locLinha = locLinha & " - " & snpAlmoxarifado!dsAlmoxarifado.Value
            Call supImprimeLinha(locLinha, "<N>")

            If optListaMaterial.Value = True Then
                Call supImprimeLinha(locLinhaTitulo, "<N>")
            End If

            ' Reset for each storeroom so the first class break of a new storeroom takes the
            ' branch used before any material line has been printed.
            ImprimeSaldoSintetico = True

            ' locqtde and locValor hold this storeroom's totals by column: 0 is previous, 1 is
            ' entries, 2 is exits and 3 is current.
            For locIndice = 0 To 3
                locqtde(locIndice) = 0
                locValor(locIndice) = 0
            Next

            'Execucao com Stored Procedure
            glbSQL = "EXECUTE SP_CMR00002 @locdtInicio = '" & VB6Methods.Format6(locdtInicio.FormattedText, "mm/dd/yyyy", 0, 0) & "'"
            ' Both dates are sent in mm/dd/yyyy form. The storeroom code is taken from the current
            ' outer row.
            glbSQL = glbSQL & ", @locdtFim = '" & VB6Methods.Format6(locdtFim.FormattedText, "mm/dd/yyyy", 0, 0) & "'"
            glbSQL = glbSQL & ", @parcdAlmoxarifado = " & snpAlmoxarifado!cdAlmoxarifado.Value

            If mskcdClasseReduzido.Text <> "" Then
                ' With an exact class filter, the reduced code is sent with an empty
                ' classification. With a prefix filter, 0 is sent with the quoted prefix plus '%',
                ' the wildcard used here instead of the '*' used in the storeroom query.
                If locLike = False Then
                    glbSQL = glbSQL & ", @parcdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    glbSQL = glbSQL & ", @parcdClassificacao = ''"
                Else
                    glbSQL = glbSQL + ", @parcdClasseReduzido = 0"
                    glbSQL = glbSQL & ", @parcdClassificacao = '" & Replace(locCdClassificacao, "'", "''") & "%'"
                End If
            Else
                glbSQL = glbSQL + ", @parcdClasseReduzido = 0"
                glbSQL = glbSQL + ", @parcdClassificacao = ''"
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                ' A blank material field is sent as 0, and a filled one as its Val value.
                glbSQL = glbSQL + ", @parcdMaterial =  0"
            Else
                glbSQL = glbSQL & ", @parcdMaterial = " & Val(mskcdMaterial.Text)
            End If

            glbSQL = glbSQL + ", @optAlfabetica = " & optMaterialAlfabetico.Value
            ' parPorAno is 1 only when the annual reference field is filled.
            glbSQL = glbSQL + ", @parPorAno = " & If(mskAnoReferencia.Text = "", 0, 1)

            ' Only the success of this call is checked. The rows are then read from table CMR00002
            ' rather than from the procedure's result, and a failure leaves the storeroom loop.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) = False Then Exit Do
            glbSQL = "  SELECT  "
            glbSQL = glbSQL + " CMR00002.cdClasseReduzido, "
            glbSQL = glbSQL + " CMR00002.cdAlmoxarifado,"
            glbSQL = glbSQL + " CMR00002.cdMaterial,"
            glbSQL = glbSQL + " CMR00002.inNatureza,"
            glbSQL = glbSQL + " CMR00002.nrNivel,"
            glbSQL = glbSQL + " CMR00002.cdClassificacao,"
            glbSQL = glbSQL + " CMR00002.cdUnidadeMedida,"
            glbSQL = glbSQL + " CMR00002.QuantidadeAnterior,"
            glbSQL = glbSQL + " CMR00002.ValorAnterior,"
            glbSQL = glbSQL + " CMR00002.QuantidadeEntrada, "
            glbSQL = glbSQL + " CMR00002.ValorEntrada,"
            glbSQL = glbSQL + " CMR00002.QuantidadeSaida, CMR00002.ValorSaida,"
            glbSQL = glbSQL + " CMR00002.QuantidadeAtual, CMR00002.ValorAtual, "
            glbSQL = glbSQL + " Produto.dsMaterial,   "
            glbSQL = glbSQL + " Produto.daMaterial, "
            glbSQL = glbSQL + " UnidadeMedida.dsUnidadeMedida "
            glbSQL = glbSQL + " FROM CMR00002 "
            glbSQL = glbSQL + " INNER JOIN Produto ON CMR00002.cdMaterial = Produto.cdMaterial "
            glbSQL = glbSQL + " INNER JOIN Unidademedida ON Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida "
            ' With the box unchecked, rows are kept when their entry or exit value is above zero
            ' or their current value is above zero. Checking chkListarMatSemSaldo appends clauses
            ' that, by AND/OR precedence, also admit rows whose current value is zero.
            glbSQL = glbSQL + " WHERE (ValorEntrada > 0 Or ValorSaida > 0) "
            glbSQL = glbSQL + " Or ValorAtual > 0 "
            If chkListarMatSemSaldo.Value = 1 Then
                glbSQL = glbSQL + " And (ValorEntrada > 0 Or ValorSaida > 0) "
                glbSQL = glbSQL + " Or ValorAtual >= 0 "
            End If

            ' Both orders start with cdClassificacao, because the class-break logic below depends
            ' on rows arriving grouped by classification.
            If optMaterialNumerico.Value = True Then
                glbSQL = glbSQL + " ORDER BY cdClassificacao, CMR00002.cdMaterial "
            Else
                glbSQL = glbSQL + " ORDER BY cdClassificacao, daMaterial "
            End If

            ' If loading fails, the storeroom loop ends and the code continues to the commit and
            ' the grand totals.
            If snpMaterial.LoadFromSQL(glbSQL, glbDataBaseODBC, 512, False) = False Then
                Exit Do
            End If

            ' When the storeroom has no rows, its header lines stay printed but no totals or page
            ' break follow, and the loop moves to the next storeroom.
            If snpMaterial.EOF = True Then
            Else

                ' Break tracking starts from the first row, so that row's classification does not
                ' trigger a class total.
                locQuebraClasse = Trim(snpMaterial.Fields("cdClassificacao").Value)
                Natureza = snpMaterial.Fields("inNatureza").Value
                locClassificacao = ""
                locSaldoSemMovimentoAlmox = 0
                LastClassSaldoZero = ""

                If optAnalitico.Value = True Then
                    Call supImprimeLinha(locLinhaMaterial, "<N>")
                End If

                ' Every exit from a row, whether it is skipped, only accumulated, or printed, goes
                ' through LoopContinue, which advances the recordset.
                Do While snpMaterial.EOF = False

                    'Verifica se o relatório foi cancelado
                    If glbRelatorioCancelado = True Then Exit Do

                    For locIndice = 0 To 3
                        TotalSaldo(locIndice) = 0
                    Next

                    ' After a page break, the headings are reprinted according to the chosen
                    ' layout before the next row is printed.
                    If glbSaltouPagina = True Then

                        Call supImprimeLinha(locLinhaTitulo, "<N>")

                        'Modelo Novo(Sintético, Analítico, Sintético e Analítico)
                        If optAnalitico.Value = True Then
                            Call supImprimeLinha(locLinhaMaterial, "<N>")
                            Call supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
                        ElseIf chkListarValores.Value = 1 Then
                            Call supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
                        Else
                            Call supImprimeLinha(locLinhaSaldoSintetico2, "<N>")
                        End If
                    End If

                    impValor = ""
                    ' Only rows with inNatureza "A" carry materials. For them, impValor is set to
                    ' the previous quantity, shown as a masked zero or as the raw amount. Other
                    ' rows leave impValor empty.
                    If UCase(snpMaterial!inNatureza.AsString) = "A" Then
                        'Exibe no form principal qual material está sendo processado
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Processando Material " & Trim(snpMaterial.Fields("cdClassificacao").Value) & "/" & snpMaterial!cdMaterial.Value
                        ' Updates the progress label on the cancel dialog with
                        ' classification/material, e.g. "0102/1534", for each material row.
                        frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()

                        If snpMaterial!quantidadeanterior.AsCurrency = 0 Then
                            impValor = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        Else
                            impValor = snpMaterial!quantidadeanterior.AsCurrency
                        End If
                    End If

                    ' Skips rows beneath a class known to have no balance. For example, with
                    ' LastClassSaldoZero "0102", a row coded "010203" matches. If its previous
                    ' quantity is zero, it is counted and skipped. Rows that are not materials get
                    ' "0.00" and are always skipped.
                    If LastClassSaldoZero <> "" And Trim(snpMaterial.Fields("cdClassificacao").Value) Like LastClassSaldoZero & "*" Then
                        If impValor = "" Then impValor = "0.00"

                        If CDec(impValor) = 0 Then
                            Contadora2 = Contadora2 + 1

                            GoTo LoopContinue
                        End If
                    Else
                        If Trim(snpMaterial.Fields("cdClassificacao").Value) <> LastClass Then
                            ' Runs only when the classification changes. If funProcuraFilhoMovto
                            ' returns 0, SaldoMensal is checked for any positive quantity or value
                            ' under this classification prefix.
                            If funProcuraFilhoMovto(Trim(snpMaterial.Fields("cdClassificacao").Value), snpAlmoxarifado!cdAlmoxarifado.Value, VB6Methods.CDate6(mskdtMovimento.FormattedText), VB6Methods.CDate6(locdtFim.Text)) = 0 Then
                                glbSQL = "SELECT TOP 1 * FROM SaldoMensal, Produto, classificacao"
                                glbSQL = glbSQL + " WHERE Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
                                glbSQL = glbSQL + " AND SaldoMensal.cdMaterial = Produto.cdMaterial"
                                glbSQL = glbSQL & " AND SaldoMensal.cdAlmoxarifado = " & snpAlmoxarifado!cdAlmoxarifado.Value
                                glbSQL = glbSQL & " AND cdClassificacao Like '" & snpMaterial.Fields("cdClassificacao").Value & "*'"
                                glbSQL = glbSQL + " AND (SaldoMensal.sldQuantidade > 0 OR SaldoMensal.sldValor > 0)"
                                glbSQL = glbSQL & " AND right(SaldoMensal.mesAnoSaldo,4) + left(replicate('0', 6 - len(SaldoMensal.mesAnoSaldo)) + LTrim(SaldoMensal.mesAnoSaldo),2) "
                                ' Limits the lookup to months before the movement date. For
                                ' example, a movement date of 15/03/2024 gives the limit 202402.
                                glbSQL = glbSQL & " <= " & VB6Methods.Format6(VB6VariantMethods.DateAdd6("m", -1, VB6Methods.CDate6(mskdtMovimento.FormattedText)), "yyyymm", 0, 0)
                                ' The lookup result is read through glbSnapShot. If it fails, Exit
                                ' Do leaves only the material loop, and the storeroom totals still
                                ' print.
                                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma) = False Then Exit Do

                                ' With no balance beneath the classification, it becomes
                                ' LastClassSaldoZero so later rows under it are skipped. LastClass
                                ' is cleared, and the row is counted and logged if the log is
                                ' open.
                                If glbSnapShot.EOF Then
                                    'Não existem saldos nas subclassificações filhas
                                    LastClassSaldoZero = snpMaterial.Fields("cdClassificacao").Value
                                    LastClass = ""
                                    Contadora2 = Contadora2 + 1
                                    If gerarLog = True Then
                                        VB6FileMethods.FilePrintLine6(Arquivo, "1 - Pulou Material: " & snpMaterial.Fields("cdMaterial").Value)
                                        GoTo LoopContinue
                                    Else
                                        GoTo LoopContinue
                                    End If
                                Else
                                    'Existe saldo nas subclassificações, então imprime
                                    LastClass = snpMaterial.Fields("cdClassificacao").Value
                                End If
                            Else
                                'Existe movimentação nas subclassificações, então imprime
                                LastClassSaldoZero = ""
                                LastClass = Trim(snpMaterial.Fields("cdClassificacao").Value)
                            End If
                        End If
                    End If

                    'Agrupa as linhas pela classificação
                    If chkClassificacao.Value = 1 Then
                        ' A class break occurs when the trimmed classification differs from
                        ' locQuebraClasse and is not the class just marked as empty. Before any
                        ' material line has printed, subTotalClasse always runs in the detailed
                        ' layouts. After that, it runs only when the previous class held
                        ' materials, unless the layout is synthetic and total-only.
                        If Trim(locQuebraClasse) <> Trim(snpMaterial.Fields("cdClassificacao").Value) And LastClassSaldoZero <> Trim(snpMaterial.Fields("cdClassificacao").Value) Then
                            If ImprimeSaldoSintetico = False Then
                                If optSintetico.Value = True And optListaTotal.Value = True Then
                                    Call subTotalClasse()
                                    locQuebraClasse = Trim(snpMaterial.Fields("cdClassificacao").Value)
                                    Natureza = snpMaterial.Fields("inNatureza").Value
                                    ' i becomes the new row's nrNivel. For example, level 4 makes
                                    ' later material rows add into locSaldoClasse(1) through
                                    ' locSaldoClasse(3).
                                    i = snpMaterial.Fields("nrNivel").Value
                                Else
                                    If UCase(Natureza) = "A" Then
                                        Call subTotalClasse()
                                        Call subTotalNivelSuperior(locQuebraClasse, Trim(snpMaterial.Fields("cdClassificacao").Value))
                                    End If
                                    locQuebraClasse = Trim(snpMaterial.Fields("cdClassificacao").Value)
                                    i = snpMaterial.Fields("nrNivel").Value
                                    Natureza = snpMaterial.Fields("inNatureza").Value
                                End If
                            Else
                                ' In the synthetic total-only layout, only the break code and
                                ' level are updated here, and Natureza keeps its earlier value.
                                If optSintetico.Value = True And optListaTotal.Value = True Then
                                    locQuebraClasse = Trim(snpMaterial.Fields("cdClassificacao").Value)
                                    i = snpMaterial.Fields("nrNivel").Value
                                Else
                                    Call subTotalClasse()
                                    If UCase(Natureza) = "A" Then
                                        Call subTotalNivelSuperior(locQuebraClasse, Trim(snpMaterial.Fields("cdClassificacao").Value))
                                    End If
                                    locQuebraClasse = Trim(snpMaterial.Fields("cdClassificacao").Value)

                                    i = snpMaterial.Fields("nrNivel").Value
                                    Natureza = snpMaterial.Fields("inNatureza").Value
                                End If
                            End If
                        End If

                        ' Prints a classification heading once for each new classification. The
                        ' indent is 3*nrNivel-3 spaces, so level 1 gets none and level 3 gets six.
                        ' The description is looked up by code when cdClasseReduzido is 0, and
                        ' otherwise by reduced code.
                        If locClassificacao <> Trim(snpMaterial.Fields("cdClassificacao").Value) And LastClassSaldoZero <> Trim(snpMaterial.Fields("cdClassificacao").Value) Then

                            If optSintetico.Value = True And optListaTotal.Value = True Then
                                locLinha = VB6Methods.String6(3 * CShort(snpMaterial.Fields("nrNivel").Value) - 3, " ") & supEditaMascara(Trim(snpMaterial.Fields("cdClassificacao").Value), glbMascClasse)
                                If CInt(snpMaterial.Fields("cdClasseReduzido").Value) = 0 Then
                                    locLinha = locLinha + "-" & funProcuradsClassificacao(Trim(snpMaterial.Fields("cdClassificacao").Value))
                                Else
                                    locLinha = locLinha + "-" & funProcuraClasseRed(snpMaterial.Fields("cdClasseReduzido").Value)
                                End If
                                Call supImprimeLinha(locLinha, "<N>")
                            Else
                                locLinha = VB6Methods.String6(3 * CShort(snpMaterial.Fields("nrNivel").Value) - 3, " ") & supEditaMascara(Trim(snpMaterial.Fields("cdClassificacao").Value), glbMascClasse)
                                If CInt(snpMaterial.Fields("cdClasseReduzido").Value) = 0 Then
                                    locLinha = locLinha + "-" & funProcuradsClassificacao(Trim(snpMaterial.Fields("cdClassificacao").Value))
                                Else
                                    locLinha = locLinha + "-" & funProcuraClasseRed(snpMaterial.Fields("cdClasseReduzido").Value)
                                End If
                                Call supImprimeLinha(locLinha, "<N>")
                            End If
                        End If
                    End If

                    ' Only material rows add to totals or print lines. locClassificacao is set
                    ' first so the heading is not repeated for the next material of the same
                    ' class.
                    If UCase(snpMaterial.Fields("inNatureza").AsString) = "A" Then
                        locClassificacao = Trim(snpMaterial.Fields("cdClassificacao").Value)

                        ' A material with no entry or exit in either quantity or value is listed
                        ' only when its previous quantity is non-zero. Each material adds to
                        ' exactly one of the two counters.
                        If snpMaterial.Fields("QuantidadeEntrada").AsCurrency = 0 And snpMaterial.Fields("ValorEntrada").AsCurrency = 0 And snpMaterial.Fields("QuantidadeSaida").AsCurrency = 0 And snpMaterial.Fields("ValorSaida").AsCurrency = 0 Then
                            If snpMaterial.Fields("quantidadeanterior").AsCurrency = 0 Then
                                ListarMatSemSaldo = False
                                Contadora2 = Contadora2 + 1
                            Else
                                ListarMatSemSaldo = True
                                Contadora = Contadora + 1
                            End If
                        Else
                            ListarMatSemSaldo = True
                            Contadora = Contadora + 1
                        End If


                        ' Unless only totals are wanted, a listed material gets a detail line.
                        ' Column 1 is blank, then the code, the full or short description, and the
                        ' unit. The analytic layout adds subDadosAnalitico before the column
                        ' heading.
                        If optListaTotal.Value = False Then
                            If ListarMatSemSaldo = True Then
                                Call supImprimeLinha("", "")
                                glbColunas(1).dsTexto = " "
                                glbColunas(2).dsTexto = snpMaterial.Fields("cdMaterial").Value
                                If optDescricaoMaterial0.Value = True Then
                                    glbColunas(3).dsTexto = snpMaterial.Fields("dsMaterial").Value
                                Else
                                    glbColunas(3).dsTexto = snpMaterial.Fields("daMaterial").Value
                                End If
                                glbColunas(4).dsTexto = snpMaterial.Fields("dsUnidadeMedida").Value
                                Call supMontaImprimeLinhaDetalhe()
                                If optAnalitico.Value = True Then
                                    Call subDadosAnalitico()
                                    Call supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
                                Else
                                    Call supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
                                End If
                            End If
                        End If

                        ' A material without movement and with zero quantity can still carry a
                        ' value. That value is added to this storeroom's and to the overall
                        ' amounts without movement.
                        If ListarMatSemSaldo = False Then
                            If snpMaterial.Fields("quantidadeanterior").AsCurrency = 0 Then
                                locSaldoSemMovimentoAlmox = locSaldoSemMovimentoAlmox + snpMaterial.Fields("ValorAnterior").AsCurrency
                                locSaldoSemMovimento = locSaldoSemMovimento + snpMaterial.Fields("ValorAnterior").AsCurrency
                            End If
                        End If

                        ' An unlisted material is still added to the totals and then skipped. Its
                        ' previous value goes into both the previous and the current columns,
                        ' since nothing moved. Its quantity, which is zero by construction, is
                        ' added the same way.
                        If optListaTotal.Value = False Then
                            If ListarMatSemSaldo = False Then
                                locqtde(0) = locqtde(0) + CDec(impValor)
                                For locIndice = 1 To i - 1
                                    If gerarLog = True Then
                                        VB6FileMethods.FilePrintLine6(Arquivo, "#Material: " & snpMaterial.Fields("cdMaterial").Value & " Qtde:" & (locSaldoClasse(locIndice).qtdeAnterior + CDec(impValor)))
                                    End If
                                    locSaldoClasse(locIndice).qtdeAnterior = locSaldoClasse(locIndice).qtdeAnterior + CDec(impValor)
                                Next
                                locqtde(3) = locqtde(3) + CDec(impValor)
                                For locIndice = 1 To i - 1
                                    locSaldoClasse(locIndice).qtdeAtual = locSaldoClasse(locIndice).qtdeAtual + CDec(impValor)
                                Next

                                If snpMaterial!ValorAnterior.AsCurrency <> 0 Then
                                    impValor = VB6Methods.Format6(snpMaterial!ValorAnterior.AsCurrency, "###,###,##0.00", 0, 0)
                                Else
                                    impValor = "0,00"
                                End If

                                locValor(0) = locValor(0) + snpMaterial!ValorAnterior.AsCurrency
                                TotalSaldo(0) = snpMaterial!ValorAnterior.AsCurrency
                                For locIndice = 1 To i - 1
                                    locSaldoClasse(locIndice).sldAnterior = locSaldoClasse(locIndice).sldAnterior + snpMaterial!ValorAnterior.AsCurrency
                                Next
                                locValor(3) = locValor(3) + snpMaterial!ValorAnterior.AsCurrency
                                TotalSaldo(3) = snpMaterial!ValorAnterior.AsCurrency
                                For locIndice = 1 To i - 1
                                    locSaldoClasse(locIndice).sldAtual = locSaldoClasse(locIndice).sldAtual + snpMaterial!ValorAnterior.AsCurrency
                                Next

                                GoTo LoopContinue
                            End If
                        End If

                        ' Each material prints a quantity line and a value line. Both are 132
                        ' columns wide, with the four fields at offsets 3, 38, 71 and 106,
                        ' matching the column heading.
                        locLinha = Space(132)

                        ' The previous quantity is added to the storeroom total and to each level
                        ' from 1 to i-1. Each addition is logged with the running figure when the
                        ' log is open.
                        locqtde(0) = locqtde(0) + CDec(impValor)
                        For locIndice = 1 To i - 1
                            If gerarLog = True Then
                                VB6FileMethods.FilePrintLine6(Arquivo, "#Material: " & snpMaterial.Fields("cdMaterial").Value & " Qtde:" & (locSaldoClasse(locIndice).qtdeAnterior + CDec(impValor)))
                            End If
                            locSaldoClasse(locIndice).qtdeAnterior = locSaldoClasse(locIndice).qtdeAnterior + CDec(impValor)
                        Next
                        ' impValor may still hold the raw amount, so it is formatted with the
                        ' material quantity mask before being placed.
                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 24, "D", 3)

                        If snpMaterial!QuantidadeEntrada.AsCurrency = 0 Then
                            impValor = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        Else
                            impValor = VB6Methods.Format6(snpMaterial!QuantidadeEntrada.AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        End If
                        ' Entries, exits and current quantities are accumulated and placed the
                        ' same way as the previous quantity, each in its own column.
                        locqtde(1) = locqtde(1) + snpMaterial!QuantidadeEntrada.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).qtdeEntrada = locSaldoClasse(locIndice).qtdeEntrada + snpMaterial!QuantidadeEntrada.AsCurrency
                        Next
                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 24, "D", 38)

                        If snpMaterial!QuantidadeSaida.AsCurrency = 0 Then
                            impValor = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        Else
                            impValor = VB6Methods.Format6(snpMaterial!QuantidadeSaida.AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        End If
                        locqtde(2) = locqtde(2) + snpMaterial!QuantidadeSaida.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).qtdeSaida = locSaldoClasse(locIndice).qtdeSaida + snpMaterial!QuantidadeSaida.AsCurrency
                        Next
                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 24, "D", 71)

                        If snpMaterial!QuantidadeAtual.AsCurrency = 0 Then
                            impValor = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        Else
                            impValor = VB6Methods.Format6(snpMaterial!QuantidadeAtual.AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0)
                        End If
                        locqtde(3) = locqtde(3) + snpMaterial!QuantidadeAtual.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).qtdeAtual = locSaldoClasse(locIndice).qtdeAtual + snpMaterial!QuantidadeAtual.AsCurrency
                        Next
                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Relatorio), 0, 0), 24, "D", 106)

                        ' A "Q" at column 131 marks this as the quantity line of the pair.
                        Call supMontaLinha(locLinha, "Q", 1, "E", 131)

                        ' Totals above are always updated. Printing happens only for listed
                        ' materials and when not in total-only mode.
                        If optListaTotal.Value = False And ListarMatSemSaldo = True Then Call supImprimeLinha(locLinha, "")

                        locLinha = Space(132)

                        If snpMaterial!ValorAnterior.AsCurrency = 0 Then
                            impValor = "0,00"
                        Else
                            impValor = snpMaterial!ValorAnterior.AsCurrency
                        End If

                        ' Each value is added to locValor, to the level slots 1 to i-1, and to
                        ' TotalSaldo for the difference check.
                        locValor(0) = locValor(0) + snpMaterial!ValorAnterior.AsCurrency
                        TotalSaldo(0) = snpMaterial!ValorAnterior.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).sldAnterior = locSaldoClasse(locIndice).sldAnterior + snpMaterial!ValorAnterior.AsCurrency
                        Next

                        'Formata o valor de acordo com o parâmetro de casas decimais.
                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 3)

                        If snpMaterial!ValorEntrada.AsCurrency = 0 Then
                            impValor = "0,00"
                        Else
                            impValor = snpMaterial!ValorEntrada.AsCurrency
                        End If

                        locValor(1) = locValor(1) + snpMaterial!ValorEntrada.AsCurrency
                        TotalSaldo(1) = snpMaterial!ValorEntrada.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).sldEntrada = locSaldoClasse(locIndice).sldEntrada + snpMaterial!ValorEntrada.AsCurrency
                        Next

                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 38)

                        If snpMaterial!ValorSaida.AsCurrency = 0 Then
                            impValor = "0,00"
                        Else
                            impValor = snpMaterial!ValorSaida.AsCurrency
                        End If

                        locValor(2) = locValor(2) + snpMaterial!ValorSaida.AsCurrency
                        TotalSaldo(2) = snpMaterial!ValorSaida.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).sldSaida = locSaldoClasse(locIndice).sldSaida + snpMaterial!ValorSaida.AsCurrency
                        Next

                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 71)

                        If snpMaterial!ValorAtual.AsCurrency = 0 Then
                            impValor = "0,00"
                        Else
                            impValor = snpMaterial!ValorAtual.AsCurrency
                        End If

                        locValor(3) = locValor(3) + snpMaterial!ValorAtual.AsCurrency
                        TotalSaldo(3) = snpMaterial!ValorAtual.AsCurrency
                        For locIndice = 1 To i - 1
                            locSaldoClasse(locIndice).sldAtual = locSaldoClasse(locIndice).sldAtual + snpMaterial!ValorAtual.AsCurrency
                        Next

                        Call supMontaLinha(locLinha, VB6Methods.Format6(impValor, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 106)

                        ' Checks that previous plus entries minus exits equals current. For
                        ' example, 100 + 50 - 30 - 120 gives "0.00". If the current value were
                        ' 119.99, the result 0.01 would be logged with the storeroom and material.
                        impValor = VB6Methods.Format6((TotalSaldo(0) + TotalSaldo(1)) - TotalSaldo(2) - TotalSaldo(3), "0.00", 0, 0)

                        If impValor = "" Then impValor = VB6Methods.Format6(0, "0.00", 0, 0)

                        If CDec(impValor) <> 0 And gerarLog = True Then
                            VB6FileMethods.FilePrintLine6(Arquivo, "Almoxarifado: " & snpAlmoxarifado!cdAlmoxarifado.Value & " - Material: " & snpMaterial.Fields("cdMaterial").Value & " Diferença: " & impValor)
                        End If

                        If optListaTotal.Value = False And ListarMatSemSaldo = True Then Call supImprimeLinha(locLinha, "")

                        ' From here on, class breaks in this storeroom take the branch that runs
                        ' only after a material has printed.
                        ImprimeSaldoSintetico = False
                    End If

                    ' Every row that reaches this point, material or not, updates
                    ' locClassificacao. Rows skipped by GoTo do not.
                    locClassificacao = Trim(snpMaterial.Fields("cdClassificacao").Value)
LoopContinue:
                    'Verifica se o relatório foi cancelado
                    If glbRelatorioCancelado = True Then Exit Do

                    Call snpMaterial.MoveNext()
                Loop

                'Verifica se o relatório foi cancelado
                If glbRelatorioCancelado = True Then Exit Do

                ' Closes the last open class of the storeroom. With grouping on,
                ' subTotalNivelSuperior is then called with an empty next code after
                ' locQuebraClasse.
                Call subTotalClasse()

                If chkClassificacao.Value = 1 Then
                    Call subTotalNivelSuperior(locQuebraClasse, "")
                End If

                locImprimindoClassificacao = False
                locLinha = "TOTAL DO ALMOXARIFADO " & VB6Methods.Format6(snpAlmoxarifado!cdAlmoxarifado.Value, "0000", 0, 0)
                locLinha = locLinha & " - " & snpAlmoxarifado!dsAlmoxarifado.Value
                Call supImprimeLinha(locLinha, "<N>")

                ' If locSaldo holds an entry with this storeroom's code, its eight totals replace
                ' the ones accumulated in the loop before the total line is printed. The search
                ' starts at index 1.
                For locIndice = 1 To VB6ArrayMethods.UBound6(locSaldo, 1)
                    If locSaldo(locIndice).cdAlmoxarifado = CShort(snpAlmoxarifado!cdAlmoxarifado.Value) Then
                        locqtde(0) = locSaldo(locIndice).qtdeAnterior
                        locValor(0) = locSaldo(locIndice).sldAnterior
                        locqtde(1) = locSaldo(locIndice).qtdeEntrada
                        locValor(1) = locSaldo(locIndice).sldEntrada
                        locqtde(2) = locSaldo(locIndice).qtdeSaida
                        locValor(2) = locSaldo(locIndice).sldSaida
                        locqtde(3) = locSaldo(locIndice).qtdeAtual
                        locValor(3) = locSaldo(locIndice).sldAtual
                    End If
                Next

                ' locQuebraClasse is set to "99999" before subTotalClasse for the storeroom total,
                ' the same value the summary loop uses. The next storeroom starts on a new page.
                locQuebraClasse = "99999"
                Call subTotalClasse()

                Call supNovaPagina()
            End If

            Call snpAlmoxarifado.MoveNext()
        Loop

        ' Commits the transaction opened before the storeroom loop. This is reached after a
        ' cancellation or a failed query, as well as at normal completion.
        Call supCommitTrans()

        ' The optional summary rewinds the storeroom recordset and prints each storeroom's name
        ' and totals from locSaldo, including its amount without movement.
        If chkAlmoxarifado.Value = 1 Then
            locLinha = "ALMOXARIFADO(S) QUE CONSTA(M) NESTE BALANCETE:"
            Call supImprimeLinha(locLinha, "<N>")
            Call supImprimeLinha("", "")
            snpAlmoxarifado.MoveFirst()
            Do While snpAlmoxarifado.EOF = False
                locLinha = "ALMOXARIFADO " & VB6Methods.Format6(snpAlmoxarifado!cdAlmoxarifado.Value, "0000", 0, 0)
                locLinha = locLinha & " - " & snpAlmoxarifado!dsAlmoxarifado.Value
                Call supImprimeLinha(locLinha, "<N>")

                For locIndice = 1 To VB6ArrayMethods.UBound6(locSaldo, 1)
                    If locSaldo(locIndice).cdAlmoxarifado = CShort(snpAlmoxarifado!cdAlmoxarifado.Value) Then
                        locqtde(0) = locSaldo(locIndice).qtdeAnterior
                        locValor(0) = locSaldo(locIndice).sldAnterior
                        locqtde(1) = locSaldo(locIndice).qtdeEntrada
                        locValor(1) = locSaldo(locIndice).sldEntrada
                        locqtde(2) = locSaldo(locIndice).qtdeSaida
                        locValor(2) = locSaldo(locIndice).sldSaida
                        locqtde(3) = locSaldo(locIndice).qtdeAtual
                        locValor(3) = locSaldo(locIndice).sldAtual
                        locSaldoSemMovimentoAlmox = locSaldo(locIndice).sldSemMovimento
                    End If
                Next

                locQuebraClasse = "99999"
                Call subTotalClasse()
                Call snpAlmoxarifado.MoveNext()
            Loop
        End If

        ' With grouping by classification, the classification totals are printed for all levels or
        ' through subImprimeTotalClassificacao, depending on chkListarTodosNiveis.
        If chkClassificacao.Value = 1 Then
            If chkListarTodosNiveis.Value = 1 Then
                Call subImprimeTotalClassificacaoTodosNiveis()
            Else
                Call subImprimeTotalClassificacao()
            End If
        End If

        locLinha = "TOTAL GERAL FINANCEIRO "

        Call supImprimeLinha(locLinha, "<N>")
        Call supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")

        ' The four values of every locSaldo entry from index 1 are added into locValor as it
        ' stands after the earlier steps, and these sums are printed as the overall financial
        ' total.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locSaldo, 1)
            locValor(0) = locValor(0) + locSaldo(locIndice).sldAnterior
            locValor(1) = locValor(1) + locSaldo(locIndice).sldEntrada
            locValor(2) = locValor(2) + locSaldo(locIndice).sldSaida
            locValor(3) = locValor(3) + locSaldo(locIndice).sldAtual
        Next

        If chkListarValores.Value = 1 Then

            impValor = VB6Methods.Format6(locValor(0) + locValor(1) - locValor(2) - locValor(3), "0.00", 0, 0)

            locLinha = Space(132)
            ' The overall values use eight decimals when chkexibir_total_08_casas_decimais is
            ' checked, and two otherwise, at the same offsets as the material lines.
            Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(0), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 3)
            Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(1), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 38)
            Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(2), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 71)
            Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(3), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 106)
            Call supImprimeLinha(locLinha, "")

            If chkexibir_total_08_casas_decimais.Value = 0 Then

                ' The note prints only with two-decimal display, when the difference of the
                ' cent-rounded values is non-zero but the unrounded difference is within ±0.01.
                ' For example, 1.006 + 1.006 - 0 - 2.012 is 0 unrounded, but 1.01 + 1.01 - 2.01
                ' gives 0.01.
                If CDec(VB6Methods.Format6(locValor(0), "0.00", 0, 0)) + CDec(VB6Methods.Format6(locValor(1), "0.00", 0, 0)) - CDec(VB6Methods.Format6(locValor(2), "0.00", 0, 0)) - CDec(VB6Methods.Format6(locValor(3), "0.00", 0, 0)) <> 0 Then
                    If ((locValor(0) + locValor(1)) - locValor(2) - locValor(3)) < 0.01 And ((locValor(0) + locValor(1)) - locValor(2) - locValor(3)) > -0.01 Then
                        locLinha = ""
                        Call supImprimeLinha(locLinha, "")
                        locLinha = ""
                        Call supImprimeLinha(locLinha, "")
                        locLinha = ""
                        Call supImprimeLinha(locLinha, "")
                        locLinha = "   ================================================================================================================================="
                        Call supImprimeLinha(locLinha, "<N>")
                        ' The stated difference is recomputed from the four values each rounded to
                        ' two decimals, so it matches the figure shown in the table below.
                        locLinha = "   NOTA EXPLICATIVA: O Balancete no período de " & locdtInicio.Text & " à " & locdtFim.Text & " apresenta diferença de R$ " & VB6Methods.Format6(CDbl(VB6Methods.Format6(locValor(0), "0.00", 0, 0)) + CDbl(VB6Methods.Format6(locValor(1), "0.00", 0, 0)) - CDbl(VB6Methods.Format6(locValor(2), "0.00", 0, 0)) - CDbl(VB6Methods.Format6(locValor(3), "0.00", 0, 0)), "#,##0.00", 0, 0) & " no valor do Saldo Atual."
                        Call supImprimeLinha(locLinha, "<N>")
                        Call supImprimeLinha(locLinha, "")
                        locLinha = ""
                        locLinha = "                     Esta diferença decorre das dízimas periódicas e arredondamentos encontrados no cálculo das movimentações que"
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "                     compõem os valores deste balancete, o qual apresenta seus valores com duas casas decimais."
                        Call supImprimeLinha(locLinha, "<N>")
                        Call supImprimeLinha(locLinha, "")
                        locLinha = ""
                        locLinha = "                     A Lei Federal 9.069/95 dispõe sobre o Plano Real e preconiza que a centésima parte do REAL, denominada "
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "                     ""centavo"", será escrita sob a forma decimal, precedida da vírgula que segue a unidade, portanto, duas casas."
                        Call supImprimeLinha(locLinha, "<N>")
                        Call supImprimeLinha(locLinha, "")
                        locLinha = ""
                        locLinha = "                     Se considerássemos apenas o cálculo matemático sem a necessidade de apresentar os valores com duas casas"
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "                     decimais não haveria tal diferença, conforme apresentado abaixo:"
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = ""
                        Call supImprimeLinha(locLinha, "")
                        ' The comparison table shows the same totals twice, first with two
                        ' decimals and then with eight. Fields are 25 wide at offsets 14, 39, 64
                        ' and 90, with an 18-wide difference at 115.
                        locLinha = "   DECIMAIS             SALDO ANTERIOR                 ENTRADAS                   SAIDAS               SALDO ATUAL         DIFERENÇA"
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = Space(132)
                        Call supMontaLinha(locLinha, "2 Decimais", 10, "D", 4)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(0), "#,##0.00", 0, 0), 25, "D", 14)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(1), "#,##0.00", 0, 0), 25, "D", 39)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(2), "#,##0.00", 0, 0), 25, "D", 64)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(3), "#,##0.00", 0, 0), 25, "D", 90)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(CDbl(VB6Methods.Format6(locValor(0), "0.00", 0, 0)) + CDbl(VB6Methods.Format6(locValor(1), "0.00", 0, 0)) - CDbl(VB6Methods.Format6(locValor(2), "0.00", 0, 0)) - CDbl(VB6Methods.Format6(locValor(3), "0.00", 0, 0)), "#,##0.00", 0, 0), 18, "D", 115)
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = Space(132)
                        Call supMontaLinha(locLinha, "8 Decimais", 10, "D", 4)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(0), "#,##0.00000000", 0, 0), 25, "D", 14)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(1), "#,##0.00000000", 0, 0), 25, "D", 39)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(2), "#,##0.00000000", 0, 0), 25, "D", 64)
                        Call supMontaLinha(locLinha, VB6Methods.Format6(locValor(3), "#,##0.00000000", 0, 0), 25, "D", 90)
                        ' This difference uses values rounded to eight places and is shown with
                        ' two decimals, so it reads 0.00 when the gap comes only from cent
                        ' rounding.
                        Call supMontaLinha(locLinha, VB6Methods.Format6(CDbl(VB6Methods.Format6(locValor(0), "0.00000000", 0, 0)) + CDbl(VB6Methods.Format6(locValor(1), "0.00000000", 0, 0)) - CDbl(VB6Methods.Format6(locValor(2), "0.00000000", 0, 0)) - CDbl(VB6Methods.Format6(locValor(3), "0.00000000", 0, 0)), "#,##0.00", 0, 0), 18, "D", 115)
                        Call supImprimeLinha(locLinha, "<N>")
                        locLinha = "   ================================================================================================================================="
                        Call supImprimeLinha(locLinha, "<N>")
                    End If
                End If
            End If
        End If


        Call supImprimeLinha("", "")

        If gerarLog = True Then
            FimRelatorio = TimeOfDay
            VB6FileMethods.FilePrintLine6(Arquivo, "Fim do Processamento: " & FimRelatorio)
            ' Durations are taken in seconds, minutes and hours from the two clock times. The
            ' counters give the listed, skipped and total materials.
            Tempo = VB6VariantMethods.DateDiff6("s", InicioRelatorio, FimRelatorio, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            VB6FileMethods.FilePrintLine6(Arquivo, " ")
            VB6FileMethods.FilePrintLine6(Arquivo, "--------ESTATÍSTICAS DO PROCESSAMENTO -------- ")
            VB6FileMethods.FilePrintLine6(Arquivo, " ")
            VB6FileMethods.FilePrintLine6(Arquivo, "Tempo de Processamento em segundos..............: " & Tempo)
            Tempo = VB6VariantMethods.DateDiff6("n", InicioRelatorio, FimRelatorio, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            VB6FileMethods.FilePrintLine6(Arquivo, "Tempo de Processamento em minutos...............: " & Tempo)
            Tempo = VB6VariantMethods.DateDiff6("h", InicioRelatorio, FimRelatorio, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            VB6FileMethods.FilePrintLine6(Arquivo, "Tempo de Processamento em horas.................: " & Tempo)
            VB6FileMethods.FilePrintLine6(Arquivo, "Quantidade de Materiais sem Movimento...........: " & Contadora2)
            VB6FileMethods.FilePrintLine6(Arquivo, "Quantidade de Materiais com Movimento...........: " & Contadora)
            VB6FileMethods.FilePrintLine6(Arquivo, "Total de Itens Processados......................: " & (Contadora2 + Contadora))
            Tempo = VB6VariantMethods.DateDiff6("s", InicioRelatorio, FimRelatorio, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' Avoids dividing by zero. With no materials, the total seconds are printed.
            ' Otherwise, the seconds are divided by the item count, so 120 seconds over 60 items
            ' prints 2.
            If (Contadora2 + Contadora) = 0 Then
                VB6FileMethods.FilePrintLine6(Arquivo, "Tempo para Processar cada Material (EM SEGUNDOS): " & VB6Methods.Format6(Tempo, "0.00000000000000000000", 0, 0))
            Else
                VB6FileMethods.FilePrintLine6(Arquivo, "Tempo para Processar cada Material (EM SEGUNDOS): " & VB6Methods.Format6(CDbl(Tempo) / (Contadora2 + Contadora), "0.00000000000000000000", 0, 0))
            End If
        End If

        ' Close errors are ignored, and handling is switched back off afterwards.
        On Error Resume Next
        If gerarLog = True Then
            VB6FileMethods.FileClose6(Arquivo)
        End If
        On Error GoTo 0

        ' Runs before the copy step, which looks up the report file on disk by nmArquivoRelatorio.
        Call supFinalizaRelatorio(Nothing)

        'Gera uma cópia do arquivo do relatório no banco de dados
        If TipoImpressora <> -1 Then

            ' Reached only when TipoImpressora is not -1. Nothing is stored unless the user
            ' answers Yes.
            Dim ClasseBancoArquivo As New clsGravaArquivoDB()

            If supFMsgBox("Deseja salvar uma cópia do relatório no banco de dados?", vbYesNo + vbQuestion, 0) = vbYes Then
                ' The file goes into table Arquivos, with the content in sbArquivo and the key in
                ' nrSequencia. GeraNrSequencia must run before nrSequencia is copied into the
                ' record below.
                ClasseBancoArquivo.NomeTabela = "Arquivos"
                ClasseBancoArquivo.CampoArquivo = "sbArquivo"
                ClasseBancoArquivo.CampoSequencia = "nrSequencia"
                ClasseBancoArquivo.GeraNrSequencia()


                If supAmbienteDesktop() Then
                    ' On the desktop, a name containing a backslash is used as given. A bare name
                    ' is looked up first in the application folder and then in glbPathDatabase. If
                    ' neither holds it, a message is shown and cleanup follows.
                    If InStr(nmArquivoRelatorio, "\") > 0 Then
                        ClasseBancoArquivo.NomeArquivoCompleto = nmArquivoRelatorio
                    Else
                        ClasseBancoArquivo.NomeArquivoCompleto = supCaminhoAplicacao() & "\" & nmArquivoRelatorio
                        If Not IO.File.Exists(ClasseBancoArquivo.NomeArquivoCompleto) Then
                            ClasseBancoArquivo.NomeArquivoCompleto = glbPathDatabase & "\" & nmArquivoRelatorio
                        End If

                        If Not IO.File.Exists(ClasseBancoArquivo.NomeArquivoCompleto) Then
                            supSMsgBox("O arquivo " & nmArquivoRelatorio & " não foi localizado.", vbExclamation)
                            ClasseBancoArquivo = Nothing
                            GoTo Label_Error
                        End If
                    End If

                Else
                    ' Outside the desktop, the file is looked up only in the path returned by
                    ' funGetTempPath.
                    ClasseBancoArquivo.NomeArquivoCompleto = funGetTempPath() & nmArquivoRelatorio
                    If Not IO.File.Exists(ClasseBancoArquivo.NomeArquivoCompleto) Then
                        supSMsgBox("O arquivo " & nmArquivoRelatorio & " não foi localizado.", vbExclamation)
                        ClasseBancoArquivo = Nothing
                        GoTo Label_Error
                    End If
                End If


                ClasseBancoArquivo.Registros.FieldByName("nrSequencia").AsInteger = ClasseBancoArquivo.nrSequencia
                ' "PERIODO" is stored with its accent. Other types are stored exactly as typed.
                ClasseBancoArquivo.Registros.FieldByName("dsTipo").AsString = If(txtTipo.Text = "PERIODO", "PERÍODO", txtTipo.Text)

                ' dtReferencia takes the month, the year, or the start and end dates, depending on
                ' the type. Any other type leaves it unset.
                Select Case txtTipo.Text
                    Case "MENSAL"
                        ClasseBancoArquivo.Registros.FieldByName("dtReferencia").AsString = mskDataReferencia.FormattedText
                    Case "ANUAL"
                        ClasseBancoArquivo.Registros.FieldByName("dtReferencia").AsString = mskAnoReferencia.FormattedText
                    Case "PERIODO"
                        ClasseBancoArquivo.Registros.FieldByName("dtReferencia").AsString = locdtInicio.Text & " a " & locdtFim.Text
                End Select

                ' The screen filters are stored as typed text, so blank filters are stored as
                ' empty strings.
                ClasseBancoArquivo.Registros.FieldByName("cdAlmoxarifado").AsString = Me.mskcdAlmoxarifado.Text
                ClasseBancoArquivo.Registros.FieldByName("cdClassificacao").AsString = Me.mskcdClasseReduzido.Text
                ClasseBancoArquivo.Registros.FieldByName("cdMaterial").AsString = Me.mskcdMaterial.Text
                ClasseBancoArquivo.Registros.FieldByName("nmArquivo").AsString = ClasseBancoArquivo.NomeArquivo
                ClasseBancoArquivo.Registros.FieldByName("dsExtensao").AsString = ClasseBancoArquivo.ExtensaoArquivo
                ClasseBancoArquivo.Registros.FieldByName("nmArquivoOrigem").AsString = ClasseBancoArquivo.NomeArquivoCompleto
                ClasseBancoArquivo.Registros.FieldByName("nrSize").AsInteger = ClasseBancoArquivo.TamanhoArquivo
                ClasseBancoArquivo.Registros.FieldByName("dtArquivo").AsDate = ClasseBancoArquivo.DataHoraArquivo
                ClasseBancoArquivo.Registros.FieldByName("dtInclusao").AsDate = Now()
                ClasseBancoArquivo.Registros.FieldByName("cdUsuario").AsInteger = glbCdUsuario
                ClasseBancoArquivo.Registros.FieldByName("inCompactado").AsBoolean = False

                ' The confirmation names the month, the year or the period according to txtTipo.
                ' No message is shown when Grava returns False.
                If ClasseBancoArquivo.Grava = True Then
                    supSMsgBox("O Balancete referente ao " & If(txtTipo.Text = "MENSAL", "Mês", If(txtTipo.Text = "ANUAL", "Ano", "Período")) & " gerado foi armazenado com sucesso.", vbInformation)
                End If

                ClasseBancoArquivo = Nothing

            End If
        End If

' The normal end and the early failures meet here. Closing an unopened file number or an already
' closed recordset is ignored under Resume Next.
Label_Error:

        On Error Resume Next
        VB6FileMethods.FileClose6(Arquivo)
        snpAlmoxarifado.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Keeps the normal flow from falling into Trata_Erro.
        Exit Sub

Trata_Erro:
        ' Shows the translated error as a critical message, and the sub then ends.
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)

    End Sub

End Class
