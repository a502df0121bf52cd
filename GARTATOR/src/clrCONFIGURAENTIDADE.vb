' Drives a settings form where the user chooses a default country and federal unit (state), checks
' both against lookups and saves them as stored parameters. Lookup buttons fill the masked fields
' from a selection, and the Leave handlers check each code and show its description. The save
' handler checks the pair again, writes three parameters in one transaction and closes the form.
' The lookups share the globals glbSQL, glbMensagemConsulta and glbItemSelect, which the handlers
' set before a lookup and clear after reading its selection.
Option Explicit On

Imports SUControls
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modXLIB


Public Class clrCONFIGURAENTIDADE
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' True from Form_Load until the first Paint, so the form is reset once more after it first
    ''' appears and later repaints leave user input alone.
    ''' </summary>
    Private locPrimeiraVez As Boolean

    Public Sub Form_Load()
        Try


            locPrimeiraVez = True
            supCentralizaForm(MyBase.Form)
            supAtribuiPermissaoBotoes(MyBase.Form)

            supLimpaForm(MyBase.Form)
        Catch cAPLException As Exception
            ' Errors are shown to the user and not rethrown, so a failure here leaves the form
            ' open.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(MyBase.Form)
            End If
        Catch cAPLException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub mskcdUF_ButtonClick()
        Try
            ' A state lookup needs a country: an empty country returns silently, and an invalid
            ' one sends focus back to the country field.
            If Not supCampoPreenchido(mskcdPais) Then Exit Sub
            If Not funConsistePais(mskcdPais.Text) Then
                supSMsgBox("Não foi informado um País válido.", vbInformation)
                supVoltaCampo(mskcdPais)
                Exit Sub
            End If
            glbSQL = "SELECT CDPAIS, CDUF, NMUF, SGUF FROM UNIDADEFEDERACAO "
            ' The country text is already checked, so CLng yields a number, e.g. text "55" gives
            ' the filter CDPAIS = 55.
            glbSQL = glbSQL & " WHERE UNIDADEFEDERACAO.CDPAIS = " & CLng(mskcdPais.Text)
            glbSQL = glbSQL & " ORDER BY UNIDADEFEDERACAO.NMUF"
            glbMensagemConsulta = "Não há Unidades da Federação cadastradas para este País."
            ' The lookup call takes no query argument, so the query and the empty-result message
            ' are placed in the globals just before it.
            funConsultaTabela(2, "", False)
            If glbItemSelect <> "" Then
                ' Each call takes the next value from the selection, so these three assignments
                ' must stay in this order: country, state code, description.
                mskcdPais.Text = supRetiraRetorno
                mskcdUF.Text = supRetiraRetorno
                mskcdUF.Description = supRetiraRetorno
                ' Clearing the selection keeps a later lookup that picks nothing from reusing this
                ' one.
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch cAPLException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub mskcdPais_ButtonClick()
        Try
            funConsultaTabela(10, "", False)
            If glbItemSelect <> "" Then
                mskcdPais.Text = supRetiraRetorno()
                mskcdPais.Description = supRetiraRetorno()
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch cAPLException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub sbbButtonBar_Grava()
        Try
            ' Nothing is written unless both fields are filled and the state belongs to the
            ' country.
            If Not supCampoPreenchido(mskcdPais) Then Exit Sub
            If Not supCampoPreenchido(mskcdUF) Then Exit Sub
            If Not funConsisteUF(mskcdPais.Text, mskcdUF.Text) Then
                supSMsgBox("Unidade Federativa informada não pertence ao Páis informado.", vbExclamation)
                supVoltaCampo(mskcdUF)
                Exit Sub
            End If

            ' The three writes share one transaction, and any failed write rolls back, so country
            ' and state are never stored apart.
            supBeginTrans()

            If Not funGravaParametro("cdPais                ", Trim(mskcdPais.Text)) Then
                supRollBack()
                Exit Sub
            End If

            If Not funGravaParametro("cdUF                  ", Trim(mskcdUF.Text)) Then
                supRollBack()
                Exit Sub
            End If

            ' Stores the upper-cased abbreviation found from both codes, and Integer.Parse throws
            ' on non-numeric text, which the Catch handles.
            If Not funGravaParametro("UF                    ", UCase(funProcurasgUF(Integer.Parse(mskcdPais.Text), Integer.Parse(mskcdUF.Text), False))) Then
                supRollBack()
                Exit Sub
            End If
            supCommitTrans()
            Me.sbbButtonBar.Buttons("Grava").Enabled = False

            TryCast(MyBase.Form, System.Windows.Forms.Form)?.Close()
        Catch cAPLException As Exception
            ' The flag check avoids a rollback when the exception came before supBeginTrans, such
            ' as during validation.
            If glbInTransacao Then supRollBack()
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub sbbButtonBar_Limpa()
        mskcdPais.Clear()
        mskcdUF.Clear()
        ' Clearing refills the fields with the stored values, not blanks.
        mskcdPais.Text = funLeParametro("cdPais")
        mskcdUF.Text = funLeParametro("cdUF")
        supVoltaCampo(mskcdPais)
    End Sub


    Public Sub mskcdPais_Leave()
        Try
            If Not supValidaCampo(mskcdPais) Then Exit Sub
            If Not supCampoPreenchido(mskcdPais) Then Exit Sub

            ' An empty description means the country was not found, and the state is then cleared
            ' because it cannot belong to an unknown country.
            mskcdPais.Description = funProcuranmPais(Integer.Parse(mskcdPais.Text))
            If mskcdPais.Description = vbNullString Then
                mskcdUF.Clear()
                supSMsgBox("País não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdPais)
            End If
        Catch cAPLException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdUF_Leave()
        Try
            If Not supValidaCampo(mskcdUF) Then Exit Sub

            ' A state typed with no country is discarded.
            If Not supCampoPreenchido(mskcdPais) Then
                mskcdUF.Clear()
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdUF) Then Exit Sub

            ' Val gives zero for "0" or non-numeric text, and that case clears the state instead
            ' of checking it.
            If Val(mskcdUF.Text) <> 0 Then
                If Not funConsistePais(mskcdPais.Text) Then
                    supSMsgBox("País não informado.", vbCritical)
                    supVoltaCampo(mskcdPais)
                    Exit Sub
                Else
                    If Not funConsisteUF(mskcdPais.Text, mskcdUF.Text) Then
                        supSMsgBox("Unidade Federativa não cadastrada.", vbExclamation)
                        supVoltaCampo(mskcdUF)
                        Exit Sub
                    End If
                End If

                ' Even after funConsisteUF passes, an empty result here is still reported as an
                ' unregistered state.
                mskcdUF.Description = funProcurasgUF(Integer.Parse(mskcdPais.Text), Integer.Parse(mskcdUF.Text), True)

                If mskcdUF.Description = vbNullString Then
                    supSMsgBox("Unidade Federativa não cadastrada.", vbExclamation)
                    supVoltaCampo(mskcdUF)
                    Exit Sub
                End If
            Else
                mskcdUF.Clear()
            End If
        Catch cAPLException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub frmCONFIGURAENTIDADE_Shown(sender As Object, e As EventArgs)
        Call supVoltaCampo(mskcdPais)
    End Sub


    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The handlers reach the form's controls only through these interface properties.
    ''' </summary>
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property mskcdUF As SUControls.ISUMask
    Public Property mskcdPais As SUControls.ISUMask

End Class
