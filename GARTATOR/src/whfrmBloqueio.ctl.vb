' Lets the user block or unblock a warehouse up to the end of a chosen month. When focus leaves
' the warehouse code field, its Leave handler loads the current block date and latest reason.
' Grava then writes the new date to Almoxarifado and a history row to MovimentoBloqueio inside one
' transaction. Leave stores the loaded date in locDtBloqueioAnterior for Grava to compare against,
' and a successful load is what enables the Grava button and locks the code field. Blocking first
' runs a movement recalculation through subOtimizado, before the transaction opens, and Limpa and
' the first Paint reset the fields and that stored date.
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary

Public Class clrBloqueio
    Inherits SUControlador

    Public Property mskcdAlmoxarifado As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property txtdsMotivo As ISUMask
    Public Property optBloqueio As ISUOptionButton
    Public Property mskdtBloqueio As ISUMask
    Public Property optDesbloqueio As ISUOptionButton

    ''' <summary>
    ''' Set True in Form_Load and consumed by the first Form_Paint, so the form is cleared once
    ''' after it is first shown; as a Short, True is held as -1.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Block date text as loaded by the code field's Leave handler, empty when the warehouse is not
    ''' blocked; Grava refuses to save while the date field still equals it.
    ''' </summary>
    Dim locDtBloqueioAnterior As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(62, "", False)
            ' A non-empty glbItemSelect means the user picked an item; tabbing out fires the Leave
            ' handler, which loads that warehouse.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Grava()
        Dim locDataBloqueio As String = ""
        Dim locTransacao As Boolean = False
        On Error GoTo ErrorHandler

        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub

        If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
        ' The reason is required for unblocking too, and optDesbloqueio_Click clears it, so a new
        ' reason has to be typed.
        If Not supCampoPreenchido(txtdsMotivo) Then Exit Sub

        If optBloqueio.Value = True Then
            If Not supCampoPreenchido(mskdtBloqueio) Then Exit Sub
        End If

        ' Unblocking a warehouse that is already unblocked also stops here, since the loaded date
        ' and the cleared field are both empty.
        If locDtBloqueioAnterior = mskdtBloqueio.Text Then
            supSMsgBox("Não houve alteração na data de bloqueio.", vbExclamation)
            Exit Sub
        End If

        ' An empty field yields the bare SQL NULL, which is placed unquoted in both the UPDATE and
        ' the INSERT.
        If String.IsNullOrEmpty(mskdtBloqueio.Text) Then
            locDataBloqueio = "NULL"
        Else
            ' Stores the last day of the typed month: "03/2024" becomes 01/03/2024, plus one month
            ' gives 01/04/2024, minus one day gives 31/03/2024, written as the literal
            ' #03/31/2024#.
            locDataBloqueio = "#" & VB6Methods.Format6(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, "01" & "/" & mskdtBloqueio.FormattedText)), "MM/DD/YYYY", 0, 0) & "#"
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Dim locSQL As String

        ' Runs only when blocking, and outside the transaction opened below; it gets the same
        ' end-of-month date with the # delimiters removed, reformatted as yyyy-mm-dd.
        If optBloqueio.Checked = True Then
            Using frmAguarde As New frmASGenericProgress("Excutando Recálculo de Movimento do almoxarifado " & mskcdAlmoxarifado.Description, True, False)
                frmAguarde.Status("Por favor, aguarde...")

                Call subOtimizado(mskcdAlmoxarifado.Text,
                                  0,
                                  VB6Methods.Format6(Replace(locDataBloqueio, "#", ""), "yyyy-mm-dd", 0, 0),
                                  "",
                                  0,
                                  False,
                                  -1)

                frmAguarde.EsconderProgress()
            End Using
        End If

        supBeginTrans()
        ' Tells the error handler whether a rollback is due; it is reset once the commit or
        ' rollback has happened.
        locTransacao = True

        locSQL = "UPDATE Almoxarifado SET dtBloqueio = " & locDataBloqueio
        locSQL = locSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text

        ' A failed UPDATE rolls back and skips the history insert; the form is still cleared
        ' afterwards.
        If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execute, glbPlataforma) Then
            supRollback()
        Else
            Dim locChMovimento As Integer
            ' Next history key, taken after the transaction has begun.
            locChMovimento = funProximoCodigo("MovimentoBloqueio", "chMovimento")

            locSQL = "INSERT INTO MovimentoBloqueio ("
            locSQL = locSQL & " chMovimento,"
            locSQL = locSQL & " dtMovimento,"
            locSQL = locSQL & " inTipoMovimento,"
            locSQL = locSQL & " cdUsuario,"
            locSQL = locSQL & " cdAlmoxarifado,"
            locSQL = locSQL & " dtBloqueio,"
            locSQL = locSQL & " dsMotivo,"
            locSQL = locSQL & " nrLacamento,"
            locSQL = locSQL & " nrDocumento,"
            locSQL = locSQL & " nrSerie,"
            locSQL = locSQL & " cdOperacao,"
            locSQL = locSQL & " cdMaterial,"
            locSQL = locSQL & " dtMovtoRet,"
            locSQL = locSQL & " qtdeMaterial,"
            locSQL = locSQL & " sldQuantidade)"
            locSQL = locSQL & " VALUES"
            ' Values follow the column list order: today's date, type 1, the current user, and the
            ' reason in double quotes with its own quotes doubled by supDuplicaAspas; the document
            ' fields get zero, a blank or NULL.
            locSQL = locSQL & " (" & locChMovimento
            locSQL = locSQL & " ,#" & VB6Methods.Format6(Now(), "MM/DD/YYYY", 0, 0) & "#"
            locSQL = locSQL & " ,1"
            locSQL = locSQL & " ," & glbCdUsuario
            locSQL = locSQL & " ," & mskcdAlmoxarifado.Text
            locSQL = locSQL & " ," & locDataBloqueio
            locSQL = locSQL & " ,""" & supDuplicaAspas(txtdsMotivo.Text) & """"
            locSQL = locSQL & " ,0"
            locSQL = locSQL & " ,' '"
            locSQL = locSQL & " ,' '"
            locSQL = locSQL & " ,0"
            locSQL = locSQL & " ,0"
            locSQL = locSQL & " ,NULL"
            locSQL = locSQL & " ,0"
            locSQL = locSQL & " ,0)"

            If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execute, glbPlataforma) Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If
        locTransacao = False

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        supLimpaForm(Me.Form)

        Exit Sub

ErrorHandler:
        ' Rolls back only when the transaction was opened and not yet finished.
        If locTransacao Then supRollback()
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Grava stays disabled until a warehouse is loaded again, the code field is unlocked and
    ''' prefilled with the default warehouse unless that is 0, and the stored previous date is
    ''' emptied so no stale comparison survives.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            sbbButtonBar.Buttons.Item("Grava").Enabled = False

            mskcdAlmoxarifado.Enabled = True
            If glbcdAlmoxarifadoPadrao = 0 Then
                mskcdAlmoxarifado.Clear()
            Else
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If
            mskcdAlmoxarifado.Description = ""

            mskdtBloqueio.Clear()
            locDtBloqueioAnterior = ""

            txtdsMotivo.Clear()
            optBloqueio.Value = False
            optDesbloqueio.Value = False

            supVoltaCampo(mskcdAlmoxarifado)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            locPrimeiraVez = True
            subInicializaForm(Me.Form)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        Dim rs As DAORecordset
        Dim rs_MovimentoBloqueio As DAORecordset

        On Error GoTo ErrorHandler

        ' Stops quietly on an invalid or empty code, leaving Grava as it was.
        If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

        If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

        If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
            supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        glbSQL = "SELECT * FROM Almoxarifado WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.BeginEdit, glbPlataforma, rs) Then Exit Sub

        If Not rs.EOF Then
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(rs("cdAlmoxarifado").Value)

            ' A non-null dtBloqueio means the warehouse is blocked: the date is shown as month and
            ' year, and the reason comes from the newest MovimentoBloqueio row, the one with the
            ' highest chMovimento.
            If Not modRotinas.IsNull(rs("dtBloqueio")) Then
                mskdtBloqueio.Text = VB6Methods.Format6(rs("dtBloqueio").Value, "MMYYYY", 0, 0)

                glbSQL = "SELECT dsmotivo FROM MOVIMENTOBLOQUEIO"
                glbSQL = glbSQL & " Where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " ORDER BY CHMOVIMENTO DESC"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.BeginEdit, glbPlataforma, rs_MovimentoBloqueio) Then
                    rs.Close()
                    Exit Sub
                End If

                If Not rs_MovimentoBloqueio.EOF Then
                    txtdsMotivo.Text = rs_MovimentoBloqueio("dsMotivo").Value
                End If

                optBloqueio.Value = True
                rs_MovimentoBloqueio.Close()
            Else
                mskdtBloqueio.Clear()
                optDesbloqueio.Value = True
            End If

            ' Snapshot taken in the same month-year form the field now holds, for Grava's
            ' unchanged-date check.
            locDtBloqueioAnterior = mskdtBloqueio.Text
        Else
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            rs.Close()
            Exit Sub
        End If

        rs.Close()
        rs = Nothing

        'Caso o almoxarifado seja de transferência não deixa usar
        If modPROCURA.funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
            Call supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        ' Only a found, permitted, non-transfer warehouse gets here; locking the code field keeps
        ' the loaded snapshot tied to the warehouse that Grava updates.
        sbbButtonBar.Buttons.Item("Grava").Enabled = True
        mskcdAlmoxarifado.Enabled = False

        Exit Sub

ErrorHandler:
        If Not rs Is Nothing Then rs.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    Public Sub mskdtBloqueio_Leave()
        Try
            Dim locValidaDataRet As String = ""

            If Not supValidaCampo(mskdtBloqueio) Then Exit Sub

            If Trim(mskdtBloqueio.Text) = "" Then Exit Sub

            ' On failure subValidaData has already shown its message and returned focus to the
            ' field.
            If Not subValidaData(mskdtBloqueio, locValidaDataRet) Then

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub optBloqueio_Click()
        On Error GoTo ErrorHandler

        mskdtBloqueio.Enabled = True

        Exit Sub

ErrorHandler:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Disabling and clearing the date makes Grava write NULL; the reason is cleared so a new one
    ''' is entered.
    ''' </summary>
    Public Sub optDesbloqueio_Click()
        On Error GoTo ErrorHandler

        mskdtBloqueio.Enabled = False
        mskdtBloqueio.Clear()

        txtdsMotivo.Clear()

        Exit Sub

ErrorHandler:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Returns -1, the VB True value, for a valid month and year, and 0 otherwise after showing
    ''' M0006 and returning focus. On Error Resume Next lets each step run on, with Err.Number
    ''' checked afterwards, and every failed check falls through to the shared message below.
    ''' </summary>
    Private Function subValidaData(ByVal parData As ISUMask, ByRef parDataRetorno As String) As Short

        On Error Resume Next

        Dim locData As String

        locData = parData.Text.Replace("/", "")

        ' The text without slashes must be one character shorter than the mask, which holds for a
        ' fully typed value when the mask has a single separator.
        If VB6Methods.Len6(locData) + 1 <> VB6Methods.Len6(parData.Mask) Then

        Else
            If Err.Number <> 0 Then

            Else
                ' The year is the last four characters; accepted years run from 1900 up to the
                ' current year plus 500.
                If Val(Right("01/" & parData.FormattedText, 4)) < 1900 Then

                Else
                    If Val(Right("01/" & parData.FormattedText, 4)) <= Year(Today) + 500 Then
                        ' Parses day 01 of the typed month; a parse failure sets Err and falls
                        ' through to the message.
                        parDataRetorno = DateValue("01/" & parData.FormattedText)

                        If Err.Number <> 0 Then

                        Else
                            Return -1
                        End If
                    End If
                End If
            End If
        End If

        parDataRetorno = ""
        supSMsgBox("M0006 - Data inválida!", vbExclamation)
        supVoltaCampo(parData)

        Return 0

    End Function
End Class
