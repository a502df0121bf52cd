' Builds the document search screen for NF-e and NFS-e and turns its filters into an SQL query.
' Choosing a document type or a situation shows, hides and relabels frames, fields and grid
' columns. funMontaConsultaNFSe then reads that state, so a filter field counts only while its
' frame is visible. The enabled state of txtLocalNFE_NFSE decides whether queries read the
' temporary tables or the permanent NFE/NFSE tables. A set of progress routines locks the tab and
' button bar during long work and shares a cancel flag with the caller.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports CM.Comum

Partial Public Class clrGerenciaNFE
    Inherits SUControlador

    ''' <summary>
    ''' The four frames group the filters by stage; their Visible state is set in cboSituacao_Click
    ''' and later tells funMontaConsultaNFSe which groups of conditions to add.
    ''' </summary>
    Public WithEvents fraInformacoesGerais As ISUFrame
    Public WithEvents fraImportacao As ISUFrame
    Public WithEvents fraDescarte As ISUFrame
    Public WithEvents fraProcessamento As ISUFrame
    Public WithEvents mskCdUsuarioDescarte As ISUMask
    Public WithEvents lblTpNFE_NFSE As ISULabel
    Public WithEvents fraEmitente As ISUFrame
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents SSTabNota As ISUSSTab
    Public WithEvents pnlProgresso As ISUPictureBox
    Public WithEvents progressBar As SUProgressBar
    Public WithEvents lblStatusProgresso As ISULabel
    Public WithEvents trgDocumentos As ISUGrid
    Public WithEvents mskCdMotivoDescarte As ISUMask
    ''' <summary>
    ''' Range fields come in pairs: suffix 0 is the lower bound (&gt;=) and suffix 1 is the upper
    ''' bound (&lt;=) in the generated SQL.
    ''' </summary>
    Public WithEvents mskDtDescarte0 As ISUMask
    Public WithEvents mskDtDescarte1 As ISUMask
    ''' <summary>
    ''' Only one of these four option buttons is meant to be active; the one that is set decides
    ''' which emitter identifier mask is shown and which column is filtered.
    ''' </summary>
    Public WithEvents optTpDocPesqEmitente0 As ISUOptionButton
    Public WithEvents optTpDocPesqEmitente1 As ISUOptionButton
    Public WithEvents optTpDocPesqEmitente2 As ISUOptionButton
    Public WithEvents optTpDocPesqEmitente3 As ISUOptionButton
    ''' <summary>
    ''' Declared WithEvents so optTpDocumento0_Click can bind to its Click event through Handles.
    ''' </summary>
    Public WithEvents optTpDocumento0 As ISUOptionButton


    ''' <summary>
    ''' All four frames are made visible first and each situation then hides what does not apply, so
    ''' no frame stays hidden from an earlier choice. Situations not listed fall to Case Else, which
    ''' keeps only the general information frame.
    ''' </summary>
    Public Sub cboSituacao_Click()

        fraInformacoesGerais.Visible = True
        fraProcessamento.Visible = True
        fraImportacao.Visible = True
        fraDescarte.Visible = True

        ' ItemData holds the situation code of the selected item; a ListIndex of -1 (nothing
        ' selected) is not handled here.
        Select Case cboSituacao.ItemData(cboSituacao.ListIndex)

            Case enumSituacaoArquivoNF.NFReprRet
                fraProcessamento.Visible = False
                subExibeCampo(False, False)

            Case enumSituacaoArquivoNF.NFProcessada
                fraDescarte.Visible = False
                subExibeCampo(False, False)

            Case enumSituacaoArquivoNF.NFDescartada
                fraDescarte.Visible = False
                fraProcessamento.Visible = False
                subExibeCampo(False, False)

            Case enumSituacaoArquivoNF.NFInconsistente
                fraDescarte.Visible = False
                fraProcessamento.Visible = False
                subExibeCampo(False, True)
                ' Inconsistent files also need the criticism list, loaded for whichever document
                ' type is currently selected; optTpDocumento0 set means NF-e, anything else NFS-e.
                subCarregaCriticas(If(optTpDocumento0.Value, enumTipoDocumento.NFE, enumTipoDocumento.NFSE))

            Case enumSituacaoArquivoNF.NFRegImp
                fraDescarte.Visible = False
                fraProcessamento.Visible = False
                fraImportacao.Visible = False
                subExibeCampo(True, False)

            ' Awaiting import is the only situation that also hides the general information frame,
            ' so no document, emitter, emission or protocol filter applies to it.
            Case enumSituacaoArquivoNF.NFAguardandoImp
                fraProcessamento.Visible = False
                fraImportacao.Visible = False
                fraDescarte.Visible = False
                fraInformacoesGerais.Visible = False
                subExibeCampo(True, False)

            Case enumSituacaoArquivoNF.NFImportada, enumSituacaoArquivoNF.NFAguardandoProcessamento
                fraDescarte.Visible = False
                fraProcessamento.Visible = False
                fraImportacao.Visible = False
                subExibeCampo(True, False)

            Case Else
                fraDescarte.Visible = False
                fraProcessamento.Visible = False
                fraImportacao.Visible = False
                subExibeCampo(False, False)
        End Select

    End Sub

    ' Rotina...: funTrataDataInicialMenor
    ' Objetivo.: Verifica se as datas informadas estão corretas
    Private Function funTrataDataInicialMenor(ByVal FormActiveControlhWnd As ISUForm, ByVal campoInicial As ISUMask, ByVal campoFinal As ISUMask) As Boolean

        ' An empty bound means there is no range to check, so the pair counts as valid.
        If Trim(campoInicial.Text) = "" Or Trim(campoFinal.Text) = "" Then
            funTrataDataInicialMenor = True
            Exit Function
        End If

        ' Compares the formatted dates. Example: start 10/05 and end 01/05 gives False, while
        ' equal dates give True.
        If VB6Methods.CDate6(campoInicial.FormattedText) > VB6Methods.CDate6(campoFinal.FormattedText) Then
            funTrataDataInicialMenor = False
        Else
            funTrataDataInicialMenor = True
        End If

        If Not funTrataDataInicialMenor Then
            ' When focus is still on one of the two date fields the error is swallowed and True
            ' returned, so the message appears only after focus has left both fields.
            If FormActiveControlhWnd.ActiveControl6 Is campoInicial Or FormActiveControlhWnd.ActiveControl6 Is campoFinal Then
                funTrataDataInicialMenor = True
            Else
                supSMsgBox("Data inicial não pode ser maior que a data final.", vbExclamation)
            End If
        End If

    End Function



    ' Rotina...: mskDtRecebimentoArquivo0_Leave
    ' Objetivo.: Valida a data de recebimento do arquivo
    Public Sub mskDtRecebimentoArquivo0_Leave()

        '
        ' Nota: Toda modificação feita nesta rotina também deverá ser feita na
        '       rotina: mskDtRecebimentoArquivo1_Leave
        '
        mskDtRecebimentoArquivo_Leave(mskDtRecebimentoArquivo0)
    End Sub

    Public Sub mskDtRecebimentoArquivo1_Leave()

        '
        ' Nota: Toda modificação feita nesta rotina também deverá ser feita na
        '       rotina: mskDtRecebimentoArquivo0_Leave
        '
        mskDtRecebimentoArquivo_Leave(mskDtRecebimentoArquivo1)

    End Sub

    ' Rotina...: mskDtRecebimentoArquivo_Leave
    ' Objetivo.: Valida a data de recebimento do arquivo
    Public Sub mskDtRecebimentoArquivo_Leave(ByRef obj As ISUMask)

        ' Any error from the validations below goes to the handler, which shows the translated
        ' message instead of raising it.
        On Error GoTo trata

        ' Stops at the first failed check: generic field validation, then date validation against
        ' glfDtValidacao, then the range check over both receipt fields.
        If Not supValidaCampo(obj) Then Exit Sub

        If Trim(obj.Text) <> "" Then
            If Not supValidaData(obj, glfDtValidacao) Then
                Exit Sub
            Else
                If Not funTrataDataInicialMenor(Me.Form, mskDtRecebimentoArquivo0, mskDtRecebimentoArquivo1) Then
                    ' An inverted range sends focus back to the field just left, whichever of the
                    ' pair it was.
                    supVoltaCampo(obj)
                End If
            End If
        End If

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Each wrapper passes its own mask to the shared routine for that range, so both ends of a
    ''' range get the same validation.
    ''' </summary>
    Public Sub mskDtDescarte_Leave0()
        mskDtDescarte_Leave(mskDtDescarte0)
    End Sub

    Public Sub mskDtDescarte_Leave1()
        mskDtDescarte_Leave(mskDtDescarte1)
    End Sub

    Public Sub mskdtEmissao0_Leave()
        mskdtEmissao_Leave(mskDtEmissao0)
    End Sub

    Public Sub mskdtEmissao1_Leave()
        mskdtEmissao_Leave(mskDtEmissao1)
    End Sub

    Public Sub mskDtImportacao0_Leave()
        mskDtImportacao_Leave(mskDtImportacao0)
    End Sub

    Public Sub mskDtImportacao1_Leave()
        mskDtImportacao_Leave(mskDtImportacao1)
    End Sub

    Public Sub mskDtProcessamento0_Leave()
        mskDtProcessamento_Leave(mskDtProcessamento0)
    End Sub

    Public Sub mskDtProcessamento1_Leave()
        mskDtProcessamento_Leave(mskDtProcessamento1)
    End Sub

    ' Rotina...: funRetorinaTabelaNFConsulta
    ' Objetivo.: Retorna o nome da tabela temporária a utilizada para a consulta das NFE's ou NFSE's
    Private Function funRetorinaTabelaNFConsulta(ByVal parTpDocumento As enumTipoDocumento) As String

        ' The empty initial value is always replaced, since both branches below assign a table
        ' name.
        funRetorinaTabelaNFConsulta = ""

        ' Without a file search the permanent tables are used; with one, the temporary table names
        ' kept in glfNmTabelaNFeTemp and glfNmTabelaNFSeTemp are returned.
        If Not funVerificaConsultaSobreArquivos() Then
            If parTpDocumento = enumTipoDocumento.NFE Then
                funRetorinaTabelaNFConsulta = "NFE"
            Else
                funRetorinaTabelaNFConsulta = "NFSE"
            End If
            Exit Function
        End If

        If parTpDocumento = enumTipoDocumento.NFE Then
            funRetorinaTabelaNFConsulta = glfNmTabelaNFeTemp
        Else
            funRetorinaTabelaNFConsulta = glfNmTabelaNFSeTemp
        End If

    End Function

    ' Rotina...: funVerificaConsultaSobreArquivos
    ' Objetivo.: Retorna se busca no banco e arquivos ou somente no banco
    Private Function funVerificaConsultaSobreArquivos() As Boolean
        ' The search covers files as well as the database only while the folder field is enabled;
        ' every table choice in this class depends on this.
        funVerificaConsultaSobreArquivos = txtLocalNFE_NFSE.Enabled
    End Function

    Public Sub mskNrProtocolo_Leave()

        Try
            ' The returned Boolean is ignored; only an exception is shown, as a translated
            ' message.
            supValidaCampo(mskNrProtocolo)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Each option button forwards its position as the index, so button N shows mask N in
    ''' optTpDocPesqEmitente_Click.
    ''' </summary>
    Public Sub optTpDocPesqEmitente0_Click()
        Dim Index As Short
        Index = 0
        optTpDocPesqEmitente_Click(Index)
    End Sub
    Public Sub optTpDocPesqEmitente1_Click()
        Dim Index As Short
        Index = 1
        optTpDocPesqEmitente_Click(Index)
    End Sub
    Public Sub optTpDocPesqEmitente2_Click()
        Dim Index As Short
        Index = 2
        optTpDocPesqEmitente_Click(Index)
    End Sub
    Public Sub optTpDocPesqEmitente3_Click()
        Dim Index As Short
        Index = 3
        optTpDocPesqEmitente_Click(Index)
    End Sub


    ''' <summary>
    ''' Shows exactly one identifier mask: 0 CPF, 1 CNPJ, 2 state registration, 3 municipal
    ''' registration. Any other index leaves visibility unchanged.
    ''' </summary>
    Private Sub optTpDocPesqEmitente_Click(ByRef Index As Short)

        Select Case Index
            Case 0
                mskNrCPFEmitente.Visible = True
                mskNrCNPJEmitente.Visible = False
                mskNrInscricaoMunicipalEmitente.Visible = False
                mskNrInscricaoEstadualEmitente.Visible = False
            Case 1
                mskNrCPFEmitente.Visible = False
                mskNrCNPJEmitente.Visible = True
                mskNrInscricaoMunicipalEmitente.Visible = False
                mskNrInscricaoEstadualEmitente.Visible = False
            Case 2
                mskNrCPFEmitente.Visible = False
                mskNrCNPJEmitente.Visible = False
                mskNrInscricaoEstadualEmitente.Visible = True
                mskNrInscricaoMunicipalEmitente.Visible = False
            Case 3
                mskNrCPFEmitente.Visible = False
                mskNrCNPJEmitente.Visible = False
                mskNrInscricaoMunicipalEmitente.Visible = True
                mskNrInscricaoEstadualEmitente.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Applies the shared NF-e setup first and then the NF-e labels; the protocol field takes only
    ''' numbers here.
    ''' </summary>
    Public Sub optTpDocumento0_Click() Handles optTpDocumento0.Click
        Dim Index As Short

        Index = 0
        optTpDocumento_Click(Index)
        txtLocalNFE_NFSE.Caption = "Local NF-e recebidos:"
        mskNrNFE_NFSE.Caption = "NF-e:"
        fraInformacoesGerais.Text = "Informações Gerais da NF-e"
        mskNrProtocolo.Caption = "Protocolo de Autorização"
        mskNrProtocolo.DataType = SUMaskDataType.Numerica

    End Sub

    ''' <summary>
    ''' Same order as the NF-e handler, but the protocol field becomes a free-text verification code
    ''' with no data type restriction.
    ''' </summary>
    Public Sub optTpDocumento1_Click() Handles optTpDocumento1.Click
        Dim Index As Short

        Index = 1
        optTpDocumento_Click(Index)
        txtLocalNFE_NFSE.Caption = "Local NFS-e recebidos:"
        mskNrNFE_NFSE.Caption = "NFS-e:"
        fraInformacoesGerais.Text = "Informações Gerais da NFS-e"
        mskNrProtocolo.Caption = "Código de Verificação"
        mskNrProtocolo.DataType = SUMaskDataType.Vazia

    End Sub

    ''' <summary>
    ''' Index 0 selects NF-e and every other value NFS-e. glfTpDocumentoSelecionado is set first so
    ''' the loads that follow see the new type.
    ''' </summary>
    Private Sub optTpDocumento_Click(ByRef Index As Short)

        Dim xLocalSalvar As String = ""

        If Index = 0 Then
            glfTpDocumentoSelecionado = enumTipoDocumento.NFE
            funCarregaTipoNF(enumTipoDocumento.NFE)
            xLocalSalvar = [AS].Comum.modXLIB.funLeParametro("PastaArmazenamentoNFe")
            ' The stored folder parameter replaces the folder text only when it is not empty, so
            ' an unset parameter keeps what the user typed.
            If xLocalSalvar <> "" Then txtLocalNFE_NFSE.Text = xLocalSalvar
            lblTpNFE_NFSE.Caption = "Tipo de NF-e:"
            fraEmitente.Text = "Emitente"
            ' The NF-e number mask takes 44 digits in eleven groups of four; NFS-e uses a single
            ' 15-digit mask.
            mskNrNFE_NFSE.Mask = "#### #### #### #### #### #### #### #### #### #### ####"
            mskNrProtocolo.Mask = "###############"
            subCarregaCriticas(enumTipoDocumento.NFE)
        Else
            glfTpDocumentoSelecionado = enumTipoDocumento.NFSE

            funCarregaTipoNF(enumTipoDocumento.NFSE)
            xLocalSalvar = [AS].Comum.modXLIB.funLeParametro("PastaArmazenamentoNFSe")
            If xLocalSalvar <> "" Then txtLocalNFE_NFSE.Text = xLocalSalvar

            lblTpNFE_NFSE.Caption = "Tipo de NFS-e:"
            fraEmitente.Text = "Prestador"
            mskNrNFE_NFSE.Mask = "###############"
            ' With no mask, MaxLength alone caps the NFS-e verification code at 15 characters.
            mskNrProtocolo.Mask = ""
            mskNrProtocolo.MaxLength = 15
            subCarregaCriticas(enumTipoDocumento.NFSE)
        End If
    End Sub

    Public Sub sbbButtonBar_Consulta()

        subConsulta()

    End Sub

    ''' <summary>
    ''' Disables the tab and button bar so no other action can start while work runs, and clears the
    ''' cancel flag from any earlier run.
    ''' </summary>
    Private Sub subInicializaProgresso(ByVal parDescricao As String, ByVal parMaxValue As Short)

        SSTabNota.Enabled = False
        sbbButtonBar.Enabled = False
        glfFlCancelarProcessamento = False

        pnlProgresso.Visible = True
        ' The panel is moved to a fixed position only when it is the concrete picture box type,
        ' because the interface does not expose Top and Left.
        If TypeOf pnlProgresso Is SUPictureBox Then
            CObj(pnlProgresso).Top = 3300
            CObj(pnlProgresso).Left = 2430
        End If

        If Not progressBar Is Nothing Then
            ' A maximum of zero or less leaves the bar's current Max in place; the value always
            ' restarts at zero.
            If parMaxValue > 0 Then CType(progressBar, VB6ProgressBar).Max = parMaxValue
            CObj(progressBar).Value = 0
        End If

        lblStatusProgresso.Caption = parDescricao
        ' DoEvents lets the panel and label repaint before the caller's loop takes over the UI
        ' thread.
        VB6Methods.DoEvents6()

    End Sub

    ''' <summary>
    ''' Each call advances the bar by one step; callers call it once per item so the count meets the
    ''' Max set in subInicializaProgresso.
    ''' </summary>
    Private Sub subIncremetaProgresso(ByVal parStatus As String)

        lblStatusProgresso.Caption = parStatus
        If Not progressBar Is Nothing Then
            CObj(progressBar).Value += 1
            VB6Methods.DoEvents6()
        End If

    End Sub

    ''' <summary>
    ''' Undoes the locking from subInicializaProgresso and should close every run it started, or the
    ''' screen stays disabled.
    ''' </summary>
    Private Sub subFinalizaProgresso()

        SSTabNota.Enabled = True
        sbbButtonBar.Enabled = True
        pnlProgresso.Visible = False

    End Sub

    ''' <summary>
    ''' Reading the flag also resets it, so a single cancel request ends only one loop.
    ''' </summary>
    Private Function funVerificaProcessoCancelado() As Boolean

        If glfFlCancelarProcessamento Then
            glfFlCancelarProcessamento = False
            funVerificaProcessoCancelado = True
        Else
            funVerificaProcessoCancelado = False
        End If
    End Function

    Private Sub subExibeColuna(parColuna As Int16, parExibe As Boolean)

        ' The column is written only when its state differs, which skips redundant changes to the
        ' grid.
        If trgDocumentos.Column(parColuna).Visible <> parExibe Then trgDocumentos.Column(parColuna).Visible = parExibe

    End Sub

    ''' <summary>
    ''' Relabels the shared columns for the document type, then resets visibility: columns 11 to 16
    ''' hidden, 4 to 8 and 10 shown. The situation then adds its own pair. Example: processed shows
    ''' 15 and 16, while awaiting import hides the base columns again. Column 9 is never toggled
    ''' here.
    ''' </summary>
    Private Sub subAjustaGrid(parSituacaoPesquisada As enumSituacaoArquivoNF, parTpDocumento As enumTipoDocumento)

        If parTpDocumento = enumTipoDocumento.NFE Then
            trgDocumentos.Column(4).Header = "Nº da NF-e"
            trgDocumentos.Column(4).Width = 45
            trgDocumentos.Column(5).Header = "Emitente"
            trgDocumentos.Column(9).Header = "Protocolo de Autorização"
            trgDocumentos.Column(7).Header = "Num. Nota"
            trgDocumentos.Column(7).Width = 10
            trgDocumentos.Column(8).Header = "Série"
        Else
            trgDocumentos.Column(4).Header = "Nº da NFS-e"
            trgDocumentos.Column(4).Width = 16
            trgDocumentos.Column(5).Header = "Prestador"
            trgDocumentos.Column(9).Header = "Código de Verificação"
            trgDocumentos.Column(7).Header = "Num. Nota RPS"
            trgDocumentos.Column(7).Width = 13
            trgDocumentos.Column(8).Header = "Série RPS"
        End If
        subExibeColuna(13, False)
        subExibeColuna(14, False)
        subExibeColuna(11, False)
        subExibeColuna(12, False)
        subExibeColuna(15, False)
        subExibeColuna(16, False)

        subExibeColuna(4, True)
        subExibeColuna(5, True)
        subExibeColuna(6, True)
        subExibeColuna(7, True)
        subExibeColuna(8, True)
        subExibeColuna(10, True)

        Select Case parSituacaoPesquisada
            Case enumSituacaoArquivoNF.NFReprRet
                subExibeColuna(13, True)
                subExibeColuna(14, True)
            Case enumSituacaoArquivoNF.NFDescartada, enumSituacaoArquivoNF.NFInconsistente
                subExibeColuna(11, True)
                subExibeColuna(12, True)
            Case enumSituacaoArquivoNF.NFProcessada
                subExibeColuna(15, True)
                subExibeColuna(16, True)
            Case enumSituacaoArquivoNF.NFAguardandoImp
                subExibeColuna(4, False)
                subExibeColuna(5, False)
                subExibeColuna(6, False)
                subExibeColuna(7, False)
                subExibeColuna(8, False)
                subExibeColuna(10, False)
        End Select

    End Sub

    ''' <summary>
    ''' Builds the NFS-e search text. A field becomes a condition only when it holds a value and its
    ''' frame is visible, so changing frame rules in cboSituacao_Click changes the query.
    ''' </summary>
    Private Function funMontaConsultaNFSe() As String

        Dim xSQL As String
        xSQL = "SELECT "
        xSQL = xSQL & "    NFSE.PKID"
        xSQL = xSQL & ",   NFSE.NR_NFSE"
        xSQL = xSQL & ",   NFSE.NR_CPF_CNPJ_PRESTADOR"
        xSQL = xSQL & ",   NFSE.NM_ARQUIVO"
        xSQL = xSQL & ",   NFSE.DS_RAZAO_SOCIAL_PRESTADOR"
        xSQL = xSQL & ",   NFSE.DT_EMISSAO"
        xSQL = xSQL & ",   NFSE.NR_RPS"
        xSQL = xSQL & ",   NFSE.SERIE_RPS"
        xSQL = xSQL & ",   NFSE.CD_NFSE_VERIFICACAO"
        xSQL = xSQL & ",   NFSE.VL_SERVICOS"
        xSQL = xSQL & ",   NFSE.FK_NFE_NFSE_SITUACAO"
        xSQL = xSQL & ",   NFSE.DT_IMPORTACAO"
        xSQL = xSQL & ",   NFSE.CD_USUARIO_IMPORTACAO"
        xSQL = xSQL & ",   NFSE.DT_DESCARTE"
        xSQL = xSQL & ",   NFSE.CD_USUARIO_DESCARTE"
        xSQL = xSQL & ",   NFSE.DT_PROCESSAMENTO"
        xSQL = xSQL & ",   NFSE.CD_USUARIO_PROCESSAMENTO"
        xSQL = xSQL & ",   NFSE.DT_RECEBIMENTO"
        xSQL = xSQL & ",   NFSE.FK_NFSE_TIPO"
        xSQL = xSQL & ",   SIT.DS_SITUACAO"
        xSQL = xSQL & ",   TP.DS_TIPO"
        ' Reads the temporary table while the file search is active, otherwise NFSE itself; the
        ' alias NFSE lets the rest of the text stay the same in both cases.
        xSQL = xSQL & " FROM " & If(funVerificaConsultaSobreArquivos, glfNmTabelaNFSeTemp, "NFSE") & " AS NFSE"
        xSQL = xSQL & " LEFT JOIN NFSE_TIPO TP"
        xSQL = xSQL & "    ON TP.PKID = NFSE.FK_NFSE_TIPO"
        ' INNER JOIN drops rows whose situation has no match, while the LEFT JOIN keeps rows with
        ' no type.
        xSQL = xSQL & " INNER JOIN NFE_NFSE_SITUACAO SIT"
        xSQL = xSQL & "    ON SIT.PKID = NFSE.FK_NFE_NFSE_SITUACAO"

        ' The situation filter is always present, so every following condition can start with AND.
        xSQL = xSQL & " WHERE FK_NFE_NFSE_SITUACAO = " & cboSituacao.ItemData(cboSituacao.ListIndex)

        If cboSituacao.ItemData(cboSituacao.ListIndex) = enumSituacaoArquivoNF.NFInconsistente Then
            ' For inconsistent files a criticism other than 99 keeps only documents that have at
            ' least one record of that criticism in NFSE_CRITICA.
            If cboCritica.ItemData(cboCritica.ListIndex) <> 99 Then
                xSQL = xSQL & " AND EXISTS ("
                xSQL = xSQL & "    SELECT TOP 1 0"
                xSQL = xSQL & "    FROM NFSE_CRITICA"
                xSQL = xSQL & "    WHERE FK_NFSE = NFSE.PKID"
                xSQL = xSQL & "       AND FK_NFE_NFSE_CRITICA_PROCESSAMENTO = " & CStr(cboCritica.ItemData(cboCritica.ListIndex))
                xSQL = xSQL & " )"
            End If
        End If

        ' The type filter is skipped when type 99 is selected and for files awaiting import.
        If cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex) <> 99 _
           AndAlso cboSituacao.ItemData(cboSituacao.ListIndex) <> enumSituacaoArquivoNF.NFAguardandoImp Then
            xSQL = xSQL & " AND FK_NFSE_TIPO = " & cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex)
        End If

        If Trim(mskDtRecebimentoArquivo0.Text) <> "" Then
            xSQL = xSQL & " AND DT_RECEBIMENTO >= " & supRetornaDataSQL(mskDtRecebimentoArquivo0.Text)
        End If

        If Trim(mskDtRecebimentoArquivo1.Text) <> "" Then
            xSQL = xSQL & " AND DT_RECEBIMENTO <= " & supRetornaDataSQL(mskDtRecebimentoArquivo1.Text)
        End If

        If fraInformacoesGerais.Visible Then
            If Trim(mskNrNFE_NFSE.Text) <> "" Then
                ' Leading zeros are removed before the number is compared, and single quotes are
                ' doubled to keep the literal intact.
                xSQL = xSQL & " AND NR_NFSE = '" & Replace(supRetira0Esquerda(mskNrNFE_NFSE.Text), "'", "''") & "'"
            End If

            If optTpDocPesqEmitente0.Value Then
                ' Val turns the text into a number, so an empty or zero entry adds no filter and
                ' the value is written without leading zeros; CPF and CNPJ both compare against
                ' the same column.
                If Val(mskNrCPFEmitente.Text) > 0 Then
                    xSQL = xSQL & " AND NR_CPF_CNPJ_PRESTADOR = '" & CStr(Val(mskNrCPFEmitente.Text)) & "'"
                End If
            ElseIf optTpDocPesqEmitente1.Value Then
                If Val(mskNrCNPJEmitente.Text) > 0 Then
                    xSQL = xSQL & " AND NR_CPF_CNPJ_PRESTADOR = '" & CStr(Val(mskNrCNPJEmitente.Text)) & "'"
                End If
            ElseIf optTpDocPesqEmitente2.Value Then
                If Trim(mskNrInscricaoEstadualEmitente.Text) <> "" Then
                    ' Registration numbers are wrapped in double quote characters, with embedded
                    ' double quotes doubled, after leading zeros are removed.
                    xSQL = xSQL & " AND NR_INSCRICAO_ESTADUAL_PRESTADOR = " & Chr(34) & Replace(supRetira0Esquerda(mskNrInscricaoEstadualEmitente.Text), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                End If
            ElseIf optTpDocPesqEmitente3.Value Then
                If Trim(mskNrInscricaoMunicipalEmitente.Text) <> "" Then
                    xSQL = xSQL & " AND NR_INSCRICAO_MUNICIPAL_PRESTADOR = " & Chr(34) & Replace(supRetira0Esquerda(mskNrInscricaoMunicipalEmitente.Text), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                End If
            End If

            If Trim(mskDtEmissao0.Text) <> "" Then
                xSQL = xSQL & " AND DT_EMISSAO >= " & supRetornaDataSQL(mskDtEmissao0.Text)
            End If

            If Trim(mskDtEmissao1.Text) <> "" Then
                xSQL = xSQL & " AND DT_EMISSAO <= " & supRetornaDataSQL(mskDtEmissao1.Text)
            End If

            ' In this query the protocol field is matched against the NFS-e verification code,
            ' trimmed and with single quotes doubled.
            If Trim(mskNrProtocolo.Text) <> "" Then
                xSQL = xSQL & " AND CD_NFSE_VERIFICACAO = '" & Replace(Trim(mskNrProtocolo.Text), "'", "''") & "'"
            End If
        End If

        ' Processing, import and discard conditions depend on the same frame visibility, so a
        ' value left in a hidden frame is ignored.
        If fraProcessamento.Visible Then
            If Trim(mskDtProcessamento0.Text) <> "" Then
                xSQL = xSQL & " AND DT_PROCESSAMENTO >= " & supRetornaDataSQL(mskDtProcessamento0.Text)
            End If

            If Trim(mskDtProcessamento1.Text) <> "" Then
                xSQL = xSQL & " AND DT_PROCESSAMENTO <= " & supRetornaDataSQL(mskDtProcessamento1.Text)
            End If

            If Val(mskCdUsuarioProcessamento.Text) > 0 Then
                xSQL = xSQL & " AND CD_USUARIO_PROCESSAMENTO = " & CStr(Val(mskCdUsuarioProcessamento.Text))
            End If
        End If

        If fraImportacao.Visible Then
            If Trim(mskDtImportacao0.Text) <> "" Then
                xSQL = xSQL & " AND DT_IMPORTACAO >= " & supRetornaDataSQL(mskDtImportacao0.Text)
            End If

            If Trim(mskDtImportacao1.Text) <> "" Then
                xSQL = xSQL & " AND DT_IMPORTACAO <= " & supRetornaDataSQL(mskDtImportacao1.Text)
            End If

            If Val(mskCdUsuarioImportacao.Text) > 0 Then
                xSQL = xSQL & " AND CD_USUARIO_IMPORTACAO = " & CStr(Val(mskCdUsuarioImportacao.Text))
            End If
        End If

        If fraDescarte.Visible Then
            ' Codes are passed through Val, so zero or non-numeric text adds no condition.
            If Val(mskCdMotivoDescarte.Text) > 0 Then
                xSQL = xSQL & " AND CD_MOTIVO_DESCARTE = " & CStr(Val(mskCdMotivoDescarte.Text))
            End If

            If Trim(mskDtDescarte0.Text) <> "" Then
                xSQL = xSQL & " AND DT_DESCARTE >= " & supRetornaDataSQL(mskDtDescarte0.Text)
            End If

            If Trim(mskDtDescarte1.Text) <> "" Then
                xSQL = xSQL & " AND DT_DESCARTE <= " & supRetornaDataSQL(mskDtDescarte1.Text)
            End If

            If Val(mskCdUsuarioDescarte.Text) > 0 Then
                xSQL = xSQL & " AND CD_USUARIO_DESCARTE = " & CStr(Val(mskCdUsuarioDescarte.Text))
            End If
        End If

        ' The text is returned unchanged; running it and filling the grid happen in the caller.
        Return xSQL

    End Function
End Class
