' Builds and prints a filtered listing of NFS-e records from the filter fields on this screen, and
' handles the discard, cancel and field-visibility actions of the same form. subImprimeNFSE
' assembles a query in the shared glbSQL string from the filter controls and opens it into the
' shared glfRelatorio recordset. It then prints a summary of the active filters and a two-line
' detail block per record, using shared paging state (glbSaltouPagina, glbLinhasRestantes,
' glbRelatorioCancelado) between the report helper calls. The event handlers close the
' discard-reason panel, raise a cancel flag, or pass the chosen reason code to subDescartar.
' subExibeCampo shows or hides the critique combo and the location field.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Imports [AS].ValidadorSefaz

Partial Public Class clrGerenciaNFE
    Inherits SUControlador
#Region "Campos de Tela"
    Public WithEvents mskNrNFE_NFSE As ISUMask

    ''' <summary>
    ''' Emitter identifiers used as filters; when both CPF and CNPJ hold a value, the query uses
    ''' only the CPF.
    ''' </summary>
    Public WithEvents mskNrCNPJEmitente As ISUMask
    Public WithEvents mskNrCPFEmitente As ISUMask
    Public WithEvents mskNrInscricaoEstadualEmitente As ISUMask
    Public WithEvents mskNrInscricaoMunicipalEmitente As ISUMask

    Public WithEvents mskNrProtocolo As ISUMask

    Public WithEvents mskCdUsuarioImportacao As ISUMask
    Public WithEvents mskCdUsuarioProcessamento As ISUMask

    Public WithEvents txtLocalNFE_NFSE As ISUMask
    Public WithEvents cboMotivoDescarte As ISUComboBox
    Public WithEvents lblCritica As ISULabel

    ''' <summary>
    ''' Each 0/1 pair is the inclusive lower and upper bound of a date range; either side may be
    ''' left empty to leave that side open.
    ''' </summary>
    Public WithEvents mskDtProcessamento0 As ISUMask
    Public WithEvents mskDtProcessamento1 As ISUMask
    Public WithEvents mskDtEmissao0 As ISUMask
    Public WithEvents mskDtEmissao1 As ISUMask
#End Region
#Region "Funções Específicas da Aplicação"
    ''' <summary>
    ''' Each filter is appended only when its field has a value, so empty fields widen the result
    ''' instead of adding conditions. The mouse pointer is set to hourglass here and restored at the
    ''' end on every path, including a failed query.
    ''' </summary>
    Private Sub subImprimeNFSE()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "Select * from "
        ' The source is either the temporary table named by glfNmTabelaNFSeTemp or NFSE. Both are
        ' aliased NOTA_ELETRONICA so every later condition works unchanged whichever table is
        ' chosen.
        If funVerificaConsultaSobreArquivos() = True Then
            glbSQL = glbSQL & glfNmTabelaNFSeTemp
        Else
            glbSQL = glbSQL & "NFSE"
        End If

        glbSQL = glbSQL & " as NOTA_ELETRONICA, NFSE_TIPO Where "
        glbSQL = glbSQL & "NOTA_ELETRONICA.FK_NFSE_TIPO = NFSE_TIPO.PKID"
        ' An ItemData of 99 adds no type condition, so every NFS-e type is listed.
        If cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex) <> 99 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.FK_NFSE_TIPO = " & cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.ListIndex)
        End If
        ' The situation condition is always added, so a situation must be selected (a valid
        ' ListIndex) before printing.
        glbSQL = glbSQL & " AND NOTA_ELETRONICA.FK_NFE_NFSE_SITUACAO = " & cboSituacao.ItemData(cboSituacao.ListIndex)

        If mskDtRecebimentoArquivo0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_RECEBIMENTO >= " & supRetornaDataSQL(mskDtRecebimentoArquivo0.Text)
        End If
        If mskDtRecebimentoArquivo1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_RECEBIMENTO <= " & supRetornaDataSQL(mskDtRecebimentoArquivo1.Text)
        End If


        ' Val gives 0 for blank or non-numeric text, so such a field adds no filter. Values are
        ' concatenated unquoted as numbers; "0012" becomes 12.
        If Val(mskNrNFE_NFSE.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_NFE = " & Val(mskNrNFE_NFSE.Text)
        End If
        ' Example: CPF 123 and CNPJ 456 both filled gives NR_CPF_CNPJ_EMIT = 123, because the If
        ' operator checks the CPF first.
        If Val(mskNrCPFEmitente.Text) > 0 Or Val(mskNrCNPJEmitente.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_CPF_CNPJ_EMIT = " & If(Val(mskNrCPFEmitente.Text) > 0, Val(mskNrCPFEmitente.Text), Val(mskNrCNPJEmitente.Text))
        End If
        If Val(mskNrInscricaoEstadualEmitente.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_INSC_EST_EMIT = " & Val(mskNrInscricaoEstadualEmitente.Text)
        End If
        If Val(mskNrInscricaoMunicipalEmitente.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.NR_INSC_MUNICIPAL_EMIT = " & Val(mskNrInscricaoMunicipalEmitente.Text)
        End If

        If mskDtEmissao0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_EMISSAO >= " & supRetornaDataSQL(mskDtEmissao0.Text)
        End If
        If mskDtEmissao1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_EMISSAO <= " & supRetornaDataSQL(mskDtEmissao1.Text)
        End If

        If Trim(mskNrProtocolo.Text) <> "" Then
            ' Single quotes are doubled before quoting the text, so an input of O'X is sent as
            ' 'O''X'.
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.CD_NFSE_VERIFICACAO = '" & Replace(Trim(mskNrProtocolo.Text), "'", "''") & "'"
        End If

        If mskDtImportacao0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_IMPORTACAO >= " & supRetornaDataSQL(mskDtImportacao0.Text)
        End If
        If mskDtImportacao1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_IMPORTACAO <= " & supRetornaDataSQL(mskDtImportacao1.Text)
        End If

        If Val(mskCdUsuarioImportacao.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.CD_USUARIO_IMPORTACAO = " & Val(mskCdUsuarioImportacao.Text)
        End If

        If mskDtProcessamento0.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_PROCESSAMENTO >= " & supRetornaDataSQL(mskDtProcessamento0.Text)
        End If
        If mskDtProcessamento1.Text <> "" Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.DT_PROCESSAMENTO <= " & supRetornaDataSQL(mskDtProcessamento1.Text)
        End If

        If Val(mskCdUsuarioProcessamento.Text) > 0 Then
            glbSQL = glbSQL & " AND NOTA_ELETRONICA.CD_USUARIO_PROCESSAMENTO = " & Val(mskCdUsuarioProcessamento.Text)
        End If

        ' The snapshot result lands in glfRelatorio. When the call returns False, nothing is
        ' printed and only the pointer reset at the end runs.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.taSnapshot, glbPlataforma, glfRelatorio) = True Then
            ' EOF right after opening means no rows matched. The recordset is closed and the
            ' pointer restored before the message box, so the hourglass is not shown while the box
            ' waits.
            If glfRelatorio.EOF Then
                'Não foram encontrados registros.
                glfRelatorio.Close()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supSMsgBox("Não foram encontradas informações", vbExclamation + vbOKOnly)
            Else

                'Montagem do título
                glfLinhaDetalhe = "<@" & glbGenericas.NomeCliente & "@><@" & "Relação de NFS-e" & "@>"

                'Inicializar relatório

                If supInicializaRelatorio(65, glfLinhaDetalhe) = True Then

                    'Escolhendo Filtros

                    supImprimeLinha("Filtros:")
                    supImprimeLinha("")

                    ' The filter summary lists the selected combo texts, then each filled filter,
                    ' in the same order as the query conditions.
                    supImprimeLinha("Tipo de NFS-e...........: " & cboTpNFE_NFSE.List(cboTpNFE_NFSE.ListIndex))
                    supImprimeLinha("Situação................: " & cboSituacao.List(cboSituacao.ListIndex))
                    ' The location field is printed only when the situation ItemData is 4.
                    If cboSituacao.ItemData(cboSituacao.ListIndex) = 4 Then
                        supImprimeLinha("Local...................: " & txtLocalNFE_NFSE.Text)
                    End If
                    ' Each period line follows one pattern: both bounds give "start a end", only
                    ' the lower bound gives "A partir de start", and only the upper bound gives
                    ' "Até end".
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
                        supImprimeLinha(glfLinhaDetalhe)
                    End If

                    If Val(mskNrNFE_NFSE.Text) > 0 Then
                        supImprimeLinha("NFS-e...................: " & mskNrNFE_NFSE.FormattedText)
                    End If
                    ' The query filters on every filled emitter field, but this line prints only
                    ' the first non-zero one, in the order CPF, CNPJ, state registration,
                    ' municipal registration.
                    If Val(mskNrCPFEmitente.Text) > 0 Or Val(mskNrCNPJEmitente.Text) > 0 Or Val(mskNrInscricaoEstadualEmitente.Text) > 0 Or Val(mskNrInscricaoMunicipalEmitente.Text) > 0 Then
                        glfLinhaDetalhe = "Emitente................: "
                        If Val(mskNrCPFEmitente.Text) > 0 Then
                            glfLinhaDetalhe = glfLinhaDetalhe & mskNrCPFEmitente.FormattedText
                        Else
                            If Val(mskNrCNPJEmitente.Text) > 0 Then
                                glfLinhaDetalhe = glfLinhaDetalhe & mskNrCNPJEmitente.FormattedText
                            Else
                                If Val(mskNrInscricaoEstadualEmitente.Text) > 0 Then
                                    glfLinhaDetalhe = glfLinhaDetalhe & mskNrInscricaoEstadualEmitente.FormattedText
                                Else
                                    glfLinhaDetalhe = glfLinhaDetalhe & mskNrInscricaoMunicipalEmitente.FormattedText
                                End If
                            End If
                        End If
                        supImprimeLinha(glfLinhaDetalhe)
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
                        supImprimeLinha(glfLinhaDetalhe)
                    End If

                    'Protocolo:
                    If Trim(mskNrProtocolo.Text) <> "" Then
                        supImprimeLinha("Código de Verificação...: " & mskNrProtocolo.Text)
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
                        supImprimeLinha(glfLinhaDetalhe)
                    End If

                    If Val(mskCdUsuarioImportacao.Text) > 0 Then
                        supImprimeLinha("Usuário (Importação)....: " & mskCdUsuarioImportacao.Text & "-" & mskCdUsuarioImportacao.Description)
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
                        supImprimeLinha(glfLinhaDetalhe)
                    End If

                    If Val(mskCdUsuarioProcessamento.Text) > 0 Then
                        supImprimeLinha("Usuário (Processamento).: " & mskCdUsuarioProcessamento.Text & "-" & mskCdUsuarioProcessamento.Description)
                    End If

                    supImprimeLinha("")
                    ' The header texts are padded with spaces so their columns line up with the
                    ' fixed widths used in the detail lines below. glfCabecalho3 is a rule of 108
                    ' dashes.
                    glfCabecalho1 = "Arquivo" & Space(42)
                    glfCabecalho1 = glfCabecalho1 & Space(4) & "Nº da NFS-e" & Space(1)
                    glfCabecalho1 = glfCabecalho1 & "Tipo de NFS-e" & Space(20)

                    glfCabecalho2 = "Prestador" & Space(22)
                    glfCabecalho2 = glfCabecalho2 & "Emissão" & Space(4)
                    glfCabecalho2 = glfCabecalho2 & "Código de Verificação" & Space(1)
                    glfCabecalho2 = glfCabecalho2 & Space(6) & "Nº do RPS" & Space(1)
                    glfCabecalho2 = glfCabecalho2 & "Série RPS" & Space(1)
                    glfCabecalho2 = glfCabecalho2 & "Valor dos Serviços"

                    glfCabecalho3 = VB6Methods.String6(108, "-")

                    ' The flag starts True so the three header lines are printed on the first pass
                    ' of the loop.
                    glbSaltouPagina = True
                    ' The loop ends when glbRelatorioCancelado becomes True or when the recordset
                    ' reaches EOF after a record is printed.
                    Do While glbRelatorioCancelado = False 'Enquanto tiver registros para imprimir
                        If glbSaltouPagina = True Then

                            glfLinhaDetalhe = glfCabecalho1
                            supImprimeLinha(glfLinhaDetalhe)
                            glfLinhaDetalhe = glfCabecalho2
                            supImprimeLinha(glfLinhaDetalhe)
                            glfLinhaDetalhe = glfCabecalho3
                            supImprimeLinha(glfLinhaDetalhe)

                        End If
                        ' With fewer than 3 lines left, only a new page is started and the record
                        ' is not advanced. The same record is printed on the next pass.
                        If glbLinhasRestantes < 3 Then
                            supNovaPagina()
                        Else

                            ' Left(value & Space(48), 48) pads or truncates to exactly 48
                            ' characters. For example, "a.xml" becomes "a.xml" followed by 43
                            ' spaces.
                            glfLinhaDetalhe = Left(glfRelatorio("NM_ARQUIVO").Value & Space(48), 48) & Space(1)
                            glfLinhaDetalhe = glfLinhaDetalhe & glfRelatorio("NR_NFSE").Value & Space(1)
                            glfLinhaDetalhe = glfLinhaDetalhe & glfRelatorio("DS_TIPO").Value

                            supImprimeLinha(glfLinhaDetalhe)
                            glfLinhaDetalhe = Left(glfRelatorio("DS_RAZAO_SOCIAL_PRESTADOR").Value & Space(30), 30) & Space(1)
                            ' The emission date is formatted day/month/year, giving 10 characters
                            ' for its column.
                            glfLinhaDetalhe = glfLinhaDetalhe & VB6Methods.Format6(glfRelatorio("DT_EMISSAO").Value, "DD/MM/YYYY") & Space(1)
                            glfLinhaDetalhe = glfLinhaDetalhe & Left(glfRelatorio("CD_NFSE_VERIFICACAO").Value & Space(9), 9) & Space(13)

                            ' NR_RPS is right-aligned in 15 columns. For example, "123" gets 12
                            ' leading spaces. This relies on the value being at most 15 characters
                            ' long.
                            glfLinhaDetalhe = glfLinhaDetalhe & Space(15 - VB6Methods.Len6(glfRelatorio("NR_RPS").Value)) & glfRelatorio("NR_RPS").Value & Space(1)

                            glfLinhaDetalhe = glfLinhaDetalhe & Left(glfRelatorio("SERIE_RPS").Value & Space(5), 5) & Space(1)

                            ' The service value is formatted with grouping and two decimals, then
                            ' right-aligned in 22 columns. For example, 1234.5 formats to 8
                            ' characters and gets 14 leading spaces.
                            glfLinhaDetalhe = glfLinhaDetalhe & Space(22 - VB6Methods.Len6(VB6Methods.Format6(glfRelatorio("VL_SERVICOS").Value, "###,###,##0.00"))) & VB6Methods.Format6(glfRelatorio("VL_SERVICOS").Value, "###,###,##0.00")

                            supImprimeLinha(glfLinhaDetalhe)
                            supImprimeLinha(glfLinhaDetalhe)
                            ' The cursor advances only after the record is printed. Reaching EOF
                            ' here is the normal end of the report.
                            glfRelatorio.MoveNext()
                            If glfRelatorio.EOF Then Exit Do
                        End If
                    Loop
                    ' The report is finalized only when supInicializaRelatorio succeeded. The
                    ' recordset is not closed in this method after printing.
                    supFinalizaRelatorio()
                End If
            End If
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub
#End Region

#Region "Eventos Específicos da Aplicação"

    Public Sub btnCancelarDescarte_Click()
        ' Closes the discard-reason panel without discarding anything.
        subFechaTelaMotivoDescarte()
    End Sub
    Public Sub btnCancelarProcessamento_Click()
        ' Only raises the shared flag. Nothing in this handler stops work by itself.
        glfFlCancelarProcessamento = True
    End Sub
    Public Sub btnGravar_Click()
        ' Nothing happens until a reason is chosen. The panel is closed first, then subDescartar
        ' receives the ItemData code of the selected reason rather than its text.
        If supCampoPreenchido(cboMotivoDescarte) = True Then
            subFechaTelaMotivoDescarte()
            subDescartar(cboMotivoDescarte.ItemData(cboMotivoDescarte.ListIndex))
        End If

    End Sub

    ''' <summary>
    ''' parCboCritica drives the critique combo and its label together. parTxtLocal drives both the
    ''' visibility and the enabled state of the location field, so a hidden field is also disabled.
    ''' </summary>
    Public Sub subExibeCampo(ByVal parTxtLocal As Boolean, ByVal parCboCritica As Boolean)

        ' The label is updated only when the combo's visibility differs from the request. It
        ' therefore stays in step with the combo only as long as both are changed through this
        ' method.
        If cboCritica.Visible <> parCboCritica Then
            lblCritica.Visible = parCboCritica
            cboCritica.Visible = parCboCritica
        End If

        If txtLocalNFE_NFSE.Visible <> parTxtLocal Then
            txtLocalNFE_NFSE.Visible = parTxtLocal
            txtLocalNFE_NFSE.Enabled = parTxtLocal
        End If

    End Sub

#End Region
End Class
