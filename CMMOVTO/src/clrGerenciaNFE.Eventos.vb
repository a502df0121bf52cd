' Handlers of the Gerenciamento de NF-e/NFS-e screen that frmGerenciaNFE calls and the first
' commit's controller lacks; written after the ones it has (mskDtRecebimentoArquivo_Leave for a
' date pair, the user and emitter look-ups of the other screens).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports CM.Comum

Partial Public Class clrGerenciaNFE

    Public Sub Form_Load()
        Try
            ' Form_Paint reads this flag, clears the form on the first paint after load and then
            ' resets it, so later repaints keep whatever the user has typed.
            glfPrimeiraVez = True
            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)
            funMudaHelp(Form)
            supCentralizaForm(Form)
            ' Work tables an earlier session left behind are dropped.
            subDeletaTabelasTempAntigas()
        Catch ex As Exception
            ' Every handler in this class catches its own exception and shows the translated error
            ' as a critical message, so a failed step ends the handler without raising to the
            ' form.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If glfPrimeiraVez Then
                glfPrimeiraVez = False
                ' Clearing waits for the first paint, so it runs after all of Form_Load's set-up
                ' steps have finished.
                supLimpaForm(Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ' ---- date ranges: each bound is a date and the start is not after the end ----

    Public Sub mskDtDescarte_Leave(ByVal obj As ISUMask)
        ' Each date pair's Leave handler passes the field that lost focus plus both bounds of its
        ' pair, so one routine checks whichever bound the user just left.
        subValidaPeriodo(obj, mskDtDescarte0, mskDtDescarte1)
    End Sub

    Public Sub mskdtEmissao_Leave(ByVal obj As ISUMask)
        subValidaPeriodo(obj, mskDtEmissao0, mskDtEmissao1)
    End Sub

    Public Sub mskDtImportacao_Leave(ByVal obj As ISUMask)
        subValidaPeriodo(obj, mskDtImportacao0, mskDtImportacao1)
    End Sub

    Public Sub mskDtProcessamento_Leave(ByVal obj As ISUMask)
        subValidaPeriodo(obj, mskDtProcessamento0, mskDtProcessamento1)
    End Sub

    ''' <summary>
    ''' Checks run in order, and each failing step stops the rest: the generic field check, then
    ''' blank, then a valid date, and only then the pair's order. When funTrataDataInicialMenor
    ''' rejects the pair, focus returns to the field just left.
    ''' </summary>
    Private Sub subValidaPeriodo(ByVal obj As ISUMask, ByVal parInicial As ISUMask, ByVal parFinal As ISUMask)
        Try
            If Not supValidaCampo(obj) Then Exit Sub
            ' A blank bound skips both the date check and the order check, so either side of a
            ' range may be left empty.
            If Trim(obj.Text) = "" Then Exit Sub
            ' The field's date is checked against glfDtValidacao, and the order check is reached
            ' only when this check passes.
            If Not supValidaData(obj, glfDtValidacao) Then Exit Sub
            If Not funTrataDataInicialMenor(Me.Form, parInicial, parFinal) Then supVoltaCampo(obj)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ' ---- users (Usuario) ----

    Public Sub mskCdUsuarioDescarte_ButtonClick()
        ' The three user buttons share one look-up, and the chosen code is written into whichever
        ' field's button was clicked.
        subConsultaUsuario(mskCdUsuarioDescarte)
    End Sub

    Public Sub mskCdUsuarioImportacao_ButtonClick()
        subConsultaUsuario(mskCdUsuarioImportacao)
    End Sub

    Public Sub mskCdUsuarioProcessamento_ButtonClick()
        subConsultaUsuario(mskCdUsuarioProcessamento)
    End Sub

    Public Sub mskCdUsuarioImportacao_Leave()
        Try
            If Not supValidaCampo(mskCdUsuarioImportacao) Then Exit Sub
            If Trim(mskCdUsuarioImportacao.Text) = "" Then
                mskCdUsuarioImportacao.Description = ""
                Exit Sub
            End If
            ' Val then CStr turns the typed text into a plain number, so " 007" is searched as "7"
            ' in cdUsuario, and the matching nmUsuario becomes the field's description.
            mskCdUsuarioImportacao.Description = funRetornoDescricao(CStr(Val(mskCdUsuarioImportacao.Text)), "Usuario", "cdUsuario", "nmUsuario")
            ' An empty description means no user matched, so the code is refused and focus goes
            ' back to the field.
            If Trim(mskCdUsuarioImportacao.Description) = "" Then
                supSMsgBox("Usuário não cadastrado.", vbExclamation)
                supVoltaCampo(mskCdUsuarioImportacao)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub subConsultaUsuario(ByVal parCampo As ISUMask)
        Try
            ' The look-up reports the chosen row through the shared glbItemSelect, and an empty
            ' value means nothing was chosen.
            funConsultaTabela(63, "", False)
            If glbItemSelect <> "" Then
                parCampo.Text = glbItemSelect
                ' The shared selection is reset so that a later look-up does not pick up this
                ' one's value.
                glbItemSelect = VB6VariantMethods.Null6
                ' The TAB moves focus off the field, so its Leave handler runs on the new value;
                ' for the import user this fills in the user's name.
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ' ---- emitter (NF-e) / provider (NFS-e) ----

    Public Sub mskNrCPFEmitente_ButtonClick()
        ' With optTpDocumento0 set, the CPF is searched among NF-e emitters, and otherwise among
        ' NFS-e providers; the CNPJ button below uses the same rule.
        subConsultaEmitente(mskNrCPFEmitente, If(optTpDocumento0.Value, "NR_CPF_CNPJ_EMIT", "NR_CPF_CNPJ_PRESTADOR"))
    End Sub

    Public Sub mskNrCNPJEmitente_ButtonClick()
        subConsultaEmitente(mskNrCNPJEmitente, If(optTpDocumento0.Value, "NR_CPF_CNPJ_EMIT", "NR_CPF_CNPJ_PRESTADOR"))
    End Sub

    Public Sub mskNrInscricaoEstadualEmitente_ButtonClick()
        ' The state and municipal registration columns are fixed and do not depend on the document
        ' type chosen.
        subConsultaEmitente(mskNrInscricaoEstadualEmitente, "NR_INSC_EST_EMIT")
    End Sub

    Public Sub mskNrInscricaoMunicipalEmitente_ButtonClick()
        subConsultaEmitente(mskNrInscricaoMunicipalEmitente, "NR_INSC_MUNICIPAL_EMIT")
    End Sub

    Public Sub mskNrCPFEmitente_Leave()
        Try
            If Not supValidaCampo(mskNrCPFEmitente) Then Exit Sub
            ' Val of a blank or all-zero field is 0, so an empty CPF skips the check instead of
            ' being rejected.
            If Val(mskNrCPFEmitente.Text) = 0 Then Exit Sub
            If Not supValidaCPF(mskNrCPFEmitente) Then supVoltaCampo(mskNrCPFEmitente)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrCNPJEmitente_Leave()
        Try
            If Not supValidaCampo(mskNrCNPJEmitente) Then Exit Sub
            If Val(mskNrCNPJEmitente.Text) = 0 Then Exit Sub
            ' The CNPJ goes through supValidaCGC, and if it is refused, focus goes back to the
            ' field.
            If Not supValidaCGC(mskNrCNPJEmitente) Then supVoltaCampo(mskNrCNPJEmitente)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrInscricaoEstadualEmitente_Leave()
        subValidaCampoTexto(mskNrInscricaoEstadualEmitente)
    End Sub

    Public Sub mskNrInscricaoMunicipalEmitente_Leave()
        subValidaCampoTexto(mskNrInscricaoMunicipalEmitente)
    End Sub

    Public Sub mskNrNFE_NFSE_Leave()
        subValidaCampoTexto(mskNrNFE_NFSE)
    End Sub

    ''' <summary>
    ''' Free-text fields get only the generic field check, and its result is not used because
    ''' nothing follows it.
    ''' </summary>
    Private Sub subValidaCampoTexto(ByVal parCampo As ISUMask)
        Try
            supValidaCampo(parCampo)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Look-up over the documents of the kind chosen (NFE for NF-e, NFSE for NFS-e) by the
    ''' emitter's number.
    ''' </summary>
    Private Sub subConsultaEmitente(ByVal parCampo As ISUMask, ByVal parColuna As String)
        Try
            ' The look-up is set up entirely through shared globals before supConsultaTabela runs,
            ' so all of them must be assigned first.
            glbTituloConsulta = If(optTpDocumento0.Value, "Emitentes", "Prestadores")
            glbNomeTabela = If(optTpDocumento0.Value, "NFE", "NFSE")
            ' For a CPF on an NF-e this becomes "NR_CPF_CNPJ_EMIT NM_RAZAO_SOCIAL_EMIT", which
            ' lines up with the two headings in glbNomeColunas, while glbRetorno names the column
            ' copied back into the field.
            glbCampo = parColuna & " " & If(optTpDocumento0.Value, "NM_RAZAO_SOCIAL_EMIT", "DS_RAZAO_SOCIAL_PRESTADOR")
            glbRetorno = parColuna
            glbSQL = ""
            glbNomeColunas = "[Número] [Razão Social]"
            supConsultaTabela("", Nothing)
            If glbItemSelect <> "" Then
                parCampo.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ' ---- search (Consulta / Atualiza, and after an action) ----

    ''' <summary>
    ''' Records what is searched (document type, situation, critique, folder) for the actions that
    ''' follow, reads the folder's XML files when the search is over files, fills the grid and turns
    ''' on the actions the searched situation allows.
    ''' </summary>
    Private Sub subConsulta()
        Dim locTemDocumentos As Boolean
        Try
            ' The search settings are kept in glfConsulta* fields, so the actions that follow work
            ' on what was searched even if the screen is changed afterwards.
            glfConsultaTipoDocumento = If(optTpDocumento0.Value, enumTipoDocumento.NFE, enumTipoDocumento.NFSE)
            glfConsultaSituacao = cboSituacao.ItemData(cboSituacao.ListIndex)
            ' With no critique selected, the stored value is -1.
            glfConsultaCritica = If(cboCritica.ListIndex >= 0, cboCritica.ItemData(cboCritica.ListIndex), -1)
            glfConsultaCaminhoArquivos = Trim(txtLocalNFE_NFSE.Text)

            ' If reading the folder fails, the routine stops here, and the grid and buttons keep
            ' their previous state.
            If Not funCarregaItensDiretorio(True, glfConsultaTipoDocumento, cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex)) Then Exit Sub
            If glfConsultaTipoDocumento = enumTipoDocumento.NFE Then
                subCarregaNFeGrid()
            Else
                subCarregaNFSeGrid()
            End If
            subAjustaGrid(glfConsultaSituacao, glfConsultaTipoDocumento)

            ' Only an upper bound above zero counts as having documents; with UBound 0, every
            ' action except Atualiza is turned off.
            locTemDocumentos = UBound(glfMtzNFes) > 0
            sbbButtonBar.Buttons("Importa").Enabled = locTemDocumentos And funVeriricaAcaoPermitida(enumAcao.importar, glfConsultaSituacao)
            sbbButtonBar.Buttons("Exporta").Enabled = locTemDocumentos And funVeriricaAcaoPermitida(enumAcao.exportar, glfConsultaSituacao)
            sbbButtonBar.Buttons("Descarta").Enabled = locTemDocumentos And funVeriricaAcaoPermitida(enumAcao.descartar, glfConsultaSituacao)
            sbbButtonBar.Buttons("Exclui").Enabled = locTemDocumentos And funVeriricaAcaoPermitida(enumAcao.excluir, glfConsultaSituacao)
            sbbButtonBar.Buttons("Remove Crítica de Razão Social Divergente").Enabled = locTemDocumentos And funVeriricaAcaoPermitida(enumAcao.apagarCriticaRazaoSocial, glfConsultaSituacao)
            ' SEFAZ validation depends only on the document type and not on the situation, so it
            ' is offered only for NF-e searches.
            sbbButtonBar.Buttons("Valida NF-e no SEFAZ").Enabled = locTemDocumentos And glfConsultaTipoDocumento = enumTipoDocumento.NFE
            sbbButtonBar.Buttons("Visualiza").Enabled = locTemDocumentos
            sbbButtonBar.Buttons("Imprime").Enabled = locTemDocumentos
            sbbButtonBar.Buttons("Atualiza").Enabled = True
            ' The results tab is enabled and brought to the front once the grid is filled.
            SSTabNota.TabEnabled(1) = True
            SSTabNota.Tab = 1
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
