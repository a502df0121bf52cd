' Lists the records stored in the Arquivos table, filtered by type, warehouse, classification and
' material, in a grid that reads its cells from the in-memory array glfArrayArquivo, and lets the
' user check rows to view or export them. Leitura rebuilds the array, and the grid's Fetch events
' and the selection, sort, view and export routines all work on it, starting at index 1 because
' slot 0 stays empty. Form_Load must run first, because it fills glfDiretorioTEMP, which icon
' creation, compression and desktop viewing use to build file names. Compressed records are first
' written to a temporary zip and then unpacked to their final path.
Imports [AS].Comum
Imports CM.Comum
Imports System.IO
Imports System.Runtime.InteropServices
Imports SULibrary
Imports SUControls
Imports VBLibrary

Public Class clrConsultaBalanceteDB
    Inherits SUControlador


    ''' <summary>
    ''' One grid row: the columns read from Arquivos and Usuario, plus the check state (0 for a row
    ''' with no file name, 1 unchecked, 2 checked) and the compression flag, which is marshalled as
    ''' a 2-byte VARIANT_BOOL.
    ''' </summary>
    Friend Structure typArquivo
        Dim nrSequencia As Integer
        Dim dsTipo As String
        Dim dtReferencia As String
        Dim cdAlmoxarifado As Integer
        Dim cdClassificacao As Integer
        Dim cdMaterial As Integer
        Dim nmArquivo As String
        Dim dsExtensao As String
        Dim nrSize As Double
        Dim dtArquivo As String
        Dim nmArquivoOrigem As String
        Dim cdUsuario As Integer
        Dim nmUsuario As String
        Dim assinalado As Int16
        <MarshalAs(UnmanagedType.VariantBool)> Dim inCompactado As Boolean
    End Structure

    ''' <summary>
    ''' Rows of the current query. Index 0 is left empty by ReDim (0), so data lives in 1..UBound
    ''' and the grid row count equals UBound.
    ''' </summary>
    Dim glfArrayArquivo() As typArquivo
    ''' <summary>
    ''' Windows temp folder as returned by GetTempPath, with its trailing backslash, so file names
    ''' are appended to it directly.
    ''' </summary>
    Dim glfDiretorioTEMP As String = ""

    Private Const MAX_PATH As Short = 260
    ''' <summary>
    ''' Mirror of the shell's folder-browse structure, with every pointer held as a 32-bit Integer;
    ''' lpszTitle receives the address of an ANSI string allocated in ArquivoProcuraDiretorio.
    ''' </summary>
    Friend Structure BrowseInfo
        Dim hwndOwner As Integer
        Dim pIDLRoot As Integer
        Dim pszDisplayName As Integer
        Dim lpszTitle As Integer
        Dim ulFlags As Integer
        Dim lpfnCallback As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure
    Const BIF_RETURNONLYFSDIRS As Short = &H1

    ''' <summary>
    ''' True until the first Form_Paint, which clears the form once and then resets it.
    ''' </summary>
    Dim locPrimeiraVez As Boolean
    ''' <summary>
    ''' Window handle that owns the folder dialog, set from outside through the glbHWnd property.
    ''' </summary>
    Dim glfHWnd

    ''' <summary>
    ''' ANSI GetTempPath: writes the path into the caller's preallocated string buffer and returns
    ''' the number of characters written.
    ''' </summary>
    Private Declare Function GetTempPath Lib "kernel32" _
    Alias "GetTempPathA" (ByVal nBufferLength As Integer, _
    ByVal lpBuffer As String) As Integer

    'API para procurar algum tipo com uma mascara
    Private Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer

    ''' <summary>
    ''' Returns the address of an item-ID list for the chosen folder, or 0 when the dialog is
    ''' cancelled.
    ''' </summary>
    Private Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer
    Private Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
    ''' <summary>
    ''' ANSI ShellExecute; its return value is checked against 31 in ChamaAplicativoAssociado.
    ''' </summary>
    Private Declare Function ShellExecuteForExplore Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByRef lpParameters As Integer, ByRef lpDirectory As Integer, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Packs one file into LC.zip in the temp folder and returns the zip path. On failure it shows
    ''' the translated error and returns an empty string, because the result is set to "" before the
    ''' work starts.
    ''' </summary>
    Private Function ArquivoCompacta(parArquivo As String) As String
        'Compacta o arquivo
        Dim varCompacta As clsZIP

        Try
            varCompacta = New clsZIP

            ArquivoCompacta = ""

            ' Deletes any zip left by an earlier call; the error raised when no file exists is
            ' ignored, so a new archive always starts empty.
            Try
                Kill(glfDiretorioTEMP & "LC.zip")
            Catch
            End Try

            varCompacta.Abre(glfDiretorioTEMP & "LC.zip", 0)
            varCompacta.Adiciona(parArquivo, "", -1)
            varCompacta.Fecha()
            varCompacta = Nothing

            ArquivoCompacta = glfDiretorioTEMP & "LC.zip"

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Shows the shell folder picker and returns the chosen file-system path. On cancel or error
    ''' the function ends without a return value, giving Nothing, which VB string comparison treats
    ''' as equal to "", so ArquivoExporta stops at its empty-path check.
    ''' </summary>
    Private Function ArquivoProcuraDiretorio(parHwnd As Integer, Optional parTitulo As String = "") As String

        'Funcao para retornar diretorio

        Dim intRet As Integer
        Dim strRetPath As String = ""
        Dim varTitulo As String = ""
        Dim bi As BrowseInfo

        Try
            varTitulo = parTitulo
            bi.hwndOwner = parHwnd
            ' The title must be an unmanaged ANSI copy because the structure carries only its
            ' address. It is freed right after the modal dialog returns, since the dialog no
            ' longer reads it.
            Dim ptrTitulo As IntPtr = Marshal.StringToHGlobalAnsi(varTitulo)
            bi.lpszTitle = ptrTitulo.ToInt32()
            ' Restricts the choice to file-system folders and adds one more browse flag.
            bi.ulFlags = BIF_RETURNONLYFSDIRS Or &H40
            intRet = SHBrowseForFolder(bi)
            Marshal.FreeHGlobal(ptrTitulo)
            If intRet <> 0 Then
                ' The buffer must be preallocated at MAX_PATH characters because the API writes
                ' into it in place. The text is then cut at the first null character, so the
                ' padding spaces are dropped.
                strRetPath = Space(MAX_PATH)
                SHGetPathFromIDList(intRet, strRetPath)
                strRetPath = Left(strRetPath, InStr(strRetPath, vbNullChar) - 1)
                Return strRetPath
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Creates an empty file named TEMPLCicon.&lt;extension&gt; in the temp folder so that the
    ''' shell can return the icon associated with that extension. The same file is recreated on
    ''' every call. On Error Resume Next lets a missing file on Kill, or any other failure, pass,
    ''' and the name is returned anyway.
    ''' </summary>
    Private Function criaArquivoIcone(parRow As Integer) As String
        'Cria o arquivo com extensao, para buscar icone associado

        On Error Resume Next

        criaArquivoIcone = ""

        Dim varNumArq As Int16
        Dim varNomeArq As String

        varNumArq = FreeFile()
        varNomeArq = glfDiretorioTEMP & "TEMPLCicon." & glfArrayArquivo(parRow).dsExtensao

        Kill(varNomeArq)

        ' Opening in Binary mode and closing at once leaves a zero-byte file; only its extension
        ' matters to the icon lookup.
        FileOpen(varNumArq, varNomeArq, OpenMode.Binary)
        FileClose(varNumArq)

        criaArquivoIcone = varNomeArq

    End Function

    ''' <summary>
    ''' Returns the Windows temp path. GetTempPath writes into a 250-space buffer and returns the
    ''' length, and Left keeps exactly that many characters. For example, a result of 20 keeps the
    ''' first 20 characters and drops the rest of the padding.
    ''' </summary>
    Private Function ArquivoDiretorioTemp() As String
        'Atribui o path do diretorio temp

        Dim lpBuffer As String
        Dim nBufferLength As Integer
        Dim nResult As Integer

        lpBuffer = Space(250)
        nBufferLength = Len(lpBuffer)
        nResult = GetTempPath(nBufferLength, lpBuffer)
        lpBuffer = Left(lpBuffer, nResult)
        ArquivoDiretorioTemp = lpBuffer

    End Function

    ''' <summary>
    ''' True when at least one row that has a file name is checked (assinalado = 2). Starting at 0
    ''' is harmless because slot 0 has no name and is skipped.
    ''' </summary>
    Private Function ExisteDocumentoSelecionado() As Boolean
        Dim varCont As Integer
        Dim varExisteDocumento As Boolean

        'Verifica se existe algum documento selecionado

        varExisteDocumento = False

        For varCont = 0 To UBound(glfArrayArquivo)
            If glfArrayArquivo(varCont).nmArquivo <> "" And glfArrayArquivo(varCont).assinalado = 2 Then
                varExisteDocumento = True
                Exit For
            End If
        Next

        ExisteDocumentoSelecionado = varExisteDocumento

    End Function

    ''' <summary>
    ''' Builds a server-side export folder per municipality, with spaces removed and accents
    ''' converted, and per user. The user folder is deleted recursively first, so each export starts
    ''' from an empty ArquivoBalanceteDB subfolder and files from earlier exports do not remain.
    ''' Exceptions are rethrown to the caller, which shows them through its own handler.
    ''' </summary>
    Private Function CriarDiretoriosArquivoServidorIIS() As String

        Dim pathArquivo As String = $"{supCaminhoAplicacao()}\Temp\BalanceteDB\{supConverteAcento(glbnmPrefeitura.Replace(" ", String.Empty))}\{glbCdUsuario}"
        Dim pathArquivos As String = $"{pathArquivo}\ArquivoBalanceteDB"

        Try
            If supDiretorioExiste(pathArquivo) Then
                Directory.Delete(pathArquivo, True)
            End If

            ' Dir returns an empty string when the subfolder does not exist; only then is it
            ' created.
            If String.IsNullOrWhiteSpace(Dir(pathArquivos, vbDirectory)) Then
                MkDir(pathArquivos)
            End If

            Return pathArquivos
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Exports every checked row. On desktop it writes to a folder the user picks; on web it writes
    ''' to a fresh server folder and opens each new file through supAbreArquivo. Existing files are
    ''' overwritten only after confirmation. Compressed records pass through TEMPLC.zip in the temp
    ''' folder and are unpacked under their stored name. Any runtime error jumps to error_Handler,
    ''' which shows the translated message and ends the export.
    ''' </summary>
    Private Sub ArquivoExporta()

        Dim varCont As Int16
        Dim varDirDestino As String = ""
        Dim varBinarioArquivo As String = ""
        Dim varSQL As String = ""
        Dim varBinarioArquivoCompactado As String = ""
        'Contadores: 1) Exportados, 2) Nao exportado por sobrescrita 
        Dim varExporta As Int16 = 0
        Dim varNaoExporta As Int16 = 0

        On Error GoTo error_Handler

        If Not ExisteDocumentoSelecionado() Then
            supSMsgBox("Nenhum documento selecionado para exportação!", vbExclamation)
            Exit Sub
        End If

        If supFMsgBox("Confirma a exportação dos documentos selecionados?", vbYesNo + vbQuestion, 0) = vbNo Then
            Exit Sub
        End If

        If supAmbienteDesktop() Then
            varDirDestino = ArquivoProcuraDiretorio(glfHWnd, "Exportação dos Documentos Anexados")
        Else
            'Ambiente Web: Compartilhamento no Servidor
            varDirDestino = CriarDiretoriosArquivoServidorIIS()
        End If

        ' Covers cancelling the folder dialog, whose Nothing result compares equal to "".
        If varDirDestino = "" Then
            Exit Sub
        End If

        varDirDestino = varDirDestino & "\"

        For varCont = 0 To UBound(glfArrayArquivo)
            If glfArrayArquivo(varCont).nmArquivo <> "" And glfArrayArquivo(varCont).assinalado = 2 Then
                varExporta = varExporta + 1
                varSQL = "SELECT sbArquivo FROM Arquivos"
                ' nrSequencia identifies the record whose sbArquivo content is read for this row.
                varSQL = varSQL & " Where nrSequencia = " & glfArrayArquivo(varCont).nrSequencia

                ' Dir returns the file name when the target already exists, which triggers the
                ' overwrite question.
                If Dir(varDirDestino & glfArrayArquivo(varCont).nmArquivo) <> "" Then
                    If supFMsgBox("Confirma sobrescrever o arquivo " & glfArrayArquivo(varCont).nmArquivo & " na pasta " & varDirDestino & "?", vbYesNo + vbQuestion, 0) = vbYes Then
                        ' The stored content is first written straight to the destination. For
                        ' compressed records that file is then deleted and replaced by the
                        ' unpacked version below.
                        varBinarioArquivo = funArquivoBancoDadosLer(varSQL, "sbArquivo", varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                        If glfArrayArquivo(varCont).inCompactado Then
                            ' Resume Next only around the deletes, so a missing zip or target file
                            ' does not abort the export; the normal handler is restored right
                            ' after.
                            On Error Resume Next
                            Kill(glfDiretorioTEMP & "TEMPLC.zip")
                            Kill(varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                            On Error GoTo error_Handler
                            varBinarioArquivoCompactado = funArquivoBancoDadosLer(varSQL, "sbArquivo", glfDiretorioTEMP & "TEMPLC.zip")
                            subArquivoDescompacta(varBinarioArquivoCompactado, glfArrayArquivo(varCont).nmArquivo, varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                        Else
                            varBinarioArquivo = funArquivoBancoDadosLer(varSQL, "sbArquivo", varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                        End If
                    Else
                        varNaoExporta = varNaoExporta + 1
                    End If
                Else
                    If glfArrayArquivo(varCont).inCompactado Then
                        'Leitura na forma compactada
                        On Error Resume Next
                        Kill(glfDiretorioTEMP & "TEMPLC.zip")
                        On Error GoTo error_Handler
                        varBinarioArquivoCompactado = funArquivoBancoDadosLer(varSQL, "sbArquivo", glfDiretorioTEMP & "TEMPLC.zip")
                        ' For compressed records the path passed to supAbreArquivo is the
                        ' destination file, not the value returned when reading the zip.
                        varBinarioArquivo = varDirDestino & glfArrayArquivo(varCont).nmArquivo
                        subArquivoDescompacta(varBinarioArquivoCompactado, glfArrayArquivo(varCont).nmArquivo, varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                    Else
                        varBinarioArquivo = funArquivoBancoDadosLer(varSQL, "sbArquivo", varDirDestino & glfArrayArquivo(varCont).nmArquivo)
                    End If
                    ' Only on web are new files opened one by one; files confirmed for overwrite
                    ' are not opened here.
                    If Not supAmbienteDesktop() Then
                        supAbreArquivo(Nothing, varBinarioArquivo)
                    End If
                End If
            End If
        Next

        ' Ends without the open-folder question when every processed row was declined. For
        ' example, 3 checked and 3 declined gives 3 <= 3, so it stops; 3 checked and 1 declined
        ' goes on.
        If varExporta <= varNaoExporta Then
            'Nao exporta nenhum arquivo
            Exit Sub
        End If

        If supAmbienteDesktop() Then
            If supFMsgBox("Término da exportação. Deseja abrir a pasta " & varDirDestino & "?", vbYesNo + vbQuestion, 0) = vbYes Then
                ' Opens Windows Explorer on the destination folder in a new window.
                Shell("explorer.exe /n /e," & varDirDestino, 1)
            End If
        End If

        Exit Sub

error_Handler:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reorders glfArrayArquivo by grid column parCol (2 to 11, matching trgDocumentos_Fetch). A
    ''' second click on the same column sorts descending: the last sorted column is kept in the
    ''' grid's Tag and cleared after a descending sort. Val("") is 0 and matches no sortable column,
    ''' so the first click, and the click after a descending sort, sort ascending.
    ''' </summary>
    Private Sub ClassificaArray(parCol As Int16)
        'Classifica o array

        Dim varUpperBound As Int16
        Dim varRegInicio As Int16
        Dim varRegFinal As Int16
        Dim varContMenor As Int16
        Dim varContRestante As Int16
        Dim varLengTituloColuna As Int16
        Dim varPosColuna As Int16
        Dim varFlagTroca As Int16 = 0
        Dim varArquivoTemp As typArquivo
        Dim varOrdena As String = ""

        ' With only the empty slot 0 there is nothing to sort, and the Tag is left unchanged.
        If UBound(glfArrayArquivo) <> 0 Then

            varUpperBound = UBound(glfArrayArquivo)
            ' The starting gap is half the row count, rounded down. For example, UBound 4 gives
            ' Int(5 / 2) = 2; the gap then drops by 1 on each outer pass until it reaches 0.
            varRegFinal = Int((varUpperBound + 1) / 2)

            If Val(trgDocumentos.Tag) = parCol Then
                varOrdena = "DESC"
                trgDocumentos.Tag = ""
            Else
                trgDocumentos.Tag = parCol
                varOrdena = "ASC"
            End If

            Do While varRegFinal > 0
                varRegInicio = 1
                varContMenor = 1
                ' Number of blocks of width gap for this pass. CInt rounds half to even, so with
                ' UBound 4 and gap 2, CInt(2.5) = 2 and there is 1 block; with gap 1 there are 4
                ' blocks.
                Do While varContMenor <= CInt((varUpperBound + 1) / varRegFinal) - 1
                    varContRestante = varRegInicio + varRegFinal - 1
                    ' Keeps i + gap inside the array. With UBound 4 and gap 1, the block that
                    ' starts at 4 is clamped to end at 3, so it compares nothing.
                    If varContRestante > varUpperBound - varRegFinal Then
                        varContRestante = varUpperBound - varRegFinal
                    End If
                    For varLengTituloColuna = varRegInicio To varContRestante
                        'Efetua a ordenacao
                        varFlagTroca = 0
                        ' Rows without a file name are not compared from the left side, so they
                        ' are never moved by a comparison that starts at them.
                        If Trim(glfArrayArquivo(varLengTituloColuna).nmArquivo) <> "" Then
                            If varOrdena = "ASC" Then
                                'Ascendente
                                Select Case parCol
                                    Case 2 'Tipo
                                        ' Empty values are replaced by 0 before comparing; a pair
                                        ' is swapped when the left value is greater, which is the
                                        ' ascending case.
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dsTipo = "", 0, glfArrayArquivo(varLengTituloColuna).dsTipo)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dsTipo = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dsTipo))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 3 'Referencia
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dtReferencia = "", 0, glfArrayArquivo(varLengTituloColuna).dtReferencia)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtReferencia = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dtReferencia))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 4 'Almox
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdAlmoxarifado = 0, 0, glfArrayArquivo(varLengTituloColuna).cdAlmoxarifado)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdAlmoxarifado = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdAlmoxarifado))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 5 'Classe
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdClassificacao = 0, 0, glfArrayArquivo(varLengTituloColuna).cdClassificacao)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdClassificacao = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdClassificacao))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 6 'Material
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdMaterial = 0, 0, glfArrayArquivo(varLengTituloColuna).cdMaterial)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdMaterial = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdMaterial))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 7 'Documento
                                        If ((If(Trim(glfArrayArquivo(varLengTituloColuna).nmArquivo) = "", 0, glfArrayArquivo(varLengTituloColuna).nmArquivo)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmArquivo = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).nmArquivo))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 8 'Extensao
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dsExtensao = "", 0, glfArrayArquivo(varLengTituloColuna).dsExtensao)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dsExtensao = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dsExtensao))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 9 'Alteração
                                        ' Dates are compared through the yyyymmddhhmmss format, so
                                        ' the text order follows time order.
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dtArquivo = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna).dtArquivo, "yyyymmddhhmmss", 0, 0))) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtArquivo = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtArquivo, "yyyymmddhhmmss", 0, 0)))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 10 'Tamanho/KB
                                        If ((If(glfArrayArquivo(varLengTituloColuna).nrSize = 0, 0, glfArrayArquivo(varLengTituloColuna).nrSize)) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nrSize = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).nrSize))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 11 'Usuario
                                        If ((If(glfArrayArquivo(varLengTituloColuna).nmUsuario = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna).nmUsuario, "yyyymmddhhmmss", 0, 0))) > (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmUsuario = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmUsuario, "yyyymmddhhmmss", 0, 0)))) Then
                                            varFlagTroca = -1
                                        End If
                                End Select
                            Else
                                'Descendente
                                Select Case parCol
                                    Case 2 'Tipo
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dsTipo = "", 0, glfArrayArquivo(varLengTituloColuna).dsTipo)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dsTipo = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dsTipo))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 3 'Referencia
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dtReferencia = "", 0, glfArrayArquivo(varLengTituloColuna).dtReferencia)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtReferencia = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dtReferencia))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 4 'Almox
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdAlmoxarifado = 0, 0, glfArrayArquivo(varLengTituloColuna).cdAlmoxarifado)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdAlmoxarifado = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdAlmoxarifado))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 5 'Classe
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdClassificacao = 0, 0, glfArrayArquivo(varLengTituloColuna).cdClassificacao)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdClassificacao = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdClassificacao))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 6 'Material
                                        If ((If(glfArrayArquivo(varLengTituloColuna).cdMaterial = 0, 0, glfArrayArquivo(varLengTituloColuna).cdMaterial)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).cdMaterial = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).cdMaterial))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 7 'Documento
                                        If ((If(Trim(glfArrayArquivo(varLengTituloColuna).nmArquivo) = "", 0, glfArrayArquivo(varLengTituloColuna).nmArquivo)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmArquivo = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).nmArquivo))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 8 'Extensao
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dsExtensao = "", 0, glfArrayArquivo(varLengTituloColuna).dsExtensao)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dsExtensao = "", 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).dsExtensao))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 9 'Alteração
                                        If ((If(glfArrayArquivo(varLengTituloColuna).dtArquivo = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna).dtArquivo, "yyyymmddhhmmss", 0, 0))) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtArquivo = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna + varRegFinal).dtArquivo, "yyyymmddhhmmss", 0, 0)))) Then
                                            varFlagTroca = -1
                                        End If
                                    Case 10 'Tamanho/KB
                                        If ((If(glfArrayArquivo(varLengTituloColuna).nrSize = 0, 0, glfArrayArquivo(varLengTituloColuna).nrSize)) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nrSize = 0, 0, glfArrayArquivo(varLengTituloColuna + varRegFinal).nrSize))) Then
                                            varFlagTroca = -1
                                        End If

                                    Case 11 'Usuario
                                        If ((If(glfArrayArquivo(varLengTituloColuna).nmUsuario = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna).nmUsuario, "yyyymmddhhmmss", 0, 0))) < (If(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmUsuario = "", 0, VB6Methods.Format6(glfArrayArquivo(varLengTituloColuna + varRegFinal).nmUsuario, "yyyymmddhhmmss", 0, 0)))) Then
                                            varFlagTroca = -1
                                        End If
                                End Select
                            End If
                            ' Swaps the whole structure, so every field, including the check
                            ' state, moves with its row.
                            If varFlagTroca <> 0 Then
                                varFlagTroca = 0
                                varArquivoTemp = glfArrayArquivo(varLengTituloColuna)
                                glfArrayArquivo(varLengTituloColuna) = glfArrayArquivo(varLengTituloColuna + varRegFinal)
                                glfArrayArquivo(varLengTituloColuna + varRegFinal) = varArquivoTemp
                            End If
                        End If
                    Next varLengTituloColuna
                    varRegInicio = varRegInicio + varRegFinal
                    varContMenor = varContMenor + 1
                Loop
                varRegFinal = varRegFinal - 1
            Loop

            ' Rewrites the current cell's text and refreshes so that the grid fetches the
            ' reordered rows again.
            trgDocumentos.Text = glfArrayArquivo(trgDocumentos.RowIndex).dsTipo
            trgDocumentos.Refresh(0)

        End If

    End Sub

    ''' <summary>
    ''' Converts the shell icon associated with the given file into a bitmap; the Using block
    ''' disposes the icon after the copy is made. The picture box parameter is not read.
    ''' </summary>
    Private Function funCarregaIcone(parArquivo As String, parPicture As VB6PictureBox) As Image
        'Carrega o icone associado ao arquivo

        Using varIcone As Icon = Icon.ExtractAssociatedIcon(parArquivo)
            funCarregaIcone = varIcone.ToBitmap()
        End Using

    End Function

    ''' <summary>
    ''' Rebuilds glfArrayArquivo from Arquivos joined with Usuario, using the filters on screen,
    ''' newest dtArquivo first, and sizes the grid to match. Every loaded row starts unchecked (1).
    ''' If the query cannot be opened, the mouse pointer is restored and the array is left with only
    ''' its empty slot.
    ''' </summary>
    Private Sub Leitura(Optional parAnexo As String = "")
        'Faz as leituras das notas fiscais para montar o array de arquivos

        Dim varRecordset As DAORecordset
        Dim varWhere As String

        ReDim glfArrayArquivo(0)

        'Monta o where
        varWhere = " where (1 = 1)"
        ' Index 3, the default set by Limpa_Form, applies no type filter. Any other entry filters
        ' on its uppercased text, with quotes doubled before it is embedded in the SQL string.
        If cboTipo.ListIndex <> 3 Then
            varWhere = varWhere & " and dsTipo = """ & supDuplicaAspas(UCase(cboTipo.Text)) & """"
        End If
        If mskcdAlmoxarifado.Text <> "" Then
            varWhere = varWhere & " and cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If
        If mskcdClasseReduzido.Text <> "" Then
            varWhere = varWhere & " and cdClassificacao = " & Val(mskcdClasseReduzido.Text)
        End If
        If mskcdMaterial.Text <> "" Then
            varWhere = varWhere & " and cdMaterial = " & Val(mskcdMaterial.Text)
        End If

        glbSQL = "Select "
        glbSQL = glbSQL & " A.nrSequencia,"
        glbSQL = glbSQL & " A.dsTipo,"
        glbSQL = glbSQL & " A.dtReferencia,"
        glbSQL = glbSQL & " A.cdAlmoxarifado,"
        glbSQL = glbSQL & " A.cdClassificacao,"
        glbSQL = glbSQL & " A.cdMaterial,"
        glbSQL = glbSQL & " A.nmArquivo,"
        glbSQL = glbSQL & " A.dsExtensao,"
        glbSQL = glbSQL & " A.nrSize,"
        glbSQL = glbSQL & " A.dtArquivo,"
        glbSQL = glbSQL & " A.inCompactado,"
        glbSQL = glbSQL & " A.nmArquivoOrigem,"
        glbSQL = glbSQL & " A.cdUsuario,"
        glbSQL = glbSQL & " U.nmUsuario"
        glbSQL = glbSQL & " from Arquivos A"
        glbSQL = glbSQL & " join Usuario U on (A.cdUsuario = U.CdUsuario)"
        glbSQL = glbSQL & varWhere

        glbSQL = glbSQL & " Order By A.dtArquivo DESC"

        'ODBC/SQL
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, varRecordset) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The delete button is only ever enabled here; an empty result disables export and view
        ' but leaves the delete button as it was.
        If Not varRecordset.EOF Then
            sbbButtonBar.Buttons.Item("Exclui").Enabled = True
            sbbButtonBar.Buttons.Item("Exporta").Enabled = True
            sbbButtonBar.Buttons.Item("Visualiza").Enabled = True
        Else
            sbbButtonBar.Buttons.Item("Exporta").Enabled = False
            sbbButtonBar.Buttons.Item("Visualiza").Enabled = False
        End If

        Do While Not varRecordset.EOF
            ' Grows the array by one and fills the new last slot, so the first record lands at
            ' index 1.
            ReDim Preserve glfArrayArquivo(UBound(glfArrayArquivo) + 1)
            glfArrayArquivo(UBound(glfArrayArquivo)).nrSequencia = varRecordset("nrSequencia").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).dsTipo = varRecordset("dsTipo").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).dtReferencia = varRecordset("dtReferencia").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).cdAlmoxarifado = varRecordset("cdAlmoxarifado").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).cdClassificacao = varRecordset("cdClassificacao").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).cdMaterial = varRecordset("cdMaterial").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).nmArquivo = varRecordset("nmArquivo").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).dsExtensao = varRecordset("dsExtensao").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).nrSize = varRecordset("nrSize").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).dtArquivo = varRecordset("dtArquivo").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).nmArquivoOrigem = varRecordset("nmArquivoOrigem").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).cdUsuario = varRecordset("cdUsuario").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).nmUsuario = varRecordset("nmUsuario").Value
            glfArrayArquivo(UBound(glfArrayArquivo)).assinalado = 1
            glfArrayArquivo(UBound(glfArrayArquivo)).inCompactado = varRecordset("inCompactado").Value

            varRecordset.MoveNext()
        Loop

        varRecordset.Close()

        ' The row count equals UBound because slot 0 is not shown. The cursor goes to row 1 when
        ' there are results, otherwise to 0.
        trgDocumentos.Rows = UBound(glfArrayArquivo)
        trgDocumentos.Refresh(0)
        trgDocumentos.RowIndex = If(trgDocumentos.Rows > 0, 1, 0)
        trgDocumentos.ColumnIndex = 5
        trgDocumentos.Refresh(0)

    End Sub

    ''' <summary>
    ''' Resets the filters, empties the array to its single blank slot, shows an empty grid,
    ''' unchecks the header picture and leaves only the query button enabled.
    ''' </summary>
    Private Sub Limpa_Form()
        'Limpar a tela

        cboTipo.ListIndex = 3
        ' Pre-fills the default warehouse when one is configured (non-zero), otherwise leaves the
        ' field empty.
        mskcdAlmoxarifado.Text = If(glbcdAlmoxarifadoPadrao <> 0, glbcdAlmoxarifadoPadrao, "")
        lbldsAlmoxarifado.Caption = ""
        mskcdClasseReduzido.Clear()
        lbldsClassificacao.Caption = ""
        mskcdMaterial.Clear()
        lbldaMaterial.Caption = ""
        trgDocumentos.ColumnIndex = 1
        trgDocumentos.Column(1).Header = ""
        ReDim glfArrayArquivo(0)
        trgDocumentos.Rows = 0
        trgDocumentos.Refresh(0)
        trgDocumentos.Enabled = True
        sbbButtonBar.Buttons.Item("Exclui").Enabled = False
        sbbButtonBar.Buttons.Item("Consulta").Enabled = True
        sbbButtonBar.Buttons.Item("Exporta").Enabled = False
        sbbButtonBar.Buttons.Item("Visualiza").Enabled = False
        picSeleciona.Picture = picunChecked.Picture
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Writes one record to disk under a unique name and opens it. On desktop it uses the Windows
    ''' temp folder; on web it uses the application folder. The slot 0 row, or any row without a
    ''' file name, is ignored.
    ''' </summary>
    Private Sub ArquivoVisualiza(parRow As Int16)

        Dim varBinarioArquivo As String = ""
        Dim varSQL As String = ""
        Dim varArquivo As String
        Dim varDiretorioTEMP As String
        Dim varBinarioArquivoCompactado As String = ""

        'Visualizacao do arquivo selecionado

        varDiretorioTEMP = glfDiretorioTEMP
        If Not supAmbienteDesktop() Then
            varDiretorioTEMP = supCaminhoAplicacao() & "\"
        End If

        If glfArrayArquivo(parRow).nmArquivo = "" Then
            Exit Sub
        End If

        varSQL = "SELECT sbArquivo FROM Arquivos"
        varSQL = varSQL & " Where nrSequencia = " & glfArrayArquivo(parRow).nrSequencia

        If glfArrayArquivo(parRow).inCompactado Then
            'Leitura na forma compactada
            On Error Resume Next
            Kill(varDiretorioTEMP & "TEMPLC.zip")
            On Error GoTo 0
            varBinarioArquivoCompactado = funArquivoBancoDadosLer(varSQL, "sbArquivo", varDiretorioTEMP & "TEMPLC.zip")
            ' The unique name is TEMPLC, the current time as mmddyyyyhhmmss, and a random number
            ' from 1 to 32000 (Rnd is in [0, 1), so 32000 * Rnd() + 1 truncates to 1..32000),
            ' followed by the stored extension, so repeated views do not collide.
            varBinarioArquivo = varDiretorioTEMP & "TEMPLC" & VB6Methods.Format6(Now, "mmddyyyyhhmmss", 0, 0) & Int((32000 * Rnd()) + 1) & "." & glfArrayArquivo(parRow).dsExtensao
            subArquivoDescompacta(varBinarioArquivoCompactado, glfArrayArquivo(parRow).nmArquivo, varBinarioArquivo)
        Else
            varArquivo = varDiretorioTEMP & "TEMPLC" & VB6Methods.Format6(Now, "mmddyyyyhhmmss", 0, 0) & Int((32000 * Rnd()) + 1) & "." & glfArrayArquivo(parRow).dsExtensao
            varBinarioArquivo = funArquivoBancoDadosLer(varSQL, "sbArquivo", varArquivo)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supAmbienteDesktop() Then
            supAbreArquivo(Me.Form, varBinarioArquivo)
        Else
            ' Files with the REL extension open in the internal report viewer; any other extension
            ' goes to the program Windows associates with it.
            If UCase(glfArrayArquivo(parRow).dsExtensao) = "REL" Then
                supVisualizacaoRelatorio(False, varBinarioArquivo)
            Else
                ChamaAplicativoAssociado(Me.Form, varBinarioArquivo, 0)
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


    End Sub

    ''' <summary>
    ''' Opens the file with the shell "open" verb, owned by the form's window. A return below 31
    ''' shows a generic error with the code, exactly 31 shows a no-associated-application message,
    ''' and both return False; any higher value returns True.
    ''' </summary>
    Private Function ChamaAplicativoAssociado(Frm As VB6Form, URL As String, WindowStyle As Short) As Boolean
        'Rontina que executa o aplicativo de acordo com a tabela do Program Files

        Const SW_SHOWNORMAL = 1
        Dim iResult As Int16
        Dim strOpen As String
        Dim hWnd As Integer
        Dim lpParameters As Integer
        Dim lpDirectory As Integer
        Dim nShowCmd As Integer


        hWnd = Frm.hWnd ' Handle da Janela

        strOpen = "open" 'Primeira string da API
        lpParameters = 0 'Opcional
        lpDirectory = 0 'Opcional
        nShowCmd = SW_SHOWNORMAL 'Opcional

        iResult = ShellExecuteForExplore(hWnd, strOpen, URL, lpParameters, lpDirectory, nShowCmd)

        'Retorno
        If iResult < 31 Then
            supSMsgBox(" O seu aplicativo está com problemas. Verifique se o seu aplicativo esta corretamente instalado!(Error " & iResult & ")", vbExclamation)
            Return False
        Else
            'Extensão não tem programa associado
            If iResult = 31 Then
                supSMsgBox("Não há nenhum aplicativo associado a este formato de arquivo!", vbExclamation)
                Return False
            End If
        End If
        Return True  ' Pois Success

    End Function

    ''' <summary>
    ''' Asks the shell which executable is associated with stFile, looking in stDir (default "c:\"),
    ''' and returns that path cut at its first null character.
    ''' </summary>
    Private Function FindEXE(ByRef stFile As String, Optional ByRef stDir As String = "c:\") As String

        Dim stTemp As String
        stTemp = Space(MAX_PATH)
        FindExecutable(stFile, stDir, stTemp)
        FindEXE = Mid(stTemp, 1, InStr(stTemp, vbNullChar) - 1)

    End Function

    ''' <summary>
    ''' Opens each checked row in turn through ArquivoVisualiza after one confirmation; any
    ''' exception stops the loop and is shown.
    ''' </summary>
    Private Sub ArquivoVisualizaSelecionado()

        Dim contDocs As Int16

        Try

            If Not ExisteDocumentoSelecionado() Then
                supSMsgBox("Nenhum documento selecionado para visualização!", vbExclamation)
                Exit Sub
            End If

            If supFMsgBox("Confirma a visualização dos documentos selecionados?", vbYesNo + vbQuestion, 0) = vbNo Then
                Exit Sub
            End If

            For contDocs = 0 To UBound(glfArrayArquivo)
                If glfArrayArquivo(contDocs).nmArquivo <> "" And glfArrayArquivo(contDocs).assinalado = 2 Then
                    ArquivoVisualiza(contDocs)
                End If
            Next

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Receives the window handle used as the owner of the folder dialog during desktop export.
    ''' </summary>
    Public WriteOnly Property glbHWnd
        Set(value)
            glfHWnd = value
        End Set
    End Property

    ''' <summary>
    ''' glfDiretorioTEMP is filled before Limpa_Form or any user action can need it.
    ''' </summary>
    Sub Form_Load()

        'Executa a rotina de carga inicial
        locPrimeiraVez = True

        glfDiretorioTEMP = ArquivoDiretorioTemp()

        supAtribuiPermissaoBotoes(Me.Form)
        supTornaLabelTransparente(Me.Form)
        Limpa_Form()

    End Sub

    Sub Form_Paint()

        Try

            ' Only the first paint clears the fields, so later repaints keep what the user typed.
            If locPrimeiraVez Then
                'Somente na primeira vez
                locPrimeiraVez = False
                'O form e pintado na primeira vez, para limpar todos os campos
                supLimpaForm(Me.Form)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the lookup table. When an item is chosen, it is copied into the field and TAB moves
    ''' the focus on, so mskcdAlmoxarifado_Leave validates the value.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' An empty code means all warehouses, matching Leitura's rule of skipping the filter. A code
    ''' must both exist (non-empty description) and be allowed for the user; otherwise the focus
    ''' returns to the field.
    ''' </summary>
    Sub mskcdAlmoxarifado_Leave()

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If
            If mskcdAlmoxarifado.Text = "" Then
                lbldsAlmoxarifado.Caption = "Todos"
            Else
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                If lbldsAlmoxarifado.Caption = "" Then
                    supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                ElseIf Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                End If
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    Sub mskcdClasseReduzido_ButtonClick()
        Try
            funConsultaTabela(6, "", False)
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Validates the reduced classification code against Classificacao and shows its description.
    ''' An empty field means all classifications, and an unknown code sends the focus back. The
    ''' recordset is closed on both branches.
    ''' </summary>
    Sub mskcdClasseReduzido_Leave()

        Dim varRecordset As DAORecordset

        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If
            If mskcdClasseReduzido.Text = "" Then
                lbldsClassificacao.Caption = "Todos"
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub
            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)

            'ODBC/SQL
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, varRecordset) Then
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If
            If varRecordset.RecordCount = 0 Then
                varRecordset.Close()
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
            Else
                lbldsClassificacao.Caption = varRecordset("dsClassificacao").Value
                varRecordset.Close()
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    Sub mskcdMaterial_ButtonClick()
        Try
            funConsultaTabela(12, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only products that exist and whose material-type lookup returns 1, which the message
    ''' describes as consumption material; any other value sends the focus back.
    ''' </summary>
    Sub mskcdMaterial_Leave()

        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If
            If mskcdMaterial.Text = "" Then
                lbldaMaterial.Caption = "Todos"
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub
            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
            Else
                If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                    supSMsgBox("Produto não é material de consumo.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                End If
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Header checkbox: sets every named row to checked (2) or unchecked (1), depending on which
    ''' picture is shown. The current state is detected by comparing the picture's hash code with
    ''' the unchecked image. With no rows the header is simply reset to unchecked.
    ''' </summary>
    Sub picSeleciona_Click()
        Dim varCont As Int16
        Dim varNovoStatus As Int16

        If trgDocumentos.Rows = 0 Then
            picSeleciona.Picture = picunChecked.Picture
            Exit Sub
        End If

        If picSeleciona.Picture.GetHashCode = picunChecked.Picture.GetHashCode Then
            varNovoStatus = 2
            picSeleciona.Picture = picChecked.Picture
        Else
            varNovoStatus = 1
            picSeleciona.Picture = picunChecked.Picture
        End If

        For varCont = 1 To UBound(glfArrayArquivo)
            If glfArrayArquivo(varCont).nmArquivo <> "" Then
                glfArrayArquivo(varCont).assinalado = varNovoStatus
            End If
        Next varCont

        trgDocumentos.Refresh(0)

        If trgDocumentos.Enabled Then
            supVoltaCampo(trgDocumentos)
        End If

    End Sub

    Sub picSeleciona_Leave()
        If trgDocumentos.Enabled Then
            supVoltaCampo(trgDocumentos)
        End If
    End Sub

    Sub sbbButtonBar_Consulta()
        Leitura()
    End Sub

    ''' <summary>
    ''' Removes the checked rows from the in-memory array only; this routine runs no query. After a
    ''' removal the index does not advance, because the next row has shifted into the same slot. For
    ''' example, [_, A, B*, C*, D] at index 2 becomes [_, A, C, D], then [_, A, D].
    ''' </summary>
    Private Sub ExcluiLinhasSelecionadas()

        Dim varCont As Int16

        'Exclui linhas (tiradas do FMC018E)
        varCont = 1
        Do While varCont <= UBound(glfArrayArquivo)
            If glfArrayArquivo(varCont).nmArquivo <> "" And glfArrayArquivo(varCont).assinalado = 2 Then
                Dim varContLinha As Int16
                For varContLinha = varCont + 1 To UBound(glfArrayArquivo)
                    glfArrayArquivo(varContLinha - 1) = glfArrayArquivo(varContLinha)
                Next

                ' Drops the last slot, which after the shift is a duplicate of the row before it.
                ReDim Preserve glfArrayArquivo(UBound(glfArrayArquivo) - 1)
            Else
                varCont = varCont + 1
            End If

        Loop

        trgDocumentos.Rows = UBound(glfArrayArquivo)
        trgDocumentos.Refresh(0)

    End Sub

    Sub sbbButtonBar_Limpa()
        'Limpar a tela
        Limpa_Form()
    End Sub

    ''' <summary>
    ''' Routes the extra toolbar buttons by name; names other than Exporta and Visualiza are
    ''' ignored.
    ''' </summary>
    Sub sbbButtonBar_OutrosEventos(parEvento As String)

        Select Case parEvento

            Case "Exporta"
                ArquivoExporta()

            Case "Visualiza"
                ArquivoVisualizaSelecionado()

        End Select

    End Sub

    ''' <summary>
    ''' Column 1 toggles a row between 1 and 2 (a row without a file name is forced to 0), then
    ''' rescans all rows so the header picture shows checked only when every named row is checked. A
    ''' click on the header row (Row 0) of any other column sorts by that column.
    ''' </summary>
    Sub trgDocumentos_ClickOnPoint(Row As Integer, col As Int16, Botao As Int16, ByRef Cancel As Boolean)

        Dim varCont As Int16
        Dim varTodosSelecionados As Boolean

        If col = 1 Then
            'Assinalar/Desassinalar
            If glfArrayArquivo(Row).nmArquivo = "" Then
                glfArrayArquivo(Row).assinalado = 0
            ElseIf glfArrayArquivo(Row).assinalado = 1 Then
                glfArrayArquivo(Row).assinalado = 2
            Else
                glfArrayArquivo(Row).assinalado = 1
            End If
            varTodosSelecionados = True
            For varCont = 1 To UBound(glfArrayArquivo)
                If glfArrayArquivo(varCont).nmArquivo <> "" And glfArrayArquivo(varCont).assinalado <> 2 Then
                    varTodosSelecionados = False
                End If
            Next

            If varTodosSelecionados Then
                picSeleciona.Picture = picChecked.Picture
            Else
                picSeleciona.Picture = picunChecked.Picture
            End If

            trgDocumentos.Refresh(0)

        Else
            If Row = 0 Then
                supVoltaCampo(sbbButtonBar)
                ' Focus moves to the button bar and back to the grid before sorting.
                supVoltaCampo(trgDocumentos)
                ClassificaArray(col)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-click opens the row under the grid cursor.
    ''' </summary>
    Sub trgDocumentos_DblClick()

        ArquivoVisualiza(trgDocumentos.RowIndex)

    End Sub

    ''' <summary>
    ''' Supplies cell text on demand from glfArrayArquivo, so the grid holds no data of its own.
    ''' Column numbers match the cases in ClassificaArray.
    ''' </summary>
    Sub trgDocumentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDocumentos.Fetch

        Select Case col
            Case 1
                Value = glfArrayArquivo(Row).assinalado
            Case 2
                Value = glfArrayArquivo(Row).dsTipo
            Case 3
                Value = glfArrayArquivo(Row).dtReferencia
            Case 4
                Value = glfArrayArquivo(Row).cdAlmoxarifado
            Case 5
                Value = glfArrayArquivo(Row).cdClassificacao
            Case 6
                Value = glfArrayArquivo(Row).cdMaterial
            Case 7
                Value = glfArrayArquivo(Row).nmArquivo
            Case 8
                Value = glfArrayArquivo(Row).dsExtensao
            Case 9
                Value = glfArrayArquivo(Row).dtArquivo
            Case 10
                ' Stored size is in bytes and shown in KB; for example, 2048 shows as 2.
                Value = glfArrayArquivo(Row).nrSize / 1024
            Case 11
                Value = glfArrayArquivo(Row).nmUsuario
        End Select

    End Sub

    ''' <summary>
    ''' Only the extension column has a picture: the icon Windows associates with that extension,
    ''' obtained through an empty temp file.
    ''' </summary>
    Sub trgDocumentos_FetchPicture(Row As Integer, col As Int16, ByRef wPicture As Image)

        Dim varNomeArq As String = ""

        If col = 8 Then
            'Coluna Extensao
            varNomeArq = criaArquivoIcone(Row)
            wPicture = funCarregaIcone(varNomeArq, picIconeAssociado)
        End If

    End Sub

    ''' <summary>
    ''' The extension column's tooltip shows the extension with a leading dot, for example "pdf" as
    ''' ".pdf"; it is left unchanged when the extension is empty.
    ''' </summary>
    Sub trgDocumentos_FetchToolTip(Row As Integer, col As Int16, ColumnText As String, ByRef Value As String)

        Select Case col
            Case 8
                If glfArrayArquivo(Row).dsExtensao <> "" Then
                    Value = "." & glfArrayArquivo(Row).dsExtensao
                End If
        End Select

    End Sub

    Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Grid bound to this controller. Its Fetch event is attached through Handles, and the other
    ''' handlers follow the control_event naming used by the base controller.
    ''' </summary>
    Public WithEvents trgDocumentos As ISUGrid
    Public WithEvents cboTipo As ISUComboBox
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsAlmoxarifado As ISULabel
    Public WithEvents lbldsClassificacao As ISULabel
    Public WithEvents lbldaMaterial As ISULabel
    Public WithEvents picSeleciona As ISUPictureBox
    Public WithEvents picunChecked As ISUPictureBox
    Public WithEvents picChecked As ISUPictureBox
    Public WithEvents picIconeAssociado As ISUPictureBox

End Class
