' Checks integration rules against the GOVBR CP accounting database for several subsystems. One
' function tells whether a month is closed for posting. Another computes the remaining budget
' balance of an expense up to a month, and a third builds a digit mask from a list of field names.
' The first two follow the same path: read the subsystem's ParametrosIntegracao table, require
' idIntegracao = 2, require a CP database version of at least 5010401, then query the movement
' database. They share module state: each query leaves its result in glbSnapShot, which is cloned
' and closed at once, and snpParametrosIntegracao and locCaminho are overwritten on each run.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.Support
Imports SULibrary.Support
Imports SULibrary
Imports SUControls
Imports System
Partial Module modCPLIBINT
	
	''' <summary>
	''' Returns 0 when the month may be posted to and -1 when it may not. It returns 0 for an
	''' unlisted system, a failed or empty parameter query, or a failed UG check. It returns -1 when
	''' integration is not 2, a version or lookup query fails, no MovimentoBloqueado row exists, or
	''' the row's idMesBloqueado is not 0. It never opens glbDatabaseCP or glbDatabaseMvto itself,
	''' so they must already be open.
	''' </summary>
	Function funIntVerMesFechado(ByVal parSistema As String, ByVal parMes As Short, ByVal parAno As Short) As Short


' Until the handler is switched before the version check, errors only show the translated message;
' no connection is closed.
On Error GoTo funIntVerMesFechado_err


        Dim snpMovimentoBloqueado As DAORecordset

        Dim intCtrl As Short
        Dim intUnidadeGestora As Short
        Dim intUGIntegracao As Short
        intUnidadeGestora = 0
        intUGIntegracao = 0

        funIntVerMesFechado = 0
        ' Only these six systems are checked; any other name returns 0, the same value as an open
        ' month.
        Select Case UCase(parSistema)
            Case "ARCETIL", "TPCETIL", "LCCETIL", "GARTATOR", "PPCETIL", "GPCETIL"
            Case Else
                Exit Function
        End Select

        'Verificando qual caminho deve ser consultado
        glbSQL = "SELECT * FROM ParametrosIntegracao" & Mid(parSistema, 1, 2) & "CP"

        ' The table name uses the first two letters of parSistema as passed, e.g. "LCcetil" gives
        ' ParametrosIntegracaoLCCP. GPCETIL reads its parameters from the company database, the
        ' others from the main one.
        If UCase(parSistema) = "GPCETIL" Then
            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDataBaseEmpresa, glbDataBaseEmpresaODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
                Exit Function
            End If
        Else
            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
                Exit Function
            End If
        End If

        ' The shared glbSnapShot is cloned and closed at once so later supCreateRecordset calls
        ' can reuse it.
        snpParametrosIntegracao = glbSnapShot.Clone()
        glbSnapShot.Close()

        If Not snpParametrosIntegracao.EOF Then
            locCaminho = If(IsNull(snpParametrosIntegracao("dsCaminho")), " ", snpParametrosIntegracao("dsCaminho").Value)
            intCtrl = snpParametrosIntegracao("idIntegracao").Value
        Else
            snpParametrosIntegracao.Close()
            Exit Function
        End If
        snpParametrosIntegracao.Close()

        ' Only idIntegracao = 2 means the integration is active; any other value returns -1
        ' without touching the CP database.
        If intCtrl <> 2 Then
            funIntVerMesFechado = -1
            Exit Function
        End If
        ' For these three systems only the success of the UG query is checked and its value is
        ' discarded; a failure shows the message and leaves the result at 0.
        If UCase(parSistema) = "LCCETIL" Or UCase(parSistema) = "GARTATOR" Or UCase(parSistema) = "PPCETIL" Then
            'Obtem o ano e a unidade gestora da integração
            glbSQL = "SELECT cdUnidadeGestora FROM ParametrosIntegracao" & Left(Trim(parSistema), 2) & "CP"

            If Not supCreateRecordset(glbSQL, SnpSingleRecord, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
                supSMsgBox("Inicialização da Base de Dados com UG não realizada. Favor realizar esta operação nos Parâmetros da Contabilidade.", MsgBoxStyle.Information)
                Exit Function
            End If
            glbSnapShot.Close()
        End If

        'Obtendo o ano params
        'Verificando qual caminho deve ser consultado
        glbSQL = "SELECT * FROM ParametrosIntegracao" & Mid(parSistema, 1, 2) & "CP"

        ' The parameters are read a second time so the UG can be taken along with the path and
        ' flag; locCaminho and intCtrl get the same values again.
        If UCase(parSistema) = "GPCETIL" Then
            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDataBaseEmpresa, glbDataBaseEmpresaODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
                Exit Function
            End If
        Else
            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
                Exit Function
            End If
        End If

        snpParametrosIntegracao = glbSnapShot.Clone()
        glbSnapShot.Close()

        If Not snpParametrosIntegracao.EOF Then
            locCaminho = If(IsNull(snpParametrosIntegracao("dsCaminho")), " ", snpParametrosIntegracao("dsCaminho").Value)
            intCtrl = snpParametrosIntegracao("idIntegracao").Value
            ' Only LCCETIL and PPCETIL take the UG from the integration parameters, so their
            ' tables must have a cdUnidadeGestora column.
            If UCase(parSistema) = "LCCETIL" Or UCase(parSistema) = "PPCETIL" Then
                intUGIntegracao = snpParametrosIntegracao("cdUnidadeGestora").Value
            End If
        Else
            snpParametrosIntegracao.Close()
            Exit Function
        End If
        snpParametrosIntegracao.Close()

        ' GARTATOR always filters on UG 0. TPCETIL also keeps its initial 0, because only LCCETIL
        ' and PPCETIL read cdUnidadeGestora.
        If UCase(parSistema) = "GARTATOR" Then
            intUGIntegracao = 0
        End If

        ' From here every early exit returns -1, so any failure in the CP checks counts as a
        ' closed month; only a row with idMesBloqueado = 0 turns it back to 0.
        funIntVerMesFechado = -1
        'Verificando a Versao do banco c/ GovBR CP para liberar ou não
        On Error Resume Next
        ' Later errors go to the handler that also closes the CP connection.
        On Error GoTo funIntVerMesFechado_erro
        glbSQL = "SELECT nrVersao FROM Parametros "
        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        End If
        snpMovimentoBloqueado = glbSnapShot.Clone()
        glbSnapShot.Close()
        If snpMovimentoBloqueado.EOF Then
            snpMovimentoBloqueado.Close()
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        Else
            ' nrVersao is compared as a number: 5010300 is refused, 5010401 and above pass.
            If snpMovimentoBloqueado("nrVersao").Value < 5010401 Then
                snpMovimentoBloqueado.Close()

                If Not funFechaBanco(-1, -1) Then
                    Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
                End If
                Call supSMsgBox(String.Format("Integração com o {0} bloqueada para esta versão. Liberado somente para versão 5010401 ou superior do {1}.", "GOVBR CP", "GOVBR CP"), MsgBoxStyle.Information)
                Exit Function
            End If
        End If
        snpMovimentoBloqueado.Close()


        ' ARCETIL and GPCETIL use the lowest cdUnidadeGestora in the movement database's
        ' UnidadeGestora table; if that table is empty the UG stays 0.
        If UCase(parSistema) = "ARCETIL" Or UCase(parSistema) = "GPCETIL" Then
            'rotina para obter a unidade gestora do movimento
            glbSQL = "SELECT TOP 1 * FROM UnidadeGestora ORDER BY cdUnidadeGestora "

            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
                If Not funFechaBanco(-1, -1) Then
                    Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
                End If
                Exit Function
            End If
            snpMovimentoBloqueado = glbSnapShot.Clone()
            glbSnapShot.Close()
            If Not snpMovimentoBloqueado.EOF Then
                intUnidadeGestora = snpMovimentoBloqueado("cdUnidadeGestora").Value
            End If
            snpMovimentoBloqueado.Close()

        End If

        ' The filter is the month plus one UG. For example LCCETIL with UG 5 and parMes 3 gives
        ' "... WHERE dtmesMovimento = 3 AND cdUnidadeGestora = 5".
        glbSQL = "SELECT * FROM MovimentoBloqueado" & " WHERE dtmesMovimento = " & CStr(parMes)

        If UCase(parSistema) = "TPCETIL" Or UCase(parSistema) = "LCCETIL" Or UCase(parSistema) = "GARTATOR" Or UCase(parSistema) = "PPCETIL" Then
            glbSQL = glbSQL & " AND cdUnidadeGestora = " & CStr(intUGIntegracao)
        Else
            glbSQL = glbSQL & " AND cdUnidadeGestora = " & CStr(intUnidadeGestora)
        End If

        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
            Call funFechaBanco(-1, -1)
            Exit Function
        End If
        snpMovimentoBloqueado = glbSnapShot.Clone()
        glbSnapShot.Close()
        ' No row for this month and UG counts as closed, so -1 is returned.
        If snpMovimentoBloqueado.EOF Then
            snpMovimentoBloqueado.Close()
            Call funFechaBanco(-1, -1)
            Exit Function
        Else
            ' Only the first matching row is read; any further rows are ignored.
            If snpMovimentoBloqueado("idMesBloqueado").Value = 0 Then
                funIntVerMesFechado = 0
            End If
        End If
        snpMovimentoBloqueado.Close()
        Exit Function

' Handler for errors after the version check: reports the error and releases the CP connection,
' leaving the result at -1.
funIntVerMesFechado_erro:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Information)
        Call funFechaBanco(-1, -1)

        Exit Function

funIntVerMesFechado_err:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Information)
        Exit Function

    End Function

    ''' <summary>
    ''' Returns the positive remaining balance of an expense for the LC integration, summed over all
    ''' months up to parMes. It returns 0 when integration is off, a query fails, the expense is
    ''' unknown, or the balance is zero or negative. parcdDespesa is ByRef: when it names a
    ''' secondary expense it is replaced by the primary cdDespesa, and the caller sees the new
    ''' value.
    ''' </summary>
    Function funIntVerSaldoDespesa(ByRef parcdDespesa As Short, ByVal parMes As Short, ByVal parAno As Short) As Decimal


        On Error GoTo funIntVerSaldoDespesa_err

        Dim intCtrl As Short
        Dim intUnidadeGestora As Short

        funIntVerSaldoDespesa = 0

        'verificando se integracao esta ligada
        glbSQL = "SELECT idIntegracao FROM ParametrosIntegracaoLCCP"
        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
            Exit Function
        End If

        snpParametrosIntegracao = glbSnapShot.Clone()
        glbSnapShot.Close()

        If Not snpParametrosIntegracao.EOF Then
            intCtrl = snpParametrosIntegracao("idIntegracao").Value
        Else
            snpParametrosIntegracao.Close()
            Exit Function
        End If
        snpParametrosIntegracao.Close()

        ' Any value other than 2 means integration is not active; return 0 without a message.
        If intCtrl <> 2 Then
            Exit Function
        End If

        'Obtem o ano e a unidade gestora da integração
        glbSQL = "SELECT cdUnidadeGestora FROM ParametrosIntegracaoLCCP"

        ' Only the success of this query is checked, as a sign the UG setup was done; the value
        ' itself is read again below.
        If Not supCreateRecordset(glbSQL, SnpSingleRecord, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
            supSMsgBox("Inicialização da Base de Dados com UG não realizada. Favor realizar esta operação nos Parâmetros da Contabilidade.", MsgBoxStyle.Information)
            Exit Function
        End If
        glbSnapShot.Close()

        'Obtendo o caminho do banco de dados
        'Obtendo o ano params
        glbSQL = "SELECT * FROM ParametrosIntegracaoLCCP"

        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSnapShot, glbPlataforma) Then
            Exit Function
        End If

        snpParametrosIntegracao = glbSnapShot.Clone()
        glbSnapShot.Close()

        ' If the table is empty here, locCaminho keeps its previous module value and the UG stays
        ' 0.
        If Not snpParametrosIntegracao.EOF Then
            locCaminho = If(IsNull(snpParametrosIntegracao("dsCaminho")), " ", snpParametrosIntegracao("dsCaminho").Value)
            intUnidadeGestora = snpParametrosIntegracao("cdUnidadeGestora").Value
        End If
        snpParametrosIntegracao.Close()

        'abrindo banco
        On Error Resume Next
        ' Errors are ignored from here until the version check is done, so a failed step falls
        ' through to the next test. This function opens the CP year database for parAno itself,
        ' and closes it on each later exit.
        If Not funAbreBancoDadosCP("LCcetil", parAno) Then
            Exit Function
        End If

        'Verificando a versão do DB
        glbSQL = "SELECT nrVersao FROM Parametros"
        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        End If
        Dim snpTemp As DAORecordset
        snpTemp = glbSnapShot.Clone()
        glbSnapShot.Close()
        If snpTemp.EOF Then
            snpTemp.Close()
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        Else
            If snpTemp("nrVersao").Value < 5010401 Then
                snpTemp.Close()
                If Not funFechaBanco(-1, -1) Then
                    Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
                End If
                supSMsgBox(String.Format("Integração com o {0} bloqueada para esta versão. Liberado somente para versão 5010401 ou superior do {1}.", "GOVBR CP", "GOVBR CP"), MsgBoxStyle.Information)
                Exit Function
            End If
        End If
        snpTemp.Close()

        On Error GoTo funIntVerSaldoDespesa_Erro

        ' The code is looked up first as a primary expense, then as a secondary one.
        glbSQL = "SELECT * FROM Despesa" & " WHERE cdDespesa = " & CStr(parcdDespesa)

        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        End If
        snpDespesa = glbSnapShot.Clone()
        glbSnapShot.Close()

        ' If the code is not a primary expense, DespesaSecundaria is searched. On a match,
        ' parcdDespesa is overwritten with the linked cdDespesa so the balance query uses the
        ' primary code.
        If snpDespesa.EOF Then
            snpDespesa.Close()

            'Se não encontrou a Despesa -> Pesquisar em Despesas Secundarias

            glbSQL = "SELECT * FROM DespesaSecundaria" & " WHERE cdDespesaSecundaria = " & CStr(parcdDespesa)

            If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
                If Not funFechaBanco(-1, -1) Then
                    Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
                End If
                Exit Function
            End If
            snpDespesa = glbSnapShot.Clone()
            glbSnapShot.Close()

            ' Found in neither table: close the connection, tell the user, and return 0.
            If snpDespesa.EOF Then
                snpDespesa.Close()

                If Not funFechaBanco(-1, -1) Then
                    Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
                End If
                Call supSMsgBox(String.Format("Despesa não cadastrada no {0}!", "GOVBR CP"), MsgBoxStyle.Information)
                Exit Function
            End If

            'Para Desp Sec, captura o cdDespesa correto
            parcdDespesa = snpDespesa("cdDespesa").Value
        End If
        snpDespesa.Close()

        ' Balance = budget + supplements + annulled + special and extraordinary credits, minus
        ' reductions, commitments, reservations and blocked amounts, summed over every month up to
        ' parMes. For example 1000 + 200 + 0 + 0 + 0 - 50 - 300 - 100 - 0 = 750 for a single
        ' month.
        glbSQL = "SELECT SUM(vlOrcado + vlSuplementado + vlAnulado + vlCreditoEspecial + vlCreditoExtraord - vlReducao - vlEmpenhado - vlReserva - vlBloqueado) AS vlSaldo "
        glbSQL = glbSQL & "FROM SaldoDespesa WHERE cdDespesa = " & parcdDespesa & " "
        glbSQL = glbSQL & "AND dtMesMovimento <= " & parMes & " "


        If Not supCreateRecordset(glbSQL, SnpForwardOnly, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.snpSnapShot, locPlataformaCP) Then
            If Not funFechaBanco(-1, -1) Then
                Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
            End If
            Exit Function
        End If
        Dim snpSaldoDespesa As DAORecordset

        snpSaldoDespesa = glbSnapShot.Clone()
        glbSnapShot.Close()
        ' An empty sum, or a balance of zero or less, leaves the result at 0; only a positive
        ' balance is returned.
        If snpSaldoDespesa("vlSaldo").Value <> "" Then
            If snpSaldoDespesa("vlSaldo").Value > 0 Then
                funIntVerSaldoDespesa = snpSaldoDespesa("vlSaldo").Value
            End If
        End If
        snpSaldoDespesa.Close()
        If Not funFechaBanco(-1, -1) Then
            Call supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), MsgBoxStyle.Information)
        End If

        Exit Function

funIntVerSaldoDespesa_Erro:

        ' The mouse pointer is reset to the default before the error is classified.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro chooses the recovery: either retry the failing statement, or close the
        ' CP connection and return the result as it stands.
        Select Case supVerificaErro(Err)
            Case TipoErro.sgTperrResume
                Resume
            Case TipoErro.sgTperrResumeNext
                If Not funFechaBanco(-1, -1) Then
                    Exit Function
                End If
            Case Else
                Call funFechaBanco(-1, -1)
        End Select

        Exit Function
' Handler for errors before the CP database is opened; it only reports, since there is nothing to
' close.
funIntVerSaldoDespesa_err:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Information)

        Exit Function

    End Function
    ''' <summary>
    ''' Turns a list of field names in parMascara into a digit mask, one group of '#' per recognised
    ''' field, joined by '-'. For example CDORGAO, CDUNIDADE, CDDESPESA give "##-##-######". Names
    ''' match regardless of case, and unknown names add nothing. GlbCotaPorDespesa becomes True only
    ''' when CDDESPESA is present.
    ''' </summary>
    Function funMascaraCota(ByVal parMascara As String) As String

        Dim locTexto As String

        ' glbItemSelect is shared state read by supRetiraRetorno; the loop ends only once that
        ' call has emptied it.
        glbItemSelect = parMascara
        GlbCotaPorDespesa = False
        locTexto = ""
        While Trim(glbItemSelect) <> ""
            Select Case UCase(supRetiraRetorno())
                Case "CDORGAO"
                    locTexto = locTexto & "##" & "-"
                Case "CDUNIDADE"
                    locTexto = locTexto & "##" & "-"
                Case "CDFUNCAO"
                    locTexto = locTexto & "##" & "-"
                Case "CDPROGRAMA"
                    locTexto = locTexto & "###" & "-"
                Case "CDSUBPROGRAMA"
                    locTexto = locTexto & "####" & "-"
                Case "CDDESTINO"
                    locTexto = locTexto & "#" & "-"
                Case "CDPROJETOATIVIDADE"
                    locTexto = locTexto & "###" & "-"
                Case "CDSUBPROJETOSUBATIVIDADE"
                    locTexto = locTexto & "###" & "-"
                Case "CDCATEGORIANIVEL1"
                    locTexto = locTexto & "#" & "-"
                Case "CDCATEGORIANIVEL2"
                    locTexto = locTexto & "#" & "-"
                Case "CDCATEGORIANIVEL3"
                    locTexto = locTexto & "##" & "-"
                Case "CDCATEGORIANIVEL4"
                    locTexto = locTexto & "##" & "-"
                Case "CDCATEGORIANIVEL5"
                    locTexto = locTexto & "##" & "-"
                Case "CDCATEGORIANIVEL6"
                    locTexto = locTexto & "##" & "-"
                Case "CDCATEGORIANIVEL7"
                    locTexto = locTexto & "##" & "-"
                Case "CDDESPESA"
                    locTexto = locTexto & "######" & "-"
                    GlbCotaPorDespesa = True
            End Select
        End While

        ' Drops the trailing '-'; when no field is recognised the function returns without
        ' assigning a result.
        If locTexto <> "" Then
            funMascaraCota = Mid(locTexto, 1, VB6Methods.Len6(locTexto) - 1)
        End If

    End Function
End Module
