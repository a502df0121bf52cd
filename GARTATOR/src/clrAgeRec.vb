' Lets the user schedule, view and delete a SQL Server Agent job named Job_Recalculo followed by
' the current database name. The job walks every warehouse/material pair in MOVIMENTO and runs
' SP_RECALCULO for each one. sbbButtonBar_Limpa resets the controls and reloads the job's
' schedule, job_id and run history from msdb. Form_Load and each Timer1 tick call it, and so do
' Grava and Exclui after they succeed. sbbButtonBar_Grava checks the form, then sends one T-SQL
' batch that, inside a transaction, rebuilds the job, its step, its daily or weekly schedule and
' its target server. funVerificaExecucaoJob uses the job_id that Limpa keeps to refuse a save
' while the job is running.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.Support
Imports VBLibrary.VB6
Imports VisualBasic6_Support
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Public Class clrAgeRec

    Inherits SULibrary.SUControlador

    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property txtHistorico As SUControls.ISUTextBox
    Public Property optDiario As SUControls.ISUOptionButton
    Public Property fraDia As SUControls.ISUFrame
    Public Property chkDomingo As SUControls.ISUCheckBox
    Public Property chkSegunda As SUControls.ISUCheckBox
    Public Property chkTerca As SUControls.ISUCheckBox
    Public Property chkQuarta As SUControls.ISUCheckBox
    Public Property chkQuinta As SUControls.ISUCheckBox
    Public Property chkSexta As SUControls.ISUCheckBox
    Public Property chkSabado As SUControls.ISUCheckBox
    Public Property optEspecifico As SUControls.ISUOptionButton
    Public Property mskHora As SUControls.ISUMask
    Public Property Timer1 As SUControls.SUTimer


    ''' <summary>
    ''' Each day constant is a distinct power of two, so any set of days sums to a unique value from
    ''' 0 to 127. That sum is the bitmask that SQL Server Agent expects in freq_interval for weekly
    ''' schedules, with Sunday = 1 through Saturday = 64.
    ''' </summary>
    Const DOMINGO As Short = 1
    Const SEGUNDA As Short = 2
    Const TERCA As Short = 4
    Const QUARTA As Short = 8
    Const QUINTA As Short = 16
    Const SEXTA As Short = 32
    Const SABADO As Short = 64
    ''' <summary>
    ''' Holds the job_id of the scheduled job as read by sbbButtonBar_Limpa. funVerificaExecucaoJob
    ''' can only match a running job after Limpa has filled this.
    ''' </summary>
    Dim locJob_id As String = ""

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The database name is placed inside N'...' literals in every msdb statement, so each single
    ''' quote is doubled. For example, a name ab'c becomes ab''c and the literal still closes where
    ''' intended.
    ''' </summary>
    Private Function funRetornaNomeBancoSQL() As String
        Return Replace(funRetornaNomeBanco(glbDataBaseODBC.Connect), "'", "''")
    End Function

    ''' <summary>
    ''' Returns True and locks the form (Grava disabled, a status text) when the job is running now.
    ''' Returns False when it is not, and also when the query throws.
    ''' </summary>
    Function funVerificaExecucaoJob() As Boolean
        Try
            Dim rcsAgente As DAORecordset
            funVerificaExecucaoJob = False
            ' With @execution_status = 1, sp_help_job returns only jobs that are running now. Each
            ' row returned is compared with locJob_id.
            glbSQL = "MSDB.DBO.sp_help_job @execution_status = 1"
            rcsAgente = glbDataBaseODBC.OpenRecordset(glbSQL, DAOEnums.RecordsetTypeEnum.dbOpenSnapshot, Nothing, Nothing)
            Do While Not rcsAgente.EOF
                ' job_id is compared as text, so locJob_id must hold the same string form that
                ' Limpa read from sysjobs.
                If Trim(locJob_id) = rcsAgente("job_id").Value.ToString() Then
                    sbbButtonBar.Buttons("Grava").Enabled = False
                    txtHistorico.Text = "Executando Agendamento..."
                    funVerificaExecucaoJob = True
                    Exit Do
                End If
                rcsAgente.MoveNext()
            Loop

            rcsAgente.Close()
            Return funVerificaExecucaoJob
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A daily schedule ignores weekdays, so every day box is cleared and disabled. This keeps
    ''' locDia at 0 and keeps day checks from blocking a save.
    ''' </summary>
    Sub optDiario_Click()

        Try
            fraDia.Enabled = False

            chkDomingo.Value = vbUnchecked
            chkSegunda.Value = vbUnchecked
            chkTerca.Value = vbUnchecked
            chkQuarta.Value = vbUnchecked
            chkQuinta.Value = vbUnchecked
            chkSexta.Value = vbUnchecked
            chkSabado.Value = vbUnchecked

            chkDomingo.Enabled = False
            chkSegunda.Enabled = False
            chkTerca.Enabled = False
            chkQuarta.Enabled = False
            chkQuinta.Enabled = False
            chkSexta.Enabled = False
            chkSabado.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Only enables the day boxes. Their checked state stays as it was, so the user picks the days.
    ''' </summary>
    Sub optEspecifico_Click()

        Try
            fraDia.Enabled = True
            chkDomingo.Enabled = True
            chkSegunda.Enabled = True
            chkTerca.Enabled = True
            chkQuarta.Enabled = True
            chkQuinta.Enabled = True
            chkSexta.Enabled = True
            chkSabado.Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the job by its derived name, so it needs no job_id. After a success the form reloads
    ''' through Limpa, which leaves Exclui disabled because the job is gone.
    ''' </summary>
    Sub sbbButtonBar_Exclui()

        On Error GoTo sbbButtonBar_ExcluiErr:

        If supConfirmaExclusao() Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            glbSQL = "EXECUTE msdb.dbo.sp_delete_job @job_name = N'Job_Recalculo" & funRetornaNomeBancoSQL() & "' " & Chr(13) + Chr(10)
            ' When the helper reports failure, control goes to the cancel label, which only
            ' restores the cursor and shows no success message.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enum_snapshot_or_forward_only_opt_readonly, glbPlataforma) Then
                GoTo sbbButtonBar_ExcluiCan
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Agendamento excluído com sucesso.", VBMSGBOXStyle.Information)
            sbbButtonBar_Limpa()

        End If

        Exit Sub

sbbButtonBar_ExcluiCan:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

sbbButtonBar_ExcluiErr:
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Runs the checks in order: accounting integration, Agent service, chosen days, a running job,
    ''' filled hour. The first one that fails restores the cursor and exits before any SQL is built.
    ''' </summary>
    Sub sbbButtonBar_Grava()

        Dim locDia As Short
        On Error GoTo sbbButtonBar_GravaErr:

        Dim blnOk As Boolean = False

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' When funNBCaspAtivoSemExercicio returns True, the form is cleared and nothing is
        ' scheduled.
        If funNBCaspAtivoSemExercicio() Then
            supSMsgBox("Atenção! Não é permitida a realização do recálculo de movimento enquanto a integração com a contabilidade estiver Ativa. " & vbCrLf & _
                       vbCrLf & _
                       "Caso seja necessário realizar o recálculo, a integração deverá ser desativada e os ajustes decorrentes do recálculo deverão " & _
                       String.Format("ser realizados manualmente no {0}.", "GARMETIX CP"), VBMSGBOXStyle.Exclamation)
            supLimpaForm(Form)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        If Not supConsultaServico("SQLSERVERAGENT") Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Para que o agendamento do Recálculo de Movimento seja possível é necessário que o Microsoft SQLSERVER AGENT esteja em execução." & Chr(13) & _
                       "Operação Cancelada.", VBMSGBOXStyle.Exclamation)
            Exit Sub
        End If

        ' Any state other than daily needs at least one day. This includes the state right after
        ' Limpa, where neither option is selected, and such a save becomes a weekly schedule.
        If Not optDiario.Value Then
            If chkDomingo.Checked Then
                blnOk = True
            End If
            If chkSegunda.Checked Then
                blnOk = True
            End If
            If chkTerca.Checked Then
                blnOk = True
            End If
            If chkQuarta.Checked Then
                blnOk = True
            End If
            If chkQuinta.Checked Then
                blnOk = True
            End If
            If chkSexta.Checked Then
                blnOk = True
            End If
            If chkSabado.Checked Then
                blnOk = True
            End If
            If Not blnOk Then
                supSMsgBox("Dia não especificado.", VBMSGBOXStyle.Exclamation)
                supVoltaCampo(chkDomingo)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
        End If

        ' The running check's Boolean passes through glbSQL as the text "True" or "False" and is
        ' converted back. glbSQL is reassigned below, so nothing depends on it after this.
        glbSQL = CStr(funVerificaExecucaoJob())
        If CBool(glbSQL) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        If Not supCampoPreenchido(mskHora) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Dim CPAtivo As Boolean = False

        ' Everything from here to EndSave is one batch sent in a single call. Each IF
        ' @@ERROR/@ReturnCode test jumps to QuitWithRollback, so a failed step leaves no
        ' half-built job behind.
        glbSQL = "BEGIN TRANSACTION " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   DECLARE @JobID BINARY(16)  " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   DECLARE @ReturnCode INT    " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   SELECT @ReturnCode = 0     " & Chr(13) & Chr(10)

        ' sp_add_job names this category below, so it is created first if msdb does not have it.
        glbSQL = glbSQL & " IF (SELECT COUNT(*) FROM msdb.dbo.syscategories WHERE name = N'[Uncategorized (Local)]') < 1 " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   EXECUTE msdb.dbo.sp_add_category @name = N'[Uncategorized (Local)]'" & Chr(13) & Chr(10)

        glbSQL = glbSQL & "   SELECT @JobID = job_id     " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   FROM   msdb.dbo.sysjobs    " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   WHERE (name = N'Job_Recalculo" & funRetornaNomeBancoSQL() & "')       " & Chr(13) & Chr(10)
        ' If a job with this name already exists: when it targets any server other than the local
        ' one (server_id <> 0), the batch raises an error and rolls back. Otherwise the job is
        ' deleted, so a save always replaces the previous schedule.
        glbSQL = glbSQL & "   IF (@JobID IS NOT NULL)    " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   BEGIN  " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   IF (EXISTS (SELECT  * " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "               FROM    msdb.dbo.sysjobservers " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "               WHERE   (job_id = @JobID) AND (server_id <> 0))) " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   BEGIN " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "     RAISERROR (N'Unable to import job ''Job_Recalculo" & funRetornaNomeBancoSQL() & "'' since there is already a multi-server job with this name.', 16, 1) " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "     GOTO QuitWithRollback  " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   END " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   ELSE " & Chr(13) & Chr(10)
        glbSQL = glbSQL & "     EXECUTE msdb.dbo.sp_delete_job @job_name = N'Job_Recalculo" & funRetornaNomeBancoSQL() & "' " & Chr(13) & Chr(10)
        ' Clearing @JobID lets sp_add_job create a new id and return it through its OUTPUT
        ' parameter. Every later call uses that id.
        glbSQL = glbSQL & "     SELECT @JobID = NULL" & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   END" & Chr(13) & Chr(10)
        glbSQL = glbSQL & "   BEGIN" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " EXECUTE @ReturnCode = msdb.dbo.sp_add_job @job_id = @JobID OUTPUT " & _
            ", @job_name = N'Job_Recalculo" & funRetornaNomeBancoSQL() & _
            "', @owner_login_name = N'sa', @description = N'No description available.'" & _
            ", @category_name = N'[Uncategorized (Local)]', @enabled = 1" & _
            ", @notify_level_email = 0, @notify_level_page = 0, @notify_level_netsend = 0" & _
            ", @notify_level_eventlog = 2, @delete_level= 0" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@ERROR <> 0 OR @ReturnCode <> 0) GOTO QuitWithRollback" & Chr(13) & Chr(10)
        ' The step's command is itself a string literal. That is why the quotes inside it, such as
        ' around the fallback date, appear doubled in this text.
        glbSQL = glbSQL & " EXECUTE @ReturnCode = msdb.dbo.sp_add_jobstep @job_id = @JobID, @step_id = 1, @step_name = N'Step_Recalculo" & funRetornaNomeBancoSQL() & "', @command = N'" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " DECLARE @CDMATERIAL      AS INT" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " DECLARE @CDALMOXARIFADO  AS INT" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " DECLARE @DTMOVIMENTO     AS DATETIME" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " SET NOCOUNT ON" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " DECLARE Cursor_P CURSOR LOCAL FORWARD_ONLY FOR" & Chr(13) & Chr(10)
        ' Each warehouse/material pair is recalculated from the day after the warehouse's
        ' DTBLOQUEIO, or from the fixed fallback date when DTBLOQUEIO is NULL.
        glbSQL = glbSQL & " SELECT MOVIMENTO.CDALMOXARIFADO, MOVIMENTO.CDMATERIAL, ISNULL(DATEADD(DAY, 1,ALMOXARIFADO.DTBLOQUEIO), ''1990-01-01'') AS DTMOVIMENTO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " FROM MOVIMENTO, PRODUTO, CLASSIFICACAO, ALMOXARIFADO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " WHERE MOVIMENTO.CDMATERIAL = PRODUTO.CDMATERIAL" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " AND PRODUTO.CDCLASSEREDUZIDO = CLASSIFICACAO.CDCLASSEREDUZIDO " & Chr(13) & Chr(10)
        glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO = ALMOXARIFADO.CDALMOXARIFADO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " GROUP BY MOVIMENTO.CDALMOXARIFADO, MOVIMENTO.CDMATERIAL, ALMOXARIFADO.DTBLOQUEIO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " ORDER BY MOVIMENTO.CDALMOXARIFADO, MOVIMENTO.CDMATERIAL"
        glbSQL = glbSQL & " OPEN Cursor_P" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " FETCH NEXT" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " From Cursor_P" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " INTO @CDALMOXARIFADO, @CDMATERIAL, @DTMOVIMENTO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " WHILE @@FETCH_STATUS = 0" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " BEGIN" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " EXECUTE SP_RECALCULO @parcdAlmoxarifado = @CDALMOXARIFADO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " , @parcdMaterial = @CDMATERIAL" & Chr(13) & Chr(10)
        glbSQL = glbSQL & "    , @pardtMovimento = @DTMOVIMENTO  " & Chr(13) & Chr(10)
        ' The current value of glbinRequisicaoPendente is written into the command as literal text
        ' when the job is saved. Later changes to it reach the job only when it is saved again.
        glbSQL = glbSQL & "    , @glbinRequisicaoPendente = " & glbinRequisicaoPendente & Chr(13) & Chr(10)
        glbSQL = glbSQL & "    , @parRecalculaLote = -1 " & Chr(13) & Chr(10)
        ' In VB, CInt(True) is -1 and CInt(False) is 0, so the step passes @parIntegradoCP as -1
        ' or 0.
        If CPAtivo Then
            glbSQL = glbSQL & ", @parIntegradoCP = " & CInt(True)
        Else
            glbSQL = glbSQL & ", @parIntegradoCP = " & CInt(False)
        End If
        glbSQL = glbSQL & " FETCH NEXT" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " From Cursor_P" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " INTO @CDALMOXARIFADO, @CDMATERIAL, @DTMOVIMENTO" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " End" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " Close Cursor_P" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " DEALLOCATE Cursor_P" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " SET NOCOUNT OFF" & Chr(13) & Chr(10)
        ' The step runs in the current database, as T-SQL. On success it ends the job as succeeded
        ' (on_success_action 1), and on failure it ends it as failed (on_fail_action 2).
        glbSQL = glbSQL & " ', @database_name = N'" & funRetornaNomeBancoSQL() & "', @server = N'', @database_user_name = N''" & _
                                ", @subsystem = N'TSQL', @cmdexec_success_code = 0, @flags = 0, @retry_attempts = 0, @retry_interval = 1" & _
                                ", @output_file_name = N'', @on_success_step_id = 0, @on_success_action = 1, @on_fail_step_id = 0" & _
                                ", @on_fail_action = 2" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@ERROR <> 0 OR @ReturnCode <> 0) GOTO QuitWithRollback" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " EXECUTE @ReturnCode = msdb.dbo.sp_update_job @job_id = @JobID, @start_step_id = 1" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " " & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@ERROR <> 0 OR @ReturnCode <> 0) GOTO QuitWithRollback" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " " & Chr(13) & Chr(10)

        ' The checked day boxes are summed into the weekly bitmask. For example, Monday, Wednesday
        ' and Friday give 2 + 8 + 32 = 42. locDia is only used by the weekly schedule.
        If chkDomingo.Value Then
            locDia = locDia + DOMINGO
        End If
        If chkSegunda.Value Then
            locDia = locDia + SEGUNDA
        End If
        If chkTerca.Value Then
            locDia = locDia + TERCA
        End If
        If chkQuarta.Value Then
            locDia = locDia + QUARTA
        End If
        If chkQuinta.Value Then
            locDia = locDia + QUINTA
        End If
        If chkSexta.Value Then
            locDia = locDia + SEXTA
        End If
        If chkSabado.Value Then
            locDia = locDia + SABADO
        End If
        ' Daily uses freq_type 4 with freq_interval 1, which means every day. Otherwise freq_type
        ' 8 (weekly) takes locDia as the day mask, with recurrence factor 1, which means every
        ' week. Both use end date 99991231, so the schedule never expires. The hour is sent as an
        ' hhmmss integer, so 08:30 becomes 083000, which is read as 83000.
        If optDiario.Value Then
            glbSQL = glbSQL & "EXECUTE @ReturnCode = msdb.dbo.sp_add_jobschedule @job_id = @JobID, @name = N'Schedule_Recalculo" & funRetornaNomeBancoSQL() & "'" & _
                                 ", @enabled = 1, @freq_type = 4, @active_start_date = 20050225, @active_start_time = " & VB6Methods.Format6(mskHora.FormattedText, "hhmmss", 0, 0) & _
                                 ", @freq_interval = 1, @freq_subday_type = 1, @freq_subday_interval = 0, @freq_relative_interval = 0" & _
                                 ", @freq_recurrence_factor = 0, @active_end_date = 99991231, @active_end_time = 235959" & Chr(13) & Chr(10)
        Else
            glbSQL = glbSQL & "EXECUTE @ReturnCode = msdb.dbo.sp_add_jobschedule @job_id = @JobID, @name = N'Schedule_Recalculo" & funRetornaNomeBancoSQL() & "'" & _
                                 ", @enabled = 1, @freq_type = 8, @active_start_date = 20050225, @active_start_time = " & VB6Methods.Format6(mskHora.FormattedText, "hhmmss", 0, 0) & _
                                 ", @freq_interval = " & locDia & ", @freq_subday_type = 1, @freq_subday_interval = 0, @freq_relative_interval = 0" & _
                                 ", @freq_recurrence_factor = 1, @active_end_date = 99991231, @active_end_time = 235959" & Chr(13) & Chr(10)
        End If
        glbSQL = glbSQL & " " & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@ERROR <> 0 OR @ReturnCode <> 0) GOTO QuitWithRollback" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " " & Chr(13) & Chr(10)
        ' Without a target server the Agent does not run the job, so the job is bound to the local
        ' server.
        glbSQL = glbSQL & " EXECUTE @ReturnCode = msdb.dbo.sp_add_jobserver @job_id = @JobID, @server_name = N'(local)'" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@ERROR <> 0 OR @ReturnCode <> 0) GOTO QuitWithRollback" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " End" & Chr(13) & Chr(10)

        glbSQL = glbSQL & " COMMIT TRANSACTION" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " GoTo EndSave" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " QuitWithRollback:" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " IF (@@TRANCOUNT > 0) ROLLBACK TRANSACTION" & Chr(13) & Chr(10)
        glbSQL = glbSQL & " EndSave:" & Chr(13) & Chr(10)

        ' After a successful save Limpa reloads the form from msdb. The user then sees the
        ' schedule as stored, not as typed.
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.enum_snapshot_or_forward_only_opt_readonly, glbPlataforma) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        supSMsgBox("Agendamento realizado com sucesso.", VBMSGBOXStyle.Information)
        sbbButtonBar_Limpa()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

sbbButtonBar_GravaErr:
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Rebuilds the whole form from msdb. It clears all controls, reads the job's first schedule
    ''' row, lists its history, then decodes the day mask. Exclui is enabled only when a schedule
    ''' row for the job exists.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Dim rcsAgente As DAORecordset
        Dim Dia As Short
        Dim rscServidor As DAORecordset

        On Error GoTo sbbButtonBar_LimpaErr:

        chkDomingo.Value = vbUnchecked
        chkSegunda.Value = vbUnchecked
        chkTerca.Value = vbUnchecked
        chkQuarta.Value = vbUnchecked
        chkQuinta.Value = vbUnchecked
        chkSexta.Value = vbUnchecked
        chkSabado.Value = vbUnchecked

        ' Both options end up unselected unless a schedule is found below. In that state Grava
        ' treats the save as weekly.
        optDiario.Value = False
        optEspecifico.Value = False

        txtHistorico.Text = ""

        mskHora.Clear()

        sbbButtonBar.Buttons("Exclui").Enabled = False
        sbbButtonBar.Buttons("Grava").Enabled = True

        ' Servers whose @@VERSION contains "8.00." keep the schedule columns in sysjobschedules.
        ' Others keep them in sysSchedules, which is joined through schedule_id.
        If Not supCreateRecordset("SELECT @@VERSION AS VERSAO", 512, glbDatabase, glbDataBaseODBC, TipoRecordset.enum_snapshot_or_forward_only, glbPlataforma, rscServidor) Then
            GoTo sbbButtonBar_LimpaErr
        End If

        If InStr(CStr(rscServidor("VERSAO").Value), "8.00.") > 0 Then
            glbSQL = "select msdb.dbo.sysjobs.job_id, msdb.dbo.sysjobschedules.freq_interval, msdb.dbo.sysjobschedules.active_start_time, "
            glbSQL = glbSQL & " msdb.dbo.sysjobschedules.freq_type"
            glbSQL = glbSQL & " From msdb.dbo.sysjobs, msdb.dbo.sysjobschedules"
            glbSQL = glbSQL & " Where msdb.dbo.sysjobs.job_id = msdb.dbo.sysjobschedules.job_id"
            glbSQL = glbSQL & " and msdb.dbo.sysjobs.name = 'Job_Recalculo" & funRetornaNomeBancoSQL() & "'"
        Else
            glbSQL = "select msdb.dbo.sysjobs.job_id, msdb.dbo.sysSchedules.freq_interval, msdb.dbo.sysSchedules.active_start_time, "
            glbSQL = glbSQL & " msdb.dbo.sysSchedules.freq_type"
            glbSQL = glbSQL & " From msdb.dbo.sysjobs, msdb.dbo.sysjobschedules, msdb.dbo.sysSchedules"
            glbSQL = glbSQL & " Where msdb.dbo.sysjobs.job_id = msdb.dbo.sysjobschedules.job_id"
            glbSQL = glbSQL & " AND msdb.dbo.sysjobschedules.schedule_id = msdb.dbo.sysSchedules.schedule_id"
            glbSQL = glbSQL & " and msdb.dbo.sysjobs.name = 'Job_Recalculo" & funRetornaNomeBancoSQL() & "'"
        End If
        rscServidor.Close()

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enum_snapshot_or_forward_only, glbPlataforma, rcsAgente) Then
            GoTo sbbButtonBar_LimpaErr
        End If

        If Not rcsAgente.EOF Then
            ' active_start_time is an hhmmss integer without leading zeros. For example, 83000 is
            ' padded to 083000 and cut to 0830 for the hour mask.
            mskHora.Text = Left(rcsAgente("active_start_time").Value.ToString().PadLeft(6, "0"c), 4)
            sbbButtonBar.Buttons("Exclui").Enabled = True
            Dia = CShort(rcsAgente("freq_interval").Value)
            locJob_id = rcsAgente("job_id").Value.ToString()
            ' freq_type 4 is the daily type written by Grava. Any other type is shown as specific
            ' days, and the saved bitmask in Dia is decoded below.
            If rcsAgente("freq_type").Value = 4 Then
                optDiario.Value = True
                chkDomingo.Enabled = False
                chkSegunda.Enabled = False
                chkTerca.Enabled = False
                chkQuarta.Enabled = False
                chkQuinta.Enabled = False
                chkSexta.Enabled = False
                chkSabado.Enabled = False
            Else
                optEspecifico.Value = True
            End If
        End If
        rcsAgente.Close()

        glbSQL = "select msdb.dbo.sysjobhistory.run_date, msdb.dbo.sysjobhistory.run_time,"
        glbSQL = glbSQL & " msdb.dbo.sysjobhistory.message"
        glbSQL = glbSQL & " From msdb.dbo.sysjobs, msdb.dbo.sysjobhistory"
        glbSQL = glbSQL & " Where msdb.dbo.sysjobs.job_id = msdb.dbo.sysjobhistory.job_id"
        glbSQL = glbSQL & " and msdb.dbo.sysjobs.name = 'Job_Recalculo" & funRetornaNomeBancoSQL() & "'"
        glbSQL = glbSQL & " order by msdb.dbo.sysjobhistory.run_date desc"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.enum_snapshot_or_forward_only, glbPlataforma, rcsAgente) Then
            GoTo sbbButtonBar_LimpaErr
        End If

        ' Appends one line per history row, newest run_date first, as run_date - hhmm - message.
        ' run_time is padded and cut the same way as the start time.
        Do While Not rcsAgente.EOF
            txtHistorico.Text += rcsAgente("run_date").Value & " - " & Left(CStr(rcsAgente("run_time").Value).PadLeft(6, "0"c), 4) & " - " & rcsAgente("message").Value & Chr(13) & Chr(10)
            rcsAgente.MoveNext()
        Loop

        rcsAgente.Close()

        ' Decodes the bitmask by testing the largest bit first and subtracting it. For example,
        ' 42: not ≥64; ≥32 checks Friday and leaves 10; not ≥16; ≥8 checks Wednesday and leaves 2;
        ' not ≥4; ≥2 checks Monday and leaves 0.
        If optEspecifico.Value Then
            fraDia.Enabled = True
            If Dia >= SABADO Then
                chkSabado.Value = vbChecked
                Dia = Dia - SABADO
            End If
            If Dia >= SEXTA Then
                chkSexta.Value = vbChecked
                Dia = Dia - SEXTA
            End If
            If Dia >= QUINTA Then
                chkQuinta.Value = vbChecked
                Dia = Dia - QUINTA
            End If
            If Dia >= QUARTA Then
                chkQuarta.Value = vbChecked
                Dia = Dia - QUARTA
            End If
            If Dia >= TERCA Then
                chkTerca.Value = vbChecked
                Dia = Dia - TERCA
            End If
            If Dia >= SEGUNDA Then
                chkSegunda.Value = vbChecked
                Dia = Dia - SEGUNDA
            End If
            If Dia >= DOMINGO Then
                chkDomingo.Value = vbChecked
                Dia = Dia - DOMINGO
            End If
        End If

        ' Called for its side effects only. If the job is running, it disables Grava and replaces
        ' the history text just loaded with the running message.
        If glbPlataforma = TipoPlataforma.enum_SuAdvanced Then
            glbSQL = funVerificaExecucaoJob()
        End If
        Exit Sub

sbbButtonBar_LimpaErr:
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
    End Sub
    ''' <summary>
    ''' Limpa must run after the form is initialized, because it writes to the bound controls.
    ''' </summary>
    Public Sub Form_Load()
        Try
            subInicializaForm(Form)

            sbbButtonBar_Limpa()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Each tick reruns Limpa, which reloads status and history. This also discards any unsaved
    ''' edits on the form.
    ''' </summary>
    Public Sub Timer1_Timer()
        Try
            sbbButtonBar_Limpa()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBMSGBOXStyle.Critical)
        End Try
    End Sub
End Class
