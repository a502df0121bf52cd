' Builds a filtered query over electronic invoice records and prints them as a paged text report.
' The query joins either a temporary table or NFE to NFE_TIPO, and the filter values come from
' this controller's combos and masks. Rows are read from glfRelatorio after it is opened with
' supCreateRecordset. Report text is built line by line in glfLinhaDetalhe, using the header
' strings glfCabecalho1 to glfCabecalho3, and handed to the print module. The steps must run in
' order: the query must succeed and return rows before supInicializaRelatorio, the filter echo
' comes before the column headers, and supFinalizaRelatorio is reached only after the record loop
' ends.
Imports VBLibrary.VB6
Imports VBLibrary.VB6.Printer
Imports VBLibrary.VB6.Screen
Imports VBLibrary.VBConversions
Imports VBLibrary.VBRUN
Imports SULibrary.modSULIB
Imports SULibrary.modSUPESBLocal
Imports SULibrary.modSUSQL
Imports SULibrary.modSUMensagem
Imports SULibrary.modSUFormatacao
Imports SULibrary.modSUPRINT
Imports SULibrary.ctlSUTabela
Imports SULibrary.modSUObjeto
Imports SULibrary.frmSUPESBPesquisa
Imports SULibrary.clsSUPESBPesquisa
Imports SULibrary.frmSUPESBPesquisaArvore
Imports SULibrary.clsSUPESBPesquisaArvore
Imports SULibrary.frmSUPESBPesquisaAuto

Partial Public Class clrGerenciaNFE
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' The masks ending in 0 and 1 are the lower and upper bounds of a date range; an empty Text
    ''' leaves that bound open.
    ''' </summary>
    Public Property mskDtImportacao1 As SUControls.ISUMask
    Public Property mskDtImportacao0 As SUControls.ISUMask
    Public Property mskDtRecebimentoArquivo0 As SUControls.ISUMask
    Public Property mskDtRecebimentoArquivo1 As SUControls.ISUMask


    ''' <summary>
    ''' The hourglass is restored on every exit: at exit_Sub after a query or report-initialization
    ''' failure, explicitly on an empty result, and at exit_Sub after a normal finish.
    ''' </summary>
    Private Sub subImprimeNFE()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "Select * from "
        ' Whichever table is chosen, it is aliased as NOTA_ELETRONICA, so every later condition
        ' and field read works against either source.
        If funVerificaConsultaSobreArquivos() = True Then
            glbSQL = glbSQL & glfNmTabelaNFeTemp
        Else
            glbSQL = glbSQL & "NFE"
        End If

        ' NFE_TIPO is joined through the comma list plus the WHERE condition below; it supplies
        ' DS_TIPO for the detail lines.
        glbSQL = glbSQL & " as NOTA_ELETRONICA,NFE_TIPO"
        glbSQL = glbSQL & " Where "
        glbSQL = glbSQL & " NOTA_ELETRONICA.FK_NFE_TIPO = NFE_TIPO.PKID"

        ' A type item whose ItemData is 99 adds no type condition, so all types are listed; every
        ' other item filters by its ItemData. Both combos are read with ListIndex, so an item must
        ' be selected in each.
        If cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex) <> 99 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.FK_NFE_TIPO = " & cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex)
        End If
        ' The situation has no skip value, so this condition is always added.
        glbSQL = glbSQL & " AND NOTA_ELETRONICA.FK_NFE_NFSE_SITUACAO = " & cboSituacao.ItemData(cboSituacao.ListIndex)

        ' Date bounds are inclusive and converted by supRetornaDataSQL; with only the start date
        ' filled, the filter becomes DT_RECEBIMENTO >= that date and has no upper limit.
        If mskDtRecebimentoArquivo0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_RECEBIMENTO >= " & supRetornaDataSQL(mskDtRecebimentoArquivo0.Text)
        End If

        If mskDtRecebimentoArquivo1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_RECEBIMENTO <= " & supRetornaDataSQL(mskDtRecebimentoArquivo1.Text)
        End If


        ' Val yields 0 for empty or non-numeric text, so an empty or zero field adds no condition;
        ' leading digits are kept, e.g. Val("00123") gives 123.
        If Val(mskNrNFE_NFSE.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_NFE = " & Val(mskNrNFE_NFSE.Text)
        End If

        ' CPF and CNPJ filter the same column; if both are filled, only the CPF is used.
        If Val(mskNrCPFEmitente.Text) > 0 Or Val(mskNrCNPJEmitente.Text) > 0 Then
            If Val(mskNrCPFEmitente.Text) > 0 Then
                glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_CPF_CNPJ_EMIT = " & Val(mskNrCPFEmitente.Text)
            Else
                glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_CPF_CNPJ_EMIT = " & Val(mskNrCNPJEmitente.Text)
            End If
        End If

        If Val(mskNrInscricaoEstadualEmitente.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_INSC_EST_EMIT = " & Val(mskNrInscricaoEstadualEmitente.Text)
        End If

        If Val(mskNrInscricaoMunicipalEmitente.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_INSC_MUNICIPAL_EMIT = " & Val(mskNrInscricaoMunicipalEmitente.Text)
        End If

        If mskDtEmissao0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_EMISSAO >= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtEmissao0.Text)
        End If

        If mskDtEmissao1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_EMISSAO <= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtEmissao1.Text)
        End If

        If Val(mskNrProtocolo.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_PROTOCOLO = " & Val(mskNrProtocolo.Text)
        End If

        If mskDtImportacao0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_IMPORTACAO >= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtImportacao0.Text)
        End If

        If mskDtImportacao1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_IMPORTACAO <= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtImportacao1.Text)
        End If

        If Val(mskCdUsuarioImportacao.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.CD_USUARIO_IMPORTACAO = " & Val(mskCdUsuarioImportacao.Text)
        End If

        If mskDtProcessamento0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_PROCESSAMENTO >= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtProcessamento0.Text)
        End If

        If mskDtProcessamento1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_PROCESSAMENTO <= " & SULibrary.modSUSQL.supRetornaDataSQL(mskDtProcessamento1.Text)
        End If

        If Val(mskCdUsuarioProcessamento.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.CD_USUARIO_PROCESSAMENTO = " & Val(mskCdUsuarioProcessamento.Text)
        End If


        ' Opens the query into glfRelatorio; on failure control jumps to exit_Sub, which only
        ' restores the pointer and prints nothing.
        If SULibrary.modSUSQL.supCreateRecordset(glbSQL, 0, SULibrary.modSULIB.glbDatabase, SULibrary.modSUSQL.glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, SULibrary.modSUSQL.glbPlataforma, glfRelatorio) = False Then
            GoTo exit_Sub
        End If


        ' An empty result closes the recordset and returns before the report is started, so no
        ' blank report is produced.
        If glfRelatorio.EOF Then
            glfRelatorio.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            SULibrary.modSULIB.supSMsgBox("Não foram encontradas informações", vbOKOnly + vbExclamation)

            Exit Sub
        End If

        'Inicialiação do relatório
        glfLinhaDetalhe = "<@" & glbGenericas.NomeCliente & "@>" & "<@Relação de NF-e@>"
        ' The title line is built from the client name and the report name; if initialization
        ' fails, control skips straight to exit_Sub.
        If Not SULibrary.modSUPRINT.supInicializaRelatorio(65, glfLinhaDetalhe) Then
            GoTo exit_Sub
        End If

        ' The filter block echoes the screen values, using FormattedText where the printed form
        ' differs from the raw value.
        glfLinhaDetalhe = "Filtros:"

        SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

        glfLinhaDetalhe = ""

        SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

        glfLinhaDetalhe = "Tipo de NF-e............: " & cboTpNFE_NFSE.List(cboTpNFE_NFSE.ListIndex)

        SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

        glfLinhaDetalhe = "Situação................: " & cboSituacao.List(cboSituacao.ListIndex)

        SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

        ' The Local line is printed only when the selected situation has ItemData 4;
        ' txtLocalNFE_NFSE is never used in the query.
        If cboSituacao.ItemData(cboSituacao.ListIndex) = 4 Then
            glfLinhaDetalhe = "Local...................: " & txtLocalNFE_NFSE.Text


            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        ' Each period line follows one pattern: both bounds print "start a end", only the start
        ' prints "A partir de start", and only the end prints "Até end".
        If mskDtRecebimentoArquivo0.Text <> "" Or mskDtRecebimentoArquivo1.Text <> "" Then
            glfLinhaDetalhe = "Período de Recebimento..: "

            If mskDtRecebimentoArquivo0.Text <> "" And mskDtRecebimentoArquivo1.Text <> "" Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskDtRecebimentoArquivo0.FormattedText & " a " & mskDtRecebimentoArquivo1.FormattedText
            Else
                If mskDtRecebimentoArquivo0.Text <> "" Then
                    glfLinhaDetalhe = glfLinhaDetalhe & "A partir de " & mskDtRecebimentoArquivo0.FormattedText
                Else
                    glfLinhaDetalhe = glfLinhaDetalhe & "Até " & mskDtRecebimentoArquivo1.FormattedText
                End If
            End If

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If Val(mskNrNFE_NFSE.Text) > 0 Then
            glfLinhaDetalhe = "NF-e....................: " & mskNrNFE_NFSE.FormattedText

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        ' Only the first non-zero field is printed, in the order CPF, CNPJ, state registration,
        ' municipal registration, even though the query can filter on several of them at once.
        If Val(mskNrCPFEmitente.Text) > 0 Or Val(mskNrCNPJEmitente.Text) > 0 Or Val(mskNrInscricaoEstadualEmitente.Text) > 0 Or Val(mskNrInscricaoMunicipalEmitente.Text) > 0 Then
            glfLinhaDetalhe = "Emitente................: "

            If Val(mskNrCPFEmitente.Text) > 0 Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskNrCPFEmitente.FormattedText
            ElseIf Val(mskNrCNPJEmitente.Text) > 0 Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskNrCNPJEmitente.FormattedText
            ElseIf Val(mskNrInscricaoEstadualEmitente.Text) > 0 Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskNrInscricaoEstadualEmitente.FormattedText
            Else
                glfLinhaDetalhe = glfLinhaDetalhe & mskNrInscricaoMunicipalEmitente.FormattedText
            End If

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If mskDtEmissao0.Text <> "" Or mskDtEmissao1.Text <> "" Then
            glfLinhaDetalhe = "Período de Emissão......: "

            If mskDtEmissao0.Text <> "" And mskDtEmissao1.Text <> "" Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskDtEmissao0.FormattedText & " a " & mskDtEmissao1.FormattedText
            Else
                If mskDtEmissao0.Text <> "" Then
                    glfLinhaDetalhe = glfLinhaDetalhe & "A partir de " & mskDtEmissao0.FormattedText
                Else
                    glfLinhaDetalhe = glfLinhaDetalhe & "Até " & mskDtEmissao1.FormattedText
                End If
            End If

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If Val(mskNrProtocolo.Text) > 0 Then
            ' The protocol is echoed as raw Text rather than FormattedText.
            glfLinhaDetalhe = "Protocolo de Autorização: " & mskNrProtocolo.Text

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If mskDtImportacao0.Text <> "" Or mskDtImportacao1.Text <> "" Then
            glfLinhaDetalhe = "Período de Importação...: "

            If mskDtImportacao0.Text <> "" And mskDtImportacao1.Text <> "" Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskDtImportacao0.FormattedText & " a " & mskDtImportacao1.FormattedText
            Else
                If mskDtImportacao0.Text <> "" Then
                    glfLinhaDetalhe = glfLinhaDetalhe & "A partir de " & mskDtImportacao0.FormattedText
                Else
                    glfLinhaDetalhe = glfLinhaDetalhe & "Até " & mskDtImportacao1.FormattedText
                End If
            End If

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If Val(mskCdUsuarioImportacao.Text) > 0 Then
            ' Prints the user code, a hyphen and the mask's Description.
            glfLinhaDetalhe = "Usuário (Importação)....: " & mskCdUsuarioImportacao.Text & "-" & mskCdUsuarioImportacao.Description

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If mskDtProcessamento0.Text <> "" Or mskDtProcessamento1.Text <> "" Then
            glfLinhaDetalhe = "Período de Processamento: "

            If mskDtProcessamento0.Text <> "" And mskDtProcessamento1.Text <> "" Then
                glfLinhaDetalhe = glfLinhaDetalhe & mskDtProcessamento0.FormattedText & " a " & mskDtProcessamento1.FormattedText
            Else
                If mskDtProcessamento0.Text <> "" Then
                    glfLinhaDetalhe = glfLinhaDetalhe & "A partir de " & mskDtProcessamento0.FormattedText
                Else
                    glfLinhaDetalhe = glfLinhaDetalhe & "Até " & mskDtProcessamento1.FormattedText
                End If
            End If

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        If Val(mskCdUsuarioProcessamento.Text) > 0 Then
            glfLinhaDetalhe = "Usuário (Processamento).: " & mskCdUsuarioProcessamento.Text & "-" & mskCdUsuarioProcessamento.Description

            SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
        End If

        glfLinhaDetalhe = ""

        SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

        'Monta o cabeçalho "estático" do relatório
        glfCabecalho1 = "Arquivo" & Space(42)
        ' The two header rows label the two detail lines printed for each record, and
        ' glfCabecalho3 is a 106-character dashed rule under them.
        glfCabecalho1 = glfCabecalho1 & Space(34) & "Nº da NF-e" & Space(1)
        glfCabecalho1 = glfCabecalho1 & "Tipo de NF-e" & Space(20)

        glfCabecalho2 = "Emitente" & Space(23)
        glfCabecalho2 = glfCabecalho2 & "Emissão" & Space(4)
        glfCabecalho2 = glfCabecalho2 & Space(6) & "Protocolo" & Space(1)
        glfCabecalho2 = glfCabecalho2 & "Nº da Nota Fiscal" & Space(1)
        glfCabecalho2 = glfCabecalho2 & Space(4) & "Nº de Série" & Space(1)
        glfCabecalho2 = glfCabecalho2 & Space(9) & "Valor"

        glfCabecalho3 = VBLibrary.VB6Methods.String6(106, "-")

        ' Setting this to True makes the first loop pass print the column headers; the loop itself
        ' never changes it.
        glbSaltouPagina = True

        ' The loop ends only on cancellation or end of recordset; each pass either prints one
        ' record or starts a new page.
        Do While True

            If glbRelatorioCancelado = True Then
                Exit Do
            End If

            'todo relatório imprime cabeçalho ao iniciar
            If glbSaltouPagina = True Then
                glfLinhaDetalhe = glfCabecalho1
                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

                glfLinhaDetalhe = glfCabecalho2
                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

                glfLinhaDetalhe = glfCabecalho3
                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")
            End If

            'testa se pode imprimir mais uma linha ou se vai precisar saltar página
            If SULibrary.modSUPRINT.glbLinhasRestantes < 3 Then
                SULibrary.modSUPRINT.supNovaPagina()
            Else
                ' Left over the value plus 48 spaces pads or truncates the file name to exactly 48
                ' characters; "a.xml" becomes 5 characters followed by 43 spaces.
                glfLinhaDetalhe = Left(glfRelatorio("NM_ARQUIVO").Value & Space(48), 48) & Space(1)
                glfLinhaDetalhe = glfLinhaDetalhe & glfRelatorio("NR_NFE").Value & Space(1)
                glfLinhaDetalhe = glfLinhaDetalhe & glfRelatorio("DS_TIPO").Value


                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

                ' The company name is fixed at 30 characters the same way, and the emission date
                ' is formatted as DD/MM/YYYY.
                glfLinhaDetalhe = Left(glfRelatorio("NM_RAZAO_SOCIAL_EMIT").Value & Space(30), 30) & Space(1)
                glfLinhaDetalhe = glfLinhaDetalhe & VBLibrary.VB6Methods.Format6(glfRelatorio("DT_EMISSAO").Value, "DD/MM/YYYY", 0, 0) & Space(1)
                ' Numbers are right-aligned in 15 columns by prepending 15 minus their length in
                ' spaces; NR_NOTA_FISCAL 1234 gets 11 spaces, then "1234".
                glfLinhaDetalhe = glfLinhaDetalhe & Space(15 - VBLibrary.VB6Methods.Len6(glfRelatorio("NR_PROTOCOLO").Value)) & glfRelatorio("NR_PROTOCOLO").Value & Space(1)
                glfLinhaDetalhe = glfLinhaDetalhe & Space(2) & Space(15 - VBLibrary.VB6Methods.Len6(CStr(glfRelatorio("NR_NOTA_FISCAL").Value))) & glfRelatorio("NR_NOTA_FISCAL").Value & Space(1)
                glfLinhaDetalhe = glfLinhaDetalhe & Space(15 - VBLibrary.VB6Methods.Len6(CStr(glfRelatorio("NR_SERIE_NOTA_FISCAL").Value))) & glfRelatorio("NR_SERIE_NOTA_FISCAL").Value & Space(1)
                ' The total is formatted with grouping and two decimals, then right-aligned in 14
                ' columns; 1234.5 becomes "1,234.50" where the locale uses comma grouping and a
                ' dot decimal, so 6 spaces are prepended.
                glfLinhaDetalhe = glfLinhaDetalhe & Space(14 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(glfRelatorio("VL_TOTAL_PRODUTOS").Value, "###,###,##0.00", 0, 0))) & VBLibrary.VB6Methods.Format6(glfRelatorio("VL_TOTAL_PRODUTOS").Value, "###,###,##0.00", 0, 0)

                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

                ' The same glfLinhaDetalhe is passed a second time, so each record takes three
                ' printed lines, which matches the fewer-than-3 check above.
                SULibrary.modSUPRINT.supImprimeLinha(glfLinhaDetalhe, "")

                ' The cursor advances only after a record has been printed, and EOF is checked
                ' immediately so the loop never reads past the last row.
                glfRelatorio.MoveNext()

                If glfRelatorio.EOF Then
                    Exit Do
                End If
            End If
        Loop

        ' Reached after the loop ends by cancellation or end of data; the failure jumps to
        ' exit_Sub skip it.
        SULibrary.modSUPRINT.supFinalizaRelatorio()

' Shared exit for the failure jumps and the normal finish; it only restores the mouse pointer.
exit_Sub:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

    End Sub
End Class
