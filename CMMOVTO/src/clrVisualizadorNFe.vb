' Shows one electronic invoice read-only, either a goods note (NF-e) or a service note (NFS-e). A
' public loader first calls subAjustaNomes to switch frames and captions to the document type. It
' then queries the header row joined with its type, status and discard reason, and copies the
' columns into labels. It passes the header's PKID to child loaders for criticisms, occurrences
' and, for NF-e only, items. Each child loader fills a class-level array whose slot 0 stays empty
' and sets its grid's Rows to the array's upper bound; the grids' Fetch handlers later read cells
' from those arrays by row number. Errors are shown in a message box and end the current routine.
Option Explicit On
Imports System.Windows.Forms
Imports SULibrary
Imports SUControls
Imports [AS].Comum.modXLIB
Imports [AS].Comum
Imports VBLibrary
Imports CM.Comum


''' <summary>
''' Controller for the viewer form. The WithEvents fields are bound to the form's controls, and the
''' header, grids and frames are refilled on every load call.
''' </summary>
Public Class clrVisualizadorNFe

    Inherits SUControlador

    ''' <summary>
    ''' Controls shared by both document types, such as the header labels, the emitter/provider
    ''' labels and the audit labels, are overwritten by whichever loader runs; the NF-e and NFS-e
    ''' tax frames each have their own labels.
    ''' </summary>
    Public WithEvents tabDadosNota As ISUSSTab
    Public WithEvents frmCalculoImpostoNFe As ISUFrame
    Public WithEvents frmCalculoImpostoNFSe As ISUFrame
    Public WithEvents frmItensNFe As ISUFrame
    Public WithEvents frmItensNFSe As ISUFrame
    Public WithEvents lblNrNFe As ISULabel
    Public WithEvents lblDtEmissao As ISULabel
    Public WithEvents lblDestinatario As ISULabel
    Public WithEvents lblNrNotaFiscal As ISULabel
    Public WithEvents lblProtocoloAutorizacao As ISULabel
    Public WithEvents lblTpNFe As ISULabel
    Public WithEvents lblNrDocumentoDestinatario As ISULabel
    Public WithEvents lblSerie As ISULabel
    Public WithEvents lblNomeArquivo As ISULabel
    Public WithEvents lblDtArquivo As ISULabel
    Public WithEvents lblSituacaoArquivo As ISULabel
    Public WithEvents lblEmitente As ISULabel
    Public WithEvents lblEmitentelInscricaoEstadual As ISULabel
    Public WithEvents lblEmitenteInscricaoMunicipal As ISULabel
    Public WithEvents lblEmitenteNrDocumento As ISULabel
    Public WithEvents lblEmitenteEndereco As ISULabel
    Public WithEvents lblEmitenteMunicipio As ISULabel
    Public WithEvents lblEmitenteNumero As ISULabel
    Public WithEvents lblEmitenteUF As ISULabel
    Public WithEvents lblImpostoNFeBaseCalcICMS As ISULabel
    Public WithEvents lblImpostoNFeValorICMS As ISULabel
    Public WithEvents lblImpostoNFeValorICMSSubst As ISULabel
    Public WithEvents lblImpostoNFeValorImportacao As ISULabel
    Public WithEvents lblImpostoNFeValorIPI As ISULabel
    Public WithEvents lblImpostoNFeValorPIS As ISULabel
    Public WithEvents lblImpostoNFeValorTotalProdutos0 As ISULabel
    Public WithEvents lblImpostoNFeValorTotalProdutos1 As ISULabel
    Public WithEvents lblImpostoNFeValorFrete As ISULabel
    Public WithEvents lblImpostoNFeValorSeguro As ISULabel
    Public WithEvents lblImpostoNFeValorDesconto As ISULabel
    Public WithEvents lblImpostoNFeOutrasDespesas As ISULabel
    Public WithEvents lblImpostoNFeValorCONFIS As ISULabel
    Public WithEvents lblImpostoNFeBaseCalcICMSST As ISULabel
    Public WithEvents lblImpostoNFeValorTotalNota As ISULabel
    Public WithEvents lblUsuarioImportacao As ISULabel
    Public WithEvents lblDtImportacao As ISULabel
    Public WithEvents lblUsuarioProcessamento As ISULabel
    Public WithEvents lblDtProcessamento As ISULabel
    Public WithEvents lblUsuarioDescarte As ISULabel
    Public WithEvents lblDtDescarte As ISULabel
    Public WithEvents lblMotivoDescarte As ISULabel
    ''' <summary>
    ''' Each of these three grids pulls cell text on demand through its Fetch handler, which reads
    ''' from the matching glfMtz array instead of holding the data itself.
    ''' </summary>
    Public WithEvents trgOcorrencias As ISUGrid
    Public WithEvents trgItens As ISUGrid
    Public WithEvents trgCriticas As ISUGrid
    Public WithEvents txtDescricaoServicos As ISUTextBox
    Public WithEvents lblImpostoNFSeBaseCalc As ISULabel
    Public WithEvents lblImpostoNFSeValorISS As ISULabel
    Public WithEvents lblImpostoNFSeOutrasRetencoes As ISULabel
    Public WithEvents lblImpostoNFSeValorCredito As ISULabel
    Public WithEvents lblImpostoNFSeISSRetido As ISULabel
    Public WithEvents lblImpostoNFSeValorISSRetido As ISULabel
    Public WithEvents lblImpostoNFSeValorDescontoIncondicionado As ISULabel
    Public WithEvents lblImpostoNFSeValorDescontoCondicionado As ISULabel
    Public WithEvents lblImpostoNFSeValorDeducoes As ISULabel
    Public WithEvents lblImpostoNFSePIS As ISULabel
    Public WithEvents lblImpostoNFSeCONFINS As ISULabel
    Public WithEvents lblImpostoNFSeINSS As ISULabel
    Public WithEvents lblImpostoNFSeValorIR As ISULabel
    Public WithEvents lblImpostoNFSeValorCSLL As ISULabel
    Public WithEvents lblImpostoNFSeAliquotaServico As ISULabel
    Public WithEvents lblImpostoNFSeValorLiquido As ISULabel
    Public WithEvents lblNFSeValorTotalServicos As ISULabel
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents fraDadosEmitentePrestador As ISUFrame
    Public WithEvents lblCaptionTpNFe As ISULabel
    Public WithEvents lblNumeroNFe As ISULabel
    Public WithEvents lblCaptionEmitentePrestador As ISULabel
    Public WithEvents lblCaptionNrNotaFiscal As ISULabel
    Public WithEvents lblCaptionSerie As ISULabel
    Public WithEvents tabDadosNota_TabPage0 As ISUControl
    Public WithEvents tabDadosNota_TabPage1 As ISUControl
    Public WithEvents tabDadosNota_TabPage2 As ISUControl

    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' Item rows for trgItens, filled only on the NF-e path; index 0 is a placeholder and real
    ''' items start at 1.
    ''' </summary>
    Private glfMtzNFeItens() As typNFeItem
    ''' <summary>
    ''' Criticism texts for trgCriticas, 1-based like the other arrays; both NF-e and NFS-e loads
    ''' refill it.
    ''' </summary>
    Private glfMtzNFeCriticas() As String
    ''' <summary>
    ''' Occurrence lines for trgOcorrencias. Both subCarregaNFeOcorrencias and
    ''' subCarregaNFSeOcorrencias reset and fill it, so it holds only the most recently loaded
    ''' document's links.
    ''' </summary>
    Private glfMtzNFeOcorrencias() As String
    ''' <summary>
    ''' Currency mask for every monetary label and item value cell; subCarregaNFeTemp declares a
    ''' local constant with the same text, which it uses in place of this one.
    ''' </summary>
    Private Const MASCARA_REAL As String = "R$ ###,###,###,###,##0.00"

    ''' <summary>
    ''' The form is passed to the base controller; the view type starts as Nenhuma until a caller
    ''' sets it.
    ''' </summary>
    Sub New(parForm As ISUForm)
        MyBase.New(parForm)
        TipoVisualizacaoNFe = enuTipoVisualizacaoNFe.Nenhuma
    End Sub

    Public Property TipoVisualizacaoNFe As enuTipoVisualizacaoNFe
    Public Property NrNFe As String
    Public Property TpNFe As enumTipoNFe
    Public Property NmTabelaNFe As String
    Public Property NmTabelaNFeItens As String
    Public Property NmTabelaNFeCriticas As String
    Public Property NrNFSe As String
    Public Property NrCpfCnpjPrestador As String
    Public Property TpNFSe As enumTipoNFSe
    Public Property NmTabelaNFSe As String
    Public Property NmTabelaNFSeCriticas As String

    ''' <summary>
    ''' One display row of the items grid. Only the total is derived: vlTotalItem is computed from
    ''' quantity and unit price, not read from the table.
    ''' </summary>
    Friend Structure typNFeItem
        Dim dsDescricao As String
        Dim qtItens As Decimal
        Dim sgUnidadeMedida As String
        Dim vlUnitario As Decimal
        Dim vlTotalItem As Decimal
    End Structure

    ''' <summary>
    ''' Loads an NF-e from the standard tables. The Temp variant takes the table names, so the same
    ''' screen can show rows from other tables that have the same columns.
    ''' </summary>
    Public Sub subCarregaNFe(parNrNFe As String,
                             parTpNFe As enumTipoNFe)

        subCarregaNFeTemp(parNrNFe, parTpNFe, "NFE", "NFE_ITEM", "NFE_CRITICA")

    End Sub
    ''' <summary>
    ''' Header, labels and child grids are filled in this order. If no row matches, the routine
    ''' returns without touching the labels, so values from a previous load stay visible.
    ''' </summary>
    Public Sub subCarregaNFeTemp(parNrNFe As String,
                                 parTpNFe As enumTipoNFe,
                                 parNmTabelaNFe As String,
                                 parNmTabelaNFeItens As String,
                                 parNmTabelaNFeCriticas As String)

        Const MASCARA_REAL As String = "R$ ###,###,###,###,##0.00"
        Dim strSQL As String
        Dim rstNFe As DAORecordset

        On Error GoTo TrataErro

        strSQL = "          SELECT "

        ' Runs before the query so frames and captions show the NF-e layout even when the note is
        ' not found or the query fails.
        subAjustaNomes(enumTipoDocumento.NFe)

        strSQL = strSQL & "    NFE.*, "
        strSQL = strSQL & "    TP.DS_TIPO, "
        strSQL = strSQL & "    SIT.DS_SITUACAO, "
        strSQL = strSQL & "    MOT.dsMotivo"
        ' The header table name is concatenated as given, while the lookup tables (type, status,
        ' discard reason) are fixed. The LEFT JOIN keeps notes that have no discard reason, and
        ' dsMotivo then comes back null.
        strSQL = strSQL & " FROM " & parNmTabelaNFe & " AS NFE"
        strSQL = strSQL & " INNER JOIN NFE_TIPO AS TP"
        strSQL = strSQL & "   ON TP.PKID = NFE.FK_NFE_TIPO"
        strSQL = strSQL & " INNER JOIN NFE_NFSE_SITUACAO AS SIT"
        strSQL = strSQL & "   ON SIT.PKID = NFE.FK_NFE_NFSE_SITUACAO"
        strSQL = strSQL & " LEFT JOIN MOTIVO AS MOT"
        strSQL = strSQL & "   ON MOT.cdMotivo = NFE.CD_MOTIVO_DESCARTE"

        ' Single quotes in the number are doubled so the value stays inside the SQL string
        ' literal. The type is appended as the enum's numeric value.
        strSQL = strSQL & " WHERE NR_NFE = '" & Replace(parNrNFe, "'", "''") & "'"
        strSQL = strSQL & "   AND FK_NFE_TIPO = " & parTpNFe

        ' When supCreateRecordset reports failure, the routine exits silently without reaching the
        ' error handler.
        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstNFe) Then Exit Sub

        If rstNFe.EOF Then
            rstNFe.Close()
            Exit Sub
        End If

        ' funTrataNull turns each null column into an empty caption. The emission date is shown as
        ' stored, without the date/hour combining used for the audit dates.
        lblNrNFe.Caption = funTrataNull(rstNFe("NR_NFE"))
        lblDtEmissao.Caption = funTrataNull(rstNFe("DT_EMISSAO"))
        lblDestinatario.Caption = funTrataNull(rstNFe("NM_RAZAO_SOCIAL_DEST"))
        lblNrNotaFiscal.Caption = funTrataNull(rstNFe("NR_NOTA_FISCAL"))
        lblProtocoloAutorizacao.Caption = funTrataNull(rstNFe("NR_PROTOCOLO"))
        lblTpNFe.Caption = funTrataNull(rstNFe("DS_TIPO"))
        ' The recipient document is formatted as CPF or CNPJ by digit count; see
        ' funFormataCpfCnpj.
        lblNrDocumentoDestinatario.Caption = funFormataCpfCnpj(funTrataNull(rstNFe("NR_CPF_CNPJ_DEST")))
        ' The series is formatted with a three-digit zero mask.
        lblSerie.Caption = Format6(funTrataNull(rstNFe("NR_SERIE_NOTA_FISCAL")), "000", 0, 0)
        lblNomeArquivo.Caption = funTrataNull(rstNFe("NM_ARQUIVO"))
        ' These two columns go through the same null check that funRetornaDataHora applies
        ' to the other dates.
        lblDtArquivo.Caption = funRetornaDataHora(rstNFe("DT_RECEBIMENTO"), rstNFe("HR_RECEBIMENTO"))
        lblSituacaoArquivo.Caption = funTrataNull(rstNFe("DS_SITUACAO"))
        lblEmitente.Caption = funTrataNull(rstNFe("NM_RAZAO_SOCIAL_EMIT"))
        lblEmitentelInscricaoEstadual.Caption = funTrataNull(rstNFe("NR_INSC_EST_EMIT"))
        lblEmitenteInscricaoMunicipal.Caption = funTrataNull(rstNFe("NR_INSC_MUNICIPAL_EMIT"))
        lblEmitenteNrDocumento.Caption = funFormataCpfCnpj(funTrataNull(rstNFe("NR_CPF_CNPJ_EMIT")))
        lblEmitenteEndereco.Caption = funTrataNull(rstNFe("DS_ENDERECO_EMIT"))
        lblEmitenteMunicipio.Caption = funTrataNull(rstNFe("NM_MUNICIPIO_EMIT"))
        lblEmitenteNumero.Caption = funTrataNull(rstNFe("NR_ENDERECO_EMIT"))
        lblEmitenteUF.Caption = funTrataNull(rstNFe("SG_UF_EMIT"))
        ' Monetary columns are converted to text first, so a null column reaches Format6 as an
        ' empty string.
        lblImpostoNFeBaseCalcICMS.Caption = Format6(funTrataNull(rstNFe("VL_BASE_ICMS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorICMS.Caption = Format6(funTrataNull(rstNFe("VL_ICMS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorICMSSubst.Caption = Format6(funTrataNull(rstNFe("VL_ICMS_SUBST")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorImportacao.Caption = Format6(funTrataNull(rstNFe("VL_IMPOSTO_IMP")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorIPI.Caption = Format6(funTrataNull(rstNFe("VL_IPI")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorPIS.Caption = Format6(funTrataNull(rstNFe("VL_PIS")), MASCARA_REAL, 0, 0)
        ' Both product-total labels show the same column, one per place on the form where the
        ' total appears.
        lblImpostoNFeValorTotalProdutos0.Caption = Format6(funTrataNull(rstNFe("VL_TOTAL_PRODUTOS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorTotalProdutos1.Caption = Format6(funTrataNull(rstNFe("VL_TOTAL_PRODUTOS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorFrete.Caption = Format6(funTrataNull(rstNFe("VL_FRETE")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorSeguro.Caption = Format6(funTrataNull(rstNFe("VL_SEGURO")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorDesconto.Caption = Format6(funTrataNull(rstNFe("VL_DESCONTO")), MASCARA_REAL, 0, 0)
        lblImpostoNFeOutrasDespesas.Caption = Format6(funTrataNull(rstNFe("VL_OUTRAS_DESPESAS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorCONFIS.Caption = Format6(funTrataNull(rstNFe("VL_COFINS")), MASCARA_REAL, 0, 0)
        lblImpostoNFeBaseCalcICMSST.Caption = Format6(funTrataNull(rstNFe("VL_BASE_ICMS_SUBST")), MASCARA_REAL, 0, 0)
        lblImpostoNFeValorTotalNota.Caption = Format6(funTrataNull(rstNFe("VL_TOTAL_NOTA")), MASCARA_REAL, 0, 0)

        ' When no user code is stored, the caption is cleared.
        If Not IsNull(rstNFe("CD_USUARIO_IMPORTACAO")) Then
            ' The stored code is resolved to the user's name through a lookup on the USUARIO
            ' table; the same lookup is repeated for the processing and discard users.
            lblUsuarioImportacao.Caption = funRetornoDescricao(CStr(rstNFe("CD_USUARIO_IMPORTACAO").Value), "USUARIO", "cdUsuario", "nmUsuario")
        Else
            lblUsuarioImportacao.Caption = ""
        End If

        ' The date and hour columns are combined; see funRetornaDataHora for how nulls are
        ' handled.
        lblDtImportacao.Caption = funRetornaDataHora(rstNFe("DT_IMPORTACAO"), rstNFe("HR_IMPORTACAO"))

        If Not IsNull(rstNFe("CD_USUARIO_PROCESSAMENTO")) Then
            lblUsuarioProcessamento.Caption = funRetornoDescricao(CStr(rstNFe("CD_USUARIO_PROCESSAMENTO").Value), "USUARIO", "cdUsuario", "nmUsuario")
        Else
            lblUsuarioProcessamento.Caption = ""
        End If

        lblDtProcessamento.Caption = funRetornaDataHora(rstNFe("DT_PROCESSAMENTO"), rstNFe("HR_PROCESSAMENTO"))

        If Not IsNull(rstNFe("CD_USUARIO_DESCARTE")) Then
            lblUsuarioDescarte.Caption = funRetornoDescricao(CStr(rstNFe("CD_USUARIO_DESCARTE").Value), "USUARIO", "cdUsuario", "nmUsuario")
        Else
            lblUsuarioDescarte.Caption = ""
        End If

        lblDtDescarte.Caption = funRetornaDataHora(rstNFe("DT_DESCARTE"), rstNFe("HR_DESCARTE"))
        lblMotivoDescarte.Caption = funTrataNull(rstNFe("dsMotivo"))

        ' The header's PKID keys all three child loads. It is read before rstNFe is closed,
        ' because the closed recordset can no longer be read.
        subCarregaNFeItens(CInt(rstNFe("PKID").Value), parNmTabelaNFeItens)

        ' The criticism loader has its own error handler, so a failure there shows its message and
        ' this routine continues to the occurrences.
        subCarregaNFeNFSeCriticas(CInt(rstNFe("PKID").Value), parNmTabelaNFeCriticas, enumTipoDocumento.NFe)

        ' subCarregaNFeOcorrencias has no handler of its own, so an error inside it jumps to
        ' TrataErro below, and rstNFe is then closed there.
        subCarregaNFeOcorrencias(CInt(rstNFe("PKID").Value))
        rstNFe.Close()

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' The Nothing check covers errors raised before the recordset was created, such as inside
        ' subAjustaNomes.
        If Not rstNFe Is Nothing Then rstNFe.Close()
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Builds the links list for an NF-e in three queries: first the note's own type description,
    ''' then every note whose FK_NFE_ORIGEM points at this one, then the note this one points at.
    ''' These queries always read the NFE table, whatever table the header was loaded from.
    ''' </summary>
    Private Sub subCarregaNFeOcorrencias(parPkidNFe As Integer)

        Dim TpNFe As String
        Dim strSQL As String
        Dim rstConsulta As DAORecordset

        strSQL = "          SELECT "
        strSQL = strSQL & "    NFE_TIPO.DS_TIPO "
        strSQL = strSQL & " FROM NFE"
        strSQL = strSQL & " INNER JOIN NFE_TIPO"
        strSQL = strSQL & "    ON NFE_TIPO.PKID = NFE.FK_NFE_TIPO"
        strSQL = strSQL & " WHERE NFE.PKID = " & parPkidNFe

        TpNFe = ""
        ' The list is reset before any query. Index 0 stays empty, and an early exit leaves the
        ' grid's Rows as it was.
        ReDim glfMtzNFeOcorrencias(0)

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstConsulta) Then Exit Sub

        ' If the note has no type row, TpNFe stays empty and the messages read "Esta  possui a …".
        If Not rstConsulta.EOF Then _
            TpNFe = rstConsulta("DS_TIPO").Value

        rstConsulta.Close()

        'Verifica se importou NFe novamente
        strSQL = "          SELECT "
        strSQL = strSQL & "    NFE_TIPO.DS_TIPO, "
        strSQL = strSQL & "    NFE.NR_NFE "
        strSQL = strSQL & " FROM NFE"
        strSQL = strSQL & " INNER JOIN NFE_TIPO"
        strSQL = strSQL & "    ON NFE_TIPO.PKID = NFE.FK_NFE_TIPO"
        strSQL = strSQL & " WHERE FK_NFE_ORIGEM = " & parPkidNFe

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstConsulta) Then Exit Sub

        ' One line per note derived from this one. For example, with TpNFe X and a child of type
        ' Y, number 123, the line is "Esta X possui a Y número 123".
        Do Until rstConsulta.EOF
            ReDim Preserve glfMtzNFeOcorrencias(0 To UBound6(glfMtzNFeOcorrencias, 1) + 1)
            glfMtzNFeOcorrencias(UBound6(glfMtzNFeOcorrencias, 1)) = "Esta " & TpNFe & " possui a " & rstConsulta("DS_TIPO").Value & " número " & rstConsulta("NR_NFE").Value
            rstConsulta.MoveNext()
        Loop

        rstConsulta.Close()

        'verifica se importou NFe nota anterior novamente
        strSQL = "          SELECT "
        strSQL = strSQL & "    NFE_TIPO.DS_TIPO, "
        strSQL = strSQL & "    NFE.NR_NFE "
        strSQL = strSQL & " FROM NFE"
        strSQL = strSQL & " INNER JOIN NFE_TIPO"
        strSQL = strSQL & "    ON NFE_TIPO.PKID = NFE.FK_NFE_TIPO"
        ' The subquery returns this note's origin. When FK_NFE_ORIGEM is null, no row comes back
        ' and no "vinculada" line is added.
        strSQL = strSQL & " WHERE NFE.PKID = (SELECT FK_NFE_ORIGEM FROM NFE WHERE PKID = " & parPkidNFe & ")"

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstConsulta) Then Exit Sub

        If Not rstConsulta.EOF Then

            ReDim Preserve glfMtzNFeOcorrencias(0 To UBound6(glfMtzNFeOcorrencias, 1) + 1)

            glfMtzNFeOcorrencias(UBound6(glfMtzNFeOcorrencias, 1)) = "Esta " & TpNFe & " está vinculada com a " & rstConsulta("DS_TIPO").Value & " número " & rstConsulta("NR_NFE").Value

        End If

        rstConsulta.Close()

        With trgOcorrencias

            ' The upper bound equals the number of lines because slot 0 is unused. For example,
            ' two children plus one origin give UBound 3 and 3 rows, and no links give 0 rows.
            .Rows = UBound6(glfMtzNFeOcorrencias, 1)
            .Refresh(0)

        End With

    End Sub

    ''' <summary>
    ''' Same three-step scheme as the NF-e version, applied to NFSE and NFSE_TIPO. The type
    ''' description comes straight from the enum value passed in, not from the note's row.
    ''' </summary>
    Private Sub subCarregaNFSeOcorrencias(parPkidNFSe As Integer, parTpNFSe As enumTipoNFSe)

        Dim TpNFSe As String
        Dim strSQL As String
        Dim rstConsulta As DAORecordset

        strSQL = "SELECT DS_TIPO FROM NFSE_TIPO WHERE PKID = " & parTpNFSe

        TpNFSe = ""
        ' This writes into the same array the NF-e loader uses, because trgOcorrencias serves both
        ' document types.
        ReDim glfMtzNFeOcorrencias(0)

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstConsulta) Then Exit Sub

        If Not rstConsulta.EOF Then _
            TpNFSe = rstConsulta("DS_TIPO").Value

        rstConsulta.Close()

        'importou NFSE no contexto de substituição
        strSQL = "          SELECT NFSE.FK_NFSE_TIPO, NFSE_TIPO.DS_TIPO, NFSE.NR_NFSE FROM NFSE"
        strSQL = strSQL & " INNER JOIN NFSE_TIPO"
        strSQL = strSQL & "    ON NFSE_TIPO.PKID = NFSE.FK_NFSE_TIPO"
        strSQL = strSQL & " WHERE FK_NFSE_ORIGEM = " & parPkidNFSe

        If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenSnapshot, glbPlataforma, rstConsulta) Then Exit Sub

        Do Until rstConsulta.EOF
            ReDim Preserve glfMtzNFeOcorrencias(0 To UBound6(glfMtzNFeOcorrencias, 1) + 1)
            ' The wording depends on the pair of types. When the viewed document is an RPS and the
            ' derived one is an NFS-e, the line says "está vinculada com"; every other pairing
            ' says "possui a". The comparison reads the derived row's FK_NFSE_TIPO numerically
            ' against the enum.
            If parTpNFSe = enumTipoNFSe.RPS And rstConsulta("FK_NFSE_TIPO").Value = enumTipoNFSe.NFSe Then
                glfMtzNFeOcorrencias(UBound6(glfMtzNFeOcorrencias, 1)) = "Esta " & TpNFSe & " está vinculada com a " & rstConsulta("DS_TIPO").Value & " número " & rstConsulta("NR_NFSE").Value
            Else
                glfMtzNFeOcorrencias(UBound6(glfMtzNFeOcorrencias, 1)) = "Esta " & TpNFSe & " possui a " & rstConsulta("DS_TIPO").Value & " número " & rstConsulta("NR_NFSE").Value
            End If
            rstConsulta.MoveNext()
        Loop

        rstConsulta.Close()

        'verifica se substitiu NFSe nota anterior novamente
        strSQL = "          SELECT NFSE_TIPO.DS_TIPO, NFSE.NR_NFSE FROM NFSE"
        strSQL = strSQL & " INNER JOIN NFSE_TIPO"
        strSQL = strSQL & "    ON NFSE_TIPO.PKID = NFSE.FK_NFSE_TIPO"
        ' Looks up the document this one was derived from. No origin means no row and no extra
        ' line.
        strSQL = strSQL & " WHERE NFSE.PKID = (SELECT FK_NFSE_ORIGEM FROM NFSE WHERE PKID = " & parPkidNFSe & ")"

        If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenSnapshot, glbPlataforma, rstConsulta) Then Exit Sub

        If Not rstConsulta.EOF Then
            ReDim Preserve glfMtzNFeOcorrencias(0 To UBound6(glfMtzNFeOcorrencias, 1) + 1)
            glfMtzNFeOcorrencias(UBound6(glfMtzNFeOcorrencias, 1)) = "Esta " & TpNFSe & " está vinculada com a " & rstConsulta("DS_TIPO").Value & " número " & rstConsulta("NR_NFSE").Value
        End If

        rstConsulta.Close()

        With trgOcorrencias
            .Rows = UBound6(glfMtzNFeOcorrencias, 1)
            .Refresh(0)
        End With

    End Sub

    ''' <summary>
    ''' Takes digits without punctuation. Up to 11 characters are treated as CPF and zero-filled to
    ''' 11; longer values are treated as CNPJ and zero-filled to 14 before the mask is applied. For
    ''' example, a 9-digit value gets two leading zeros and the CPF mask.
    ''' </summary>
    Private Function funFormataCpfCnpj(parCpfCnpj As String) As String

        ' An empty input, which is what funTrataNull returns for null, yields an empty caption
        ' instead of a mask of zeros.
        If parCpfCnpj = "" Then
            funFormataCpfCnpj = ""
        Else
            If Len6(parCpfCnpj) <= 11 Then
                funFormataCpfCnpj = Format6(String6(11 - Len6(parCpfCnpj), "0") & parCpfCnpj, "000\.000\.000\-00", 0, 0)
            Else
                funFormataCpfCnpj = Format6(String6(14 - Len6(parCpfCnpj), "0") & parCpfCnpj, "00\.000\.000\/0000\-00", 0, 0)
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills glfMtzNFeItens from the items table linked by FK_NFE and sizes trgItens to match. This
    ''' is called only on the NF-e path, so an NFS-e load leaves the previous items in the array.
    ''' </summary>
    Private Sub subCarregaNFeItens(parPkidNFe As Integer, parNmTabelaNFeItens As String)

        Dim rstNFeItens As DAORecordset

        On Error GoTo TrataErro

        ' Uses the shared glbSQL variable instead of a local one, so the text stays there after
        ' the call.
        glbSQL = "SELECT * FROM " & parNmTabelaNFeItens & " WHERE FK_NFE = " & parPkidNFe

        If Not supCreateRecordset(glbSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstNFeItens) Then _
            Exit Sub

        ' The reset happens only after the recordset opens. If it fails to open, the previous
        ' items and the grid stay as they were.
        ReDim glfMtzNFeItens(0)

        Do Until rstNFeItens.EOF
            ReDim Preserve glfMtzNFeItens(0 To UBound6(glfMtzNFeItens, 1) + 1)
            glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).dsDescricao = CStr(rstNFeItens("DS_ITEM").Value)
            glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).sgUnidadeMedida = CStr(rstNFeItens("SG_UNIDADE_MEDIDA").Value)
            glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).qtItens = CDec(rstNFeItens("QT_ITEM").Value)
            glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).vlUnitario = CDec(rstNFeItens("VL_UNITARIO").Value)
            ' The total is recomputed from quantity times unit price. For example, 3 × 12.50 gives
            ' 37.50, whatever total the table may hold.
            glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).vlTotalItem = glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).qtItens * glfMtzNFeItens(UBound6(glfMtzNFeItens, 1)).vlUnitario
            rstNFeItens.MoveNext()
        Loop

        With trgItens

            ' Rows equals the item count because slot 0 is unused; the grid then calls
            ' trgItens_Fetch for each cell.
            .Rows = UBound6(glfMtzNFeItens, 1)
            .Refresh(0)

        End With

        rstNFeItens.Close()
        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Reads criticism descriptions through the link table given by name, joined to the fixed
    ''' description table. The document type chooses whether the link column is FK_NFE or FK_NFSE,
    ''' and the same trgCriticas grid serves both types.
    ''' </summary>
    Private Sub subCarregaNFeNFSeCriticas(parPkidNFe As Integer, parNmTabelaNFeNFSeCriticas As String, parTpDocumento As enumTipoDocumento)

        Dim strSQL As String
        Dim rstNFeNFSeCriticas As DAORecordset

        On Error GoTo TrataErro

        strSQL = "          SELECT CRIT_DESCRICAO.DS_CRITICA"
        strSQL = strSQL & " FROM " & parNmTabelaNFeNFSeCriticas & " AS NFE_NFSE_CRIT"
        strSQL = strSQL & " INNER JOIN NFE_NFSE_CRITICA_PROCESSAMENTO AS CRIT_DESCRICAO"
        strSQL = strSQL & "   ON CRIT_DESCRICAO.PKID = NFE_NFSE_CRIT.FK_NFE_NFSE_CRITICA_PROCESSAMENTO"

        ' Anything other than NFe is filtered by FK_NFSE.
        If parTpDocumento = enumTipoDocumento.NFe Then
            strSQL = strSQL & " WHERE FK_NFE = " & parPkidNFe
        Else
            strSQL = strSQL & " WHERE FK_NFSE = " & parPkidNFe
        End If

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstNFeNFSeCriticas) Then _
            Exit Sub

        ReDim glfMtzNFeCriticas(0)

        Do Until rstNFeNFSeCriticas.EOF
            ReDim Preserve glfMtzNFeCriticas(0 To UBound6(glfMtzNFeCriticas, 1) + 1)
            glfMtzNFeCriticas(UBound6(glfMtzNFeCriticas, 1)) = CStr(rstNFeNFSeCriticas("DS_CRITICA").Value)
            rstNFeNFSeCriticas.MoveNext()
        Loop

        With trgCriticas
            .Rows = UBound6(glfMtzNFeCriticas, 1)
            .Refresh(0)
        End With

        rstNFeNFSeCriticas.Close()
        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Loads an NFS-e from the standard tables; the Temp variant accepts other table names with the
    ''' same columns.
    ''' </summary>
    Public Sub subCarregaNFSe(parNrNFe As String, parNrCpfCnpjPrestador As String, parTpNFSe As enumTipoNFSe)

        subCarregaNFSeTemp(parNrNFe, parNrCpfCnpjPrestador, parTpNFSe, "NFSE", "NFSE_CRITICA")

    End Sub

    ''' <summary>
    ''' Mirrors subCarregaNFeTemp for service notes. The lookup matches number, type and provider
    ''' document together, and no items grid is loaded. The NF-e-named labels are reused with NFS-e
    ''' columns: NR_RPS goes to the note-number label and the verification code goes to the protocol
    ''' label.
    ''' </summary>
    Public Sub subCarregaNFSeTemp(parNrNFSe As String,
                                  parNrCpfCnpjPrestador As String,
                                  parTpNFSe As enumTipoNFSe,
                                  parNmTabelaNFSe As String,
                                  parNmTabelaNFSeCriticas As String)

        Dim strSQL As String
        Dim rstNFSe As DAORecordset
        Dim strDescricaoServicos As String

        On Error GoTo TrataErro

        strSQL = "          SELECT "

        strDescricaoServicos = ""

        ' Switches to the NFS-e layout before querying, so the captions change even when no row is
        ' found.
        subAjustaNomes(enumTipoDocumento.NFSe)

        strSQL = strSQL & "    NFSE.*, "
        strSQL = strSQL & "    TP.DS_TIPO, "
        strSQL = strSQL & "    SIT.DS_SITUACAO, "
        strSQL = strSQL & "    MOT.dsMotivo"
        strSQL = strSQL & " FROM " & parNmTabelaNFSe & " AS NFSE"
        strSQL = strSQL & " INNER JOIN NFSE_TIPO AS TP"
        strSQL = strSQL & "   ON TP.PKID = NFSE.FK_NFSE_TIPO"
        strSQL = strSQL & " INNER JOIN NFE_NFSE_SITUACAO AS SIT"
        strSQL = strSQL & "   ON SIT.PKID = NFSE.FK_NFE_NFSE_SITUACAO"
        strSQL = strSQL & " LEFT JOIN MOTIVO AS MOT"
        strSQL = strSQL & "   ON MOT.cdMotivo = NFSE.CD_MOTIVO_DESCARTE"

        strSQL = strSQL & " WHERE NR_NFSE = '" & Replace(parNrNFSe, "'", "''") & "'"
        strSQL = strSQL & "   AND FK_NFSE_TIPO = " & parTpNFSe
        ' The provider document is compared as stored text, so the caller must pass it in the same
        ' form as the column, quotes doubled as for the number.
        strSQL = strSQL & "   AND NR_CPF_CNPJ_PRESTADOR = '" & Replace(parNrCpfCnpjPrestador, "'", "''") & "'"

        If Not supCreateRecordset(strSQL,
                                  0,
                                  glbDatabase,
                                  glbDataBaseODBC,
                                  TipoRecordset.OpenSnapshot,
                                  glbPlataforma,
                                  rstNFSe) Then Exit Sub

        If rstNFSe.EOF Then
            rstNFSe.Close()
            Exit Sub
        End If

        lblNrNFe.Caption = funTrataNull(rstNFSe("NR_NFSE"))
        ' Unlike the NF-e path, the emission date here is combined with its hour column.
        lblDtEmissao.Caption = funRetornaDataHora(rstNFSe("DT_EMISSAO"), rstNFSe("HR_EMISSAO"))
        lblDestinatario.Caption = funTrataNull(rstNFSe("DS_RAZAO_SOCIAL_TOMADOR"))
        lblNrNotaFiscal.Caption = funTrataNull(rstNFSe("NR_RPS"))
        lblProtocoloAutorizacao.Caption = funTrataNull(rstNFSe("CD_NFSE_VERIFICACAO"))
        lblTpNFe.Caption = funTrataNull(rstNFSe("DS_TIPO"))
        lblNrDocumentoDestinatario.Caption = funFormataCpfCnpj(funTrataNull(rstNFSe("NR_CPF_CNPJ_TOMADOR")))
        ' The RPS series is shown as stored, without the three-digit mask the NF-e series gets.
        lblSerie.Caption = funTrataNull(rstNFSe("SERIE_RPS"))
        lblNomeArquivo.Caption = funTrataNull(rstNFSe("NM_ARQUIVO"))
        lblDtArquivo.Caption = funRetornaDataHora(rstNFSe("DT_RECEBIMENTO"), rstNFSe("HR_RECEBIMENTO"))
        lblSituacaoArquivo.Caption = funTrataNull(rstNFSe("DS_SITUACAO"))
        lblEmitente.Caption = funTrataNull(rstNFSe("DS_RAZAO_SOCIAL_PRESTADOR"))
        lblEmitentelInscricaoEstadual.Caption = funTrataNull(rstNFSe("NR_INSCRICAO_ESTADUAL_PRESTADOR"))
        lblEmitenteInscricaoMunicipal.Caption = funTrataNull(rstNFSe("NR_INSCRICAO_MUNICIPAL_PRESTADOR"))
        lblEmitenteNrDocumento.Caption = funFormataCpfCnpj(funTrataNull(rstNFSe("NR_CPF_CNPJ_PRESTADOR")))
        lblEmitenteEndereco.Caption = funTrataNull(rstNFSe("DS_ENDERECO_PRESTADOR"))
        lblEmitenteMunicipio.Caption = funTrataNull(rstNFSe("NM_MUNICIPIO_PRESTADOR"))
        lblEmitenteNumero.Caption = funTrataNull(rstNFSe("NR_ENDERECO_PRESTADOR"))
        lblEmitenteUF.Caption = funTrataNull(rstNFSe("SG_UF_PRESTADOR"))

        ' The service description goes to a text box, which can hold longer text than the labels.
        strDescricaoServicos = funTrataNull(rstNFSe("DS_SERVICOS"))
        txtDescricaoServicos.Text = strDescricaoServicos

        lblImpostoNFSeBaseCalc.Caption = Format6(funTrataNull(rstNFSe("VL_BASE_CALCULO")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorISS.Caption = Format6(funTrataNull(rstNFSe("VL_ISS")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeOutrasRetencoes.Caption = Format6(funTrataNull(rstNFSe("VL_OUTRAS_RETENCOES")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorCredito.Caption = Format6(funTrataNull(rstNFSe("VL_CREDITO")), MASCARA_REAL, 0, 0)

        ' Only -1, the value VB uses for True, shows "Sim"; every other non-null value, 0
        ' included, shows "Não". A null flag leaves the caption empty.
        If Not IsNull(rstNFSe("IN_ISSRETIDO")) Then
            If rstNFSe("IN_ISSRETIDO").Value = -1 Then
                lblImpostoNFSeISSRetido.Caption = "Sim"
            Else
                lblImpostoNFSeISSRetido.Caption = "Não"
            End If
        Else
            lblImpostoNFSeISSRetido.Caption = funTrataNull(rstNFSe("IN_ISSRETIDO"))
        End If
        lblImpostoNFSeValorISSRetido.Caption = Format6(funTrataNull(rstNFSe("VL_ISSRETIDO")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorDescontoIncondicionado.Caption = Format6(funTrataNull(rstNFSe("VL_DESCONTO_INCONDICIONADO")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorDescontoCondicionado.Caption = Format6(funTrataNull(rstNFSe("VL_DESCONTO_CONDICIONADO")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorDeducoes.Caption = Format6(funTrataNull(rstNFSe("VL_DEDUCOES")), MASCARA_REAL, 0, 0)
        lblImpostoNFSePIS.Caption = Format6(funTrataNull(rstNFSe("VL_PIS")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeCONFINS.Caption = Format6(funTrataNull(rstNFSe("VL_COFINS")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeINSS.Caption = Format6(funTrataNull(rstNFSe("VL_INSS")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorIR.Caption = Format6(funTrataNull(rstNFSe("VL_IR")), MASCARA_REAL, 0, 0)
        lblImpostoNFSeValorCSLL.Caption = Format6(funTrataNull(rstNFSe("VL_CSLL")), MASCARA_REAL, 0, 0)
        ' The rate is a plain two-decimal number with a percent sign appended, not a currency
        ' value.
        lblImpostoNFSeAliquotaServico.Caption = Format6(funTrataNull(rstNFSe("PC_ALIQUOTA_SERVICOS")), "0.00", 0, 0) & "%"
        lblImpostoNFSeValorLiquido.Caption = Format6(funTrataNull(rstNFSe("VL_LIQUIDO_NFSE")), MASCARA_REAL, 0, 0)
        lblNFSeValorTotalServicos.Caption = Format6(funTrataNull(rstNFSe("VL_SERVICOS")), MASCARA_REAL, 0, 0)

        ' Here a null user code clears the caption, as it does for the discard user below.
        If Not IsNull(rstNFSe("CD_USUARIO_IMPORTACAO")) Then
            lblUsuarioImportacao.Caption = CStr(funRetornoDescricao(CStr(rstNFSe("CD_USUARIO_IMPORTACAO").Value), "USUARIO", "cdUsuario", "nmUsuario"))
        Else
            lblUsuarioImportacao.Caption = funTrataNull(rstNFSe("CD_USUARIO_IMPORTACAO"))
        End If

        ' This date is shown as the raw column text plus TimeValue of the hour, not through
        ' DateValue as funRetornaDataHora does, so its text can differ from the other dates. The
        ' processing date below follows the same pattern.
        If Not IsNull(rstNFSe("DT_IMPORTACAO")) Then
            lblDtImportacao.Caption = CStr(rstNFSe("DT_IMPORTACAO").Value)
            If Not IsNull(rstNFSe("HR_IMPORTACAO")) Then _
                lblDtImportacao.Caption += " " & CStr(TimeValue(CStr(rstNFSe("HR_IMPORTACAO").Value)))
        Else
            lblDtImportacao.Caption = funTrataNull(rstNFSe("DT_IMPORTACAO"))
        End If

        If Not IsNull(rstNFSe("CD_USUARIO_PROCESSAMENTO")) Then
            lblUsuarioProcessamento.Caption = CStr(funRetornoDescricao(CStr(rstNFSe("CD_USUARIO_PROCESSAMENTO").Value), "USUARIO", "cdUsuario", "nmUsuario"))
        Else
            lblUsuarioProcessamento.Caption = funTrataNull(rstNFSe("CD_USUARIO_PROCESSAMENTO"))
        End If

        If Not IsNull(rstNFSe("DT_PROCESSAMENTO")) Then
            lblDtProcessamento.Caption = CStr(rstNFSe("DT_PROCESSAMENTO").Value)
            If Not IsNull(rstNFSe("HR_PROCESSAMENTO")) Then _
                lblDtProcessamento.Caption += " " & CStr(TimeValue(CStr(rstNFSe("HR_PROCESSAMENTO").Value)))
        Else
            lblDtProcessamento.Caption = funTrataNull(rstNFSe("DT_PROCESSAMENTO"))
        End If

        If Not IsNull(rstNFSe("CD_USUARIO_DESCARTE")) Then
            lblUsuarioDescarte.Caption = CStr(funRetornoDescricao(CStr(rstNFSe("CD_USUARIO_DESCARTE").Value), "USUARIO", "cdUsuario", "nmUsuario"))
        Else
            lblUsuarioDescarte.Caption = ""
        End If

        lblDtDescarte.Caption = funRetornaDataHora(rstNFSe("DT_DESCARTE"), rstNFSe("HR_DESCARTE"))
        lblMotivoDescarte.Caption = funTrataNull(rstNFSe("dsMotivo"))

        ' The critiques come before the occurrences. subCarregaNFSeOcorrencias has no handler, so
        ' its errors land in TrataErro below, which closes rstNFSe.
        subCarregaNFeNFSeCriticas(CInt(rstNFSe("PKID").Value), parNmTabelaNFSeCriticas, enumTipoDocumento.NFSe)

        subCarregaNFSeOcorrencias(CInt(rstNFSe("PKID").Value), parTpNFSe)
        rstNFSe.Close()

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Not rstNFSe Is Nothing Then rstNFSe.Close()
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Returns an empty string when the date is null. Otherwise it returns the date part of the
    ''' date column and, if the hour column is not null, a space and the time part of the hour
    ''' column. An hour without a date is ignored.
    ''' </summary>
    Private Function funRetornaDataHora(parData As DAOField, parHora As DAOField) As String

        funRetornaDataHora = ""

        If Not IsNull(parData) Then
            funRetornaDataHora = CStr(DateValue(CStr(parData.Value)))
            If Not IsNull(parHora) Then _
                funRetornaDataHora += " " & CStr(TimeValue(CStr(parHora.Value)))
        End If

    End Function

    ''' <summary>
    ''' Converts a field to caption text, with null becoming an empty string. Most labels in both
    ''' loaders go through this.
    ''' </summary>
    Private Function funTrataNull(parField As DAOField) As String

        If IsNull(parField) Then
            funTrataNull = ""
        Else
            funTrataNull = CStr(parField.Value)
        End If

    End Function

    ''' <summary>
    ''' Any button-bar event closes the form; the event name is not checked.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)
        supFechaForm(Form)
    End Sub

    ''' <summary>
    ''' Grid callback: it fills Value for the requested cell. Only column 1 is served, and Row
    ''' indexes glfMtzNFeCriticas directly, so the array must already be loaded with at least Row +
    ''' 1 slots; an out-of-range row is reported by the handler.
    ''' </summary>
    Public Sub trgCriticas_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCriticas.Fetch

        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = glfMtzNFeCriticas(Row)
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Supplies the full criticism text as the tooltip for column 1, reading the same array as the
    ''' Fetch handler.
    ''' </summary>
    Public Sub trgCriticas_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = glfMtzNFeCriticas(Row)
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Maps grid columns 1–5 to description, quantity, unit, unit price and computed total.
    ''' Quantity uses the global material-quantity display mask, and the prices use the currency
    ''' mask.
    ''' </summary>
    Public Sub trgItens_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItens.Fetch

        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = glfMtzNFeItens(Row).dsDescricao
            Case 2
                Value = Format6(glfMtzNFeItens(Row).qtItens, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            Case 3
                Value = glfMtzNFeItens(Row).sgUnidadeMedida
            Case 4
                Value = Format6(glfMtzNFeItens(Row).vlUnitario, MASCARA_REAL, 0, 0)
            Case 5
                Value = Format6(glfMtzNFeItens(Row).vlTotalItem, MASCARA_REAL, 0, 0)
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Tooltip for the description column only, taken from the same item array.
    ''' </summary>
    Public Sub trgItens_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = glfMtzNFeItens(Row).dsDescricao
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Switches the form between the NF-e and NFS-e layouts. It shows one tax frame and one items
    ''' frame and hides the other pair, then sets the title, tab captions and field captions. Any
    ''' value other than NFe gets the NFS-e layout.
    ''' </summary>
    Private Sub subAjustaNomes(parTpDocumento As enumTipoDocumento)

        If parTpDocumento = enumTipoDocumento.NFe Then
            frmCalculoImpostoNFSe.Visible = False
            frmCalculoImpostoNFe.Visible = True
            frmItensNFSe.Visible = False
            frmItensNFe.Visible = True
            Form.Text = "Visualizador NF-e"
            tabDadosNota.TabCaption(0) = "Dados da NF-e"
            tabDadosNota.TabCaption(1) = "Dados dos Produtos"
            fraDadosEmitentePrestador.Text = "Dados do Emitente"
            lblCaptionTpNFe.Caption = "Tipo de NF-e:"
            lblNumeroNFe.Caption = "Número da NF-e:"
            lblCaptionEmitentePrestador.Caption = "Emitente:"
            lblCaptionNrNotaFiscal.Caption = "Número da Nota Fiscal:"
            lblCaptionSerie.Caption = "Série:"
        Else
            frmCalculoImpostoNFSe.Visible = True
            frmCalculoImpostoNFe.Visible = False
            frmItensNFSe.Visible = True
            frmItensNFe.Visible = False
            Form.Text = "Visualizador NFS-e"
            tabDadosNota.TabCaption(0) = "Dados da NFS-e"
            tabDadosNota.TabCaption(1) = "Dados dos Serviços"
            fraDadosEmitentePrestador.Text = "Dados do Prestador"
            lblNumeroNFe.Caption = "Número da NFS-e:"
            lblCaptionTpNFe.Caption = "Tipo de NFS-e:"
            lblCaptionEmitentePrestador.Caption = "Prestador:"
            lblCaptionNrNotaFiscal.Caption = "Número RPS:"
            lblCaptionSerie.Caption = "Série RPS:"
        End If

    End Sub

    ''' <summary>
    ''' Closes the form, the same action the button bar takes.
    ''' </summary>
    Public Sub Fechar()
        supFechaForm(Form)
    End Sub

    ''' <summary>
    ''' Serves column 1 of the occurrences grid from the shared array filled by either occurrences
    ''' loader.
    ''' </summary>
    Public Sub trgOcorrencias_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgOcorrencias.Fetch

        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = glfMtzNFeOcorrencias(Row)
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

End Class
