' Loads NF-e or NFS-e records from a query into the shared array glfMtzNFes, which the grid
' trgDocumentos then reads one cell at a time through its Fetch event. Toolbar actions, tab-driven
' button enabling and grid double-clicks all work on that same array. It is used from index 1:
' slot 0 is left empty by ReDim glfMtzNFes(0), each record is appended at UBound + 1, and the grid
' row count is set to the upper bound, so grid row N is array entry N. The flCheckado flag of each
' entry decides which documents the bulk actions work on, and both loaders start every entry
' checked.
Option Strict Off
Option Explicit On
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports SULibrary
Imports SUControls

Partial Public Class clrGerenciaNFE
    Inherits SUControlador

    ''' <summary>
    ''' Drops a user table by name, only if one exists with XTYPE 'U' in sysobjects. Single quotes
    ''' are doubled for the string literal and closing brackets are doubled inside the bracketed
    ''' identifier, so a name a]b becomes [a]]b]. A blank or all-space name does nothing. The return
    ''' value of supCreateRecordset is not acted on, because the If body is empty.
    ''' </summary>
    Private Sub subDeletaTabela(parNmTabela As String)
        If Trim(parNmTabela) <> "" Then
            If Not supCreateRecordset("          IF EXISTS(SELECT * FROM dbo.SYSOBJECTS" _
                                 & " WHERE XTYPE = 'U' AND NAME = '" & Replace(parNmTabela, "'", "''") & "')" _
                                 & " DROP TABLE [" & Replace(parNmTabela, "]", "]]") & "]", _
                                 0, _
                                 glbDatabase, _
                                 glbDataBaseODBC, _
                                 AdOpenDynamic, _
                                 glbPlataforma) Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes each of the five temporary table base names, for NF-e and NFS-e, to
    ''' subDeletaTabelaTempAntiga, one call per name.
    ''' </summary>
    Private Sub subDeletaTabelasTempAntigas()
        'deleta tabelas temporarias antigas
        subDeletaTabelaTempAntiga("NFE_TEMP")
        subDeletaTabelaTempAntiga("NFE_CRITICA_TEMP")
        subDeletaTabelaTempAntiga("NFE_ITEM_TEMP")
        subDeletaTabelaTempAntiga("NFSE_TEMP")
        subDeletaTabelaTempAntiga("NFSE_CRITICA_TEMP")
    End Sub

    ''' <summary>
    ''' Fills glfMtzNFes from the NF-e query built by funMontaConsultaNFe, then sizes and redraws
    ''' the grid to match it.
    ''' </summary>
    Private Sub subCarregaNFeGrid()
        'Consulta as NF-e's na tabela temporaria de NF-e baseado em parametros do formulario
        Dim rst As DAORecordset

        On Error GoTo TrataErro

        'carrega o controles com o que o usuario escolher

        glbSQL = funMontaConsultaNFe()

        ' A static cursor is opened; if the query cannot be opened, the routine exits and leaves
        ' both the array and the grid as they were.
        If Not supCreateRecordset(glbSQL, _
                              0, glbDatabase, _
                              glbDataBaseODBC, _
                              AdOpenStatic, _
                              glbPlataforma, rst) Then
            Exit Sub
        End If


        ' Throws away previous results and keeps only the unused slot 0, so the first record lands
        ' at index 1.
        ReDim glfMtzNFes(0)

        While rst.EOF = False
            'redimensiona matriz de NFe com um novo item
            ReDim Preserve glfMtzNFes(UBound6(glfMtzNFes, 1) + 1)

            ' Every assignment in this block targets the slot just appended, whose index is the
            ' current upper bound.
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrPkidNfeNfse = rst("PKID").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrNfeNfse = rst("NR_NFE").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrNotaFiscal = rst("NR_NOTA_FISCAL").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrCpfCnpjEmitentePrestador = rst("NR_CPF_CNPJ_EMIT").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).flCheckado = True
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsNomeArquivo = rst("NM_ARQUIVO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).cdTipoNfeNfse = rst("FK_NFE_TIPO").Value
            ' Nullable text columns go through funTrataNullStr, so a NULL becomes an empty string
            ' in the grid.
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsTipoNfeNfse = funTrataNullStr(rst("DS_TIPO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmEmitentePrestador = rst("NM_RAZAO_SOCIAL_EMIT").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtEmissao = funTrataNullStr(rst("DT_EMISSAO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrSerie = rst("NR_SERIE_NOTA_FISCAL").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrProtoculoAutorizacao = rst("NR_PROTOCOLO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).vlValorTotalProdutos = rst("VL_TOTAL_PRODUTOS").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsSituacao = rst("DS_SITUACAO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).cdSituacao = funTrataNullInt(rst("FK_NFE_NFSE_SITUACAO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtImportacao = funTrataNullStr(rst("DT_IMPORTACAO").Value)
            ' The user code is turned from NULL into 0 and then resolved to a name through
            ' funRetornoDescricao, looking up NmUsuario by CdUsuario in USUARIO; the same pattern
            ' is used for the discard and processing users.
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioImportacao = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_IMPORTACAO").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtDescarte = funTrataNullStr(rst("DT_DESCARTE").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioDescarte = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_DESCARTE").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtProcessamento = funTrataNullStr(rst("DT_PROCESSAMENTO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioProcessamento = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_PROCESSAMENTO").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtRecebimentoArquivo = funTrataNullStr(rst("DT_RECEBIMENTO").Value)
            rst.MoveNext()
        End While

        ' The row count equals the upper bound, which is the number of records read. For example,
        ' 3 records give an array 0..3 and Rows = 3, so grid rows 1..3 map to entries 1..3. No
        ' records gives Rows = 0.
        trgDocumentos.Rows = UBound6(glfMtzNFes, 1)
        trgDocumentos.Refresh(0)

        rst.Close()

        Exit Sub

' On any error the translated message is shown and the recordset is closed if it was ever
' assigned.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Not rst Is Nothing Then rst.Close()
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Same flow as subCarregaNFeGrid but for NFS-e. The RPS number and series fill nrNotaFiscal
    ''' and nrSerie, the verification code fills the protocol field, and the service value fills the
    ''' product total, so the same grid columns show them.
    ''' </summary>
    Private Sub subCarregaNFSeGrid()
        'consulta as NFS-e's na tabela temporaria de NFS-e baseado em parametros do formulario
        Dim rst As DAORecordset

        On Error GoTo TrataErro

        'carrega os controles com o que o usuario escolher

        glbSQL = funMontaConsultaNFSe()

        If Not supCreateRecordset(glbSQL, _
                              0, glbDatabase, _
                              glbDataBaseODBC, _
                              AdOpenStatic, _
                              glbPlataforma, rst) Then
            Exit Sub
        End If


        ' Clears earlier results down to slot 0, as in the NF-e loader, so both document types
        ' share the one array and grid.
        ReDim glfMtzNFes(0)

        While rst.EOF = False
            'redimensiona matriz de NFSe com um novo item
            ReDim Preserve glfMtzNFes(UBound6(glfMtzNFes, 1) + 1)

            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrPkidNfeNfse = rst("PKID").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrNfeNfse = rst("NR_NFSE").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrCpfCnpjEmitentePrestador = rst("NR_CPF_CNPJ_PRESTADOR").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).flCheckado = True
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsNomeArquivo = rst("NM_ARQUIVO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).cdTipoNfeNfse = rst("FK_NFSE_TIPO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsTipoNfeNfse = funTrataNullStr(rst("DS_TIPO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmEmitentePrestador = rst("DS_RAZAO_SOCIAL_PRESTADOR").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtEmissao = funTrataNullStr(rst("DT_EMISSAO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrNotaFiscal = rst("NR_RPS").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrSerie = rst("SERIE_RPS").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nrProtoculoAutorizacao = rst("CD_NFSE_VERIFICACAO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).vlValorTotalProdutos = rst("VL_SERVICOS").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dsSituacao = rst("DS_SITUACAO").Value
            glfMtzNFes(UBound6(glfMtzNFes, 1)).cdSituacao = funTrataNullInt(rst("FK_NFE_NFSE_SITUACAO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtImportacao = funTrataNullStr(rst("DT_IMPORTACAO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioImportacao = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_IMPORTACAO").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtDescarte = funTrataNullStr(rst("DT_DESCARTE").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioDescarte = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_DESCARTE").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtProcessamento = funTrataNullStr(rst("DT_PROCESSAMENTO").Value)
            glfMtzNFes(UBound6(glfMtzNFes, 1)).nmUsuarioProcessamento = funRetornoDescricao(funTrataNullInt(rst("CD_USUARIO_PROCESSAMENTO").Value), "USUARIO", "CdUsuario", "NmUsuario")
            glfMtzNFes(UBound6(glfMtzNFes, 1)).dtRecebimentoArquivo = funTrataNullStr(rst("DT_RECEBIMENTO").Value)
            rst.MoveNext()
        End While

        trgDocumentos.Rows = UBound6(glfMtzNFes, 1)
        trgDocumentos.Refresh(0)

        rst.Close()

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Not rst Is Nothing Then rst.Close()
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Returns an empty string for NULL. Otherwise the value is converted implicitly to String,
    ''' which Option Strict Off allows.
    ''' </summary>
    Private Function funTrataNullStr(parCampo As Object) As String
        'trata o campo que esteja com valor NULL e retorna vazio, senao retorna o proprio valor
        If IsNull(parCampo) Then
            funTrataNullStr = ""
        Else
            funTrataNullStr = parCampo
        End If

    End Function

    ''' <summary>
    ''' Returns 0 for NULL. Otherwise the value is converted implicitly to Short, so a value outside
    ''' -32768..32767 raises an overflow error that reaches the caller's handler.
    ''' </summary>
    Private Function funTrataNullInt(parCampo As Object) As Short
        'trata o campo que esteja com valor NULL e retorna zero, senao retorna o proprio valor
        If IsNull(parCampo) Then
            funTrataNullInt = 0
        Else
            funTrataNullInt = parCampo
        End If

    End Function

    ''' <summary>
    ''' Dispatches toolbar buttons by their key text, which must match exactly, accents included; an
    ''' unknown key does nothing.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)
        On Error GoTo TrataErro

        Select Case parEvento

            Case "Importa"

                'Botao para importar arquivos para o sistema

                subImportar()


            Case "Exporta"
                'Botao para exportar arquivos

                funExportar()

            Case "Atualiza"

                subConsulta()

            Case "Descarta"

                ' The discard reason screen opens only when the check on the selected items allows
                ' the discard action.
                If funVerificaAcaoSobreItensSelecionados(enumAcao.descartar) = True Then
                    subAbreTelaMotivoDescarte()
                End If

            Case "Visualiza"

                ' Shows the document in the grid's current row; subVisualizar ignores rows outside
                ' 1..UBound.
                subVisualizar(trgDocumentos.RowIndex)

            Case "Remove Crítica de Razão Social Divergente"

                subApagaCriticasRazaoSocial()

            Case "Valida NF-e no SEFAZ"

                subValidaSefaz("")

        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Removes the divergent company-name critique from every checked document inside a single
    ''' transaction. If any removal fails, the whole transaction is rolled back and the list is not
    ''' reloaded. On success the changes are committed and subConsulta refreshes the list.
    ''' </summary>
    Private Sub subApagaCriticasRazaoSocial()
        'apaga a critica de razao social divergente quando o usuario decide remover a critica no formulario de visualizacao
        On Error GoTo TrataErro

        If funVerificaAcaoSobreItensSelecionados(enumAcao.apagarCriticaRazaoSocial) = False Then Exit Sub

        'inicia transacao
        supBeginTrans()

        'trata somente os itens que foram selecionados
        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            ' Only checked entries are processed; the shared field glfContador serves as the loop
            ' counter.
            If glfMtzNFes(glfContador).flCheckado = True Then
                ' glfTpDocumentoSelecionado chooses between the NF-e and NFS-e removal routines.
                If glfTpDocumentoSelecionado = enumTipoDocumento.NFE Then
                    'remove critica sobre a NFe
                    If fugRemoveCriticaNFe(glfMtzNFes(glfContador).nrPkidNfeNfse, enumCritica.divergenciaRazaoSocialEntreRazaoSocialDaNFEERazaoSocialNoProduto) = False Then
                        supRollback()
                        Exit Sub
                    End If
                Else
                    'remove critica sobre a NFSe
                    If fugRemoveCriticaNFSe(glfMtzNFes(glfContador).nrPkidNfeNfse, enumCritica.divergenciaRazaoSocialEntreRazaoSocialDaNFEERazaoSocialNoProduto) = False Then
                        supRollback()
                        Exit Sub
                    End If
                End If
            End If
        Next

        'fecha transacao
        supCommitTrans()

        subConsulta()

        Exit Sub

TrataErro:
        ' A rollback happens only when a transaction is open, because the error may come from the
        ' check that runs before supBeginTrans.
        If glbInTransacao Then supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Opens the viewer for one grid row. For discarded documents it opens the log file
    ''' glfArquivoLog instead, whatever the row.
    ''' </summary>
    Private Sub subVisualizar(parRow As Short)

        If glfConsultaSituacao = enumSituacaoArquivoNF.descartado Then
            supAbreArquivo(MyBase.Form, glfArquivoLog)
        Else
            'garante que o row passado como parametro esta nos limites da mtz de nfes
            If parRow > 0 And parRow <= UBound6(glfMtzNFes, 1) Then
                Dim frmTelaVisualizacaoNfe As clrVisualizadorNFe

                ' Creates the modal viewer first; its properties must be filled before
                ' supAbreFormModal shows it.
                frmTelaVisualizacaoNfe = supInicializaFormModal(Of frmVisualizadorNFe, clrVisualizadorNFe)()

                If glfConsultaTipoDocumento = enumTipoDocumento.NFE Then

                    'visualizando nfe
                    frmTelaVisualizacaoNfe.NrNFe = glfMtzNFes(parRow).nrNfeNfse
                    frmTelaVisualizacaoNfe.TpNFe = glfMtzNFes(parRow).cdTipoNfeNfse

                    ' In a file-based query the viewer is pointed at the temporary tables by name;
                    ' otherwise it reads accepted notes with no table names set.
                    If funVerificaConsultaSobreArquivos() Then
                        'se for importado ou descartado
                        frmTelaVisualizacaoNfe.TipoVisualizacaoNFe = enuTipoVisualizacaoNFe.NFeTemp
                        'qual arquivo tem que visualizar a nfe
                        frmTelaVisualizacaoNfe.NmTabelaNFe = glfNmTabelaNFeTemp
                        ' Item and critique temp table names are passed along with the main table
                        ' so the viewer can show all three for the same NF-e.
                        frmTelaVisualizacaoNfe.NmTabelaNFeItens = glfNmTabelaNFeItensTemp
                        frmTelaVisualizacaoNfe.NmTabelaNFeCriticas = glfNmTabelaNFeCriticasTemp
                    Else
                        'visualizando nota aceita
                        frmTelaVisualizacaoNfe.TipoVisualizacaoNFe = enuTipoVisualizacaoNFe.NFe
                    End If
                Else
                    'visualizando nfse
                    frmTelaVisualizacaoNfe.NrNFSe = glfMtzNFes(parRow).nrNfeNfse
                    ' For NFS-e the provider CPF/CNPJ is passed with the number, so the viewer can
                    ' find the note by number and provider together.
                    frmTelaVisualizacaoNfe.NrCpfCnpjPrestador = glfMtzNFes(parRow).nrCpfCnpjEmitentePrestador
                    frmTelaVisualizacaoNfe.TpNFSe = glfMtzNFes(parRow).cdTipoNfeNfse

                    If funVerificaConsultaSobreArquivos() Then
                        'se for importado
                        frmTelaVisualizacaoNfe.TipoVisualizacaoNFe = enuTipoVisualizacaoNFe.NFSeTemp
                        'qual arquivo tem que visualizar a nfe
                        frmTelaVisualizacaoNfe.NmTabelaNFSe = glfNmTabelaNFSeTemp
                        frmTelaVisualizacaoNfe.NmTabelaNFSeCriticas = glfNmTabelaNFSeCriticasTemp
                    Else
                        'visualizando nota aceita
                        frmTelaVisualizacaoNfe.TipoVisualizacaoNFe = enuTipoVisualizacaoNFe.NFSe
                    End If

                End If

                ' Opens the configured viewer as a modal form.
                supAbreFormModal(frmTelaVisualizacaoNfe, "", True)

            End If
        End If

    End Sub

    ''' <summary>
    ''' On tab 0, seven buttons are disabled. On any other tab, buttons are only ever enabled
    ''' according to glfConsultaSituacao, never disabled, so buttons enabled earlier stay enabled
    ''' until tab 0 is clicked again.
    ''' </summary>
    Public Sub SSTabNota_Click()
        'Controla quais botoes devem ficar habilitados em relacao a que tipo de tela esta o usuario
        If SSTabNota.Tab = 0 Then
            sbbButtonBar.Buttons("Importa").Enabled = False
            sbbButtonBar.Buttons("Exporta").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            sbbButtonBar.Buttons("Descarta").Enabled = False
            sbbButtonBar.Buttons("Remove Crítica de Razão Social Divergente").Enabled = False
            sbbButtonBar.Buttons("Valida NF-e no SEFAZ").Enabled = False
            sbbButtonBar.Buttons("Visualiza").Enabled = False
        Else
            'seleciona os botoes de acordo com o tipo de tela
            Select Case glfConsultaSituacao

                Case enumSituacaoArquivoNF.exportado

                    sbbButtonBar.Buttons("Exclui").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                Case enumSituacaoArquivoNF.importado
                    sbbButtonBar.Buttons("Importa").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                Case enumSituacaoArquivoNF.recebido
                    sbbButtonBar.Buttons("Exporta").Enabled = True
                    sbbButtonBar.Buttons("Exclui").Enabled = True
                    sbbButtonBar.Buttons("Descarta").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                Case enumSituacaoArquivoNF.processado
                    sbbButtonBar.Buttons("Exporta").Enabled = True
                    sbbButtonBar.Buttons("Exclui").Enabled = True
                    sbbButtonBar.Buttons("Descarta").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                    ' The critique-specific buttons can only be enabled in the processed
                    ' situation, and at most one of them, depending on glfConsultaCritica.
                    If glfConsultaCritica = enumCritica.divergenciaRazaoSocialEntreRazaoSocialDaNFEERazaoSocialNoProduto Then
                        sbbButtonBar.Buttons("Remove Crítica de Razão Social Divergente").Enabled = True
                    ElseIf glfConsultaCritica = enumCritica.erroSefaz227_NFEeNaoEncontradonaBaseDoSefaz Or glfConsultaCritica = enumCritica.erroSefaz236_ChavedeAcessoComDigitosVerificadoresdaChaveIncorretos Then
                        sbbButtonBar.Buttons("Valida NF-e no SEFAZ").Enabled = True
                    End If

                Case enumSituacaoArquivoNF.aceito
                    sbbButtonBar.Buttons("Exporta").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Passes the grid's current row and column to the extended handler.
    ''' </summary>
    Sub trgDocumentos_dblClick()
        Call trgDocumentos_DblClickExt(trgDocumentos.RowIndex, trgDocumentos.ColumnIndex)
    End Sub

    ''' <summary>
    ''' A data row (Row &lt;&gt; 0) opens the viewer when clicked on any column after 1, and does
    ''' nothing when clicked on column 1. Row 0 is handled only for column 1, where it checks or
    ''' unchecks every document.
    ''' </summary>
    Sub trgDocumentos_DblClickExt(Row As Integer, Col As Short)
        Dim flExisteNaoSelecionado As Boolean
        Dim i As Short

        On Error GoTo TrataErro

        'teste inserido para nao selecionar item invalido
        If Row <> 0 Then
            If Col > 1 Then
                subVisualizar(Row)
            End If
            Exit Sub
        End If

        If Col <> 1 Then Exit Sub

        ' Check  ou DesCheck  todos os documentos when user dbl clicks the check column

        'procura se existe documento NAO selecionado
        For i = 1 To UBound6(glfMtzNFes, 1)
            ' If any entry is unchecked, the next loop checks them all; if all are checked, it
            ' unchecks them all. For example, 3 rows with one unchecked become all checked, and 3
            ' checked rows become all unchecked.
            If glfMtzNFes(i).flCheckado = False Then
                flExisteNaoSelecionado = True
                Exit For
            End If
        Next

        For i = 1 To UBound6(glfMtzNFes, 1)
            glfMtzNFes(i).flCheckado = flExisteNaoSelecionado
        Next

        ' Redraws the grid so the changed check flags are shown.
        trgDocumentos.Refresh(0)

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Supplies the text for one grid cell. Row indexes glfMtzNFes directly, so it must fall within
    ''' 1..Rows; row 0 would read the empty slot 0. Columns outside 1..17 leave Value unchanged.
    ''' </summary>
    Public Sub trgDocumentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDocumentos.Fetch

        On Error GoTo TrataErro

        Select Case col

            Case 1
                ' CShort of a Boolean gives -1 for True and 0 for False, so the check column
                ' receives "-1" or "0".
                Value = CStr(CShort(glfMtzNFes(Row).flCheckado))

            Case 2

                Value = glfMtzNFes(Row).dsTipoNfeNfse

            Case 3

                Value = glfMtzNFes(Row).dsNomeArquivo

            Case 4
                Value = glfMtzNFes(Row).nrNfeNfse

            Case 5

                Value = glfMtzNFes(Row).nmEmitentePrestador

            Case 6

                Value = glfMtzNFes(Row).dtEmissao

            Case 7

                Value = glfMtzNFes(Row).nrNotaFiscal

            Case 8

                Value = glfMtzNFes(Row).nrSerie

            ' Column 10 shows the total value and column 9 the protocol; the Case order in the
            ' source does not match the column order.
            Case 10

                Value = glfMtzNFes(Row).vlValorTotalProdutos

            Case 9

                Value = glfMtzNFes(Row).nrProtoculoAutorizacao

            Case 11

                Value = glfMtzNFes(Row).dtImportacao

            Case 12

                Value = glfMtzNFes(Row).nmUsuarioImportacao

            Case 13

                Value = glfMtzNFes(Row).dtDescarte


            Case 14

                Value = glfMtzNFes(Row).nmUsuarioDescarte


            Case 15

                Value = glfMtzNFes(Row).dtProcessamento

            Case 16

                Value = glfMtzNFes(Row).nmUsuarioProcessamento

            Case 17

                ' The receipt date is shown formatted as DD/MM/YYYY through Format6, unlike the
                ' other date columns, which show the stored text unchanged.
                Value = Format6(glfMtzNFes(Row).dtRecebimentoArquivo, "DD/MM/YYYY", 0, 0)

        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

End Class
