' Drives a screen that fills in, saves and prints one of three TCE/RJ accountability documents,
' picked with three option buttons. Each option shows its own frame of filter and
' responsible-person fields, and the footer data is loaded from and saved back through a matching
' clsRodapeRelatorio…TCERJ record class. A print runs in a fixed order: validate the visible
' frame, save its footer in a transaction, then print. The first two models print through the
' formatted-document routines, and the third through a Stimulsoft report built from an embedded
' template. The model numbers shown on the option captions and on the printouts switch to a second
' set for years after 2017.
Imports VB = Microsoft.VisualBasic
Imports SULibrary
Imports SUControls
Imports System.Windows.Forms
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrRelatorioTCERJ2017

    Inherits SUControlador

    ''' <summary>
    ''' Scratch argument passed to every supValidaData call in this class; nothing here reads its
    ''' value afterwards.
    ''' </summary>
    Private glfData As Date
    ''' <summary>
    ''' Set in Form_Load and cleared on the first Form_Paint, so supLimpaForm clears the form once
    ''' per load rather than on every repaint.
    ''' </summary>
    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' Set by the validation and save steps of a print when they succeed.
    ''' </summary>
    Private glfLeiauteValido As Boolean

    ''' <summary>
    ''' Template file name handed to the Stimulsoft report class together with the embedded
    ''' CMTCERJ30 resource when the third model is printed.
    ''' </summary>
    Private Const cARQUIVOMRT As String = "CMTCERJ30.MRT"

    ''' <summary>
    ''' Nothing in this class assigns these control properties; it only reads and writes them. This
    ''' group belongs to fraModelo21, which is shown while optModelo17 is checked.
    ''' </summary>
    Public Property mskModelo21Exercicio As ISUMask
    Public Property mskModelo21UnidadeGestora As ISUMask
    Public Property mskModelo21AutenticacaoNome As ISUMask
    Public Property mskModelo21AutenticacaoMatricula As ISUMask
    Public Property mskModelo21AutenticacaoCargo As ISUMask
    Public Property mskModelo21AutenticacaoData As ISUMask

    ''' <summary>
    ''' Controls of fraModelo24, shown while optModelo20 is checked. The two paridade option buttons
    ''' are kept as an exclusive pair by the load code.
    ''' </summary>
    Public Property mskModelo24Exercicio As ISUMask
    Public Property mskModelo24UnidadeGestora As ISUMask
    Public Property mskModelo24SubstituidoNome As ISUMask
    Public Property mskModelo24SubstituidoMatricula As ISUMask
    Public Property mskModelo24SubstituidoData As ISUMask
    Public Property mskModelo24SubstitutoNome As ISUMask
    Public Property mskModelo24SubstitutoMatricula As ISUMask
    Public Property mskModelo24SubstitutoData As ISUMask
    Public Property mskModelo24ContabilNome As ISUMask
    Public Property mskModelo24ContabilMatricula As ISUMask
    Public Property mskModelo24ContabilCrc As ISUMask
    Public Property mskModelo24ContabilData As ISUMask
    Public Property optModelo24PossuiParidade As ISUOptionButton
    Public Property optModelo24NaoPossuiParidade As ISUOptionButton

    ''' <summary>
    ''' Controls of fraModelo30, shown while optModelo27 is checked. The filter fields feed the
    ''' report query, and the responsible fields feed the report variables.
    ''' </summary>
    Public Property mskModelo30FiltroDataInicial As ISUMask
    Public Property mskModelo30FiltroDataFinal As ISUMask
    Public Property mskModelo30FiltroUnidadeGestora As ISUMask
    Public Property mskModelo30FiltroAlmoxarifado As ISUMask
    Public Property mskModelo30ResponsavelAlmoxarifadoNome As ISUMask
    Public Property mskModelo30ResponsavelAlmoxarifadoMatricula As ISUMask
    Public Property mskModelo30ResponsavelAlmoxarifadoData As ISUMask
    Public Property mskModelo30ResponsavelContabilNome As ISUMask
    Public Property mskModelo30ResponsavelContabilMatricula As ISUMask
    Public Property mskModelo30ResponsavelContabilCRC As ISUMask
    Public Property mskModelo30ResponsavelContabilData As ISUMask
    Public Property optModelo30PossuiParidade As ISUOptionButton
    Public Property optModelo30NaoPossuiParidade As ISUOptionButton

    ''' <summary>
    ''' The three option buttons pick the model, but their captions are rewritten by
    ''' subAjustaTitulosModelos, so a button's name and its visible model number can differ.
    ''' </summary>
    Public Property sbbButtonBar As ISUButtonBar
    Public Property optModelo17 As ISUOptionButton
    Public Property optModelo20 As ISUOptionButton
    Public Property optModelo27 As ISUOptionButton
    Public Property fraModelo21 As ISUFrame
    Public Property fraModelo24 As ISUFrame
    Public Property fraModelo30 As ISUFrame

    ''' <summary>
    ''' All state is kept in the form controls and the few private fields; the base class receives
    ''' the form.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Shows and enables only the frame that matches the checked option, moves every frame to one
    ''' spot, and then reloads that frame's fields from its stored footer.
    ''' </summary>
    Private Sub configuraLeiaute()
        ' All three frames get the same Left and Top, so they sit on top of each other and only
        ' the visible one is seen.
        Dim iLeft As Integer = 180
        Dim iTop As Integer = 1755

        ' Visible and Enabled both follow the option, so the fields of the hidden frames can
        ' neither be seen nor edited.
        fraModelo21.Visible = optModelo17.Checked
        fraModelo21.Enabled = optModelo17.Checked
        ' The positioning lambda goes through subFazSeForTipo typed to SUFrame, not set directly
        ' on the ISUFrame property.
        subFazSeForTipo(Of SUFrame)(fraModelo21, Sub(x)
                                                     x.Left = iLeft
                                                     x.Top = iTop
                                                 End Sub)

        fraModelo24.Visible = optModelo20.Checked
        fraModelo24.Enabled = optModelo20.Checked
        subFazSeForTipo(Of SUFrame)(fraModelo24, Sub(x)
                                                     x.Left = iLeft
                                                     x.Top = iTop
                                                 End Sub)

        fraModelo30.Visible = optModelo27.Checked
        fraModelo30.Enabled = optModelo27.Checked
        subFazSeForTipo(Of SUFrame)(fraModelo30, Sub(x)
                                                     x.Left = iLeft
                                                     x.Top = iTop
                                                 End Sub)

        ' The Else branch loads the third model whenever neither of the first two options is
        ' checked.
        If optModelo17.Checked Then
            configuraLeiauteModelo21()
        ElseIf optModelo20.Checked Then
            configuraLeiauteModelo24()
        Else
            configuraLeiauteModelo30()
        End If
    End Sub

    ''' <summary>
    ''' After Inicializa, EOF tells whether a stored footer exists: if one does, its author fields
    ''' fill the frame, and if not they are cleared. Focus then goes to the exercise field.
    ''' </summary>
    Private Sub configuraLeiauteModelo21()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo21TCERJ

            fcRodapeRelatorio.Inicializa()

            ' The exercise and unit fields are blanked on every model switch, while the author
            ' fields are restored from storage.
            mskModelo21Exercicio.Clear()
            mskModelo21UnidadeGestora.Clear()
            If Not fcRodapeRelatorio.EOF Then
                mskModelo21AutenticacaoNome.Text = fcRodapeRelatorio.NOME_ELABORADO
                mskModelo21AutenticacaoMatricula.Text = fcRodapeRelatorio.MATRICULA_ELABORADO
                mskModelo21AutenticacaoCargo.Text = fcRodapeRelatorio.CARGO_FUNCAO_ELABORADO
                mskModelo21AutenticacaoData.Text = fcRodapeRelatorio.DATA_ELABORADO
            Else
                mskModelo21AutenticacaoNome.Clear()
                mskModelo21AutenticacaoMatricula.Clear()
                mskModelo21AutenticacaoCargo.Clear()
                mskModelo21AutenticacaoData.Clear()
            End If

            fcRodapeRelatorio = Nothing
            supVoltaCampo(mskModelo21Exercicio)

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same load pattern as the first model, with three responsible blocks and the paridade choice.
    ''' </summary>
    Private Sub configuraLeiauteModelo24()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo24TCERJ

            fcRodapeRelatorio.Inicializa()

            mskModelo24Exercicio.Clear()
            mskModelo24UnidadeGestora.Clear()
            If Not fcRodapeRelatorio.EOF Then
                mskModelo24SubstituidoNome.Text = fcRodapeRelatorio.NOME_RESPONSAVEL_SUBSTITUIDO
                mskModelo24SubstituidoMatricula.Text = fcRodapeRelatorio.MATRICULA_RESPONSAVEL_SUBSTITUIDO
                mskModelo24SubstituidoData.Text = fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUIDO
                mskModelo24SubstitutoNome.Text = fcRodapeRelatorio.NOME_RESPONSAVEL_SUBSTITUTO
                mskModelo24SubstitutoMatricula.Text = fcRodapeRelatorio.MATRICULA_RESPONSAVEL_SUBSTITUTO
                mskModelo24SubstitutoData.Text = fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUTO
                mskModelo24ContabilNome.Text = fcRodapeRelatorio.NOME_RESPONSAVEL_CONTABIL
                mskModelo24ContabilMatricula.Text = fcRodapeRelatorio.MATRICULA_RESPONSAVEL_CONTABIL
                mskModelo24ContabilCrc.Text = fcRodapeRelatorio.CRC_RJ_RESPONSAVEL_CONTABIL
                mskModelo24ContabilData.Text = fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL
                ' The second option is derived from the first, so exactly one of the pair ends up
                ' checked.
                optModelo24PossuiParidade.Checked = fcRodapeRelatorio.FL_POSSUI_PARIDADE
                optModelo24NaoPossuiParidade.Checked = Not optModelo24PossuiParidade.Checked
            Else
                mskModelo24SubstituidoNome.Clear()
                mskModelo24SubstituidoMatricula.Clear()
                mskModelo24SubstituidoData.Clear()
                mskModelo24SubstitutoNome.Clear()
                mskModelo24SubstitutoMatricula.Clear()
                mskModelo24SubstitutoData.Clear()
                mskModelo24ContabilNome.Clear()
                mskModelo24ContabilMatricula.Clear()
                mskModelo24ContabilCrc.Clear()
                mskModelo24ContabilData.Clear()
                ' Without a stored footer the paridade choice defaults to "possui".
                optModelo24PossuiParidade.Checked = True
                optModelo24NaoPossuiParidade.Checked = False
            End If

            fcRodapeRelatorio = Nothing
            supVoltaCampo(mskModelo24Exercicio)

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the third model's footer and resets its filters, defaulting the period to the whole
    ''' previous calendar year.
    ''' </summary>
    Private Sub configuraLeiauteModelo30()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo30TCERJ

            fcRodapeRelatorio.Inicializa()

            ' The day-first literal plus Year(Now) - 1 gives the previous year. For example, in
            ' year Y the range becomes 01/01/(Y-1) to 31/12/(Y-1).
            mskModelo30FiltroDataInicial.Text = "01/01/" & Year(Now) - 1
            mskModelo30FiltroDataFinal.Text = "31/12/" & Year(Now) - 1
            mskModelo30FiltroUnidadeGestora.Clear()
            mskModelo30FiltroAlmoxarifado.Clear()
            ' The unit and almoxarifado filters are cleared before this, but the responsible
            ' fields are restored when a record exists.
            If Not fcRodapeRelatorio.EOF Then
                mskModelo30ResponsavelAlmoxarifadoNome.Text = fcRodapeRelatorio.NOME_RESPONSAVEL_ALMOXARIFADO
                mskModelo30ResponsavelAlmoxarifadoMatricula.Text = fcRodapeRelatorio.MATRICULA_RESPONSAVEL_ALMOXARIFADO
                mskModelo30ResponsavelAlmoxarifadoData.Text = fcRodapeRelatorio.DATA_RESPONSAVEL_ALMOXARIFADO
                mskModelo30ResponsavelContabilNome.Text = fcRodapeRelatorio.NOME_RESPONSAVEL_CONTABIL
                mskModelo30ResponsavelContabilMatricula.Text = fcRodapeRelatorio.MATRICULA_RESPONSAVEL_CONTABIL
                mskModelo30ResponsavelContabilCRC.Text = fcRodapeRelatorio.CRC_RJ_RESPONSAVEL_CONTABIL
                mskModelo30ResponsavelContabilData.Text = fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL
                optModelo30PossuiParidade.Checked = fcRodapeRelatorio.FL_POSSUI_PARIDADE
                optModelo30NaoPossuiParidade.Checked = Not optModelo30PossuiParidade.Checked
            Else
                mskModelo30ResponsavelAlmoxarifadoNome.Clear()
                mskModelo30ResponsavelAlmoxarifadoMatricula.Clear()
                mskModelo30ResponsavelAlmoxarifadoData.Clear()
                mskModelo30ResponsavelContabilNome.Clear()
                mskModelo30ResponsavelContabilMatricula.Clear()
                mskModelo30ResponsavelContabilCRC.Clear()
                mskModelo30ResponsavelContabilData.Clear()
                optModelo30PossuiParidade.Checked = True
                optModelo30NaoPossuiParidade.Checked = False
            End If

            fcRodapeRelatorio = Nothing
            ' Focus goes to the start date because it is the first field checked by
            ' validaCamposObrigatoriosLeiaute30.
            supVoltaCampo(mskModelo30FiltroDataInicial)

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before every print. The checks warn and return focus, and glfLeiauteValido is set
    ''' only when they all pass.
    ''' </summary>
    Private Sub validaCamposObrigatoriosLeiaute()
        ' Uses the same option-to-model mapping as configuraLeiaute, so the checks always target
        ' the visible frame.
        Try
            If optModelo17.Checked Then
                validaCamposObrigatoriosLeiaute21()
            ElseIf optModelo20.Checked Then
                validaCamposObrigatoriosLeiaute24()
            Else
                validaCamposObrigatoriosLeiaute30()
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: exercise filled, exercise inside 1900 through the current year, unit
    ''' filled, and user allowed on the unit. The first failure leaves the flag false, and only a
    ''' passing unit check sets it.
    ''' </summary>
    Private Sub validaCamposObrigatoriosLeiaute21()
        Try
            If Not supCampoPreenchido(mskModelo21Exercicio) Then
                Exit Sub
            End If

            ' The mask text is converted to a number for the comparison. For example, 1899 is
            ' rejected and 1900 passes.
            If mskModelo21Exercicio.Text < 1900 Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo21Exercicio)
                Exit Sub
            End If

            ' The upper bound is the current year inclusive, so the present year is accepted and
            ' the next one is not.
            If mskModelo21Exercicio.Text > Year(Now) Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo21Exercicio)
                Exit Sub
            End If

            ' supCampoPreenchido is consulted only when the unit is blank. Its result decides
            ' whether checking stops here.
            If (Len(Trim$(mskModelo21UnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo21UnidadeGestora) Then
                    Exit Sub
                End If
            End If

            ' A denied unit is cleared and refocused, so the user must choose again before the
            ' next print.
            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo21UnidadeGestora.Text, True) Then
                mskModelo21UnidadeGestora.Clear()
                supVoltaCampo(mskModelo21UnidadeGestora)
            Else
                glfLeiauteValido = True
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same rules and order as validaCamposObrigatoriosLeiaute21, applied to the second frame's
    ''' fields.
    ''' </summary>
    Private Sub validaCamposObrigatoriosLeiaute24()
        Try
            If Not supCampoPreenchido(mskModelo24Exercicio) Then
                Exit Sub
            End If

            If mskModelo24Exercicio.Text < 1900 Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo24Exercicio)
                Exit Sub
            End If

            If mskModelo24Exercicio.Text > Year(Now) Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo24Exercicio)
                Exit Sub
            End If


            If (Len(Trim$(mskModelo24UnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo24UnidadeGestora) Then
                    Exit Sub
                End If
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo24UnidadeGestora.Text, True) Then
                mskModelo24UnidadeGestora.Clear()
                supVoltaCampo(mskModelo24UnidadeGestora)
            Else
                glfLeiauteValido = True
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Both dates must be filled, valid and in order, and the unit must be filled and allowed. The
    ''' almoxarifado filter and the responsible fields are not required for printing.
    ''' </summary>
    Private Sub validaCamposObrigatoriosLeiaute30()
        Try
            ' Repeats the start-date Leave check, but each failure exits so the flag stays false.
            If supCampoPreenchido(mskModelo30FiltroDataInicial) Then
                If supValidaData(mskModelo30FiltroDataInicial, glfData) Then
                    If mskModelo30FiltroDataFinal.Text <> "" Then
                        If CDate(mskModelo30FiltroDataInicial.Text) > CDate(mskModelo30FiltroDataFinal.Text) Then
                            supSMsgBox("Data Inicial não pode ser maior que a Data Final.", VB.vbExclamation)
                            supVoltaCampo(mskModelo30FiltroDataInicial)
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            ' The final date is checked in its own right even when the start-date block already
            ' compared the pair, because an empty or invalid final date skipped that comparison.
            If supCampoPreenchido(mskModelo30FiltroDataFinal) Then
                If supValidaData(mskModelo30FiltroDataFinal, glfData) Then
                    If mskModelo30FiltroDataFinal.Text <> "" Then
                        If CDate(mskModelo30FiltroDataFinal.Text) < CDate(mskModelo30FiltroDataInicial.Text) Then
                            supSMsgBox("Data Final não pode ser menor que a Data Inicial.", VB.vbExclamation)
                            supVoltaCampo(mskModelo30FiltroDataFinal)
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            ' Same unit rule as the other two models. This is the only place that can set the flag
            ' for the third model.
            If (Len(Trim$(mskModelo30FiltroUnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo30FiltroUnidadeGestora) Then
                    Exit Sub
                End If
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo30FiltroUnidadeGestora.Text, True) Then
                mskModelo30FiltroUnidadeGestora.Clear()
                supVoltaCampo(mskModelo30FiltroUnidadeGestora)
            Else
                glfLeiauteValido = True
            End If
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the footer of the visible model. Each branch sets glfLeiauteValido only after a
    ''' committed save.
    ''' </summary>
    Private Sub gravaLeiaute()
        Try
            If optModelo17.Checked Then
                gravaLeiauteModelo21()
            ElseIf optModelo20.Checked Then
                gravaLeiauteModelo24()
            Else
                gravaLeiauteModelo30()
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the frame's author fields into a footer record and saves it in its own transaction.
    ''' Inicializa runs first, the same as on the load path, before the properties are overwritten.
    ''' </summary>
    Private Sub gravaLeiauteModelo21()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo21TCERJ

            fcRodapeRelatorio.Inicializa()

            fcRodapeRelatorio.NOME_ELABORADO = mskModelo21AutenticacaoNome.Text
            fcRodapeRelatorio.MATRICULA_ELABORADO = mskModelo21AutenticacaoMatricula.Text
            fcRodapeRelatorio.CARGO_FUNCAO_ELABORADO = mskModelo21AutenticacaoCargo.Text
            ' A blank or incomplete date mask fails IsDate and is stored as Nothing rather than as
            ' text.
            If IsDate(mskModelo21AutenticacaoData.Text) Then
                fcRodapeRelatorio.DATA_ELABORADO = mskModelo21AutenticacaoData.Text
            Else
                fcRodapeRelatorio.DATA_ELABORADO = Nothing
            End If

            ' Grava receives the button bar menu. A True result commits and marks success, and a
            ' False result rolls back and leaves the flag false, which stops the print.
            supBeginTrans()
            If fcRodapeRelatorio.Grava(sbbButtonBar.Menu) Then
                supCommitTrans()
                glfLeiauteValido = True
            Else
                supRollback()
            End If

            fcRodapeRelatorio = Nothing

        Catch Exc As Exception
            ' Rolls back only if the transaction is still open, since the failure may come before
            ' supBeginTrans or after the commit.
            If glbInTransacao Then supRollback()
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same save pattern for the three responsible blocks of the second model. Each of the three
    ''' dates falls back to Nothing when it is not a valid date.
    ''' </summary>
    Private Sub gravaLeiauteModelo24()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo24TCERJ

            fcRodapeRelatorio.Inicializa()

            fcRodapeRelatorio.NOME_RESPONSAVEL_SUBSTITUIDO = mskModelo24SubstituidoNome.Text
            fcRodapeRelatorio.MATRICULA_RESPONSAVEL_SUBSTITUIDO = mskModelo24SubstituidoMatricula.Text
            If IsDate(mskModelo24SubstituidoData.Text) Then
                fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUIDO = mskModelo24SubstituidoData.Text
            Else
                fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUIDO = Nothing
            End If
            fcRodapeRelatorio.NOME_RESPONSAVEL_SUBSTITUTO = mskModelo24SubstitutoNome.Text
            fcRodapeRelatorio.MATRICULA_RESPONSAVEL_SUBSTITUTO = mskModelo24SubstitutoMatricula.Text
            If IsDate(mskModelo24SubstitutoData.Text) Then
                fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUTO = mskModelo24SubstitutoData.Text
            Else
                fcRodapeRelatorio.DATA_RESPONSAVEL_SUBSTITUTO = Nothing
            End If
            fcRodapeRelatorio.NOME_RESPONSAVEL_CONTABIL = mskModelo24ContabilNome.Text
            fcRodapeRelatorio.MATRICULA_RESPONSAVEL_CONTABIL = mskModelo24ContabilMatricula.Text
            fcRodapeRelatorio.CRC_RJ_RESPONSAVEL_CONTABIL = mskModelo24ContabilCrc.Text
            If IsDate(mskModelo24ContabilData.Text) Then
                fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL = mskModelo24ContabilData.Text
            Else
                fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL = Nothing
            End If
            fcRodapeRelatorio.FL_POSSUI_PARIDADE = optModelo24PossuiParidade.Checked
            ' The declaration text is derived from the paridade choice and stored with the record,
            ' so the saved text always matches the saved flag.
            fcRodapeRelatorio.DS_DECLARACAO = fcRodapeRelatorio.retornaDescricaoDeclaracao(optModelo24PossuiParidade.Checked)

            supBeginTrans()
            If fcRodapeRelatorio.Grava(sbbButtonBar.Menu) Then
                supCommitTrans()
                glfLeiauteValido = True
            Else
                supRollback()
            End If

            fcRodapeRelatorio = Nothing

        Catch Exc As Exception
            If glbInTransacao Then supRollback()
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the third model's responsible fields and paridade flag. The declaration text is not
    ''' stored here, because imprimeLeiauteModelo30 computes it again at print time.
    ''' </summary>
    Private Sub gravaLeiauteModelo30()
        Try
            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo30TCERJ

            fcRodapeRelatorio.Inicializa()

            fcRodapeRelatorio.NOME_RESPONSAVEL_ALMOXARIFADO = mskModelo30ResponsavelAlmoxarifadoNome.Text
            fcRodapeRelatorio.MATRICULA_RESPONSAVEL_ALMOXARIFADO = mskModelo30ResponsavelAlmoxarifadoMatricula.Text
            If IsDate(mskModelo30ResponsavelAlmoxarifadoData.Text) Then
                fcRodapeRelatorio.DATA_RESPONSAVEL_ALMOXARIFADO = mskModelo30ResponsavelAlmoxarifadoData.Text
            Else
                fcRodapeRelatorio.DATA_RESPONSAVEL_ALMOXARIFADO = Nothing
            End If
            fcRodapeRelatorio.NOME_RESPONSAVEL_CONTABIL = mskModelo30ResponsavelContabilNome.Text
            fcRodapeRelatorio.MATRICULA_RESPONSAVEL_CONTABIL = mskModelo30ResponsavelContabilMatricula.Text
            fcRodapeRelatorio.CRC_RJ_RESPONSAVEL_CONTABIL = mskModelo30ResponsavelContabilCRC.Text
            If IsDate(mskModelo30ResponsavelContabilData.Text) Then
                fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL = mskModelo30ResponsavelContabilData.Text
            Else
                fcRodapeRelatorio.DATA_RESPONSAVEL_CONTABIL = Nothing
            End If
            fcRodapeRelatorio.FL_POSSUI_PARIDADE = optModelo30PossuiParidade.Checked

            supBeginTrans()
            If fcRodapeRelatorio.Grava(sbbButtonBar.Menu) Then
                supCommitTrans()
                glfLeiauteValido = True
            Else
                supRollback()
            End If

            fcRodapeRelatorio = Nothing

        Catch Exc As Exception
            If glbInTransacao Then supRollback()
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The first two models share the formatted-document path with a different document type and
    ''' their own unit and exercise fields, while the third builds its own report.
    ''' </summary>
    Private Sub imprimeLeiaute()
        Try
            If optModelo17.Checked Then
                ' Val turns the mask texts into numbers; a blank field becomes 0.
                ImprimeDocumentoFormatado(37, Val(mskModelo21UnidadeGestora.Text), Val(mskModelo21Exercicio.Text))
            ElseIf optModelo20.Checked Then
                ImprimeDocumentoFormatado(38, Val(mskModelo24UnidadeGestora.Text), Val(mskModelo24Exercicio.Text))
            Else
                imprimeLeiauteModelo30()
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a formatted print of the given document type and answers each query the formatter
    ''' asks for with a snapshot recordset, then processes and finalizes the document. An early Exit
    ''' Sub skips the final steps.
    ''' </summary>
    Private Sub ImprimeDocumentoFormatado(ByVal parcdTipoDocumento As Short, ByVal parcdUnidadeGestora As Short, ByVal pardtAnoExercicio As Short)
        Try
            Dim sSQL As String

            ' When initialization fails, the print is flagged as cancelled in
            ' glbRelatorioCancelado, and none of the later queries run.
            If Not supInicializaImpressaoFormatacao(Val(parcdTipoDocumento), 1, 0, "", 0, False) Then
                glbRelatorioCancelado = True
                Exit Sub
            End If

            ' Header data: the unit's description, the municipality taken from PARAMETROSGERAIS,
            ' and the exercise year placed in the SELECT list as a literal column.
            If supUtilizaQuery(25) Then
                sSQL = vbNullString
                ' TOP 1 together with ORDER BY dtVigencia desc returns only the newest row when a
                ' unit code has several validity rows.
                sSQL = sSQL & " SELECT TOP 1 dsUnidadeGestora nmOrgaoEntidade,"
                sSQL = sSQL & "       (SELECT dsValor FROM PARAMETROSGERAIS"
                sSQL = sSQL & "        WHERE dsChave LIKE 'Municipio' ) as nmMunicipio,"
                sSQL = sSQL & "       " & pardtAnoExercicio & " AS dtAnoExercicio"
                sSQL = sSQL & " FROM UNIDADEGESTORA"
                ' The unit code is formatted as an integer through fugAjustaCampoSQL before it is
                ' added to the SQL.
                sSQL = sSQL & " WHERE cdUnidadeGestora = " & fugAjustaCampoSQL(parcdUnidadeGestora, SULibrary.enuContainerDataType.cpINT, False)
                sSQL = sSQL & " ORDER BY dtVigencia desc"
                If Not supCreateRecordsetMatrizSnapshot(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, UBoundGlbMatrizSnapShot) Then Exit Sub
            End If

            ' Here the value returned by Inicializa is used as the SQL text of the first model's
            ' footer query.
            If supUtilizaQuery(26) Then
                Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo21TCERJ

                If Not supCreateRecordsetMatrizSnapshot(fcRodapeRelatorio.Inicializa(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, UBoundGlbMatrizSnapShot) Then Exit Sub
            End If

            ' The same approach supplies the second model's footer as another snapshot.
            If supUtilizaQuery(27) Then
                Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo24TCERJ

                If Not supCreateRecordsetMatrizSnapshot(fcRodapeRelatorio.Inicializa(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, UBoundGlbMatrizSnapShot) Then Exit Sub
            End If

            ' Returns the model caption as a one-row result computed from the exercise year. Only
            ' the first two options build this query, since the third model never reaches this
            ' routine.
            If supUtilizaQuery(28) Then
                If optModelo17.Checked Then
                    ' For example, exercise 2017 yields 'Modelo 21' and exercise 2018 yields
                    ' 'Modelo 17'. The inserted vbTab only separates tokens in the SQL.
                    sSQL = "SELECT CASE WHEN " & Val(mskModelo21Exercicio.Text) & " <= 2017 THEN 'Modelo 21'" & vbTab & "ELSE 'Modelo 17' END AS nmModelo"
                    If Not supCreateRecordsetMatrizSnapshot(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, UBoundGlbMatrizSnapShot) Then Exit Sub
                ElseIf optModelo20.Checked Then
                    sSQL = "SELECT CASE WHEN " & Val(mskModelo24Exercicio.Text) & " <= 2017 THEN 'Modelo 24'" & vbTab & "ELSE 'Modelo 20' END AS nmModelo"
                    If Not supCreateRecordsetMatrizSnapshot(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, UBoundGlbMatrizSnapShot) Then Exit Sub
                End If
            End If

            ' The document is built first and only then finalized. The message after it shows only
            ' when both steps return without an exception.
            supProcessaImpressaoFormatacao()
            supFinalizaImpressaoFormatacao(True)
            supMsgBox("Após preencher os dados necessários no documento gerado em Word ou Libre Office, antes de enviá-lo para a prestação de contas é necessário que este documento seja salvo no formato PDF conforme exigência do TCE/RJ.", VB.vbInformation, "")

        Catch Exc As Exception
            ' Unlike the other handlers, this one sends errors to supTrataErro instead of showing
            ' a translated message box.
            supTrataErro(VB.Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the third model's Stimulsoft report: it loads the data from SQL, sets the header,
    ''' responsible, period and declaration variables, attaches the data container and shows the
    ''' report.
    ''' </summary>
    Private Sub imprimeLeiauteModelo30()
        Dim fcClsRelatorio As clsRelatorioStimulsoftCM
        Dim xmlRelatorio As New clsContainer
        Try
            ' The template comes from the embedded resource, and cARQUIVOMRT gives its file name.
            fcClsRelatorio = New clsRelatorioStimulsoftCM(cARQUIVOMRT, My.Resources.CMTCERJ30)

            Dim fcRodapeRelatorio As New clsRodapeRelatorioModelo30TCERJ

            ' The SQL is built from the filter texts, with the unit and almoxarifado converted by
            ' Val so a blank almoxarifado becomes 0. If the load returns False, the routine exits
            ' without a message.
            If xmlRelatorio.LoadFromSQL(fcRodapeRelatorio.MontaSQLRelatorio(mskModelo30FiltroDataInicial.Text, mskModelo30FiltroDataFinal.Text, Val(mskModelo30FiltroUnidadeGestora.Text), Val(mskModelo30FiltroAlmoxarifado.Text)), glbDataBaseODBC, 0, False) = False Then Exit Sub

            ' The organ name is the unit Description filled by the unit Leave handler, not a fresh
            ' lookup.
            fcClsRelatorio.ConfiguraVariavel("NomeOrgao", mskModelo30FiltroUnidadeGestora.Description)
            fcClsRelatorio.ConfiguraVariavel("Municipio", funLeParametro("Municipio"))
            ' The exercise year printed is the year of the final date, not of the start date.
            fcClsRelatorio.ConfiguraVariavel("AnoExercicio", Year(mskModelo30FiltroDataFinal.FormattedText))

            fcClsRelatorio.ConfiguraVariavel("NOME_RESPONSAVEL_ALMOXARIFADO", mskModelo30ResponsavelAlmoxarifadoNome.Text)
            fcClsRelatorio.ConfiguraVariavel("MATRICULA_RESPONSAVEL_ALMOXARIFADO", mskModelo30ResponsavelAlmoxarifadoMatricula.Text)
            fcClsRelatorio.ConfiguraVariavel("DATA_RESPONSAVEL_ALMOXARIFADO", mskModelo30ResponsavelAlmoxarifadoData.Text)

            fcClsRelatorio.ConfiguraVariavel("NOME_RESPONSAVEL_CONTABIL", mskModelo30ResponsavelContabilNome.Text)
            fcClsRelatorio.ConfiguraVariavel("MATRICULA_RESPONSAVEL_CONTABIL", mskModelo30ResponsavelContabilMatricula.Text)
            fcClsRelatorio.ConfiguraVariavel("CRC_RJ_RESPONSAVEL_CONTABIL", mskModelo30ResponsavelContabilCRC.Text)
            fcClsRelatorio.ConfiguraVariavel("DATA_RESPONSAVEL_CONTABIL", mskModelo30ResponsavelContabilData.Text)

            ' For example, a final date in 2017 prints model number 30, and one in 2018 prints 27,
            ' matching the option captions.
            fcClsRelatorio.ConfiguraVariavel("NumeroModelo", VB.Interaction.IIf(Year(mskModelo30FiltroDataFinal.Text) <= 2017, "30", "27"))


            ' Both bounds are sent as year-month-day at midnight. For example, 31/12/2016 becomes
            ' "2016-12-31 00:00".
            fcClsRelatorio.ConfiguraVariavel("dtInicial", VB6Methods.Format6(mskModelo30FiltroDataInicial.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")
            fcClsRelatorio.ConfiguraVariavel("dtFinal", VB6Methods.Format6(mskModelo30FiltroDataFinal.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")

            ' The declaration comes from the current paridade option, the same way
            ' gravaLeiauteModelo24 stores it.
            fcClsRelatorio.ConfiguraVariavel("dsDeclaracao", fcRodapeRelatorio.retornaDescricaoDeclaracao(optModelo30PossuiParidade.Checked))

            ' The container is named and moved to its first row before it is registered under
            ' "XMLTCERJ30" for the template.
            xmlRelatorio.Name = "TCERJ30"
            xmlRelatorio.MoveFirst()

            fcClsRelatorio.AdicionaContainer("XMLTCERJ30", xmlRelatorio)
            fcClsRelatorio.MostraRelatorio()


            fcRodapeRelatorio = Nothing
            fcClsRelatorio = Nothing

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form on the first paint only, after Form_Load has set glfPrimeiraVez.
    ''' </summary>
    Public Sub Form_Paint()
        Try

            If glfPrimeiraVez Then
                glfPrimeiraVez = False
                supLimpaForm(MyBase.Form)
            End If
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' When focus leaves, checks the start date. It must be valid, and if a final date is present,
    ''' it must not be later than that date. A failure warns and returns focus but blocks nothing
    ''' else.
    ''' </summary>
    Public Sub mskModelo30FiltroDataInicial_Leave()
        Try

            If supValidaCampo(mskModelo30FiltroDataInicial) Then
                If supCampoPreenchido(mskModelo30FiltroDataInicial) Then
                    If supValidaData(mskModelo30FiltroDataInicial, glfData) Then
                        ' The range comparison is skipped while the final date is still blank, so
                        ' the dates can be entered in either order.
                        If mskModelo30FiltroDataFinal.Text <> "" Then
                            If CDate(mskModelo30FiltroDataInicial.Text) > CDate(mskModelo30FiltroDataFinal.Text) Then
                                supSMsgBox("Data Inicial não pode ser maior que a Data Final.", VB.vbExclamation)
                                supVoltaCampo(mskModelo30FiltroDataInicial)
                            End If
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the start-date check from the final-date side and then re-labels the model options
    ''' using the final date's year.
    ''' </summary>
    Public Sub mskModelo30FiltroDataFinal_Leave()
        Try

            If supValidaCampo(mskModelo30FiltroDataFinal) Then
                If supCampoPreenchido(mskModelo30FiltroDataFinal) Then
                    If supValidaData(mskModelo30FiltroDataFinal, glfData) Then
                        If mskModelo30FiltroDataFinal.Text <> "" Then
                            If CDate(mskModelo30FiltroDataFinal.Text) < CDate(mskModelo30FiltroDataInicial.Text) Then
                                supSMsgBox("Data Final não pode ser menor que a Data Inicial.", VB.vbExclamation)
                                supVoltaCampo(mskModelo30FiltroDataFinal)
                            End If
                        End If
                    End If
                End If
            End If

            ' The captions are updated even after the range warning above, because this line sits
            ' outside the nested checks.
            subAjustaTitulosModelos(Year(mskModelo30FiltroDataFinal.Text))

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Print pipeline: validate, then save, then print. Each step reports success only through
    ''' glfLeiauteValido, and a false flag stops the pipeline.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            ' Cleared first so that a flag left over from an earlier print cannot let a failing
            ' validation through.
            glfLeiauteValido = False
            validaCamposObrigatoriosLeiaute()
            If Not glfLeiauteValido Then Exit Sub
            ' Cleared again because validation has just set it to True. Without this, a failed
            ' save would still lead to printing.
            glfLeiauteValido = False
            gravaLeiaute()
            If Not glfLeiauteValido Then Exit Sub
            imprimeLeiaute()

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen to the first model, reloads that frame, and labels the options for the
    ''' current year.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            optModelo17.Checked = True
            optModelo20.Checked = False
            optModelo27.Checked = False
            configuraLeiaute()

            ' Example: in a year after 2017 the captions read 17, 20 and 27, and otherwise they
            ' read 21, 24 and 30.
            subAjustaTitulosModelos(Year(Today))

        Catch Exc As Exception
            supTrataErro(VB.Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form, sets the first-paint flag, and applies the user's button permissions.
    ''' Errors jump to the TrataErro label and show a translated message.
    ''' </summary>
    Public Sub Form_Load()
        On Error GoTo TrataErro

        supTornaLabelTransparente(MyBase.Form)
        supCentralizaForm(MyBase.Form)

        funMudaHelp(MyBase.Form)

        ' Read by Form_Paint, which clears the form once and then resets this flag.
        glfPrimeiraVez = True

        supAtribuiPermissaoBotoes(MyBase.Form)

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        Exit Sub

        Resume
    End Sub

    ''' <summary>
    ''' Each of the three option clicks rebuilds the layout for the newly checked model.
    ''' </summary>
    Public Sub optModelo17_Click()
        configuraLeiaute()
    End Sub

    Public Sub OptModelo20_Click()
        configuraLeiaute()
    End Sub

    Public Sub optModelo27_Click()
        configuraLeiaute()
    End Sub

    ''' <summary>
    ''' Applies the same 1900 to current-year rule used at print time, and updates the option
    ''' captions only when the year passes.
    ''' </summary>
    Public Sub mskModelo21Exercicio_Leave()
        Try
            If Not supValidaCampo(mskModelo21Exercicio) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskModelo21Exercicio) Then
                Exit Sub
            End If

            If mskModelo21Exercicio.Text < 1900 Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo21Exercicio)
                Exit Sub
            End If

            If mskModelo21Exercicio.Text > Year(Now) Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo21Exercicio)
                Exit Sub
            End If

            subAjustaTitulosModelos(Val(mskModelo21Exercicio.Text))

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Widens the unit lookup through glbCondicaoSQL with codes from 9990 upward. A selected code
    ''' is written to the field, and TAB moves focus on so the Leave handler validates it.
    ''' </summary>
    Public Sub mskModelo21UnidadeGestora_ButtonClick()
        Try

            glbCondicaoSQL = " OR cdUnidadeGestora >= 9990"

            funConsultaTabela(78, "", False)

            If glbItemSelect <> "" Then
                mskModelo21UnidadeGestora.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A blank unit is handed to supCampoPreenchido. A filled unit must pass the user permission
    ''' check; if it fails, it is cleared and refocused, and if it passes, its description is shown.
    ''' </summary>
    Public Sub mskModelo21UnidadeGestora_Leave()
        Try

            If Not supValidaCampo(mskModelo21UnidadeGestora) Then
                Exit Sub
            End If

            If (Len(Trim$(mskModelo21UnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo21UnidadeGestora) Then
                    Exit Sub
                End If
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo21UnidadeGestora.Text, True) Then
                mskModelo21UnidadeGestora.Clear()
                supVoltaCampo(mskModelo21UnidadeGestora)
            Else
                ' This Description is what imprimeLeiauteModelo30 later prints as the organ name.
                mskModelo21UnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskModelo21UnidadeGestora.Text)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as the first model's exercise field, applied to the second frame.
    ''' </summary>
    Public Sub mskModelo24Exercicio_Leave()
        Try
            If Not supValidaCampo(mskModelo24Exercicio) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskModelo24Exercicio) Then
                Exit Sub
            End If

            If mskModelo24Exercicio.Text < 1900 Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo24Exercicio)
                Exit Sub
            End If

            If mskModelo24Exercicio.Text > Year(Now) Then
                supSMsgBox("Ano do Exercício inválido.", VB.vbExclamation)
                supVoltaCampo(mskModelo24Exercicio)
                Exit Sub
            End If

            subAjustaTitulosModelos(Val(mskModelo24Exercicio.Text))

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup and TAB step as the first model's unit button.
    ''' </summary>
    Public Sub mskModelo24UnidadeGestora_ButtonClick()
        Try

            glbCondicaoSQL = " OR cdUnidadeGestora >= 9990"

            funConsultaTabela(78, "", False)

            If glbItemSelect <> "" Then
                mskModelo24UnidadeGestora.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same permission and description steps as the first model's unit field.
    ''' </summary>
    Public Sub mskModelo24UnidadeGestora_Leave()
        Try

            If Not supValidaCampo(mskModelo24UnidadeGestora) Then
                Exit Sub
            End If

            If (Len(Trim$(mskModelo24UnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo24UnidadeGestora) Then
                    Exit Sub
                End If
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo24UnidadeGestora.Text, True) Then
                mskModelo24UnidadeGestora.Clear()
                supVoltaCampo(mskModelo24UnidadeGestora)
            Else
                mskModelo24UnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskModelo24UnidadeGestora.Text)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The authentication date is optional. When it is filled, it must be a valid date no later
    ''' than now, or focus returns to it.
    ''' </summary>
    Public Sub mskModelo21AutenticacaoData_Leave()
        Try

            If supValidaCampo(mskModelo21AutenticacaoData) Then
                If mskModelo21AutenticacaoData.Text <> "" Then
                    If supValidaData(mskModelo21AutenticacaoData, glfData) Then
                        ' Now includes the time of day while the typed date is at midnight, so
                        ' today's date passes and tomorrow's does not.
                        If CDate(mskModelo21AutenticacaoData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo21AutenticacaoData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same optional, not-in-the-future rule for the replaced responsible's date.
    ''' </summary>
    Public Sub mskModelo24SubstituidoData_Leave()
        Try

            If supValidaCampo(mskModelo24SubstituidoData) Then
                If mskModelo24SubstituidoData.Text <> "" Then
                    If supValidaData(mskModelo24SubstituidoData, glfData) Then
                        If CDate(mskModelo24SubstituidoData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo24SubstituidoData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the substitute responsible's date.
    ''' </summary>
    Public Sub mskModelo24SubstitutoData_Leave()
        Try

            If supValidaCampo(mskModelo24SubstitutoData) Then
                If mskModelo24SubstitutoData.Text <> "" Then
                    If supValidaData(mskModelo24SubstitutoData, glfData) Then
                        If CDate(mskModelo24SubstitutoData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo24SubstitutoData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the accounting responsible's date in the second model.
    ''' </summary>
    Public Sub mskModelo24ContabilData_Leave()
        Try

            If supValidaCampo(mskModelo24ContabilData) Then
                If mskModelo24ContabilData.Text <> "" Then
                    If supValidaData(mskModelo24ContabilData, glfData) Then
                        If CDate(mskModelo24ContabilData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo24ContabilData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same unit lookup as the other frames, applied to the third model's filter.
    ''' </summary>
    Public Sub mskModelo30FiltroUnidadeGestora_ButtonClick()
        Try

            glbCondicaoSQL = " OR cdUnidadeGestora >= 9990"

            funConsultaTabela(78, "", False)

            If glbItemSelect <> "" Then
                mskModelo30FiltroUnidadeGestora.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same unit permission check; the Description set here feeds the report's organ name.
    ''' </summary>
    Public Sub mskModelo30FiltroUnidadeGestora_Leave()
        Try

            If Not supValidaCampo(mskModelo30FiltroUnidadeGestora) Then
                Exit Sub
            End If

            If (Len(Trim$(mskModelo30FiltroUnidadeGestora.Text)) = 0) Then
                If Not supCampoPreenchido(mskModelo30FiltroUnidadeGestora) Then
                    Exit Sub
                End If
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, mskModelo30FiltroUnidadeGestora.Text, True) Then
                mskModelo30FiltroUnidadeGestora.Clear()
                supVoltaCampo(mskModelo30FiltroUnidadeGestora)
            Else
                mskModelo30FiltroUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskModelo30FiltroUnidadeGestora.Text)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the chosen unit code through glbCondicaoSQL, so the almoxarifado lookup receives the
    ''' current unit filter.
    ''' </summary>
    Public Sub mskModelo30FiltroAlmoxarifado_ButtonClick()
        Try

            glbCondicaoSQL = Trim(mskModelo30FiltroUnidadeGestora.Text)

            funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskModelo30FiltroAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    Public Sub mskModelo30FiltroAlmoxarifado_Leave()
        Dim sMsgErro As String = ""
        Try
            If Not supValidaCampo(mskModelo30FiltroAlmoxarifado) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskModelo30FiltroAlmoxarifado.Text) Then
                mskModelo30FiltroAlmoxarifado.Clear()
                mskModelo30FiltroAlmoxarifado.Description = "Todos"
                Exit Sub
            Else
                mskModelo30FiltroAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskModelo30FiltroAlmoxarifado.Text)

                ' An empty description from funProcuraDsAlmoxarifado is treated as an unregistered
                ' code.
                If mskModelo30FiltroAlmoxarifado.Description = "" Then
                    supSMsgBox("Almoxarifado não cadastrado.", VB.vbExclamation)
                    supVoltaCampo(mskModelo30FiltroAlmoxarifado)
                    Exit Sub
                End If

                ' The unit membership check runs only when a unit is filled in. Its message comes
                ' back through sMsgErro.
                If mskModelo30FiltroUnidadeGestora.Text <> "" Then
                    If Not fugValidaAlmoxarifadoPorUGInformada(mskModelo30FiltroAlmoxarifado.Text, mskModelo30FiltroUnidadeGestora.Text, sMsgErro) Then
                        supSMsgBox(sMsgErro, vbExclamation)
                        supVoltaCampo(mskModelo30FiltroAlmoxarifado)
                        Exit Sub
                    End If
                End If

                If (Not funPermissaoAlmoxarifado(mskModelo30FiltroAlmoxarifado.Text)) Then
                    supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    supVoltaCampo(mskModelo30FiltroAlmoxarifado)
                    Exit Sub
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same optional, not-in-the-future rule for the almoxarifado responsible's date.
    ''' </summary>
    Public Sub mskModelo30ResponsavelAlmoxarifadoData_Leave()
        Try

            If supValidaCampo(mskModelo30ResponsavelAlmoxarifadoData) Then
                If mskModelo30ResponsavelAlmoxarifadoData.Text <> "" Then
                    If supValidaData(mskModelo30ResponsavelAlmoxarifadoData, glfData) Then
                        If CDate(mskModelo30ResponsavelAlmoxarifadoData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo30ResponsavelAlmoxarifadoData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the third model's accounting responsible's date.
    ''' </summary>
    Public Sub mskModelo30ResponsavelContabilData_Leave()
        Try

            If supValidaCampo(mskModelo30ResponsavelContabilData) Then
                If mskModelo30ResponsavelContabilData.Text <> "" Then
                    If supValidaData(mskModelo30ResponsavelContabilData, glfData) Then
                        If CDate(mskModelo30ResponsavelContabilData.Text) > Now Then
                            supSMsgBox("Data não pode ser maior que a Data Atual.", VB.vbExclamation)
                            supVoltaCampo(mskModelo30ResponsavelContabilData)
                        End If
                    End If
                End If
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), VB.vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the three option captions from a year. Years up to 2017 use one set of model
    ''' numbers and later years use the other, the same threshold the printouts use.
    ''' </summary>
    Private Sub subAjustaTitulosModelos(ByVal parAno As Integer)
        ' For example, parAno 2017 gives "Modelo 21", and parAno 2018 gives "Modelo 17" on the
        ' first option.
        optModelo17.Text = "Modelo " & IIf(parAno <= 2017, "21", "17") & " - Cadastro de Responsáveis"
        optModelo20.Text = "Modelo " & IIf(parAno <= 2017, "24", "20") & " - Termo de Transferência de Responsabilidade - Almoxarifado"
        optModelo27.Text = "Modelo " & IIf(parAno <= 2017, "30", "27") & " - Demonstrativo da Movimentação dos Bens em Almoxarifado no Exercício"
    End Sub

End Class
