' Builds the invoice search query and loads NF-e/NFS-e XML files from a folder into per-user
' temporary copies of the invoice tables, so the same screen can list either stored or
' not-yet-imported invoices. funCarregaNFeNFSeDiretorio checks the folder, creates or empties the
' temporary tables through subCriaTabelaTemporaria, then passes each XML file to the fugGrava
' helpers and gathers their critiques into a log file. funMontaConsultaNFe reads from the
' temporary NF-e table instead of NFE whenever funVerificaConsultaSobreArquivos reports a
' file-based query. Toolbar actions are gated by funVerificaAcaoSobreItensSelecionados, which
' checks each checked row's situation against funVeriricaAcaoPermitida. The temporary table names
' are shared fields: each is created when blank, truncated when already set, and dropped and
' blanked on unload.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.Odbc
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports SULibrary.modBasicas
Imports CM.Comum
Imports CM.Comum.modNFeNFSE
Imports CM.Comum.modComboBox
Imports CM.Comum.modControles
Imports VBLibrary.Scripting
Imports VBLibrary

Partial Public Class clrGerenciaNFE
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Builds the statement by appending text to one string. The situation filter is always
    ''' present, so each later filter can start with " AND". Most other filters are added only when
    ''' their field is filled, and the groups in the information, processing, import and discard
    ''' frames only while that frame is visible.
    ''' </summary>
    Private Function funMontaConsultaNFe() As String
        'Retorna a pesquisa de acordo com os filtros informados
        Dim strConsulta As String
        Dim blnConsultaTemp As Boolean

        ' Evaluated once. Its result picks the FROM table, so the same column list and filters run
        ' against either NFE or the temporary copy filled from the folder.
        blnConsultaTemp = funVerificaConsultaSobreArquivos()

        strConsulta = "SELECT"
        strConsulta = strConsulta & "    NFE.PKID"
        strConsulta = strConsulta & ",   NFE.NR_NFE"
        strConsulta = strConsulta & ",   NFE.NR_NOTA_FISCAL"
        strConsulta = strConsulta & ",   NFE.NR_CPF_CNPJ_EMIT"
        strConsulta = strConsulta & ",   NFE.NM_ARQUIVO"
        strConsulta = strConsulta & ",   NFE.NM_RAZAO_SOCIAL_EMIT"
        strConsulta = strConsulta & ",   NFE.DT_EMISSAO"
        strConsulta = strConsulta & ",   NFE.NR_SERIE_NOTA_FISCAL"
        strConsulta = strConsulta & ",   NFE.NR_PROTOCOLO"
        strConsulta = strConsulta & ",   NFE.VL_TOTAL_PRODUTOS"
        strConsulta = strConsulta & ",   NFE.FK_NFE_NFSE_SITUACAO"
        strConsulta = strConsulta & ",   NFE.DT_IMPORTACAO"
        strConsulta = strConsulta & ",   NFE.CD_USUARIO_IMPORTACAO"
        strConsulta = strConsulta & ",   NFE.DT_DESCARTE"
        strConsulta = strConsulta & ",   NFE.CD_USUARIO_DESCARTE"
        strConsulta = strConsulta & ",   NFE.DT_PROCESSAMENTO"
        strConsulta = strConsulta & ",   NFE.CD_USUARIO_PROCESSAMENTO"
        strConsulta = strConsulta & ",   NFE.DT_RECEBIMENTO"
        strConsulta = strConsulta & ",   NFE.FK_NFE_TIPO"
        strConsulta = strConsulta & ",   SIT.DS_SITUACAO"
        strConsulta = strConsulta & ",   TP.DS_TIPO"
        ' Both sources are aliased as NFE, so the joins and the EXISTS subquery below refer to
        ' NFE.PKID whichever table is used.
        strConsulta = strConsulta & " FROM " & IIf(blnConsultaTemp, glfNmTabelaNFeTemp, "NFE") & " AS NFE"
        ' The type join is LEFT, so invoices with no matching NFE_TIPO row still appear with a
        ' null DS_TIPO. The situation join is INNER, so rows without a matching situation are
        ' dropped.
        strConsulta = strConsulta & " LEFT JOIN NFE_TIPO TP"
        strConsulta = strConsulta & "    ON TP.PKID = NFE.FK_NFE_TIPO"
        strConsulta = strConsulta & " INNER JOIN NFE_NFSE_SITUACAO SIT"
        strConsulta = strConsulta & "    ON SIT.PKID = NFE.FK_NFE_NFSE_SITUACAO"
        ' The selected situation's ItemData is used as a raw number. Every row returned is
        ' therefore in exactly the chosen situation.
        strConsulta = strConsulta & " WHERE FK_NFE_NFSE_SITUACAO = " & cboSituacao.ItemData(cboSituacao.ListIndex)

        'Se a critica for razão social divergente, mas a consulta vai ser feita em arquivos diretamente do 
        'diretório, abrindo o XML é facil identificar a critica sobre a NF-e
        If cboSituacao.ItemData(cboSituacao.ListIndex) = enumSituacaoArquivoNF.criticas And cboCritica.ItemData(cboCritica.ListIndex) <> 99 Then
            ' Used only for the critiques situation when a specific critique is chosen (item data
            ' other than 99, "Todos"). It keeps invoices that have at least one NFE_CRITICA row with that
            ' critique code.
            strConsulta = strConsulta & " AND EXISTS ("
            ' The selected value is irrelevant because EXISTS only tests whether a matching
            ' critique row exists. An invoice with three rows for the chosen critique is still
            ' listed once.
            strConsulta = strConsulta & "    SELECT TOP 1 0"
            strConsulta = strConsulta & "    FROM NFE_CRITICA"
            strConsulta = strConsulta & "    WHERE FK_NFE = NFE.PKID"
            strConsulta = strConsulta & "       AND FK_NFE_NFSE_CRITICA_PROCESSAMENTO = " & cboCritica.ItemData(cboCritica.ListIndex)
            strConsulta = strConsulta & " )"
        End If

        ' The invoice type filter is skipped for files still to be imported, and also for "Todos"
        ' (99, as funCarregaTipoNF gives it).
        If cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex) <> 99 And cboSituacao.ItemData(cboSituacao.ListIndex) <> enumSituacaoArquivoNF.paraImportacao Then
            ' The type code is appended as a bare number taken from the combo's ItemData.
            strConsulta = strConsulta & " AND FK_NFE_TIPO = " & cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex)
        End If

        ' Each end of the date range is optional. With only the start date filled, the result has
        ' a lower bound and no upper bound. Dates go through supRetornaDataSQL before they are
        ' appended.
        If Trim(mskDtRecebimentoArquivo0.Text) <> "" Then
            strConsulta = strConsulta & " AND DT_RECEBIMENTO >= " & supRetornaDataSQL(mskDtRecebimentoArquivo0.Text)
        End If

        If Trim(mskDtRecebimentoArquivo1.Text) <> "" Then
            strConsulta = strConsulta & " AND DT_RECEBIMENTO <= " & supRetornaDataSQL(mskDtRecebimentoArquivo1.Text)
        End If

        ' A hidden frame contributes nothing, even if its fields still hold values typed earlier.
        If fraInformacoesGerais.Visible Then

            If Trim(mskNrNFE_NFSE.Text) <> "" Then
                ' Single quotes are doubled so the text stays inside the literal. For example,
                ' 12'3 becomes '12''3'.
                strConsulta = strConsulta & " AND NR_NFE = '" & Replace(mskNrNFE_NFSE.Text, "'", "''") & "'"
            End If

            ' Only the option that is currently selected decides which emitter document is
            ' filtered. The other masked fields are ignored.
            If optTpDocPesqEmitente0.Value Then

                ' Val turns the masked text into a number and CStr turns it back into text. For
                ' example, 00123 is compared as '123'. Zero or non-numeric text adds no filter.
                If Val(mskNrCPFEmitente.Text) > 0 Then
                    strConsulta = strConsulta & " AND NR_CPF_CNPJ_EMIT = '" & CStr(Val(mskNrCPFEmitente.Text)) & "'"
                End If

            ElseIf optTpDocPesqEmitente1.Value Then

                If Val(mskNrCNPJEmitente.Text) > 0 Then
                    strConsulta = strConsulta & " AND NR_CPF_CNPJ_EMIT = '" & CStr(Val(mskNrCNPJEmitente.Text)) & "'"
                End If

            ElseIf optTpDocPesqEmitente2.Value Then

                If Trim(mskNrInscricaoEstadualEmitente.Text) <> "" Then
                    ' These registration numbers are wrapped in double quotes, with any embedded
                    ' double quote doubled. This differs from the single-quoted invoice number
                    ' above.
                    strConsulta = strConsulta & " AND NR_INSC_EST_EMIT = """ & Replace(mskNrInscricaoEstadualEmitente.Text, """", """""") & """"
                End If

            ElseIf optTpDocPesqEmitente3.Value Then

                If Trim(mskNrInscricaoMunicipalEmitente.Text) <> "" Then
                    strConsulta = strConsulta & " AND NR_INSC_MUNICIPAL_EMIT = """ & Replace(mskNrInscricaoMunicipalEmitente.Text, """", """""") & """"
                End If

            End If

            If Trim(mskDtEmissao0.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_EMISSAO >= " & supRetornaDataSQL(mskDtEmissao0.Text)
            End If

            If Trim(mskDtEmissao1.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_EMISSAO <= " & supRetornaDataSQL(mskDtEmissao1.Text)
            End If

            ' The protocol is compared as an unquoted number. Only values that Val reads as
            ' greater than zero filter.
            If Val(mskNrProtocolo.Text) > 0 Then
                strConsulta = strConsulta & " AND NR_PROTOCOLO = " & CStr(Val(mskNrProtocolo.Text))
            End If

        End If

        If fraProcessamento.Visible Then

            If Trim(mskDtProcessamento0.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_PROCESSAMENTO >= " & supRetornaDataSQL(mskDtProcessamento0.Text)
            End If

            If Trim(mskDtProcessamento1.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_PROCESSAMENTO <= " & supRetornaDataSQL(mskDtProcessamento1.Text)
            End If

            If Val(mskCdUsuarioProcessamento.Text) > 0 Then
                strConsulta = strConsulta & " AND CD_USUARIO_PROCESSAMENTO = " & CStr(Val(mskCdUsuarioProcessamento.Text))
            End If

        End If

        ' The import frame filters on the import date range and on the importing user code. The
        ' user code is applied only when it is positive.
        If fraImportacao.Visible Then

            If Trim(mskDtImportacao0.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_IMPORTACAO >= " & supRetornaDataSQL(mskDtImportacao0.Text)
            End If

            If Trim(mskDtImportacao1.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_IMPORTACAO <= " & supRetornaDataSQL(mskDtImportacao1.Text)
            End If

            If Val(mskCdUsuarioImportacao.Text) > 0 Then
                strConsulta = strConsulta & " AND CD_USUARIO_IMPORTACAO = " & CStr(Val(mskCdUsuarioImportacao.Text))
            End If

        End If

        If fraDescarte.Visible Then

            ' The discard reason and the discarding user follow the same rule: they are applied
            ' only when Val gives a positive number.
            If Val(mskCdMotivoDescarte.Text) > 0 Then
                strConsulta = strConsulta & " AND CD_MOTIVO_DESCARTE = " & CStr(Val(mskCdMotivoDescarte.Text))
            End If

            If Trim(mskDtDescarte0.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_DESCARTE >= " & supRetornaDataSQL(mskDtDescarte0.Text)
            End If

            If Trim(mskDtDescarte1.Text) <> "" Then
                strConsulta = strConsulta & " AND DT_DESCARTE <= " & supRetornaDataSQL(mskDtDescarte1.Text)
            End If

            If Val(mskCdUsuarioDescarte.Text) > 0 Then
                strConsulta = strConsulta & " AND CD_USUARIO_DESCARTE = " & CStr(Val(mskCdUsuarioDescarte.Text))
            End If

        End If

        funMontaConsultaNFe = strConsulta
    End Function

    ''' <summary>
    ''' Decides whether a node belongs to one of the NF-e group elements: ide, emit, dest, det,
    ''' total, cobr or infAdic. A node with a value, such as a text node, is judged by its parent's
    ''' name. A node whose nodeValue is Null, such as an element, is judged by its own name. Any
    ''' other name leaves the result False.
    ''' </summary>
    Private Function funVerificaNode(ByVal nodeList As MSXML2.IXMLDOMNode) As Boolean
        'Função auxiliar para identifica nós que são grupos de nós e não contém 
        'valores primitivos associados

        Dim strNome As String
        funVerificaNode = False
        If Not IsNull(nodeList.nodeValue) Then
            strNome = nodeList.parentNode.nodeName
        Else
            strNome = nodeList.nodeName
        End If

        Select Case strNome
            Case "ide"
                funVerificaNode = True
            Case "emit"
                funVerificaNode = True
            Case "dest"
                funVerificaNode = True
            Case "det"
                funVerificaNode = True
            Case "total"
                funVerificaNode = True
            Case "cobr"
                funVerificaNode = True
            Case "infAdic"
                funVerificaNode = True
        End Select
    End Function

    ''' <summary>
    ''' The toolbar's delete button delegates directly to subExcluir.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        'Exclui um item da lista de NF-es
        subExcluir()

    End Sub

    ''' <summary>
    ''' Maps each action to the situations it allows. Import needs validadas. Removing the
    ''' company-name critique needs criticas. Discard allows criticas or paraImportacao. Delete adds
    ''' descartadas to those two. Export also allows importadas. Any other action falls through and
    ''' returns False.
    ''' </summary>
    Private Function funVeriricaAcaoPermitida(ByVal parAcao As enumAcao, ByVal parSituacao As enumSituacaoArquivoNF) As Boolean
        'Essa função é usada para verificar se um determinada ação pode ser executada de acordo com a 
        'situação do arquivo selecionado.
        Select Case parAcao
            Case enumAcao.descartar
                funVeriricaAcaoPermitida = parSituacao = enumSituacaoArquivoNF.criticas Or _
                    parSituacao = enumSituacaoArquivoNF.paraImportacao
            Case enumAcao.exportar
                funVeriricaAcaoPermitida = parSituacao = enumSituacaoArquivoNF.criticas Or _
                    parSituacao = enumSituacaoArquivoNF.paraImportacao Or _
                    parSituacao = enumSituacaoArquivoNF.importadas Or _
                    parSituacao = enumSituacaoArquivoNF.descartadas
            Case enumAcao.importar
                funVeriricaAcaoPermitida = parSituacao = enumSituacaoArquivoNF.validadas
            Case enumAcao.excluir
                funVeriricaAcaoPermitida = parSituacao = enumSituacaoArquivoNF.criticas Or _
                    parSituacao = enumSituacaoArquivoNF.paraImportacao Or _
                    parSituacao = enumSituacaoArquivoNF.descartadas
            Case enumAcao.apagarCriticaRazaoSocial
                funVeriricaAcaoPermitida = parSituacao = enumSituacaoArquivoNF.criticas
        End Select
    End Function

    ''' <summary>
    ''' Scans the checked rows of glfMtzNFes from index 1, so slot 0 is never used. It stops at the
    ''' first row whose situation forbids the action. It returns True only if at least one row is
    ''' checked and no checked row was rejected. Otherwise it shows a warning.
    ''' </summary>
    Private Function funVerificaAcaoSobreItensSelecionados(ByVal parAcao As enumAcao) As Boolean

        'Essa função é usada para verificar se uma determinada ação pode ser executada sobre
        'o item selecionados, verifica se o item que está selecionado, não sofreu alterações, 
        'ou seja, se sua situação ainda permite a ação a ser executada.

        Dim intIndice As Short
        Dim blnAcaoPermitida As Boolean
        Dim blnExisteItemSelecionado As Boolean
        Dim cdSituacao As enumSituacaoArquivoNF
        Dim strMensagem As String

        funVerificaAcaoSobreItensSelecionados = True
        blnAcaoPermitida = True
        strMensagem = ""

        For intIndice = 1 To UBound(glfMtzNFes)
            If glfMtzNFes(intIndice).flCheckado Then
                blnExisteItemSelecionado = True
                ' For a query over folder files, the situation stored in the array is used.
                ' Otherwise the situation is read again from the database by key, so a change made
                ' since the query rejects the action.
                If funVerificaConsultaSobreArquivos() Then
                    cdSituacao = glfMtzNFes(intIndice).cdSituacao
                Else
                    'Se está selecionado várias origens, retorna a situação do banco
                    cdSituacao = fugRetornaSituacaoNFeNFse2(glfMtzNFes(intIndice).nrPkidNfeNfse, glfConsultaTipoDocumento)
                End If
                If Not funVeriricaAcaoPermitida(parAcao, cdSituacao) Then
                    blnAcaoPermitida = False
                    Exit For
                End If
            End If
        Next intIndice
        ' Two different warnings are possible. "Nenhum item selecionado" appears when nothing is
        ' checked. The modified-items warning appears when something is checked but was rejected.
        If blnExisteItemSelecionado Then
            If Not blnAcaoPermitida Then
                strMensagem = "Essa ação não pode ser aplicada pois alguns dos itens selecionados foram modificados." & vbNewLine
                strMensagem = strMensagem & "Refaça a consulta para obter os dados atualizados."
            End If
        Else
            strMensagem = "Nenhum item selecionado."
        End If
        If strMensagem <> "" Then
            supSMsgBox(strMensagem, vbExclamation + vbOKOnly)
        End If
        funVerificaAcaoSobreItensSelecionados = blnAcaoPermitida And blnExisteItemSelecionado
    End Function

    ''' <summary>
    ''' The first document-type option prints NF-e. Any other state prints NFS-e.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        If optTpDocumento0.Value Then
            subImprimeNFE()
        Else
            subImprimeNFSE()
        End If
    End Sub

    ''' <summary>
    ''' Resets the screen so that only Consulta is enabled on the toolbar. It reloads the situation
    ''' combo before setting its index, then clears the filters and the result grid. Finally it
    ''' selects the NF-e document type and focuses it.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        'Inicializa os componentes da tela'
        On Error GoTo Erro
        SSTabNota.Tab = 0
        sbbButtonBar.Buttons("Importa").Enabled = False
        sbbButtonBar.Buttons("Exporta").Enabled = False
        sbbButtonBar.Buttons("Descarta").Enabled = False
        sbbButtonBar.Buttons("Exclui").Enabled = False
        sbbButtonBar.Buttons("Atualiza").Enabled = False
        sbbButtonBar.Buttons("Imprime").Enabled = False
        sbbButtonBar.Buttons("Consulta").Enabled = True
        sbbButtonBar.Buttons("Visualiza").Enabled = False
        sbbButtonBar.Buttons("Remove Crítica de Razão Social Divergente").Enabled = False
        sbbButtonBar.Buttons("Valida NF-e no SEFAZ").Enabled = False
        optTpDocumento0.Value = False
        optTpDocumento1.Value = False
        ' funCarregaSituacao must run before ListIndex is set, so that the index refers to the
        ' freshly loaded list.
        funCarregaSituacao()
        cboSituacao.ListIndex = cboSituacao.ListCount - 1
        optTpDocPesqEmitente0.Value = True
        mskNrNFE_NFSE.Clear()
        mskNrCPFEmitente.Clear()
        mskNrCNPJEmitente.Clear()
        mskNrInscricaoEstadualEmitente.Clear()
        mskNrInscricaoMunicipalEmitente.Clear()
        mskDtEmissao0.Clear()
        mskDtEmissao1.Clear()
        mskDtProcessamento0.Clear()
        mskDtProcessamento1.Clear()
        mskDtImportacao0.Clear()
        mskDtImportacao1.Clear()
        mskCdUsuarioImportacao.Clear()
        mskNrProtocolo.Clear()
        cboSituacao.ListIndex = 1
        txtLocalNFE_NFSE.Clear()
        mskDtRecebimentoArquivo0.Clear()
        mskDtRecebimentoArquivo1.Clear()
        mskDtEmissao0.Clear()
        mskDtEmissao1.Clear()
        mskDtImportacao0.Clear()
        mskDtImportacao1.Clear()
        mskDtDescarte0.Clear()
        mskDtDescarte1.Clear()
        mskDtProcessamento0.Clear()
        mskDtProcessamento1.Clear()
        ' Leaves only slot 0 in the array. Loops that start at 1 then find no rows, and the action
        ' check reports that nothing is selected.
        ReDim glfMtzNFes(0)
        trgDocumentos.Rows = 0
        trgDocumentos.Refresh(0)
        ' Forgets the last recorded query, so the next search is not treated as a continuation of
        ' the previous one.
        subLimpaVariaveisDeConsulta()
        optTpDocumento0.Value = True
        supVoltaCampo(optTpDocumento0)
        SSTabNota.TabEnabled(1) = False

        ' When not running as desktop, the situation and emitter-option click handlers are run
        ' directly for the values just reset.
        If Not supAmbienteDesktop Then
            cboSituacao_Click()

            optTpDocPesqEmitente_Click(0)
        End If
        Exit Sub
Erro:
        ' Any error during the reset is shown translated, and the routine then leaves.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' On unload, the desktop viewer is closed and the temporary tables are dropped. Any exception
    ''' is passed to supTrataErro instead of cancelling the unload.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        'Seta e encerra a variável
        Try

            If supAmbienteDesktop() Then
                frmVisualizadorNFe.Fechar()
            End If
            subDeletaTabelasTemp()
        Catch e As System.Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    Private Sub subLimpaVariaveisDeConsulta()
        ' The recorded document type and situation are set to -1, and the recorded path to the
        ' text "-1".
        glfConsultaTipoDocumento = -1
        glfConsultaSituacao = -1
        glfConsultaCaminhoArquivos = "-1"
    End Sub

    ''' <summary>
    ''' Loads folder items only for a file-based query. A database query returns True without
    ''' touching the folder. When the folder load fails, the recorded query values are cleared.
    ''' </summary>
    Private Function funCarregaItensDiretorio(ByVal parGeraLog As Boolean, _
                                               ByVal parTpDocumento As enumTipoDocumento, _
                                               ByVal parTpNFeNFSe As Short) As Boolean

        funCarregaItensDiretorio = False
        If funVerificaConsultaSobreArquivos Then
            If Not funCarregaNFeNFSeDiretorio(parGeraLog, parTpDocumento, parTpNFeNFSe) Then
                subLimpaVariaveisDeConsulta()
            Else
                funCarregaItensDiretorio = True
            End If
        Else
            funCarregaItensDiretorio = True
        End If
    End Function

    ''' <summary>
    ''' Builds the log text for one file. The result is empty when the critique array holds only
    ''' slot 0. For example, two critiques, one of them Impeditiva, give a header, two "* " lines
    ''' and the "não poderá ser importado" footer. Situation critiques also count as blocking.
    ''' </summary>
    Private Function funEscreveLogNF(ByRef parCriticas() As typCriticaNF, ByVal parNmArquivo As String) As String
        Dim i As Short
        Dim intCriticaImpeditiva As Boolean

        funEscreveLogNF = ""
        'Escreve o log se gerar criticas '
        If UBound(parCriticas) > 0 Then

            funEscreveLogNF = "Log do Arquivo: " & parNmArquivo & vbNewLine
            intCriticaImpeditiva = False
            For i = 1 To UBound(parCriticas)
                funEscreveLogNF = funEscreveLogNF & "* " & parCriticas(i).dsCritica & vbNewLine
                'Montando a classificação de críticas se é impeditiva ou apenas gera aviso '
                If parCriticas(i).tpCritica = enumCritica.Impeditiva _
                    Or parCriticas(i).tpCritica = enumCritica.Situacao Then
                    intCriticaImpeditiva = True
                End If
            Next i

            If intCriticaImpeditiva Then 'O arquivo de NF-e ou NFS-e não será importado do diretorio '
                funEscreveLogNF = funEscreveLogNF & "************* Arquivo não poderá ser importado **************"
            Else 'O arquivo poderá ser importado do diretório, mas possui critica(s)'
                funEscreveLogNF = funEscreveLogNF & "********* Arquivo poderá ser importado com críticas *********"
            End If

        End If
    End Function

    ''' <summary>
    ''' Reads every XML file in the folder named on screen into the temporary tables. It returns
    ''' True only after all files were stored and the log was handled. An empty path, a missing
    ''' folder, cancellation, a failed write or a runtime error return False. Every exit passes
    ''' through Fim, so the progress display is always closed.
    ''' </summary>
    Private Function funCarregaNFeNFSeDiretorio(ByVal parGeraLog As Boolean, _
                                                ByVal parTpDocumento As enumTipoDocumento, _
                                                ByVal parTpNFSe As enumTipoNFSe) As Boolean
        'Essa função lê todos os arquivos XML do caminho passado'
        'Após lidos os arquivos guarda o objeto MSXML2.DOMDocument numa coleção '
        'para serem importados posteriormente '

        On Error GoTo Erro
        Dim strNomeArquivoLog As String
        Dim objArquivo As VB6File
        Dim fldPasta As VB6Folder
        Dim fso As New VB6FileSystemObject
        Dim fstArquivoLog As VB6TextStream
        Dim strTextoLog As String
        Dim criticas() As typCriticaNF
        Dim intQtdArquivos As Short
        ReDim criticas(0)

        funCarregaNFeNFSeDiretorio = False

        ' With no path filled in, the function returns False without touching the folder or the
        ' tables.
        If Not supCampoPreenchido(txtLocalNFE_NFSE) Then
            GoTo Fim
        End If

        If Not fso.FolderExists(txtLocalNFE_NFSE.Text) Then
            supSMsgBox("Caminho '" & txtLocalNFE_NFSE.Text & "' não encontrado.", vbExclamation)
            supVoltaCampo(txtLocalNFE_NFSE)
            GoTo Fim
        End If
        fldPasta = fso.GetFolder(txtLocalNFE_NFSE.Text)

        ' The temporary tables are prepared before any file is read. The first load creates them;
        ' later loads truncate the existing ones.
        If parTpDocumento = enumTipoDocumento.NFe Then
            'Criando as tabelas temporarias para armazenar as NF-e e suas criticas, no banco
            subCriaTabelasNFeTemporarias()
        Else
            'Criando as tabelas temporarias para armazenar as NFSe e suas criticas, no banco
            subCriaTabelasNFSeTemporarias()
        End If

        ' The first pass only counts files, to size the progress bar. The extension test ignores
        ' case, so a.Xml counts, while a file named a.xml.bak does not.
        For Each objArquivo In fldPasta.Files
            'Arquivos com extensão diferente de XML são desconsiderados '
            If UCase(Right(objArquivo.Name, 4)) = ".XML" Then
                intQtdArquivos = intQtdArquivos + 1
            End If
        Next

        subInicializaProgresso("Iniciando leitura dos arquivos", intQtdArquivos)

        For Each objArquivo In fldPasta.Files
            'Agora ele pode percorrer todos os arquivos do diretório selecionamento '
            'e pegando extensão dos arquivos '
            If UCase(Right(objArquivo.Name, 4)) = ".XML" Then
                ' The critique array is reset for each file, so the log shows only that file's
                ' critiques.
                ReDim criticas(0)
                subIncremetaProgresso("Lendo: " & objArquivo.Name)
                ' On cancellation the function returns False. Rows already written for earlier
                ' files stay in the temporary tables.
                If funVerificaProcessoCancelado() Then
                    GoTo Fim
                End If
                ' The selected situation and type codes are passed with every file, next to the
                ' temporary table names held in the shared fields.
                If parTpDocumento = enumTipoDocumento.NFe Then
                    If Not fugGravaNFeTemporaria(objArquivo, _
                                         glfNmTabelaNFeTemp, _
                                         glfNmTabelaNFeItensTemp, _
                                         glfNmTabelaNFeValumeTransportadoTemp, _
                                         glfNmTabelaNFeCriticasTemp, _
                                         cboSituacao.ItemData(cboSituacao.ListIndex), _
                                         cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex), _
                                         criticas) Then
                        GoTo Fim
                    End If
                Else
                    If Not fugGravaNFSeTemporaria(objArquivo, _
                                         glfNmTabelaNFSeTemp, _
                                         glfNmTabelaNFSeCriticasTemp, _
                                         cboSituacao.ItemData(cboSituacao.ListIndex), _
                                         cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex), _
                                         criticas) Then
                        GoTo Fim
                    End If
                End If
                'Se precisar gerar log, vai sendo preenchido strTextoLog com as criticas de cada XML
                If parGeraLog Then
                    If UBound(criticas) > 0 Then
                        If strTextoLog <> "" Then
                            strTextoLog = strTextoLog & vbNewLine & vbNewLine
                        End If
                        strTextoLog = strTextoLog & funEscreveLogNF(criticas, objArquivo.Name)
                    End If
                End If
            End If
        Next
        'Se ao ler XMLs, foram encontradas inconsistências que vão ser criticadas o usuário, 
        'deve salvar em um log as críticas para gerenciamento
        If parGeraLog Then
            If Trim(strTextoLog) <> "" Then

                ' On desktop the log is written into the scanned folder; otherwise it goes to the
                ' application path.
                If supAmbienteDesktop Then
                    strNomeArquivoLog = fldPasta.Path & "\LOG.txt"
                Else
                    strNomeArquivoLog = supCaminhoAplicacao() & "\LOG.txt"
                End If

                'Se já criou log antes, apaga (devem ser criticas de outra consulta) '
                If fso.FileExists(strNomeArquivoLog) Then
                    fso.DeleteFile(strNomeArquivoLog, False)
                End If

                glfArquivoLog = strNomeArquivoLog

                'Abrindo o arquivo '
                fstArquivoLog = fso.OpenTextFile(strNomeArquivoLog, IOMode.ForWriting, True, TriState.False)
                fstArquivoLog.Write(strTextoLog)
                'Fechando o arquivo (após isso o SO libera o arquivo, senão da erro)'
                fstArquivoLog.Close()

                If supFMsgBox("Foram geradas críticas ao ler os XMLs, deseja ver o arquivo de log?", _
                               vbQuestion + vbYesNo + vbDefaultButton1, 0) = vbYes Then
                    supAbreArquivo(Me.Form, strNomeArquivoLog)
                End If
            End If
        End If
        ' Success falls through into the Erro label below.
        funCarregaNFeNFSeDiretorio = True

Erro:
        If Err.Description <> "" Then
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If
Fim:
        ' Runs on every exit, so the progress display is always closed.
        subFinalizaProgresso()
        Exit Function
        Resume
    End Function

    ''' <summary>
    ''' NFS-e needs two temporary tables: invoices and their critiques.
    ''' </summary>
    Private Sub subCriaTabelasNFSeTemporarias()

        subCriaTabelaTemporaria("NFSE", glfNmTabelaNFSeTemp)
        subCriaTabelaTemporaria("NFSE_CRITICA", glfNmTabelaNFSeCriticasTemp)
    End Sub

    ''' <summary>
    ''' NF-e needs four temporary tables, each cloned from its permanent table: invoices, items,
    ''' critiques and transported volumes.
    ''' </summary>
    Private Sub subCriaTabelasNFeTemporarias()

        subCriaTabelaTemporaria("NFE", glfNmTabelaNFeTemp)
        subCriaTabelaTemporaria("NFE_ITEM", glfNmTabelaNFeItensTemp)
        subCriaTabelaTemporaria("NFE_CRITICA", glfNmTabelaNFeCriticasTemp)
        subCriaTabelaTemporaria("NFE_VOLUME_TRANSPORTADO", glfNmTabelaNFeValumeTransportadoTemp)
    End Sub

    ''' <summary>
    ''' Drops all six temporary tables, whichever document type was loaded. The names are then
    ''' blanked so that the next load creates fresh tables instead of truncating.
    ''' </summary>
    Private Sub subDeletaTabelasTemp()

        subDeletaTabela(glfNmTabelaNFeTemp)
        subDeletaTabela(glfNmTabelaNFeItensTemp)
        subDeletaTabela(glfNmTabelaNFeCriticasTemp)
        subDeletaTabela(glfNmTabelaNFeValumeTransportadoTemp)
        subDeletaTabela(glfNmTabelaNFSeTemp)
        subDeletaTabela(glfNmTabelaNFSeCriticasTemp)
        glfNmTabelaNFeTemp = ""
        glfNmTabelaNFeItensTemp = ""
        glfNmTabelaNFeCriticasTemp = ""
        glfNmTabelaNFeValumeTransportadoTemp = ""
        glfNmTabelaNFSeTemp = ""
        glfNmTabelaNFSeCriticasTemp = ""
    End Sub

    ''' <summary>
    ''' Prepares a temporary copy of a table and stores the name in the caller's field through
    ''' ByRef. When the name is blank it is built from the original name, "_TEMP_", the user code,
    ''' the date and the time. For example, NFE for user 15 becomes NFE_TEMP_15_ followed by the
    ''' date and the HHmmss time. SELECT INTO with WHERE 1 = 0 copies the columns but no rows. When
    ''' a name already exists, the table is truncated instead.
    ''' </summary>
    Private Sub subCriaTabelaTemporaria(ByVal parNmTabelaOriginal As String, ByRef parNmTabelaTemp As String)
        'Essa função é responsável por criar uma tabela temporária,
        'Se a tabela já tiver sido criado, apenas usa a já existente
        Dim banco As Boolean
        If parNmTabelaTemp = "" Then
            parNmTabelaTemp = parNmTabelaOriginal & "_TEMP_" & CStr(glbCdUsuario) & "_" & Today.ToString("ddMMyyy") & "_" & TimeOfDay.ToString("HHmmss")
            banco = supCreateRecordset("SELECT * INTO " & parNmTabelaTemp & " FROM " & parNmTabelaOriginal & " WHERE 1 = 0", _
                                        0, _
                                        glbDatabase, _
                                        glbDataBaseODBC, _
                                        TipoRecordset.Snapshot, _
                                        glbPlataforma)
        Else
            banco = supCreateRecordset("TRUNCATE TABLE " & parNmTabelaTemp, _
                                        0, _
                                        glbDatabase, _
                                        glbDataBaseODBC, _
                                        TipoRecordset.Snapshot, _
                                        glbPlataforma)
        End If
    End Sub

End Class
