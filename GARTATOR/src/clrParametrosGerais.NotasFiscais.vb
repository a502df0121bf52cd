' Event handlers for a settings screen: lookups, two folder fields, a numbered form code and a
' pair of option buttons. Lookups share global state: a handler puts SQL text in glbSQL,
' funConsultaTabela shows the choices, and the picked value comes back in glbItemSelect, which the
' handler copies into its fields and then resets. Each folder field is filled from a folder dialog
' and checked on Leave. The form code is checked on Leave against ParametroRelatorioVariavel rows
' of type 'O'. The two option buttons show or hide, and enable or reset, the same two check boxes.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrParametrosGerais
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Lists the UFs of the country in mskcdPais, but only after funConsistePais accepts that code.
    ''' Both fields are filled from the pick, in the same order as the columns, cdPais then cdUF.
    ''' </summary>
    Public Sub mskcdUF_ButtonClick()
        Try
            'If Nao consiste o Pais ent UF nao pode ser dado F4
            If Not funConsistePais(mskcdPais.Text) Then Exit Sub

            glbSQL = "SELECT cdPais, cdUF, nmUF, sgUF FROM UnidadeFederacao "
            ' The country code goes into the SQL as a bare number with no quotes, so only an
            ' accepted code reaches this line.
            glbSQL = glbSQL & " WHERE UnidadeFederacao.cdPais = " & mskcdPais.Text
            glbSQL = glbSQL & " ORDER BY UnidadeFederacao.nmUF"
            glbMensagemConsulta = "Não há Unidades da Federação cadastradas para este País!"

            funConsultaTabela(2, "", False)

            If glbItemSelect <> "" Then
                mskcdPais.Text = supRetiraRetorno()
                mskcdUF.Text = supRetiraRetorno()
                ' glbItemSelect is cleared so that the next lookup does not see this pick again.
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public WithEvents optNaoExisteRequisicao As SUControls.ISUOptionButton
    Public WithEvents optExisteRequisicao As SUControls.ISUOptionButton

    ''' <summary>
    ''' Shows a folder dialog owned by the given window handle. An empty result, such as a cancel,
    ''' leaves the current text as it is.
    ''' </summary>
    Public Sub mskNFe_ButtonClick(ByVal mskNFehWnd As Integer)
        Dim Dialogo As New SULibrary.clsDialogos
        Dim TempDir As String = ""

        Try
            Dialogo.Titulo = "Local de Importação"
            TempDir = Dialogo.SelecionaPasta(mskNFehWnd)

            If TempDir <> "" Then
                mskNFe.Text = TempDir
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public WithEvents mskNFe As SUControls.ISUMask
    ''' <summary>
    ''' An empty field is allowed. A folder that does not exist gives a warning, clears the field
    ''' and sends focus back to it.
    ''' </summary>
    Public Sub mskNFe_Leave()
        Dim fileFolder As New VBLibrary.VB6FileSystemObject


        On Error GoTo Erro

        If Not supValidaCampo(mskNFe) Then Exit Sub

        If Trim$(mskNFe.Text) = "" Then Exit Sub

        If Not fileFolder.FolderExists(mskNFe.Text) Then
            supSMsgBox("Caminho inválido.", vbExclamation)
            Call Me.mskNFe.Clear()
            supVoltaCampo(mskNFe)
        End If

        Exit Sub

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Does the same as the first folder picker, but for the second path field.
    ''' </summary>
    Public Sub mskNFSe_ButtonClick(ByVal mskNFSehWnd As Integer)
        Dim Dialogo As New SULibrary.clsDialogos
        Dim TempDir As String = ""

        Try
            Dialogo.Titulo = "Local de Importação"
            TempDir = Dialogo.SelecionaPasta(mskNFSehWnd)

            If TempDir <> "" Then
                mskNFSe.Text = TempDir
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public WithEvents mskNFSe As SUControls.ISUMask
    Public Sub mskNFSe_Leave()
        Dim fileFolder As New VBLibrary.VB6FileSystemObject

        On Error GoTo Erro

        If Not supValidaCampo(mskNFSe) Then Exit Sub

        If Trim$(mskNFSe.Text) = "" Then Exit Sub

        If Not fileFolder.FolderExists(mskNFSe.Text) Then
            supSMsgBox("Caminho inválido.", vbExclamation)
            Call Me.mskNFSe.Clear()
            supVoltaCampo(mskNFSe)
        End If

        Exit Sub

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    Public WithEvents mskNotaRecebimento As SUControls.ISUMask
    Public WithEvents lblNotaRecebimento As SUControls.ISULabel
    ''' <summary>
    ''' Lists only rows of type 'O' and writes the whole selected value into the field.
    ''' </summary>
    Public Sub mskNotaRecebimento_ButtonClick()

        Try

            DoEvents6()

            glbSQL = "SELECT * FROM ParametroRelatorioVariavel WHERE tpRelatorio = 'O'"

            funConsultaTabela(28, "", False)

            If glbItemSelect <> "" Then
                mskNotaRecebimento.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Val makes the entry a number, so "007" becomes 7 and text that is not a number becomes 0. A
    ''' code of 0 stops with an empty label and no query. Any other code is looked up by number and
    ''' type 'O', and its name goes into the label.
    ''' </summary>
    Public Sub mskNotaRecebimento_Leave()
        Dim rdoTemp As VBLibrary.DAORecordset

        Try

            If Not supValidaCampo(mskNotaRecebimento) Then Exit Sub

            mskNotaRecebimento.Text = Val(mskNotaRecebimento.Text)
            lblNotaRecebimento.Caption = ""

            If Val(mskNotaRecebimento.Text) = 0 Then Exit Sub

            glbSQL = "SELECT nmRelatorio FROM ParametroRelatorioVariavel "
            glbSQL = glbSQL & " WHERE cdRelatorio = " & Val(mskNotaRecebimento.Text)
            glbSQL = glbSQL & " AND tpRelatorio = 'O'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rdOpenForwardOnly, glbPlataforma, rdoTemp) Then Exit Sub

            ' No row gives an empty caption. So does a row whose name is empty, and both count as
            ' not found.
            lblNotaRecebimento.Caption = If(rdoTemp.EOF, "", rdoTemp("nmRelatorio").Value)

            If lblNotaRecebimento.Caption = "" Then
                supSMsgBox("Formulário não cadastrado !", vbExclamation)
                supVoltaCampo(mskNotaRecebimento)
                lblNotaRecebimento.Caption = ""
                ' The recordset is closed here before the early exit, and again below when the
                ' code is found.
                rdoTemp.Close()
                Exit Sub
            End If
            rdoTemp.Close()


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    Public Sub optExisteRequisicao_Click()

        ' Only when this option is set are the two check boxes shown and enabled. Their values are
        ' left unchanged.
        If optExisteRequisicao.Value = True Then

            chkHabilitaEntregaImediata.Visible = True
            chkHabilitaEntregaImediata.Enabled = True

            chkExigeMaterialComSaldo.Visible = True
            chkExigeMaterialComSaldo.Enabled = True

        End If
    End Sub
    Public Sub optNaoExisteRequisicao_Click()
        If optNaoExisteRequisicao.Value = True Then

            ' Besides being hidden and disabled, both boxes are set to 0, so no hidden option
            ' keeps a checked value.
            chkHabilitaEntregaImediata.Visible = False
            chkHabilitaEntregaImediata.Enabled = False
            chkHabilitaEntregaImediata.Value = 0

            chkExigeMaterialComSaldo.Visible = False
            chkExigeMaterialComSaldo.Enabled = False
            chkExigeMaterialComSaldo.Value = 0

        End If
    End Sub
    Public WithEvents chkHabilitaEntregaImediata As SUControls.ISUCheckBox
    Public WithEvents chkExigeMaterialComSaldo As SUControls.ISUCheckBox

End Class
