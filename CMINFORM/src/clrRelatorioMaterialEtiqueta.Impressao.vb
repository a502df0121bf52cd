' The printing of clrRelatorioMaterialEtiqueta that sbbButtonBar_Imprime calls and the first
' commit lacks: funCarregaRelatorio loads the label layout chosen in the general parameters
' (ParametroEtiqueta and the fields placed on it, PosicaoCampoEtiqueta/CampoEtiqueta, as GARTATOR's
' frmParametroEtiqueta saves them) into the class's layout fields, and ImprimeEtiqueta prints the
' labels through the report layer (supInicializaRelatorio/supImprimeLinha), filling each field with
' funConteudoCampo from the rows of funMontaSQLCadastro.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports CM.Comum
Imports VBLibrary

Partial Class clrRelatorioMaterialEtiqueta

    ''' <summary>
    ''' Loads layout parCdRelatorio: the label's lines and columns, the labels side by side
    ''' (locnrOcorrenciaEtiqueta) and down a page (locnrEtiquetaVertical), the lines and columns
    ''' between labels, copies, printer and print type; and its fields into TabPosicaoCampo from
    ''' element 1, in line and column order. False, with a message, when it has no layout or no field.
    ''' </summary>
    Private Function funCarregaRelatorio(ByVal parCdRelatorio As Object) As Boolean
        Dim locRs As DAORecordset = Nothing
        Dim locCdRelatorio As Integer = CInt(Val(parCdRelatorio & ""))

        If Not supCreateRecordsetParametros("SELECT * FROM ParametroEtiqueta WHERE cdRelatorio = @p0", locRs, locCdRelatorio) Then Return False
        If locRs.EOF Then
            locRs.Close()
            supSMsgBox("Etiqueta " & locCdRelatorio & " não cadastrada nos parâmetros de etiqueta.", vbExclamation)
            Return False
        End If
        locnrLinhaEtiqueta = CShort(Numero(locRs("nrLinhaEtiqueta").Value, 4))
        locnrColunaEtiqueta = CShort(Numero(locRs("nrColunaEtiqueta").Value, 30))
        locnrOcorrenciaEtiqueta = CShort(Math.Max(1, Numero(locRs("nrOcorrenciaEtiqueta").Value, 1)))
        locnrLinhaEntreEtiqueta = CShort(Numero(locRs("nrLinhaEntreEtiqueta").Value, 0))
        locnrColunaEntreEtiqueta = CShort(Numero(locRs("nrColunaEntreEtiqueta").Value, 0))
        locNrVias = CShort(Math.Max(1, Numero(locRs("nrVias").Value, 1)))
        locTpImpressora = CShort(Numero(locRs("cdTipoImpressora").Value, 1))
        locTipoImpressao = CShort(Numero(locRs("cdTipoImpressao").Value, 6))
        locnrEtiquetaVertical = CShort(Math.Max(1, Numero(locRs("nrEtiquetaVertical").Value, 1)))
        locRs.Close()

        If Not supCreateRecordsetParametros("SELECT PosicaoCampoEtiqueta.nrCampoBoletim, PosicaoCampoEtiqueta.nrLinha, PosicaoCampoEtiqueta.nrColuna," &
                                            " PosicaoCampoEtiqueta.dsConteudoInformado, PosicaoCampoEtiqueta.vlTamanhoCampo, PosicaoCampoEtiqueta.vlDecimaisCampo, PosicaoCampoEtiqueta.inMascaraCampo," &
                                            " CampoEtiqueta.dsLabelRelatorio, CampoEtiqueta.tpCampo, CampoEtiqueta.dsIdentificacaoCampo" &
                                            " FROM PosicaoCampoEtiqueta LEFT JOIN CampoEtiqueta ON PosicaoCampoEtiqueta.nrCampoBoletim = CampoEtiqueta.nrCampoBoletim" &
                                            " WHERE PosicaoCampoEtiqueta.cdRelatorio = @p0" &
                                            " ORDER BY PosicaoCampoEtiqueta.nrLinha, PosicaoCampoEtiqueta.nrColuna", locRs, locCdRelatorio) Then Return False
        ReDim TabPosicaoCampo(0)
        Do While Not locRs.EOF
            ReDim Preserve TabPosicaoCampo(UBound(TabPosicaoCampo) + 1)
            With TabPosicaoCampo(UBound(TabPosicaoCampo))
                .nrCampoBoletim = CInt(locRs("nrCampoBoletim").Value)
                ' GARTATOR keeps the place in twips from the label's corner: 225 a line, 120 a column.
                .nrlinha = Numero(locRs("nrLinha").Value, 0) \ 225 + 1
                .nrColuna = Numero(locRs("nrColuna").Value, 0) \ 120 + 1
                .dsConteudoInformado = Trim(locRs("dsConteudoInformado").Value & "")
                .vlTamanhoCampo = Numero(locRs("vlTamanhoCampo").Value, 0)
                .vlDecimaisCampo = Numero(locRs("vlDecimaisCampo").Value, 0)
                .inMascaraCampo = Trim(locRs("inMascaraCampo").Value & "")
                .dsLabelRelatorio = locRs("dsLabelRelatorio").Value & ""
                .tpCampo = locRs("tpCampo").Value & ""
                ' A field with no column of the selection (the typed text, 9999, which the catalogue
                ' does not hold) keeps a single space, which funConteudoCampo prints blank (its fixed
                ' text, dsConteudoInformado, goes instead).
                .dsIdentificacaoCampo = If(Trim(locRs("dsIdentificacaoCampo").Value & "") = "", " ", Trim(locRs("dsIdentificacaoCampo").Value & ""))
            End With
            locRs.MoveNext()
        Loop
        locRs.Close()

        If UBound(TabPosicaoCampo) = 0 Then
            supSMsgBox("A etiqueta " & locCdRelatorio & " não tem campos definidos.", vbExclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prints a label for each copy of each material of the list and each row of its selection
    ''' (one row per warehouse in catalogue mode, the invoice's item in invoice mode), times the
    ''' layout's copies. Labels go locnrOcorrenciaEtiqueta side by side, locnrColunaEtiqueta wide
    ''' plus locnrColunaEntreEtiqueta between them, each locnrLinhaEtiqueta lines high plus
    ''' locnrLinhaEntreEtiqueta; the first row may start further right, at label mskColunaInicio,
    ''' after mskLinhaInicio - 1 rows of labels already used on the sheet.
    ''' </summary>
    Private Sub ImprimeEtiqueta()
        Dim locEtiquetas As New List(Of String())
        Dim locCopias As Integer

        Try
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            For locItem As Integer = 1 To UBound(locMaterialEtiqueta)
                locCopias = CInt(Val(locMaterialEtiqueta(locItem).qtdeCopias)) * locNrVias
                If locCopias <= 0 Then Continue For

                If Not supCreateRecordset(funMontaSQLCadastro(locItem), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbSnapShot, glbPlataforma, snpSelecao) Then Exit Sub
                Do While Not snpSelecao.EOF
                    Dim locEtiqueta As String() = MontaEtiqueta()
                    For locCopia As Integer = 1 To locCopias
                        locEtiquetas.Add(locEtiqueta)
                    Next
                    snpSelecao.MoveNext()
                Loop
                snpSelecao.Close()
            Next

            If locEtiquetas.Count = 0 Then
                supSMsgBox("Não há etiquetas para imprimir.", vbExclamation)
                Exit Sub
            End If

            If Not supInicializaRelatorio(CInt(Val(glbcdEtiquetaMaterial & "")), "", Nothing) Then Exit Sub

            ' Labels already used on the first sheet: whole rows, then positions of the first row.
            Dim locPosicao As Integer = Math.Max(0, CInt(Val(mskLinhaInicio.Text)) - 1) * locnrOcorrenciaEtiqueta + Math.Max(0, CInt(Val(mskColunaInicio.Text)) - 1)
            Dim locFila As New List(Of String())
            For locVazia As Integer = 1 To locPosicao Mod locnrOcorrenciaEtiqueta
                locFila.Add(Nothing)
            Next
            For locLinhaVazia As Integer = 1 To (locPosicao \ locnrOcorrenciaEtiqueta) * (locnrLinhaEtiqueta + locnrLinhaEntreEtiqueta)
                supImprimeLinha("", "")
            Next
            For Each locEtiqueta As String() In locEtiquetas
                locFila.Add(locEtiqueta)
                If locFila.Count = locnrOcorrenciaEtiqueta Then ImprimeFila(locFila)
            Next
            If locFila.Count > 0 Then ImprimeFila(locFila)

            supFinalizaRelatorio(Nothing)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>The lines of one label for the current row of snpSelecao.</summary>
    Private Function MontaEtiqueta() As String()
        Dim locLinhas(locnrLinhaEtiqueta - 1) As String
        For locIndice As Integer = 0 To locLinhas.Length - 1
            locLinhas(locIndice) = Space(locnrColunaEtiqueta)
        Next
        For locCampo As Integer = 1 To UBound(TabPosicaoCampo)
            x = CShort(locCampo)
            With TabPosicaoCampo(x)
                If .nrlinha < 1 OrElse .nrlinha > locnrLinhaEtiqueta Then Continue For
                Dim locTexto As String = If(.dsIdentificacaoCampo = " ", .dsConteudoInformado, VB6Methods.Format6(funConteudoCampo(), .inMascaraCampo))
                Dim locTamanho As Integer = If(.vlTamanhoCampo > 0, .vlTamanhoCampo, locTexto.Length)
                locTamanho = Math.Min(locTamanho, locnrColunaEtiqueta - .nrColuna + 1)
                If locTamanho > 0 Then supMontaLinha(locLinhas(.nrlinha - 1), locTexto, locTamanho, "E", .nrColuna)
            End With
        Next
        Return locLinhas
    End Function

    ''' <summary>Prints one row of labels side by side and the lines between rows, then empties it.</summary>
    Private Sub ImprimeFila(ByVal parFila As List(Of String()))
        For locLinha As Integer = 0 To locnrLinhaEtiqueta - 1
            Dim locTexto As String = ""
            For locColuna As Integer = 0 To parFila.Count - 1
                Dim locParte As String = If(parFila(locColuna) Is Nothing, "", parFila(locColuna)(locLinha))
                supMontaLinha(locTexto, locParte, locnrColunaEtiqueta, "E", locColuna * (locnrColunaEtiqueta + locnrColunaEntreEtiqueta) + 1)
            Next
            supImprimeLinha(locTexto, "")
        Next
        For locEntre As Integer = 1 To locnrLinhaEntreEtiqueta
            supImprimeLinha("", "")
        Next
        parFila.Clear()
    End Sub

    Private Shared Function Numero(ByVal parValor As Object, ByVal parPadrao As Integer) As Integer
        Return If(parValor Is Nothing, parPadrao, CInt(parValor))
    End Function

End Class
