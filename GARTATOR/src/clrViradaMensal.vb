' Written for GARTATOR: clrViradaMensal is missing from the first commit while its form
' frmViradaMensal stands. The form and the menu (clrMdiPrincipal: mnuVirada, mnuCopiaOrgao,
' mnuCopiaCentroCusto) give its members and its three jobs:
'  - Virada Mensal: closes the current month of a warehouse. Its balances (Saldo,
'    SaldoLocalFisico) are kept as that month's closing (SaldoMensal, SaldoLocalFisicoMensal, key
'    mesAnoSaldo = month and year as mmyyyy, as the reports read it) and its movement date
'    (DataMovimento) goes to the first day of the next month. Exclui undoes the last closing.
'  - Cópia de Órgãos Requisitantes: copies the year's requesting bodies (Localizacao, by dtAno) to
'    another year; each copy gets the next reduced code, as clrLocalizacao gives them.
'  - Cópia de Centro de Custo: copies the year's cost centres to another year (CENTRO_CUSTO under
'    the year's mask CENTRO_CUSTO_MASCARA.ANO_EXERCICIO, as CM.Comum's clsCentroCusto keeps them);
'    the destination year gets the origin's mask when it has none.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

''' <summary>
''' Drives one form in three modes chosen by TipoFuncao: the monthly closing of a warehouse, or the
''' copy of requesting bodies or cost centres from one year to another. The leave handlers check the
''' fields and enable Grava and Exclui, and those buttons route by mode to GravaViradaMensal,
''' ExcluiViradaMensal or GravaCopia. Each writer asks for confirmation and then runs its statements
''' and an update log in one transaction. On failure it rolls back and rethrows so the button
''' handler shows the error; on success it ends with sbbButtonBar_Limpa. locdtMovimento carries the
''' loaded warehouse's movement date from the leave handler to the closing routines, and Limpa
''' clears it.
''' </summary>
Public Class clrViradaMensal
    Inherits SUControlador

    ''' <summary>
    ''' Selects the mode: ViradaMensal routes to the closing routines, and any other value routes to
    ''' the year copy.
    ''' </summary>
    Public Property TipoFuncao As enuTipoFuncao
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskdtMovimento As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property mskDtAnoOrigem As ISUMask
    Public Property mskDtAnoDestino As ISUMask
    Public Property picCopiaOrgaoAno As ISUPictureBox
    Public Property picViradaMensal As ISUPictureBox

    ''' <summary>
    ''' Set in Form_Load and cleared by the first Form_Paint, so the reset runs once after the form
    ''' is first drawn.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    ''' <summary>Movement date of the loaded warehouse (DataMovimento), or Nothing.</summary>
    Private locdtMovimento As Date?

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub Form_Load()
        Try
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)
            locPrimeiraVez = True
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        If locPrimeiraVez Then
            locPrimeiraVez = False
            sbbButtonBar_Limpa()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state. Both buttons stay disabled until a leave handler
    ''' validates the fields, and focus goes to the first field of the current mode.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            ' With the date cleared, the Grava and Exclui handlers exit until a warehouse is
            ' loaded again.
            locdtMovimento = Nothing
            mskcdAlmoxarifado.Clear()
            mskdtMovimento.Clear()
            mskDtAnoOrigem.Clear()
            mskDtAnoDestino.Clear()
            mskcdAlmoxarifado.Enabled = True
            mskdtMovimento.Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            If TipoFuncao = enuTipoFuncao.ViradaMensal Then
                supVoltaCampo(mskcdAlmoxarifado)
            Else
                supVoltaCampo(mskDtAnoOrigem)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#Region "Virada mensal"

    ''' <summary>
    ''' When an item is picked, a Tab is sent so the field loses focus and mskcdAlmoxarifado_Leave
    ''' loads the warehouse.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>Loads the warehouse and its movement date; Grava closes that month, Exclui undoes the last closing.</summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim rs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            ' The LEFT JOIN keeps a warehouse that has no DataMovimento row. That splits two cases
            ' with their own messages: no row at all means an unknown code, and a null date means
            ' no movement date.
            If Not supCreateRecordsetParametros("SELECT A.dsAlmoxarifado, D.dtMovimento FROM ALMOXARIFADO A LEFT JOIN DATAMOVIMENTO D ON D.cdAlmoxarifado = A.cdAlmoxarifado WHERE A.cdAlmoxarifado = @p0",
                                                rs, CInt(Val(mskcdAlmoxarifado.Text))) Then Exit Sub
            If rs.EOF Then
                rs.Close()
                supSMsgBox("Almoxarifado não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            mskcdAlmoxarifado.Description = rs("dsAlmoxarifado").Value
            If IsNull(rs("dtMovimento").Value) Then
                rs.Close()
                supSMsgBox("O almoxarifado não possui data de movimento.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            locdtMovimento = CDate(rs("dtMovimento").Value)
            rs.Close()

            mskdtMovimento.Text = Format(locdtMovimento.Value, "dd/MM/yyyy")
            ' The code is locked so the closing acts on the warehouse whose date was loaded; Limpa
            ' unlocks it.
            mskcdAlmoxarifado.Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(Form, False, False)
            ' Exclui needs a closing for the month before the movement date: with 01/04/2024 it
            ' looks for mesAnoSaldo 32024.
            sbbButtonBar.Buttons("Exclui").Enabled = supPermiteExclusao(Form, False, False) AndAlso ExisteFechamento(MesAno(locdtMovimento.Value.AddMonths(-1)))
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>The movement date is shown, not typed: it comes from DataMovimento.</summary>
    Public Sub mskdtMovimento_Enter()
        If locdtMovimento.HasValue Then mskdtMovimento.Text = Format(locdtMovimento.Value, "dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Rewrites the field on exit, so any typed text is replaced by the loaded date.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()
        If locdtMovimento.HasValue Then mskdtMovimento.Text = Format(locdtMovimento.Value, "dd/MM/yyyy")
    End Sub

    ''' <summary>mmyyyy without leading zero, as SaldoMensal.mesAnoSaldo is kept (March 2024 = 32024).</summary>
    Private Shared Function MesAno(parData As Date) As Integer
        ' November 2024 gives 11 * 10000 + 2024 = 112024; with a four-digit year, each month and
        ' year pair gets its own value.
        Return parData.Month * 10000 + parData.Year
    End Function

    ''' <summary>
    ''' Counts the loaded warehouse's closings for one month. A failed query returns False, which
    ''' leaves Exclui disabled.
    ''' </summary>
    Private Function ExisteFechamento(parMesAno As Integer) As Boolean
        Dim rs As DAORecordset = Nothing
        If Not supCreateRecordsetParametros("SELECT COUNT(*) AS nr FROM SaldoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = @p1", rs, CInt(Val(mskcdAlmoxarifado.Text)), parMesAno) Then Return False
        ExisteFechamento = CInt(rs("nr").Value) > 0
        rs.Close()
    End Function

    ''' <summary>
    ''' The month comes from locdtMovimento cut to its first day: 15/03/2024 gives dtAtual
    ''' 01/03/2024, closing key 32024 and new movement date 01/04/2024.
    ''' </summary>
    Private Sub GravaViradaMensal()
        Dim cdAlmoxarifado As Integer = CInt(Val(mskcdAlmoxarifado.Text))
        Dim dtAtual As Date = New Date(locdtMovimento.Value.Year, locdtMovimento.Value.Month, 1)
        Dim dtProxima As Date = dtAtual.AddMonths(1)

        If supFMsgBox("Confirma a virada mensal do almoxarifado " & cdAlmoxarifado & " de " & Format(dtAtual, "MM/yyyy") & " para " & Format(dtProxima, "MM/yyyy") & "?", vbQuestion + vbYesNo, 0) <> vbYes Then Exit Sub

        supBeginTrans()
        Try
            ' Removing that month's rows first lets a repeated closing of the same month replace
            ' its snapshot rather than add a second one.
            supExecutaParametros("DELETE FROM SaldoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = @p1", cdAlmoxarifado, MesAno(dtAtual))
            supExecutaParametros("INSERT INTO SaldoMensal (cdAlmoxarifado, cdMaterial, mesAnoSaldo, sldQuantidade, sldValor, vlCustoMedio)" &
                                 " SELECT cdAlmoxarifado, cdMaterial, @p1, sldQuantidade, sldValor, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = @p0", cdAlmoxarifado, MesAno(dtAtual))
            supExecutaParametros("DELETE FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = @p1", cdAlmoxarifado, MesAno(dtAtual))
            supExecutaParametros("INSERT INTO SaldoLocalFisicoMensal (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, mesAnoSaldo, sldQuantidade, sldValor)" &
                                 " SELECT cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, @p1, sldQuantidade, sldValor FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0", cdAlmoxarifado, MesAno(dtAtual))
            ' The date moves only after both snapshots are written, and all of these statements
            ' and the log commit or roll back together.
            supExecutaParametros("UPDATE DataMovimento SET dtMovimento = @p1 WHERE cdAlmoxarifado = @p0", cdAlmoxarifado, dtProxima)
            ' A failed log raises an exception, so the catch below rolls back the closing as well.
            If Not supLogAtualizacao(sbbButtonBar.Menu, "Virada Mensal - cdAlmoxarifado = " & cdAlmoxarifado & " - " & Format(dtAtual, "MM/yyyy")) Then Throw New ApplicationException(Err.Description)
            supCommitTrans()
        Catch
            ' Rethrowing hands the error to sbbButtonBar_Grava, which shows it; the success
            ' message and the reset below are skipped.
            If glbInTransacao Then supRollback()
            Throw
        End Try
        supSMsgBox("Virada mensal concluída. Data de movimento do almoxarifado: " & Format(dtProxima, "dd/MM/yyyy") & ".", vbInformation)
        sbbButtonBar_Limpa()
    End Sub

    ''' <summary>Undoes the last closing: back to the previous month, whose closing is removed. Refused while the current month has movements.</summary>
    Private Sub ExcluiViradaMensal()
        ' With movement date 01/04/2024, dtAnterior is 01/03/2024, so the 32024 snapshots are
        ' removed and the date goes back to 01/03/2024.
        Dim cdAlmoxarifado As Integer = CInt(Val(mskcdAlmoxarifado.Text))
        Dim dtAtual As Date = New Date(locdtMovimento.Value.Year, locdtMovimento.Value.Month, 1)
        Dim dtAnterior As Date = dtAtual.AddMonths(-1)
        Dim rs As DAORecordset = Nothing

        ' Any movement dated on or after the first of the current month blocks the undo. This
        ' check runs before the confirmation and outside the transaction.
        If Not supCreateRecordsetParametros("SELECT COUNT(*) AS nr FROM Movimento WHERE cdAlmoxarifado = @p0 AND dtMovimento >= @p1", rs, cdAlmoxarifado, dtAtual) Then Exit Sub
        Dim nrMovimentos As Integer = CInt(rs("nr").Value)
        rs.Close()
        If nrMovimentos > 0 Then
            supSMsgBox("Não é possível desfazer a virada mensal: há movimentos do almoxarifado a partir de " & Format(dtAtual, "dd/MM/yyyy") & ".", vbExclamation)
            Exit Sub
        End If

        If supFMsgBox("Confirma desfazer a virada mensal do almoxarifado " & cdAlmoxarifado & ", voltando para " & Format(dtAnterior, "MM/yyyy") & "?", vbQuestion + vbYesNo, 0) <> vbYes Then Exit Sub

        supBeginTrans()
        Try
            supExecutaParametros("DELETE FROM SaldoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = @p1", cdAlmoxarifado, MesAno(dtAnterior))
            supExecutaParametros("DELETE FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = @p1", cdAlmoxarifado, MesAno(dtAnterior))
            ' Only the month's snapshots and the date change; Saldo and SaldoLocalFisico are left
            ' as they are.
            supExecutaParametros("UPDATE DataMovimento SET dtMovimento = @p1 WHERE cdAlmoxarifado = @p0", cdAlmoxarifado, dtAnterior)
            If Not supLogAtualizacao(sbbButtonBar.Menu, "Exc Virada Mensal - cdAlmoxarifado = " & cdAlmoxarifado & " - " & Format(dtAnterior, "MM/yyyy")) Then Throw New ApplicationException(Err.Description)
            supCommitTrans()
        Catch
            If glbInTransacao Then supRollback()
            Throw
        End Try
        supSMsgBox("Virada mensal desfeita. Data de movimento do almoxarifado: " & Format(dtAnterior, "dd/MM/yyyy") & ".", vbInformation)
        sbbButtonBar_Limpa()
    End Sub

#End Region

#Region "Cópia de órgãos requisitantes e de centros de custo"

    Public Sub mskDtAnoOrigem_Leave()
        Try
            If Not supValidaCampo(mskDtAnoOrigem) Then Exit Sub
            If Not supCampoPreenchido(mskDtAnoOrigem) Then Exit Sub
            ' Checks the origin year at once, so the user is sent back to it when the current
            ' mode's table has nothing for that year.
            If ContaDoAno(CInt(Val(mskDtAnoOrigem.Text))) = 0 Then
                supSMsgBox("Não há " & NomeItens() & " cadastrados no ano " & mskDtAnoOrigem.Text & ".", vbExclamation)
                supVoltaCampo(mskDtAnoOrigem)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskDtAnoDestino_Leave()
        Try
            If Not supValidaCampo(mskDtAnoDestino) Then Exit Sub
            If Not supCampoPreenchido(mskDtAnoDestino) Then Exit Sub
            ' Compared with Val, so the years are compared as numbers. Grava is enabled only after
            ' this check passes.
            If Val(mskDtAnoDestino.Text) = Val(mskDtAnoOrigem.Text) Then
                supSMsgBox("O ano de destino deve ser diferente do ano de origem.", vbExclamation)
                supVoltaCampo(mskDtAnoDestino)
                Exit Sub
            End If
            sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(Form, False, False)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function NomeItens() As String
        Return If(TipoFuncao = enuTipoFuncao.CopiaCentroCusto, "centros de custo", "órgãos requisitantes")
    End Function

    ''' <summary>
    ''' Counts cost centres through their year's mask, or requesting bodies by dtAno. A failed query
    ''' counts as 0.
    ''' </summary>
    Private Function ContaDoAno(parAno As Integer) As Integer
        Dim rs As DAORecordset = Nothing
        Dim sql As String = If(TipoFuncao = enuTipoFuncao.CopiaCentroCusto,
                               "SELECT COUNT(*) AS nr FROM CENTRO_CUSTO C INNER JOIN CENTRO_CUSTO_MASCARA M ON M.ID = C.FK_CENTRO_CUSTO_MASCARA WHERE M.ANO_EXERCICIO = @p0",
                               "SELECT COUNT(*) AS nr FROM Localizacao WHERE dtAno = @p0")
        If Not supCreateRecordsetParametros(sql, rs, parAno) Then Return 0
        ContaDoAno = CInt(rs("nr").Value)
        rs.Close()
    End Function

    ''' <summary>Copies the origin year's items that the destination year does not have yet (same code).</summary>
    Private Sub GravaCopia()
        Dim anoOrigem As Integer = CInt(Val(mskDtAnoOrigem.Text))
        Dim anoDestino As Integer = CInt(Val(mskDtAnoDestino.Text))
        Dim nrCopiados As Integer

        ' Counted again because the origin field can change after its Leave check ran.
        If ContaDoAno(anoOrigem) = 0 Then
            supSMsgBox("Não há " & NomeItens() & " cadastrados no ano " & anoOrigem & ".", vbExclamation)
            Exit Sub
        End If
        If supFMsgBox("Confirma a cópia dos " & NomeItens() & " de " & anoOrigem & " para " & anoDestino & "?", vbQuestion + vbYesNo, 0) <> vbYes Then Exit Sub

        supBeginTrans()
        Try
            If TipoFuncao = enuTipoFuncao.CopiaCentroCusto Then
                ' The mask row is added only when the destination year has none. An existing
                ' destination mask is kept, and the centre insert below finds a mask to join.
                supExecutaParametros("INSERT INTO CENTRO_CUSTO_MASCARA (ANO_EXERCICIO, MASCARA)" &
                                     " SELECT @p1, MASCARA FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0" &
                                     " AND NOT EXISTS (SELECT 1 FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p1)", anoOrigem, anoDestino)
                ' Each origin centre is paired with the destination year's mask MD. It is skipped
                ' when a centre with the same CODIGO already sits under MD, so a second run of the
                ' same copy adds nothing.
                nrCopiados = supExecutaParametros("INSERT INTO CENTRO_CUSTO (FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL)" &
                                                  " SELECT MD.ID, O.CODIGO, O.DESCRICAO, O.NOME_RESPONSAVEL" &
                                                  " FROM CENTRO_CUSTO O INNER JOIN CENTRO_CUSTO_MASCARA MO ON MO.ID = O.FK_CENTRO_CUSTO_MASCARA," &
                                                  " CENTRO_CUSTO_MASCARA MD" &
                                                  " WHERE MO.ANO_EXERCICIO = @p0 AND MD.ANO_EXERCICIO = @p1" &
                                                  " AND NOT EXISTS (SELECT 1 FROM CENTRO_CUSTO D WHERE D.FK_CENTRO_CUSTO_MASCARA = MD.ID AND D.CODIGO = O.CODIGO)",
                                                  anoOrigem, anoDestino)
            Else
                ' New reduced codes continue from the table-wide maximum, in cdLocalizacao order:
                ' with a maximum of 120 and three bodies to copy, they get 121, 122 and 123.
                ' Bodies the destination year already has are skipped.
                nrCopiados = supExecutaParametros("INSERT INTO Localizacao (cdLocalizacao, cdLocalReduzido, inNatureza, nrNivel, dsLocalizacao, dsResponsavel, sgLocalizacao, dtAno)" &
                                                  " SELECT O.cdLocalizacao, (SELECT MAX(M.cdLocalReduzido) FROM Localizacao M) + ROW_NUMBER() OVER (ORDER BY O.cdLocalizacao)," &
                                                  " O.inNatureza, O.nrNivel, O.dsLocalizacao, O.dsResponsavel, O.sgLocalizacao, @p1 FROM Localizacao O" &
                                                  " WHERE O.dtAno = @p0 AND NOT EXISTS (SELECT 1 FROM Localizacao D WHERE D.dtAno = @p1 AND D.cdLocalizacao = O.cdLocalizacao)",
                                                  anoOrigem, anoDestino)
            End If
            If Not supLogAtualizacao(sbbButtonBar.Menu, "Cópia de " & NomeItens() & " de " & anoOrigem & " para " & anoDestino) Then Throw New ApplicationException(Err.Description)
            supCommitTrans()
        Catch
            If glbInTransacao Then supRollback()
            Throw
        End Try
        ' nrCopiados holds the value returned by the insert and is reported as the number of items
        ' copied.
        supSMsgBox(nrCopiados & " " & NomeItens() & " copiados de " & anoOrigem & " para " & anoDestino & ".", vbInformation)
        sbbButtonBar_Limpa()
    End Sub

#End Region

    ''' <summary>
    ''' The field checks repeat here because the button stays enabled while the fields are edited
    ''' after their leave handlers ran.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Try
            If Not supPermiteGravacao(Form, False, True) Then Exit Sub
            If TipoFuncao = enuTipoFuncao.ViradaMensal Then
                ' Without a loaded date there is no month to close, so nothing happens.
                If Not supCampoPreenchido(mskcdAlmoxarifado) OrElse Not locdtMovimento.HasValue Then Exit Sub
                GravaViradaMensal()
            Else
                If Not supCampoPreenchido(mskDtAnoOrigem) Then Exit Sub
                If Not supCampoPreenchido(mskDtAnoDestino) Then Exit Sub
                GravaCopia()
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Exclui()
        Try
            ' Exclui does nothing in the copy modes, or before a warehouse has been loaded.
            If TipoFuncao <> enuTipoFuncao.ViradaMensal OrElse Not locdtMovimento.HasValue Then Exit Sub
            If Not supPermiteExclusao(Form, False, True) Then Exit Sub
            ExcluiViradaMensal()
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
