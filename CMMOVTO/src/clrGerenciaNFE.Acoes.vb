' Implements the actions of the NF-e/NFS-e management screen: deleting, discarding, importing,
' exporting and SEFAZ validation of the documents checked in the grid, plus the grid and
' folder-field event handlers. Every action walks the shared glfMtzNFes array from index 1 to its
' upper bound and acts only on rows whose flCheckado is True; the grid's cell-validate handler
' sets that flag. Database-changing actions run in one transaction begun before the loop, rolled
' back on the first failing record or on error, and committed only after every checked row
' succeeds. Import and validation build a parameter XML, pass it to the SEFAZ validator, split its
' reply per note with funRetiraRetornoSefazXml, and write rejected notes to a text log that
' subImprimeLogSefaz opens. After a successful change, subConsulta reloads the list.
Imports System.IO
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.CommonConstants
Imports VBLibrary.CommonMethods
Imports VBLibrary.CommonCommands
Imports VBLibrary.CommonFunctions
Imports VBLibrary.VB6.ErrObject
Imports VBLibrary.CommonDialogs
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6.AppObject
Imports VBLibrary.CommonTypes
Imports System.Security.Cryptography.X509Certificates
Imports CM.Comum.modNFeNFSE
Imports CM.Comum
Imports [AS].Comum.modXLIB

Partial Public Class clrGerenciaNFE
    Inherits SUControlador

    ''' <summary>
    ''' Names of the temporary tables for parsed NF-e headers, items, critiques and transported
    ''' volumes, and for NFS-e headers and critiques; subImportar hands them to the module
    ''' importers, and funValidaNfeSefaz reads NR_NFE and CD_UF from the NF-e header table.
    ''' </summary>
    Dim glfNmTabelaNFeTemp As String = ""
    Dim glfNmTabelaNFeItensTemp As String = ""
    Dim glfNmTabelaNFeCriticasTemp As String = ""
    Dim glfNmTabelaNFeValumeTransportadoTemp As String = ""
    Dim glfNmTabelaNFSeTemp As String = ""
    Dim glfNmTabelaNFSeCriticasTemp As String = ""
    ''' <summary>
    ''' Full path of the last SEFAZ log written by subImprimeLogSefaz.
    ''' </summary>
    Dim glfArquivoLog As String = ""
    ''' <summary>
    ''' Folder the notes are imported from; joined with "\" and dsNomeArquivo both to import a file
    ''' and to delete it afterwards.
    ''' </summary>
    Dim glfConsultaCaminhoArquivos As String = ""
    Dim glfLinhaDetalhe As String = ""
    Dim glfCabecalho1 As String = ""
    Dim glfCabecalho2 As String = ""
    Dim glfCabecalho3 As String = ""

    ''' <summary>
    ''' Discard-reason panel, shown by subAbreTelaMotivoDescarte and hidden by
    ''' subFechaTelaMotivoDescarte.
    ''' </summary>
    Public WithEvents pnlMovDescarte As ISUPictureBox

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Fills the reason combo from MOTIVO, then shows the panel and disables the tab and button bar
    ''' so nothing else can be used until the panel is closed. If the query fails, the panel is not
    ''' shown.
    ''' </summary>
    Private Sub subAbreTelaMotivoDescarte()
        Dim rdoMotivo As DAORecordset

        glbSQL = "SELECT cdMotivo, dsMotivo FROM MOTIVO"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trSomenteLeitura, glbPlataforma, rdoMotivo) Then Exit Sub

        cboMotivoDescarte.Clear()
        ' Leading blank entry with ItemData 0, so "no reason chosen" can be told apart from any
        ' real cdMotivo.
        cboMotivoDescarte.AddItem("", -1)
        cboMotivoDescarte.ItemData(cboMotivoDescarte.NewIndex) = 0

        Do While Not rdoMotivo.EOF
            cboMotivoDescarte.AddItem(rdoMotivo("dsMotivo").Value, -1)
            ' ItemData keeps the reason code, so the code of the selected text can be read back
            ' from the selected index.
            cboMotivoDescarte.ItemData(cboMotivoDescarte.NewIndex) = rdoMotivo("cdMotivo").Value
            rdoMotivo.MoveNext()
        Loop

        rdoMotivo.Close()

        pnlMovDescarte.Visible = True
        supVoltaCampo(cboMotivoDescarte)

        SSTabNota.Enabled = False
        sbbButtonBar.Enabled = False
    End Sub



    ''' <summary>
    ''' Reverses subAbreTelaMotivoDescarte: hides the panel and re-enables the tab and button bar it
    ''' disabled.
    ''' </summary>
    Private Sub subFechaTelaMotivoDescarte()
        pnlMovDescarte.Visible = False

        SSTabNota.Enabled = True
        sbbButtonBar.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes the checked documents after a selection check, a confirmation and an optional
    ''' export. Rows whose situation does not allow deletion are skipped without a message; the
    ''' first failing delete rolls back every delete done so far and exits silently.
    ''' </summary>
    Private Sub subExcluir()

        On Error GoTo Trata_Erro

        If Not funVerificaAcaoSobreItensSelecionados(enumAcao.excluir) Then Exit Sub

        If Not supConfirmaExclusao() Then Exit Sub

        ' funExportar returns False on a cancelled folder choice, a cancelled progress, a failed
        ' export or an error, so answering Yes and then cancelling aborts the whole deletion.
        If supFMsgBox("Deseja exportar os itens antes de excluir?", vbYesNo + vbQuestion, 0) = vbYes Then
            If Not funExportar() Then
                supSMsgBox("Operação cancelada.", vbExclamation)

                Exit Sub
            End If
        End If

        supBeginTrans()

        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then

                If funVeriricaAcaoPermitida(enumAcao.excluir, glfMtzNFes(glfContador).cdSituacao) Then

                    ' The document type is one value for the whole list, so every checked row is
                    ' deleted through the same NF-e or NFS-e routine.
                    If glfTpDocumentoSelecionado = enumTipoDocumento.tpNFe Then
                        If Not modNFeNFSE.fugExcluiNFe(glfMtzNFes(glfContador).nrPkidNfeNfse, glfMtzNFes(glfContador).cdTipoNfeNfse) Then
                            supRollback()

                            Exit Sub
                        End If
                    Else
                        If Not modNFeNFSE.fugExcluiNFSe(glfMtzNFes(glfContador).nrPkidNfeNfse, glfMtzNFes(glfContador).cdTipoNfeNfse) Then
                            supRollback()

                            Exit Sub
                        End If
                    End If
                End If
            End If
        Next

        ' Committed only after every permitted checked row was deleted.
        supCommitTrans()

        supSMsgBox("Exclusão concluída com sucesso.", vbInformation)
        subConsulta()

        Exit Sub
' Any runtime error undoes all deletes of this run before the translated error is shown.
Trata_Erro:
        supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    ''' <summary>
    ''' Marks every checked document as discarded with the same reason code. Unlike subExcluir, it
    ''' asks no confirmation and makes no per-row permission check. The first failure rolls back all
    ''' rows.
    ''' </summary>
    Private Sub subDescartar(parcdMotivo As Int16)

        On Error GoTo Trata_Erro

        If Not funVerificaAcaoSobreItensSelecionados(enumAcao.descartar) Then Exit Sub

        supBeginTrans()

        For glfContador = 1 To UBound6(glfMtzNFes, 1)

            If glfMtzNFes(glfContador).flCheckado = True Then

                If glfTpDocumentoSelecionado = enumTipoDocumento.tpNFe Then
                    If Not modNFeNFSE.fugDescartaNFe(glfMtzNFes(glfContador).nrPkidNfeNfse, parcdMotivo) Then
                        supRollback()

                        Exit Sub
                    End If
                Else
                    If Not modNFeNFSE.fugDescartaNFSe(glfMtzNFes(glfContador).nrPkidNfeNfse, parcdMotivo) Then
                        supRollback()

                        Exit Sub
                    End If
                End If
            End If
        Next

        supCommitTrans()

        supSMsgBox("Descarte concluído com sucesso.", vbInformation)
        subConsulta()

        Exit Sub
Trata_Erro:
        supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    ''' <summary>
    ''' Imports the checked files inside one transaction: optionally validates them at SEFAZ in a
    ''' single call, then imports each file, and finally offers to delete the imported files from
    ''' the source folder. Any failure, cancel or error rolls back every import of this run.
    ''' </summary>
    Private Sub subImportar()

        On Error GoTo Trata_Erro

        Dim parMensagem As String = ""
        Dim objFSO As VB6FileSystemObject = New VB6FileSystemObject()
        Dim mvarNrSeqNFe As String = ""
        Dim mvarNrSeqNFeValidado As String = ""
        Dim mvarNrSeqNFeRetornoSefaz As String = ""
        Dim parLogValidacaoSefaz As String = ""
        Dim parCdErroSefaz As enumValidacaoSefaz
        Dim parNrTotalNfe As Int16
        Dim parValidaSefaz As Boolean

        If Not funVerificaAcaoSobreItensSelecionados(enumAcao.importar) Then Exit Sub

        supBeginTrans()

        ' Counts the checked rows to size the progress bar; the +1 reserves the SEFAZ step, e.g. 3
        ' checked notes give a maximum of 4: one "Validando no SEFAZ" plus three "Importando".
        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then
                parNrTotalNfe += 1
            End If
        Next

        subInicializaProgresso("Iniciando Importação", parNrTotalNfe + 1)

        ' Validation runs only when the parameter inValidaNFe equals "-1" and the list holds NF-e;
        ' NFS-e are never validated here.
        If funLeParametro("inValidaNFe") = "-1" Then
            If glfTpDocumentoSelecionado = enumTipoDocumento.tpNFe Then
                parValidaSefaz = True
            End If
        End If

        If parValidaSefaz Then
            mvarNrSeqNFe = funSelecionaCertificado()

            ' An empty serial means the certificate dialog was cancelled, so the already opened
            ' transaction is rolled back before leaving.
            If mvarNrSeqNFe = "" Then
                supRollback()

                GoTo Sai
            End If
        End If

        If parValidaSefaz Then
            subIncremetaProgresso("Validando no SEFAZ")
            ' One validator call covers all checked notes; the reply is a single XML string that
            ' is split per note below.
            mvarNrSeqNFeRetornoSefaz = funValidaNfeSefaz(glfNmTabelaNFeTemp, mvarNrSeqNFe)
        End If

        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then
                subIncremetaProgresso("Importando: " & glfMtzNFes(glfContador).dsNomeArquivo)

                ' Cancelling the progress rolls back the files already imported in this loop, not
                ' only the current one.
                If funVerificaProcessoCancelado() Then
                    supRollback()

                    GoTo Sai
                End If

                If parValidaSefaz Then
                    ' When validation is off this stays empty, and the empty value is what
                    ' fugImportaNFe receives.
                    mvarNrSeqNFeValidado = funRetiraRetornoSefazXml(mvarNrSeqNFeRetornoSefaz, glfMtzNFes(glfContador).nrNfeNfse)
                    parCdErroSefaz = fugValidaXmlSefaz(mvarNrSeqNFeValidado)

                    ' A result other than cdNFeValida101 only adds the note number and SEFAZ
                    ' message to the log; the note is still imported.
                    If Not parCdErroSefaz = enumValidacaoSefaz.cdNFeValida101 Then
                        If Not parLogValidacaoSefaz = "" Then
                            parLogValidacaoSefaz = parLogValidacaoSefaz & vbNewLine
                        End If

                        parLogValidacaoSefaz = parLogValidacaoSefaz & "NF-e:" & glfMtzNFes(glfContador).nrNfeNfse & vbNewLine
                        parLogValidacaoSefaz = parLogValidacaoSefaz & fugRetiraMensagemXmlSefaz(glfMtzNFes(glfContador).nrNfeNfse, mvarNrSeqNFeRetornoSefaz)
                    End If
                End If

                If glfTpDocumentoSelecionado = enumTipoDocumento.tpNFe Then
                    If Not modNFeNFSE.fugImportaNFe(glfMtzNFes(glfContador).nrPkidNfeNfse, glfConsultaCaminhoArquivos & "\" & glfMtzNFes(glfContador).dsNomeArquivo, glfNmTabelaNFeTemp, glfNmTabelaNFeItensTemp, glfNmTabelaNFeValumeTransportadoTemp, mvarNrSeqNFeValidado, glfNmTabelaNFeCriticasTemp) Then
                        supRollback()

                        GoTo Sai
                    End If
                Else
                    If Not modNFeNFSE.fugImportaNFSe(glfMtzNFes(glfContador).nrPkidNfeNfse, glfConsultaCaminhoArquivos & "\" & glfMtzNFes(glfContador).dsNomeArquivo, glfNmTabelaNFSeTemp, glfNmTabelaNFSeCriticasTemp) Then
                        supRollback()

                        GoTo Sai
                    End If
                End If
            End If
        Next

        ' Progress is closed and the transaction committed before the log is shown, so an open log
        ' file or message box holds no transaction.
        subFinalizaProgresso()
        supCommitTrans()

        If parValidaSefaz Then
            subImprimeLogSefaz(parLogValidacaoSefaz)
        End If

        parMensagem = "Importação concluída com sucesso. " & vbNewLine & _
                      "Deseja remover as notas importadas da pasta '" & glfConsultaCaminhoArquivos & "'?"

        If supFMsgBox(parMensagem, vbYesNo + vbQuestion, 0) = vbYes Then
            For glfContador = 1 To UBound6(glfMtzNFes, 1)
                If glfMtzNFes(glfContador).flCheckado = True Then
                    ' Só apaga caso tenha sido importada.
                    If glfMtzNFes(glfContador).cdSituacao = enumSituacaoArquivoNF.cdImportado Then
                        If objFSO.FileExists(glfConsultaCaminhoArquivos & "\" & glfMtzNFes(glfContador).dsNomeArquivo) Then
                            objFSO.DeleteFile(glfConsultaCaminhoArquivos & "\" & glfMtzNFes(glfContador).dsNomeArquivo, True)
                        End If
                    End If
                End If
            Next

            supSMsgBox("Notas excluídas.", vbInformation)
        End If

        subConsulta()
Sai:
        subFinalizaProgresso()
        Exit Sub
Trata_Erro:
        supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    ''' <summary>
    ''' Writes the non-empty log to LogValidacaoSefaz.txt in the application folder, overwriting any
    ''' earlier one, records its path and opens it for the user; an empty log does nothing. Because
    ''' the parameter is ByRef, the caller's string also receives the heading.
    ''' </summary>
    Private Sub subImprimeLogSefaz(ByRef parMensagem As String)
        Dim objFSO As VB6FileSystemObject = New VB6FileSystemObject()
        Dim flArquivo As VB6TextStream
        Dim nmArquivo As String = ""

        If parMensagem <> "" Then
            parMensagem = "Arquivos que não puderam ser validados ou foram considerados inválidos pela SEFAZ:" & vbNewLine & vbNewLine & parMensagem

            nmArquivo = System.IO.Path.Combine(supCaminhoAplicacao(), "LogValidacaoSefaz.txt")

            If objFSO.FileExists(nmArquivo) Then
                objFSO.DeleteFile(nmArquivo, False)
            End If

            glfArquivoLog = nmArquivo

            ' Opened for writing, created when missing, with TriState.False as the format
            ' argument.
            flArquivo = objFSO.OpenTextFile(nmArquivo, VBLibrary.Scripting.IOMode.ForWriting, True, TriState.False)

            flArquivo.Write(parMensagem)
            flArquivo.Close()

            supAbreArquivo(Form, nmArquivo)
        End If
    End Sub

    ''' <summary>
    ''' Exports the checked, permitted documents into a folder and returns True only when the loop
    ''' finishes. On the desktop the user picks the folder; elsewhere the application folder is used
    ''' and each exported file is opened through supAbreArquivo. Every exit, errors included, passes
    ''' through Sai so the progress is always closed.
    ''' </summary>
    Private Function funExportar() As Boolean

        On Error GoTo Trata_Erro

        Dim parLocalExportar As String = ""
        Dim parNrTotalNfe As Int16

        If Not funVerificaAcaoSobreItensSelecionados(enumAcao.exportar) Then Exit Function

        If supAmbienteDesktop() Then
            With New clsDialogos()
                .Titulo = "Local de Exportação"

                parLocalExportar = .SelecionaPasta(0)
            End With
        Else
            parLocalExportar = supCaminhoAplicacao()
        End If

        ' An empty folder means the dialog was cancelled; the function then returns False, which
        ' subExcluir reads as "abort".
        If parLocalExportar = "" Then GoTo Sai

        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then
                parNrTotalNfe += 1
            End If
        Next glfContador

        subInicializaProgresso("Iniciando Exportação", parNrTotalNfe)

        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then
                subIncremetaProgresso("Exportando: " & glfMtzNFes(glfContador).dsNomeArquivo)

                If funVerificaProcessoCancelado() Then

                    GoTo Sai
                End If

                If funVeriricaAcaoPermitida(enumAcao.exportar, glfMtzNFes(glfContador).cdSituacao) Then
                    If Not modNFeNFSE.fugExportaNFeNFSe(glfMtzNFes(glfContador).nrPkidNfeNfse, parLocalExportar, glfTpDocumentoSelecionado) Then

                        GoTo Sai
                    End If

                    If Not supAmbienteDesktop() Then
                        ' Opens the file by its dsNomeArquivo name inside the export folder.
                        supAbreArquivo(Form, parLocalExportar & "\" & glfMtzNFes(glfContador).dsNomeArquivo)
                    End If
                End If
            End If
        Next

        supSMsgBox("Exportação concluída com sucesso.", vbInformation)

        funExportar = True
Sai:
        subFinalizaProgresso()
        Exit Function
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        GoTo Sai
    End Function

    ''' <summary>
    ''' Supplies the tooltip for a grid cell by mapping the column index to a field of the matching
    ''' glfMtzNFes element; grid row n is array element n. Columns not listed, such as 1, 2 and 9,
    ''' leave Value unchanged.
    ''' </summary>
    Public Sub trgDocumentos_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        On Error GoTo Trata_Erro

        Select Case col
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
            Case 10
                Value = glfMtzNFes(Row).vlValorTotalProdutos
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
        End Select

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    ''' <summary>
    ''' For an unchecked row botao is forced to True before being forwarded as the cell value, so a
    ''' click on column 1 of an unchecked row checks it; for a checked row the click's button value
    ''' is forwarded unchanged. Only column 1 has any effect in CellValidate.
    ''' </summary>
    Public Sub trgDocumentos_ClickOnPoint(row As Integer, col As Short, botao As Short, ByRef Cancel As Boolean)
        If glfMtzNFes(row).flCheckado = False Then
            botao = True
        End If

        trgDocumentos_CellValidate(row, col, botao, Cancel)
    End Sub

    ''' <summary>
    ''' Keeps the check state of column 1 in glfMtzNFes; the string value is converted to Boolean,
    ''' and a value that cannot be converted goes to the error handler. Other columns are ignored.
    ''' </summary>
    Public Sub trgDocumentos_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgDocumentos.CellValidate
        On Error GoTo Trata_Erro

        Select Case col
            Case 1
                glfMtzNFes(Row).flCheckado = Value
        End Select

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    ''' <summary>
    ''' Enables the Visualiza button once a data cell (row and column above 0) is clicked; nothing
    ''' here disables it again.
    ''' </summary>
    Public Sub trgDocumentos_Click()
        If trgDocumentos.RowIndex > 0 AndAlso trgDocumentos.ColumnIndex > 0 Then
            sbbButtonBar.Buttons.Item("Visualiza").Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens a folder dialog owned by the given window handle; a cancelled dialog returns an empty
    ''' string and leaves the field unchanged.
    ''' </summary>
    Public Sub txtLocalNFE_NFSE_ButtonClick(txtLocalNFE_NFSEhWnd As Integer)
        '** Chama a tela de diálogo para seleção de arquivos
        Dim parLocalNfe As String = ""
        Dim dialogo As clsDialogos = New clsDialogos()

        Try
            dialogo.Titulo = "Local de Exportação"

            parLocalNfe = dialogo.SelecionaPasta(txtLocalNFE_NFSEhWnd)

            If parLocalNfe <> "" Then
                txtLocalNFE_NFSE.Text = parLocalNfe
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Drops SQL Server user tables (XTYPE 'U') whose name contains the prefix and whose creation
    ''' date is before today, so tables created today are kept. Single quotes in the prefix are
    ''' doubled; LIKE still treats "_" and "%" inside it as wildcards. The first failed DROP stops
    ''' the loop.
    ''' </summary>
    Private Sub subDeletaTabelaTempAntiga(parPrefixo As String)
        Dim rdoTabela As DAORecordset

        glbSQL = "          SELECT name FROM dbo.SYSOBJECTS"
        glbSQL = glbSQL & " WHERE XTYPE = 'U'"
        glbSQL = glbSQL & " AND NAME LIKE '%" & Replace(parPrefixo, "'", "''") & "%'"
        glbSQL = glbSQL & " AND crdate < " & supRetornaDataSQL(Today())

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trSomenteLeitura, glbPlataforma, rdoTabela) Then Exit Sub

        While Not rdoTabela.EOF
            glbSQL = "DROP TABLE " & rdoTabela("Name").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trRemoto, glbPlataforma) Then
                GoTo Sai
            End If

            rdoTabela.MoveNext()
        End While
' Both the normal end and a failed DROP reach here, so the listing recordset is always closed.
Sai:
        rdoTabela.Close()
    End Sub

    ''' <summary>
    ''' Only runs the field's validation and filled-in checks on leaving; it takes no other action.
    ''' </summary>
    Public Sub txtLocalNFE_NFSE_Leave()
        Try
            If Not supValidaCampo(txtLocalNFE_NFSE) Then Exit Sub
            If Not supCampoPreenchido(txtLocalNFE_NFSE) Then Exit Sub
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current user's personal ("MY") store, shows the Windows certificate picker with
    ''' single selection and returns the chosen certificate's serial number, or an empty string when
    ''' nothing is chosen.
    ''' </summary>
    Private Function funSelecionaCertificado() As String
        Dim store As X509Store = New X509Store("MY", StoreLocation.CurrentUser)
        store.Open(OpenFlags.OpenExistingOnly)
        Dim colecao As X509CertificateCollection = X509Certificate2UI.SelectFromCollection(store.Certificates, "Certificados Digitais", _
        "Selecione um certificado digital", _
        X509SelectionFlag.SingleSelection)
        store.Close()

        funSelecionaCertificado = String.Empty

        If colecao.Count > 0 Then
            funSelecionaCertificado = colecao.Item(0).GetSerialNumberString()
        End If
    End Function

    ''' <summary>
    ''' Builds the validator's parameter XML: the certificate serial followed by one NFE element
    ''' with nrNFE and cUF for each checked row, read by PKID from the given table. For two notes it
    ''' gives
    ''' &lt;NFES&gt;&lt;nrSerialCertificado&gt;S&lt;/nrSerialCertificado&gt;&lt;NFE&gt;&lt;nrNFE&gt;n1&lt;/nrNFE&gt;&lt;cUF&gt;u1&lt;/cUF&gt;&lt;/NFE&gt;&lt;NFE&gt;…&lt;/NFE&gt;&lt;/NFES&gt;.
    ''' The XML overwrites ParametroValidadorSefaz.xml in the application folder, and the
    ''' validator's reply is returned; if a lookup fails, the validator is not called and Nothing is
    ''' returned.
    ''' </summary>
    Private Function funValidaNfeSefaz(parNmTabelaNfeTemp As String, parNrSerialCertificado As String) As String
        Dim objFSO As VB6FileSystemObject = New VB6FileSystemObject()
        ' Local accumulator for the XML text, despite its glb prefix.
        Dim glbXmlParametroValidador As String = "<NFES>"
        Dim rdoNfe As DAORecordset
        Dim nmArquivo As String = ""
        Dim flMltXmlValidador As VB6TextStream
        Dim contador As Int16

        ' Gera XML com parâmetro para o validador SEFAZ
        glbXmlParametroValidador = glbXmlParametroValidador & "<nrSerialCertificado>"
        glbXmlParametroValidador = glbXmlParametroValidador & parNrSerialCertificado
        glbXmlParametroValidador = glbXmlParametroValidador & "</nrSerialCertificado>"

        For contador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(contador).flCheckado Then
                If Not supCreateRecordset("SELECT NR_NFE, CD_UF FROM " & parNmTabelaNfeTemp & " WHERE PKID = " & glfMtzNFes(contador).nrPkidNfeNfse, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trSomenteLeitura, glbPlataforma, rdoNfe) Then
                    GoTo Sai
                End If

                glbXmlParametroValidador = glbXmlParametroValidador & "<NFE>"

                glbXmlParametroValidador = glbXmlParametroValidador & "<nrNFE>"
                glbXmlParametroValidador = glbXmlParametroValidador & rdoNfe("NR_NFE").Value
                glbXmlParametroValidador = glbXmlParametroValidador & "</nrNFE>"

                glbXmlParametroValidador = glbXmlParametroValidador & "<cUF>"
                glbXmlParametroValidador = glbXmlParametroValidador & rdoNfe("CD_UF").Value
                glbXmlParametroValidador = glbXmlParametroValidador & "</cUF>"

                ' Fecha a tag de NF-e
                glbXmlParametroValidador = glbXmlParametroValidador & "</NFE>"
                rdoNfe.Close()
            End If
        Next

        glbXmlParametroValidador = glbXmlParametroValidador & "</NFES>"

        nmArquivo = System.IO.Path.Combine(supCaminhoAplicacao(), "ParametroValidadorSefaz.xml")

        If objFSO.FileExists(nmArquivo) Then
            objFSO.DeleteFile(nmArquivo, False)
        End If

        flMltXmlValidador = objFSO.OpenTextFile(nmArquivo, VBLibrary.Scripting.IOMode.ForWriting, True, TriState.False)

        flMltXmlValidador.Write(glbXmlParametroValidador)
        flMltXmlValidador.Close()

        funValidaNfeSefaz = [AS].ValidadorSefaz.Validador.ValidarSefaz(nmArquivo)
Sai:
    End Function

    ''' <summary>
    ''' Finds, in the validator reply, the NFE element whose nrNFE text equals the note number and
    ''' returns the outer XML of its Resposta/retConsSitNFe node. An empty reply, a root element
    ''' named ERRO or no matching note leaves the result as Nothing.
    ''' </summary>
    Private Function funRetiraRetornoSefazXml(parXmlRetorno As String, parNrNFe As String) As String
        Dim xml As MSXML2.DOMDocument = New MSXML2.DOMDocument()
        Dim NodeNfes As MSXML2.IXMLDOMNode
        Dim NodeNota As MSXML2.IXMLDOMNodeList
        Dim contador As Int16

        ' External references in the reply are not resolved while it is parsed.
        xml.resolveExternals = False

        ' Carrega o XML
        xml.loadXML(parXmlRetorno)

        If xml.hasChildNodes() Then
            If xml.selectSingleNode("ERRO") Is Nothing Then
                NodeNfes = xml.selectSingleNode("NFES")
                NodeNota = NodeNfes.selectNodes("NFE")

                For contador = 0 To NodeNota.length - 1
                    If NodeNota(contador).selectSingleNode("nrNFE").Text = parNrNFe Then
                        funRetiraRetornoSefazXml = NodeNota(contador).selectSingleNode("Resposta").selectSingleNode("retConsSitNFe").xml

                        Exit For
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Validates already stored NF-e against SEFAZ: it reads note data from the table "NFE" instead
    ''' of the temporary table, saves each note's reply through fugValidaSefaz and logs notes not
    ''' answered with cdNFeValida101. The progress maximum of 3 matches the three increments made.
    ''' When no serial is passed, the chosen one is written back to the caller's ByRef argument.
    ''' </summary>
    Private Sub subValidaSefaz(Optional ByRef parNrSerialCertificado As String = "")
        Dim mvarNrSeqNFeRetornoSefaz As String = ""
        Dim mvarNrSeqNFeValidado As String = ""
        Dim parLogValidacaoSefaz As String = ""

        On Error GoTo Trata_Erro

        supBeginTrans()

        subInicializaProgresso("Procurando certificado", 3)

        If parNrSerialCertificado = "" Then
            parNrSerialCertificado = funSelecionaCertificado()
        End If

        If parNrSerialCertificado = "" Then
            supRollback()

            GoTo Sai
        End If

        subIncremetaProgresso("Validando no SEFAZ")
        mvarNrSeqNFeRetornoSefaz = funValidaNfeSefaz("NFE", parNrSerialCertificado)

        subIncremetaProgresso("Atualizando registros")

        For glfContador = 1 To UBound6(glfMtzNFes, 1)
            If glfMtzNFes(glfContador).flCheckado = True Then
                mvarNrSeqNFeValidado = funRetiraRetornoSefazXml(mvarNrSeqNFeRetornoSefaz, glfMtzNFes(glfContador).nrNfeNfse)

                ' A failure to store one note's reply rolls back the replies stored for all
                ' earlier notes.
                If Not modNFeNFSE.fugValidaSefaz(glfMtzNFes(glfContador).nrPkidNfeNfse, mvarNrSeqNFeValidado) Then
                    supRollback()

                    GoTo Sai
                End If

                If Not modNFeNFSE.fugValidaXmlSefaz(mvarNrSeqNFeValidado) = enumValidacaoSefaz.cdNFeValida101 Then
                    If Not parLogValidacaoSefaz = "" Then
                        parLogValidacaoSefaz = parLogValidacaoSefaz & vbNewLine
                    End If

                    parLogValidacaoSefaz = parLogValidacaoSefaz & "NF-e:" & glfMtzNFes(glfContador).nrNfeNfse & vbNewLine
                    parLogValidacaoSefaz = parLogValidacaoSefaz & fugRetiraMensagemXmlSefaz(glfMtzNFes(glfContador).nrNfeNfse, mvarNrSeqNFeRetornoSefaz)
                End If
            End If
        Next

        subIncremetaProgresso("Finalizando")

        supCommitTrans()

        ' Runs after the commit; it shows nothing when every note was valid.
        subImprimeLogSefaz(parLogValidacaoSefaz)
        subConsulta()
Sai:
        subFinalizaProgresso()
        Exit Sub
Trata_Erro:
        supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

    Public Sub sbbButtonBar_Grava()

    End Sub

End Class
