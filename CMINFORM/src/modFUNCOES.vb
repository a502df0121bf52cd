Option Explicit On
Option Strict On

Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Friend Module modFUNCOES

    ''' <summary>Prepara string numerica para SQL</summary>
    ''' <param name="parValor">Valor numérico a ser preparado</param>
    ''' <returns>String</returns>
    Public Function funSQLAjustaNumerico(ByVal parValor As String) As String

        ' Null or empty input becomes the unquoted SQL keyword Null; any other text goes into the
        ' statement unchanged, so callers must pass numeric text.
        If IsNull(parValor) Or VB6VariantMethods.IsEmpty6(parValor) Then
            Return "Null"
        Else
            funSQLAjustaNumerico = parValor
        End If

    End Function

    ''' <summary>Prepara string numerica para SQL</summary>
    ''' <param name="parValor">Valor numérico a ser convertido para o formato americano</param>
    ''' <returns>String</returns>
    Public Function funSQLAjustaNumericoDecimal(ByVal parValor As String) As String

        If IsNull(parValor) Or VB6VariantMethods.IsEmpty6(parValor) Then
            Return supConverteNumeroFormatoAmericano("Null")
        Else
            Return supConverteNumeroFormatoAmericano(parValor)
        End If

    End Function

    ''' <summary>Prepara data/hora para inserção no SQL</summary>
    ''' <param name="parValor">Data/Hora para inserção</param>
    ''' <returns>String</returns>
    Public Function funSQLAjustaData(ByVal parValor As String) As String

        ' The # delimiters mark a date literal, and the pattern writes the month before the day.
        If IsNull(parValor) Or VB6VariantMethods.IsEmpty6(parValor) Then
            Return "Null"
        Else
            Return "#" & VB6Methods.Format6(parValor, "mm/dd/yyyy") & "#"
        End If

    End Function

    ''' <summary>Prepara data/hora para inserção no SQL</summary>
    ''' <param name="parValor">Data/Hora para inserção</param>
    ''' <returns>String</returns>
    Public Function funSQLAjustaDataHora(ByVal parValor As String) As String

        If IsNull(parValor) Or VB6VariantMethods.IsEmpty6(parValor) Then
            Return "Null"
        Else
            Return "#" & VB6Methods.Format6(parValor, "mm/dd/yyyy hh:mm:ss") & "#"
        End If

    End Function

    ''' <summary>Prepara string para inserção no SQL</summary>
    ''' <param name="parValor">String para inserção</param>
    ''' <returns>String</returns>
    Public Function funSQLAjustaString(ByVal parValor As String) As String

        ' Null, empty or "" all give a quoted single space, so the column never receives an empty
        ' string or Null from here.
        If IsNull(parValor) Or VB6VariantMethods.IsEmpty6(parValor) OrElse parValor = "" Then
            Return """" & supDuplicaAspas(" ") & """"
        Else
            Return """" & supDuplicaAspas(parValor) & """"
        End If

    End Function

    ''' <summary>Lê um campo BLOB do banco de dados, grava no disco e
    ''' retorna o nome do arquivo gravado</summary>
    ''' <param name="parSQL">SQL que retornará o campo Blob</param>
    ''' <param name="parCampo">campo que armazena a imagem</param>
    ''' <param name="parNomeArquivo">Nome do arquivo a ser gravado</param>
    ''' <returns>Retorna o nome do arquivo gravado</returns>
    Public Function funArquivoBancoDadosLer(ByVal parSQL As String, _
                                            ByVal parCampo As String, _
                                            ByVal parNomeArquivo As String) As String

        ' Early exits return "", but an error after the file is opened still returns the file name
        ' assigned below.
        On Error GoTo Err_funArquivoBancoDadosLer

        Dim lngArq As Short
        Dim lngX As Integer
        Dim rstDados As DAORecordset
        Dim arrParcela() As Byte
        Dim lngQtosBlocos As Integer
        Dim strNomeArquivo As String
        Dim lngResto As Short
        Dim lngLenBlob As Integer
        Dim lngLenBloco As Short
        Dim lngLenChunk As Short

        strNomeArquivo = ""
        funArquivoBancoDadosLer = ""

        If Not supCreateRecordset(parSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rstDados) Then
            Exit Function
        End If

        If rstDados.EOF Then
            rstDados.Close()
            Exit Function
        End If

        If rstDados(parCampo).FieldSize = 0 Then
            rstDados.Close()
            Exit Function
        End If

        ' Kill fails when the file does not exist, so that error is ignored; deleting first
        ' matters because Binary mode writes over an existing file without shortening it.
        On Error Resume Next
        Kill(parNomeArquivo)
        On Error GoTo Err_funArquivoBancoDadosLer

        strNomeArquivo = parNomeArquivo
        lngArq = CShort(VB6FileMethods.FreeFile6())
        ' Comandos OPEN não tem limite de tamanho! 
        VB6FileMethods.FileOpen6(lngArq, strNomeArquivo, OpenMode.Binary)
        ' Assigned before copying, so an error during the copy still returns this name.
        funArquivoBancoDadosLer = strNomeArquivo

        lngLenBloco = CShort(16384)
        lngLenBlob = rstDados(parCampo).FieldSize
        ' Example: 40000 bytes give 2 full blocks and a rest of 7232; the loop runs three times
        ' and the last read takes 7232 bytes from offset 32768.
        lngQtosBlocos = lngLenBlob \ lngLenBloco
        lngResto = CShort(lngLenBlob Mod lngLenBloco)

        'Pega um pedaço de 16384 bytes do campo blob de cada
        'vez até acabar

        lngLenChunk = lngLenBloco
        ' The extra pass at lngQtosBlocos reads the remainder.
        For lngX = 0 To lngQtosBlocos

            If lngX = lngQtosBlocos Then
                lngLenChunk = lngResto
            End If

            arrParcela = rstDados(parCampo).GetChunk(lngX * lngLenBloco, lngLenChunk)
            ''grava uma parcela do campo blob no arquivo de disco
            'Grava a parcela retornada de GetChunk
            VB6FileMethods.FilePut6(lngArq, arrParcela)
        Next

        VB6FileMethods.FileClose6(lngArq)
        rstDados.Close()

        Exit Function

Err_funArquivoBancoDadosLer:

        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)

        If lngArq <> 0 Then
            VB6FileMethods.FileClose6(lngArq)
        End If
        If rstDados IsNot Nothing Then
            rstDados.Close()
        End If

    End Function
    Public Sub subArquivoDescompacta(ByVal parArquivoZip As String, _
                                     ByVal parOrigem As String, _
                                     ByVal parDestino As String)

        Try

            ' Failures while opening or extracting are shown in a message box and not passed to
            ' the caller.
            With New clsZIP

                .Abre(parArquivoZip, enuModoAberturaZip.Leitura)

                Try
                    'le todo o arquivo 
                    .Extrai(parOrigem, parDestino)

                Finally
                    .Fecha()
                End Try

            End With

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
        End Try
    End Sub

End Module
