' Drives a reprint form for stock documents. glbParametro picks one of eight report letters (R, E,
' D, N, T, P, A, O), and the user narrows the set by management unit, warehouse, document type,
' and either a number range with a year or a date period. Leave and click handlers validate the
' fields in turn, disable fields once they are accepted, and fill the document-type combo, whose
' index layout the print and SQL code both rely on. sbbButtonBar_Imprime checks the inputs and
' then either hands them to subImprimeVariavel or calls subLocImprimeDocumentos, which runs the
' query from funLocMontaSQLSelecao and prints one formatted document per row. ConsultaDocumento
' builds a matching lookup query in glbSQL for the number search buttons. Form_Load must run
' before Form_Paint, because it sets the report letter and the first-paint flag.
Imports CM.Comum
Imports [AS].Comum
Imports VB = Microsoft.VisualBasic
Imports VBRUN = VBLibrary.VBRUN
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support
Imports SULibrary
Imports SUControls

''' <summary>
''' None of the public control properties is assigned inside this class, so all of them must be set
''' before the first handler runs; every handler dereferences them without a Nothing check.
''' </summary>
Public Class clrRelatorioVariavel
        Inherits SUControlador

    ''' <summary>
    ''' Unit codes at or above this value switch requisitions and orders to the extended combo
    ''' layout, which has two leading items. An empty unit field gives Val = 0, which counts as
    ''' below the limit in the OrElse tests. InformouUnidadeGestora also requires non-empty text, so
    ''' the two kinds of test can disagree on an empty field.
    ''' </summary>
    Private Const UNIDADE_GESTORA_LIMITE As Integer = 9990

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Form_Load gives each report letter its own value here.
    ''' </summary>
    Public Property formHelpContextID As Integer
    ''' <summary>
    ''' Form_Load takes this from the report's global print setting. Formulario sends printing
    ''' through subImprimeVariavel and FormatadoCM through subLocImprimeDocumentos; any other value
    ''' only shows a message. sbbButtonBar_Limpa also reads it to decide whether the type combo is
    ''' enabled.
    ''' </summary>
    Public Property glfTipoImpressao As TipoImpressaoMovimento
    ''' <summary>
    ''' One-letter report code copied from glbParametro in Form_Load. Every Select Case in the class
    ''' branches on it, and a letter outside the handled set makes most of them do nothing.
    ''' </summary>
    Public Property glfTipoRelatorio As String = ""

    ''' <summary>
    ''' Accepted number range. Only txtnrDocumento_Leave writes it, and only when both number fields
    ''' are non-zero and the final is not below the initial. Otherwise it keeps its previous value,
    ''' which is empty at start, and that value reaches the SQL and subImprimeVariavel as is.
    ''' </summary>
    Private glfDocumentoFinal As String = ""
    Private glfDocumentoInicial As String = ""
    ''' <summary>
    ''' Set True in Form_Load and cleared on the first Form_Paint, so the help setup and form
    ''' clearing run once.
    ''' </summary>
    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' Records that optPeriodo_Click already ran the warehouse check with no unit typed.
    ''' optPeriodo_Enter reads it to avoid running that check again, and sbbButtonBar_Limpa resets
    ''' it.
    ''' </summary>
    Private glfValidouAlmoxarifado As Boolean


    ''' <summary>
    ''' Form controls reached through the SU interfaces. mskPeriodo0/1 and txtnrDocumento0/1 are the
    ''' start and end of the date period and of the number range.
    ''' </summary>
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskPeriodo1 As ISUMask
    Public Property mskPeriodo0 As ISUMask
    Public Property mskAno As ISUMask
    Public Property cboTipoDocumento As ISUComboBox
    Public Property mskUnidadeGestora As ISUMask
    Public Property lblTipoDocumento As ISULabel
    Public Property sbbButtonBar As ISUButtonBar
    Public Property optNumero As ISUOptionButton
    Public Property optPeriodo As ISUOptionButton
    Public Property picPeriodo As ISUPictureBox
    Public Property picNumero As ISUPictureBox
    Public Property txtnrDocumento0 As ISUMask
    Public Property txtnrDocumento1 As ISUMask

    ''' <summary>
    ''' Runs the selection query, maps the report letter and combo index to the number that opens
    ''' the formatted print, then prints each row with the matching funFD routine. The two Select
    ''' Case blocks below must stay in step with each other and with the item order that
    ''' mskcdAlmoxarifado_Leave put into the combo.
    ''' </summary>
    Private Sub subLocImprimeDocumentos()
    '
    ' Impressão dos documentos CM.
    '
    ' Obs.: Verifica se alternativa do formulário for maior que Geral 4
    '       chama diretamente as respectivas funções de impressão.

        Const dsProcedimento = "Torravo.CM.clrRelatorioVariavel.subLocImprimeDocumentos, do módulo de implementação clcONOMERELATVAR.vb)"

        Dim inCdDocumento As Short
        Dim rst As DAORecordset

        Try

            ' funLocMontaSQLSelecao chooses number or date mode by whether the formatted start
            ' date parses. An empty period therefore means number mode, using
            ' glfDocumentoInicial/Final and the year. Val on an empty warehouse field gives 0,
            ' which makes the query cover every warehouse the user may access.
            If Not supConsultaSQL(funLocMontaSQLSelecao(glfTipoRelatorio,
                                                         Val(mskcdAlmoxarifado.Text),
                                                         glfDocumentoInicial,
                                                         glfDocumentoFinal,
                                                         mskPeriodo0.FormattedText,
                                                         mskPeriodo1.FormattedText,
                                                         Val(mskAno.Text),
                                                         cboTipoDocumento.ListIndex),
                                  enumConsulta.tpExecuteSQL,
                                  glbDataBaseODBC,
                                  rst) Then
                Exit Sub
            End If

            ' An empty result closes the recordset and returns before any print setup, so there is
            ' nothing to finalize.
            If rst.EOF Then
                rst.Close()
                supSMsgBox("Não há dados a serem impressos com esta seleção.", vbExclamation)
                Exit Sub
            End If

            Select Case glfTipoRelatorio
                Case "R"
                    'Documento da Requisição sem Aplicação Imediata
                    If (Val(mskcdAlmoxarifado.Text) <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE) Then
                        Select Case cboTipoDocumento.ListIndex
                            Case 0
                                inCdDocumento = 23
                            Case 1
                                inCdDocumento = 22
                            Case 2
                                inCdDocumento = 24
                        End Select
                    Else
                        ' Extended layout: no warehouse and a unit at or above the limit.
                        ' mskcdAlmoxarifado_Leave put two extra items first, so the consumption
                        ' items move to indexes 2 to 4 and reuse the numbers that indexes 0 to 2
                        ' get above.
                        Select Case cboTipoDocumento.ListIndex
                            Case 0
                                inCdDocumento = 9
                            Case 1
                                inCdDocumento = 10
                            Case 2
                                inCdDocumento = 23
                            Case 3
                                inCdDocumento = 22
                            Case 4
                                inCdDocumento = 24
                        End Select
                    End If

                Case "E"
                    'Documento do Recibo de Entrada
                    Select Case cboTipoDocumento.ListIndex
                        Case 0
                            inCdDocumento = 12
                        Case 1
                            inCdDocumento = 11
                        Case 2
                            inCdDocumento = 25
                    End Select

                Case "D"
                    'Documento da Devolução de Entrada
                    inCdDocumento = 16

                Case "N"
                    'Documento da Devolução de Nota
                    inCdDocumento = 17

                Case "T"
                    'Documento da Transferência
                    inCdDocumento = 18

                Case "P"
                    'Documento do Pedido
                    If (Val(mskcdAlmoxarifado.Text) <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE) Then
                        ' In the standard layout the order combo holds a single item, so the index
                        ' is not read. In the extended layout index 2 is that same item and maps
                        ' to the same number.
                        inCdDocumento = 13
                    Else
                        Select Case cboTipoDocumento.ListIndex
                            Case 0
                                inCdDocumento = 14
                            Case 1
                                inCdDocumento = 15
                            Case 2
                                inCdDocumento = 13
                        End Select
                    End If

                Case "A"
                    'Documento do Acerto de Inventário
                    Select Case cboTipoDocumento.ListIndex
                        Case 0
                            inCdDocumento = 19
                        Case 1
                            inCdDocumento = 20
                    End Select

                Case "O"
                    'Documento da Nota de Recebimento
                    inCdDocumento = 27

            End Select

            ' inCdDocumento stays 0 when the combo index matches no case, for example -1 with
            ' nothing chosen, and 0 is then passed on unchanged. When setup fails the recordset is
            ' closed here, because the Catch block is not reached on this path.
            If Not supInicializaImpressaoFormatacao(inCdDocumento, 1, 0, "", 0, True) Then
                rst.Close()
                Exit Sub
            End If

            ' One repetition per returned row, since each row prints one document.
            glbFormataDocumento.nrRepeticoes = rst.RecordCount

            ' Reset before the loop so that a cancel flag left from an earlier run does not stop
            ' this run at once. The loop checks the flag again before every row.
            glbRelatorioCancelado = False

            ' Rows are printed in recordset order. The loop ends at EOF or as soon as
            ' glbRelatorioCancelado turns True.
            While Not rst.EOF AndAlso glbRelatorioCancelado = False

                Select Case glfTipoRelatorio

                    Case "R"
                        'Documento da Requisição
                        If (Val(mskcdAlmoxarifado.Text) <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE) Then
                            ' Same index layout test as the number selection above, so each index
                            ' prints with the routine that matches its number.
                            Select Case cboTipoDocumento.ListIndex
                                Case 0
                                    funFDImprimeRequisicaoMaterial(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                                Case 1
                                    funFDImprimeRequisicaoMaterialImediata(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                                Case 2
                                    funFDImprimeRequisicaoMaterialAF(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                            End Select
                        Else
                            Select Case cboTipoDocumento.ListIndex
                                ' Both non-consumption items print through one routine, which
                                ' needs only the requisition number and not the warehouse.
                                Case 0, 1 'Bens patrimoniais e Obras e Serviços
                                    funFDImprimeRequisicaoBensObras(rst("nrRequisicao").Value, True)
                                Case 2
                                    funFDImprimeRequisicaoMaterial(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                                Case 3
                                    funFDImprimeRequisicaoMaterialImediata(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                                Case 4
                                    funFDImprimeRequisicaoMaterialAF(rst("nrRequisicao").Value, rst("cdAlmoxarifado").Value, True)
                            End Select
                        End If

                    Case "E"
                        'Documento do Recibo de Entrada
                        Select Case cboTipoDocumento.ListIndex
                            Case 0
                                funFDImprimeRecibo(rst("nrRecibo").Value, rst("cdAlmoxarifado").Value, True)
                            Case 1
                                funFDImprimeReciboImediato(rst("nrRecibo").Value, rst("cdAlmoxarifado").Value, True)
                            Case 2
                                funFDImprimeReciboAF(rst("nrRecibo").Value, rst("cdAlmoxarifado").Value, True)
                        End Select

                    Case "D"
                        'Documento da Devolução da Requisição
                        funFDImprimeDevolucaoEntrega(rst("nrDocumento").Value, rst("cdAlmoxarifado").Value, True)

                    Case "N"
                        'Documento da Devolução de Nota
                        funFDImprimeDevolucaoNota(rst("nrDocumento").Value, rst("cdAlmoxarifado").Value, True)

                    Case "T"
                        'Documento da Transferência
                        funFDImprimeTransferencia(rst("nrDocumento").Value, rst("cdAlmoxarifado").Value, True)

                    Case "P"
                        'Documento do Pedido de Compra
                        funFDImprimePedidoCompra(rst("nrPedido").Value, rst("cdAlmoxarifado").Value, True)

                    Case "A"
                        'Documento do Acerto do Inventário
                        funFDImprimeAcertoInventario(rst("nrDocumento").Value, rst("cdAlmoxarifado").Value, rst("cdOperacao").Value = 8, True)

                    Case "O"
                        'Documento da Nota de Recebimento
                        funFDImprimeNotaRecebimento(rst("cdAlmoxarifado").Value, rst("nrOrdemNota").Value, Year(rst("dtMovimento").Value), True)

                End Select

                rst.MoveNext()

            End While

            ' rst is set to Nothing after closing. If supFinalizaImpressaoFormatacao then throws,
            ' the Catch block does not try to close the recordset a second time.
            rst.Close()
            rst = Nothing

            supFinalizaImpressaoFormatacao(True)

        Catch ex As Exception

            ' On any error the run is marked cancelled, the recordset is closed if it still
            ' exists, and print formatting is finalized, so the print setup is not left open.
            glbRelatorioCancelado = True

            If rst IsNot Nothing Then rst.Close()

            supFinalizaImpressaoFormatacao(True)

            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

        Finally
            ' The mouse pointer is reset on every exit path, including the early Exit Sub returns.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        End Try

    End Sub

    ''' <summary>
    ''' Builds one SELECT per report letter as text, following the same pattern each time: restrict
    ''' the warehouses, apply either a number range with a year or a date period, then add
    ''' report-specific filters. Values are pasted straight into the text; document numbers go
    ''' through funLocTextoSQL so that quotes inside them are doubled. It also reads
    ''' mskUnidadeGestora directly. An unknown letter returns an empty string, and an exception
    ''' shows a message and returns String.Empty.
    ''' </summary>
    Private Function funLocMontaSQLSelecao(ptpRelatorio As String, pcdAlmoxarifado As Integer, pnrDocumentoInicio As String, pnrDocumentoFim As String, pdtPeriodoInicio As String, pdtPeriodoFim As String, pAno As Short, parTipoDocumento As Short) As String
        '
        ' Monta o SQL, conforme a seleção do usuário.
        '
        Const dsProcedimento As String = "Torravo.CM.clrRelatorioVariavel.funLocMontaSQLSelecao, do módulo de negócio clcOPERACOESCM.vb)"
        '
        Try
            Dim dsSQL As String = ""

            If ptpRelatorio = "R" Then

                'Documento da Requisição
                dsSQL = "SELECT cdAlmoxarifado, nrRequisicao FROM Requisicao "
                ' With a unit code below the limit, the allowed set is the user's permitted
                ' warehouses joined to that unit; otherwise it is all permitted warehouses. When
                ' no warehouse is typed, rows with cdAlmoxarifado = 0 also pass, and that OR group
                ' is why the clause ends with two closing parentheses.
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & "))"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & "))"
                    End If
                End If

                ' IsDate6 on the formatted start date picks the mode: a parseable date gives a
                ' period filter, and anything else uses the number range.
                If Not IsDate6(pdtPeriodoInicio) Then

                    ' Numbers without a slash, and a single slashed number (start equal to end),
                    ' compare as text, and no year filter is added. For example, the range '100'
                    ' to '200' selects '150' but also '1000', because text order applies.
                    If InStr(1, pnrDocumentoInicio, "/") = 0 Then
                        dsSQL = dsSQL & " AND nrRequisicao >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                        dsSQL = dsSQL & " AND nrRequisicao <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    ElseIf pnrDocumentoInicio = pnrDocumentoFim Then
                        dsSQL = dsSQL & " AND nrRequisicao >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                        dsSQL = dsSQL & " AND nrRequisicao <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"

                    Else
                        ' For a slashed range, numbers containing other separators, a second slash
                        ' or '/0' are dropped, and the part before the slash is compared as a
                        ' number within the year pAno. For example, '15/3' to '120/3' gives bounds
                        ' 15 and 120, so '40/3' is kept even though as text it sorts after
                        ' '120/3'.
                        dsSQL = dsSQL & " AND (NOT ((nrRequisicao LIKE '*.*') OR (nrRequisicao LIKE '*,*')"
                        dsSQL = dsSQL & " OR (nrRequisicao LIKE '*-*') OR (nrRequisicao LIKE '*/*/*')OR (nrRequisicao LIKE '*\*')"
                        '------------------------------------------------
                        If glbPlataforma = enumPlataforma.tpSQLServer2000 Then
                            ' SQL Server 2000 gets one extra LIKE term, written with % wildcards,
                            ' inside the exclusion group.
                            dsSQL = dsSQL & " OR (NRREQUISICAO LIKE '%'+CHAR(42)+'%') "
                        End If
                        '------------------------------------------------
                        dsSQL = dsSQL & " OR (nrRequisicao LIKE '*/0*')))"
                        dsSQL = dsSQL & " AND NRREQUISICAO LIKE '*/*'"
                        ' Access and VistaDBF extract the prefix with VAL/LEFT/INSTR; every other
                        ' platform uses CONVERT/CHARINDEX for the same extraction.
                        If glbPlataforma = enumPlataforma.tpAccess OrElse glbPlataforma = enumPlataforma.tpVistaDBF Then
                            ' On the client side, Left with InStr - 1 keeps the text before the
                            ' slash, and Val turns it into a number. For example, '15/3' yields
                            ' 15.
                            dsSQL = dsSQL & " AND VAL(LEFT(nrRequisicao, INSTR(1, NRREQUISICAO, '/')-1)) >= " & Val(Left(pnrDocumentoInicio, InStr(1, pnrDocumentoInicio, "/") - 1))
                            dsSQL = dsSQL & " AND VAL(LEFT(nrRequisicao, INSTR(1, NRREQUISICAO, '/')-1)) <= " & Val(Left(pnrDocumentoFim, InStr(1, pnrDocumentoFim, "/") - 1))
                        Else
                            dsSQL = dsSQL & " AND CONVERT(NUMERIC,LEFT(nrRequisicao, CHARINDEX('/', NRREQUISICAO)-1)) >= " & Val(Left(pnrDocumentoInicio, InStr(1, pnrDocumentoInicio, "/") - 1))
                            dsSQL = dsSQL & " AND CONVERT(NUMERIC,LEFT(nrRequisicao, CHARINDEX('/', NRREQUISICAO)-1)) <= " & Val(Left(pnrDocumentoFim, InStr(1, pnrDocumentoFim, "/") - 1))
                        End If
                        dsSQL = dsSQL & " AND year(dtMovimento) = " & pAno
                    End If
                Else
                    ' Dates are sent as mm/dd/yyyy between # signs, the Access date-literal form,
                    ' and the period includes both ends.
                    dsSQL = dsSQL & " AND dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                ' The inAplicacao filter follows the combo layout. In the standard layout, index 1
                ' keeps only 'I' and the other items drop 'I', 'B' and 'O'. In the extended
                ' layout, 0 keeps 'B', 1 keeps 'O', 3 keeps 'I', and 2 or 4 drop all three. With
                ' no selection (-1), the standard layout drops only 'B' and 'O' and the extended
                ' layout adds nothing.
                If parTipoDocumento <> -1 Then
                    If pcdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                        If parTipoDocumento <> 1 Then
                            dsSQL = dsSQL & " AND inAplicacao <> 'I'"
                            dsSQL = dsSQL & " AND inAplicacao <> 'B'"
                            dsSQL = dsSQL & " AND inAplicacao <> 'O'"
                        Else
                            dsSQL = dsSQL & " AND inAplicacao = 'I'"
                        End If
                    Else
                        If parTipoDocumento = 0 Then
                            dsSQL = dsSQL & " AND inAplicacao = 'B'"
                        ElseIf parTipoDocumento = 1 Then
                            dsSQL = dsSQL & " AND inAplicacao = 'O'"
                        ElseIf parTipoDocumento = 3 Then
                            dsSQL = dsSQL & " AND inAplicacao = 'I'"
                        Else
                            dsSQL = dsSQL & " AND inAplicacao <> 'I'"
                            dsSQL = dsSQL & " AND inAplicacao <> 'B'"
                            dsSQL = dsSQL & " AND inAplicacao <> 'O'"
                        End If
                    End If
                Else
                    If pcdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                        dsSQL = dsSQL & " AND inAplicacao <> 'B'"
                        dsSQL = dsSQL & " AND inAplicacao <> 'O'"
                    End If
                End If

                ' When glbParInIntegradoAF is non-zero, the third consumption item (index 2 in the
                ' standard layout, 4 in the extended one) keeps only requisitions with a linked
                ' MovtoMaterial row for operation 1 or 2. Every other choice, -1 included, keeps
                ' only requisitions without such a row.
                If glbParInIntegradoAF <> 0 Then

                    'Se estiver integrado despreza as Req que já virarem Recibos pois
                    'Os mesmos serão listados no relatório de Recibos.

                    If pcdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                        If parTipoDocumento <> 2 Then
                            dsSQL = dsSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        Else
                            dsSQL = dsSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        End If
                    Else
                        If parTipoDocumento <> 4 Then
                            dsSQL = dsSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        Else
                            dsSQL = dsSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        End If
                    End If

                    dsSQL = dsSQL & " Movimento.NrRequisicao, MovtoMaterial.nrRequisicaoCM,"
                    dsSQL = dsSQL & " MovtoMaterial.nrReciboCM"
                    dsSQL = dsSQL & " FROM Movimento, MovtoMaterial"
                    dsSQL = dsSQL & " WHERE MovtoMaterial.nrRequisicaoCM = Movimento.nrDocumento"
                    dsSQL = dsSQL & " AND MovtoMaterial.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                    dsSQL = dsSQL & " AND Movimento.nrDocumento= Requisicao.nrRequisicao"
                    dsSQL = dsSQL & " AND Movimento.cdAlmoxarifado= Requisicao.cdALmoxarifado"
                    dsSQL = dsSQL & " AND (Movimento.cdOperacao=1 OR Movimento.cdOperacao=2))"
                End If

                ' The extra restriction is added only when glbInControlaUsuarioOrgao is non-zero
                ' and funUsuarioXOrgaoInRelatorioTotal is False; funUsuarioXOrgaoSQLF2 supplies
                ' the IN list.
                If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                    dsSQL = dsSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2
                End If

            ElseIf ptpRelatorio = "E" Then

                'Documento da Entrada
                dsSQL = "SELECT Recibo.cdAlmoxarifado, Recibo.nrRecibo FROM Recibo, Movimento "
                ' The receipt branch never admits warehouse code 0, so the IN subquery closes with
                ' a single parenthesis, without the OR group used for requisitions.
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE Recibo.cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE Recibo.cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE Recibo.cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE Recibo.cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                    End If
                End If

                'Funciona melhor sem o Join, pois pode existir recibo sem movimento. 
                dsSQL = dsSQL & " AND Movimento.cdAlmoxarifado = Recibo.cdAlmoxarifado"
                ' Receipts are joined to Movimento in the WHERE clause. The GROUP BY at the end
                ' folds the many Movimento rows of one receipt into as few rows as its grouped
                ' columns allow.
                dsSQL = dsSQL & " AND Movimento.nrRecibo = Recibo.nrRecibo"

                ' In number mode, receipts compare nrRecibo as text and always add the year
                ' filter, whether or not the number holds a slash.
                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND Recibo.nrRecibo >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND Recibo.nrRecibo <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(Recibo.dtMovimento) = " & pAno
                Else
                    dsSQL = dsSQL & " AND Recibo.dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND Recibo.dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If


                ' Combo index 1 selects Movimento operation 2; every other index, -1 included,
                ' selects operation 1.
                If parTipoDocumento <> 1 Then
                    dsSQL = dsSQL & " AND Movimento.cdOperacao = 1"
                Else
                    dsSQL = dsSQL & " AND Movimento.cdOperacao = 2"
                End If

                ' With integration on, index 2 keeps receipts that have a MovtoMaterial link, and
                ' every other index keeps those without one.
                If glbParInIntegradoAF <> 0 Then
                    If parTipoDocumento <> 2 Then
                        dsSQL = dsSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                    Else
                        dsSQL = dsSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                    End If

                    dsSQL = dsSQL & " Movimento.NrRequisicao, MovtoMaterial.nrRequisicaoCM,"
                    dsSQL = dsSQL & " MovtoMaterial.nrReciboCM"
                    dsSQL = dsSQL & " FROM Movimento, MovtoMaterial"
                    dsSQL = dsSQL & " WHERE MovtoMaterial.nrRequisicaoCM = Movimento.nrDocumento"
                    dsSQL = dsSQL & " AND MovtoMaterial.nrReciboCM = Movimento.nrRecibo"
                    dsSQL = dsSQL & " AND MovtoMaterial.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                    dsSQL = dsSQL & " AND Movimento.nrRecibo = Recibo.nrRecibo"
                    dsSQL = dsSQL & " AND Movimento.cdAlmoxarifado= Recibo.cdALmoxarifado"
                    dsSQL = dsSQL & " AND (Movimento.cdOperacao=1 OR Movimento.cdOperacao=2))"
                End If

                If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                    dsSQL = dsSQL & " AND Recibo.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2
                End If

                ' Movimento.inAplicacaoImediata is part of the grouping, so one receipt whose
                ' movements differ in that column comes back as more than one row and prints more
                ' than once.
                dsSQL = dsSQL & " GROUP BY Recibo.cdAlmoxarifado, Recibo.dtMovimento, Recibo.nrRecibo, Recibo.dtRecibo, Recibo.nrRequisicao, Movimento.inAplicacaoImediata"

            ElseIf ptpRelatorio = "D" Then

                'Documento da Devolução
                dsSQL = "SELECT cdAlmoxarifado, nrDocumento FROM Movimento "
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                    End If
                End If
                ' Devolução de entrega documents are Movimento rows with operation 3; grouping by
                ' warehouse, date and number gives one row per document.
                dsSQL = dsSQL & " AND cdOperacao = 3 "

                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND nrDocumento >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND nrDocumento <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(dtMovimento) = " & pAno
                Else
                    dsSQL = dsSQL & " AND dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                    dsSQL = dsSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2
                End If

                dsSQL = dsSQL & " GROUP BY cdAlmoxarifado, dtMovimento, nrDocumento "

            ElseIf ptpRelatorio = "N" Then
                ' Same warehouse and range filters as the D branch, but with operation 4. The
                ' grouping also splits by cdFornecedor, so one document number with two suppliers
                ' yields two rows.
                dsSQL = "SELECT cdAlmoxarifado, nrDocumento FROM Movimento "
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                    End If
                End If

                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND nrDocumento >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND nrDocumento <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(dtMovimento) = " & pAno
                Else
                    dsSQL = dsSQL & " AND dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                'nrDocumento será nrNota
                'nrSerie
                'nrOrdemNota
                dsSQL = dsSQL & " AND cdOperacao = 4 "
                dsSQL = dsSQL & " GROUP BY cdAlmoxarifado, nrDocumento, cdFornecedor "

            ElseIf ptpRelatorio = "T" Then

                'Documento da TRansferência
                dsSQL = "SELECT cdAlmoxarifado, nrDocumento FROM Movimento"
                ' Transfers start from every permitted warehouse and are then narrowed by unit and
                ' warehouse with AND. A typed warehouse outside the user's permissions therefore
                ' returns nothing.
                dsSQL = dsSQL & " WHERE Movimento.cdAlmoxarifado IN"
                dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                If InformouUnidadeGestora() Then
                    dsSQL = dsSQL & " AND Movimento.cdAlmoxarifado IN"
                    dsSQL = dsSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                    dsSQL = dsSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"

                End If

                If pcdAlmoxarifado > 0 Then
                    dsSQL = dsSQL & " AND cdAlmoxarifado = " & pcdAlmoxarifado
                End If

                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND nrDocumento >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND nrDocumento <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(dtMovimento) = " & pAno
                Else
                    dsSQL = dsSQL & " AND dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                'nrDocumento será nrTransferencia
                dsSQL = dsSQL & " AND cdOperacao = 5 "
                dsSQL = dsSQL & " GROUP BY cdAlmoxarifado, nrDocumento"

            ElseIf ptpRelatorio = "P" Then

                'Documento do Pedido de Compra
                dsSQL = " SELECT DISTINCT PEDIDO.nrPedido, PEDIDO.cdAlmoxarifado FROM PEDIDO inner join ITEMPEDIDO on pedido.cdAlmoxarifado = ITEMPEDIDO.cdAlmoxarifado and pedido.nrPedido = ITEMPEDIDO.nrPedido "
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE pedido.cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE (pedido.cdAlmoxarifado = 0 or pedido.cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & "))"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE pedido.cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE (pedido.cdAlmoxarifado = 0 or pedido.cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & "))"
                    End If
                End If


                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND pedido.nrPedido >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND pedido.nrPedido <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(dtpedido) = " & pAno
                Else
                    dsSQL = dsSQL & " AND dtPedido >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtPedido <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                ' The standard layout always keeps 'C', since its combo has only the consumption
                ' item. The extended layout maps 0 to 'B', 1 to 'O' and index 2 to 'C'. With no
                ' selection, only the standard layout adds the 'C' filter.
                If parTipoDocumento <> -1 Then

                    If pcdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                        dsSQL = dsSQL & " AND inAplicacao = 'C'"
                    Else
                        If parTipoDocumento = 0 Then
                            dsSQL = dsSQL & " AND inAplicacao = 'B'"
                        ElseIf parTipoDocumento = 1 Then
                            dsSQL = dsSQL & " AND inAplicacao = 'O'"
                        Else
                            dsSQL = dsSQL & " AND inAplicacao = 'C'"
                        End If
                    End If
                Else
                    If pcdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                        dsSQL = dsSQL & " AND inAplicacao = 'C'"
                    End If
                End If

                If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                    ' The order-specific restriction text from funUsuarioXOrgaoSQLPedidoCompra is
                    ' appended as returned, with no connector added here.
                    dsSQL = dsSQL & funUsuarioXOrgaoSQLPedidoCompra()
                End If

            ElseIf ptpRelatorio = "A" Then

                'Documento do Acerto de Inventário
                dsSQL = "SELECT cdAlmoxarifado, nrDocumento, cdOperacao FROM Movimento "
                If InformouUnidadeGestora() Then
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  FROM PermissaoAlmoxarifado "
                        dsSQL = dsSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                        dsSQL = dsSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                        dsSQL = dsSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                        dsSQL = dsSQL & " "
                    End If
                Else
                    If pcdAlmoxarifado > 0 Then
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado = " & pcdAlmoxarifado
                    Else
                        dsSQL = dsSQL & " WHERE cdAlmoxarifado IN"
                        dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                    End If
                End If

                If Not IsDate6(pdtPeriodoInicio) Then
                    dsSQL = dsSQL & " AND nrDocumento >= '" & funLocTextoSQL(pnrDocumentoInicio) & "'"
                    dsSQL = dsSQL & " AND nrDocumento <= '" & funLocTextoSQL(pnrDocumentoFim) & "'"
                    dsSQL = dsSQL & " AND year(dtMovimento) = " & pAno
                Else
                    dsSQL = dsSQL & " AND dtMovimento >= #" & Format6(pdtPeriodoInicio, "mm/dd/yyyy") & "#"
                    dsSQL = dsSQL & " AND dtMovimento <= #" & Format6(pdtPeriodoFim, "mm/dd/yyyy") & "#"
                End If

                ' Index 0 filters cdOperacao 8, and anything else, -1 included, filters 9.
                ' cdOperacao is selected and grouped on so the print loop can tell the two apart.
                If parTipoDocumento = 0 Then
                    dsSQL = dsSQL & " AND cdOperacao = 8 "
                Else
                    dsSQL = dsSQL & " AND cdOperacao = 9 "
                End If

                dsSQL = dsSQL & " GROUP BY cdAlmoxarifado, nrDocumento, cdOperacao "

            ElseIf ptpRelatorio = "O" Then

                'Documento da Nota de Recebimento
                dsSQL = "SELECT * FROM NOTAFISCAL"
                dsSQL = dsSQL & " WHERE NOTAFISCAL.cdAlmoxarifado IN"
                dsSQL = dsSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                dsSQL = dsSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"

                If InformouUnidadeGestora() Then
                    dsSQL = dsSQL & " AND NOTAFISCAL.cdAlmoxarifado IN"
                    dsSQL = dsSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                    dsSQL = dsSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                End If

                If pcdAlmoxarifado > 0 Then
                    dsSQL = dsSQL & " AND cdAlmoxarifado = " & pcdAlmoxarifado
                End If

                ' A year of 0, which optPeriodo_Click writes into mskAno, leaves out the year
                ' filter.
                If VB.Val(pAno) > 0 Then
                    dsSQL = dsSQL & " AND YEAR(dtMovimento) = " & pAno
                End If

                ' Examples: start '5' with end '' gives NRORDEMNOTA = 5; start '5' with end '9'
                ' gives 5 to 9; both empty give every note whose order number is above 0.
                If Val(pnrDocumentoFim) > 0 Then
                    dsSQL = dsSQL & " AND NRORDEMNOTA >= " & Val(pnrDocumentoInicio)
                    dsSQL = dsSQL & " AND NRORDEMNOTA <= " & Val(pnrDocumentoFim)
                ElseIf Val(pnrDocumentoInicio) > 0 Then
                    dsSQL = dsSQL & " AND NRORDEMNOTA = " & Val(pnrDocumentoInicio)
                Else
                    dsSQL = dsSQL & " AND NRORDEMNOTA > 0"
                End If

                ' Here dates are quoted as yyyy-mm-dd text instead of # literals. The filter is
                ' added whenever the start text is non-empty, on top of the number filter above.
                If pdtPeriodoInicio <> "" Then
                    dsSQL = dsSQL & " AND DTMOVIMENTO > = '" & Format6(pdtPeriodoInicio, "yyyy-mm-dd") & "'"
                    dsSQL = dsSQL & " AND DTMOVIMENTO < = '" & Format6(pdtPeriodoFim, "yyyy-mm-dd") & "'"
                End If

            End If

            funLocMontaSQLSelecao = dsSQL

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
            funLocMontaSQLSelecao = String.Empty

        Finally
        End Try
    End Function


    ''' <summary>
    ''' True only for a non-empty unit code below the limit. An empty field or a code such as 9995
    ''' returns False, and the queries then fall back to the user's warehouse permissions alone.
    ''' </summary>
    Private Function InformouUnidadeGestora() As Boolean
        Return (mskUnidadeGestora.Text <> "" AndAlso Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE)
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value placed between quotes in the SQL text stays one literal;
    ''' for example, O'B becomes O''B.
    ''' </summary>
    Private Function funLocTextoSQL(parTexto As String) As String
        Return Replace(parTexto, "'", "''")
    End Function

    ''' <summary>
    ''' Once a valid item is chosen, the combo and its label are disabled, which fixes the index
    ''' layout until sbbButtonBar_Limpa enables them again.
    ''' </summary>
    Public Sub cboTipoDocumento_Leave()
        If supValidaCampo(cboTipoDocumento) Then
            If supCampoPreenchido(cboTipoDocumento) Then
                cboTipoDocumento.Enabled = False
                lblTipoDocumento.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The unit text goes into glbCondicaoSQL to narrow the warehouse lookup. A chosen code is
    ''' written back, and TAB moves focus on so that mskcdAlmoxarifado_Leave validates it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(enumTabela.tpAlmoxarifadoXUnidadeGestora,, False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' With no unit typed, entering a period field runs the warehouse checks again. The inner If
    ''' has an empty body, so only the two calls themselves take effect.
    ''' </summary>
    Public Sub mskPeriodo_Enter(sender As Object, e As EventArgs)

        Const dsProcedimento = "Torravo.CM.clrRelatorioVariavel.mskPeriodo_Enter, do módulo de implementação clcONOMERELATVAR.vb"

        Try
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                If supValidaCampo(mskcdAlmoxarifado) = True Then
                    If supCampoPreenchido(mskcdAlmoxarifado) = True Then
                    End If
                End If
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' glbCondicaoSQL carries an extra OR clause so the unit lookup also lists codes above 9990.
    ''' glbItemSelect is reset to Null after use, so a later IsNull test does not see an old pick.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            Call funConsultaTabela(enumTabela.tpUnidadeGestora,, False)

            If IsNull(glbItemSelect) = False Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the user may use the typed unit, shows the unit's description and sends focus to
    ''' the warehouse field. The unit field is then disabled, even when left empty, until
    ''' sbbButtonBar_Limpa runs.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        '
        ' Leave do campo Unidade Gestora
        '

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            If mskUnidadeGestora.Text <> "" Then

                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text)) Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                supVoltaCampo(mskcdAlmoxarifado)

            End If

            mskUnidadeGestora.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the selection, maps the report letter to its global document code and dispatches
    ''' by glfTipoImpressao. Only Formulario and FormatadoCM lead to printing.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Const dsProcedimento As String = "Torravo.CM.clrRelatorioVariavel.sbbButtonBar_Imprime, do módulo de implementação clcONOMERELATVAR.vb"

        Dim dsMensagem As String = ""
        Dim auxTipoDocumento As Short

        Try
            '
            ' Validações dos campos informados
            '

            If Val(mskcdAlmoxarifado.Text) = 0 AndAlso mskUnidadeGestora.Text = "" Then
                If mskcdAlmoxarifado.Enabled Then
                    If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
                End If
            End If
            If cboTipoDocumento.Enabled Then
                If Not supCampoPreenchido(cboTipoDocumento) Then Exit Sub
            End If

            If optNumero.Value = True Then

                If Not supCampoPreenchido(mskAno) Then Exit Sub
                If Not supCampoPreenchido(txtnrDocumento0) Then Exit Sub
                If Not supCampoPreenchido(txtnrDocumento1) Then Exit Sub

                ' Val reads only the leading digits, so '15/3' against '120/3' compares 15 with
                ' 120 and passes.
                If Val(txtnrDocumento0.Text) > Val(txtnrDocumento1.Text) Then
                    Call supSMsgBox("O número final não pode ser menor que o inicial.", vbExclamation)
                    Call supVoltaCampo(txtnrDocumento0)
                    Exit Sub
                End If
            Else
                If Not supCampoPreenchido(mskPeriodo0) Then Exit Sub
                If Not supCampoPreenchido(mskPeriodo1) Then Exit Sub

                If Not supValidaData(mskPeriodo0, dsMensagem) Then Exit Sub
                If Not supValidaData(mskPeriodo1, dsMensagem) Then Exit Sub

                ' Both dates were already validated above, so CDate6 can parse them for the order
                ' check.
                If CDate6(mskPeriodo0.FormattedText) > CDate6(mskPeriodo1.FormattedText) Then
                    Call supSMsgBox("A data final não pode ser menor que a inicial.", vbExclamation)
                    Call supVoltaCampo(mskPeriodo0)
                    Exit Sub
                End If
            End If

            Select Case glfTipoRelatorio
                Case "R"
                    auxTipoDocumento = glbcdRequisicao
                Case "E"
                    auxTipoDocumento = glbcdRecibo
                Case "D"
                    auxTipoDocumento = glbcdDevRequisicao
                Case "N"
                    auxTipoDocumento = glbcdDevNota
                Case "T"
                    auxTipoDocumento = glbcdTransferencia
                Case "P"
                    auxTipoDocumento = glbcdPedido
                Case "A"
                    auxTipoDocumento = glbcdAcerto
                Case "O"
                    auxTipoDocumento = glbcdNotaRecebimento
            End Select

            ' In number mode, subImprimeVariavel receives the range accepted by
            ' txtnrDocumento_Leave and no dates. In period mode it receives the raw number field
            ' texts plus the two parsed dates.
            If glfTipoImpressao = TipoImpressaoMovimento.Formulario Then

                If optNumero.Value Then
                    subImprimeVariavel(glfTipoRelatorio, _
                                       auxTipoDocumento, _
                                       mskcdAlmoxarifado.Text, _
                                       glfDocumentoInicial, _
                                       glfDocumentoFinal, _
                                       " ", , , _
                                       Val(mskAno.Text), _
                                       True,
                                       mskUnidadeGestora.Text)

                Else
                    subImprimeVariavel(glfTipoRelatorio, _
                                      auxTipoDocumento, _
                                      mskcdAlmoxarifado.Text, _
                                      txtnrDocumento0.Text, _
                                      txtnrDocumento1.Text, _
                                      " ", _
                                      CDate6(mskPeriodo0.FormattedText), _
                                      CDate6(mskPeriodo1.FormattedText), _
                                      Val(mskAno.Text), _
                                      True,
                                      mskUnidadeGestora.Text)
                End If

            Else

                If glfTipoImpressao = TipoImpressaoMovimento.FormatadoCM Then

                    subLocImprimeDocumentos()

                Else

                    ' glbSQL is reused here only to hold the phrase inserted into the message.
                    Select Case glfTipoRelatorio
                        Case "R"
                            glbSQL = "da Requisição"
                        Case "E"
                            glbSQL = "do Recibo de Entrega"
                        Case "D"
                            glbSQL = "da Devolução de Entrega"
                        Case "N"
                            glbSQL = "da Devolução de Nota"
                        Case "T"
                            glbSQL = "da Transferência de Almoxariado"
                        Case "P"
                            glbSQL = "do Pedido de Compra"
                        Case "A"
                            glbSQL = "do Acerto do Inventário"
                        Case "O"
                            glbSQL = "da Nota de Recebimento"
                    End Select

                    supSMsgBox("Para a reimpressão " & glbSQL & " é necessário que um tipo de impressão (Formulário ou Documento Formatado) seja definido nos Parâmetros Gerais do sistema.", vbExclamation)

                End If

            End If
        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Resets every field and returns to period mode with the year hidden, re-enables the unit and
    ''' warehouse fields, and clears glfValidouAlmoxarifado so validation starts over. The combo
    ''' must be cleared because mskcdAlmoxarifado_Leave appends items to it and the queries rely on
    ''' the resulting indexes.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Const dsProcedimento As String = "Torravo.CM.clrRelatorioVariavel.sbbButtonBar_Limpa, do módulo de implementação clcONOMERELATVAR.vb"

        Try

            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Clear()
            cboTipoDocumento.Clear()
            txtnrDocumento0.Clear()
            txtnrDocumento1.Clear()
            mskPeriodo0.Clear()
            mskPeriodo1.Clear()

            optPeriodo.Value = True
            optNumero.Value = False
            picPeriodo.Visible = True
            picNumero.Visible = False
            mskAno.Clear()
            glfValidouAlmoxarifado = False

            Me.mskUnidadeGestora.Enabled = True
            Me.mskcdAlmoxarifado.Enabled = True

            mskAno.Visible = False


            ' Only the FormatadoCM path reads the combo index, so the combo is enabled only for
            ' that print type.
            If glfTipoImpressao = TipoImpressaoMovimento.FormatadoCM Then
                cboTipoDocumento.Enabled = True
                lblTipoDocumento.Enabled = True
            Else
                cboTipoDocumento.Enabled = False
                lblTipoDocumento.Enabled = False
            End If

            ' Focus returns to the unit field, the first in the validation chain.
            Call supVoltaCampo(mskUnidadeGestora)

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the report letter from glbParametro and sets the title, help id and print type for
    ''' that letter, then applies label transparency, centring and button permissions.
    ''' </summary>
    Public Sub Form_Load()

        Const dsProcedimento As String = "Torravo.CM.clrRelatorioVariavel.Form_Load, do módulo de implementação clcONOMERELATVAR.vb"

        Try

            glfPrimeiraVez = True

            glfTipoRelatorio = glbParametro

            Select Case glfTipoRelatorio
                Case "R"
                    Form.Text = "Requisição"
                    formHelpContextID = 409010000

                    glfTipoImpressao = glbinImprimeRequisicao


                Case "E"
                    Form.Text = "Recibo de Entrega"
                    formHelpContextID = 409020000
                    glfTipoImpressao = glbinImprimeRecibo


                Case "D"
                    Form.Text = "Devolução de Entrega"
                    formHelpContextID = 409030000
                    glfTipoImpressao = glbinImprimeDevRequisicao

                Case "N"
                    Form.Text = "Devolução da Nota"
                    formHelpContextID = 409040000
                    glfTipoImpressao = glbinImprimeDevNota

                Case "T"
                    Form.Text = "Transferência de Almoxarifado"
                    formHelpContextID = 409050000
                    glfTipoImpressao = glbinImprimeTransferencia

                Case "P"
                    Form.Text = "Pedido de Compra"
                    formHelpContextID = 409070000
                    glfTipoImpressao = glbinImprimePedido

                Case "A"
                    Form.Text = "Acerto do Inventário"
                    formHelpContextID = 409060000
                    glfTipoImpressao = glbinImprimeAcerto
                    ' Acerto document numbers are limited to 10 characters.
                    txtnrDocumento0.MaxLength = 10
                    txtnrDocumento1.MaxLength = 10

                Case "O"
                    Form.Text = "Nota de Recebimento"
                    formHelpContextID = 409080000
                    glfTipoImpressao = glbinImprimeNotaRecebimento

                    ' Nota de recebimento numbers become right-aligned integer masks, which
                    ' matches the numeric NRORDEMNOTA comparison in funLocMontaSQLSelecao.
                    txtnrDocumento0.DataType = SUMaskDataType.Integer
                    txtnrDocumento1.DataType = SUMaskDataType.Integer
                    txtnrDocumento0.Mask = "####0"
                    txtnrDocumento1.Mask = "####0"
                    txtnrDocumento0.Alignment = SUMaskAlignment.Right
                    txtnrDocumento1.Alignment = SUMaskAlignment.Right
            End Select

            supTornaLabelTransparente(Form)

            Call supCentralizaForm(Form)

            Call supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs funMudaHelp and supLimpaForm on the first paint only, guarded by glfPrimeiraVez from
    ''' Form_Load.
    ''' </summary>
    Public Sub Form_Paint()

        Const dsProcedimento As String = "Torravo.CM.clrRelatorioVariavel.Form_Paint, do módulo de implementação clcONOMERELATVAR.vb"

        If glfPrimeiraVez = True Then

            glfPrimeiraVez = False

            Call funMudaHelp(Form)

            supLimpaForm(Form)

        End If

    End Sub
    ''' <summary>
    ''' Accepts years from 1900 up to the current year; outside that range focus returns to the
    ''' field.
    ''' </summary>
    Public Sub mskAno_Leave()
        Try

            If Not supValidaCampo(mskAno) Then Exit Sub

            If Not supCampoPreenchido(mskAno) Then Exit Sub

            If Val(mskAno.Text) < 1900 OrElse Val(mskAno.Text) > Year(Now) Then
                supSMsgBox("Ano incorreto.", vbExclamation)
                supVoltaCampo(mskAno)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the warehouse and then builds the document-type combo for the report. The order of
    ''' the AddItem calls defines the indexes used by subLocImprimeDocumentos, funLocMontaSQLSelecao
    ''' and ConsultaDocumento.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try

            Dim msgMensagem As String

            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            ' With a unit typed the warehouse may stay empty; without one it must be filled.
            If mskUnidadeGestora.Text = "" AndAlso Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            ' Extended layout: with no warehouse and a unit at or above the limit, R and P first
            ' get two items at indexes 0 and 1, and the items added below then start at index 2.
            If Val(mskcdAlmoxarifado.Text) = 0 AndAlso Val(mskUnidadeGestora.Text) >= UNIDADE_GESTORA_LIMITE Then

                Select Case glfTipoRelatorio
                    Case "R", "P"
                        cboTipoDocumento.AddItem("Bens Patrimoniais")
                        cboTipoDocumento.AddItem("Obras e Serviços")
                End Select

            End If

            If Val(mskcdAlmoxarifado.Text) > 0 Then

                ' An empty description from funProcuraDsAlmoxarifado is treated as an unknown
                ' warehouse. The permission check and the unit check follow only for a known code.
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                If mskcdAlmoxarifado.Description = "" Then
                    Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                If InformouUnidadeGestora() Then
                    msgMensagem = String.Empty
                    If Not fugValidaAlmoxarifadoPorUGInformada(Val(mskcdAlmoxarifado.Text), Val(mskUnidadeGestora.Text), msgMensagem) Then
                        Call supSMsgBox(msgMensagem, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If

                End If

            End If

            ' R and E get three items, A two, and O and P one each. Other letters have no type
            ' choice, so the combo is disabled. For example, R in the extended layout ends with
            ' five items, at indexes 0 to 4.
            Select Case glfTipoRelatorio
                Case "R"
                    cboTipoDocumento.AddItem("Material de Consumo")
                    cboTipoDocumento.AddItem("Material de Consumo Aplicação Imediata")
                    cboTipoDocumento.AddItem(String.Format("Material de Consumo {0}", "GARMETIX AF"))
                Case "E"
                    cboTipoDocumento.AddItem("Recibo de Entrega")
                    cboTipoDocumento.AddItem("Recibo de Entrega de Aplicação Imediata")
                    cboTipoDocumento.AddItem(String.Format("Recibo de Entrega {0}", "GARMETIX AF"))
                Case "A"
                    cboTipoDocumento.AddItem("Acerto de Inventário Acréscimo")
                    cboTipoDocumento.AddItem("Acerto de Inventário Baixa")

                Case "O"
                    cboTipoDocumento.AddItem("Nota de Recebimento")

                Case "P"
                    cboTipoDocumento.AddItem("Material de Consumo")

                Case Else
                    cboTipoDocumento.Enabled = False
                    lblTipoDocumento.Enabled = False
            End Select

            ' The warehouse field is disabled once accepted, so the combo is not filled a second
            ' time until sbbButtonBar_Limpa clears it and enables the field again.
            Me.mskcdAlmoxarifado.Enabled = False
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Both period fields share mskPeriodo_Leave and pass the field itself as sender.
    ''' </summary>
    Public Sub mskPeriodo0_Leave()
        mskPeriodo_Leave(mskPeriodo0, EventArgs.Empty)
    End Sub

    Public Sub mskPeriodo1_Leave()
        mskPeriodo_Leave(mskPeriodo1, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Clears the field when period mode is off. Otherwise it validates the date, rejects dates
    ''' after today and, once both fields are filled, requires start not later than end, sending
    ''' focus to the end field.
    ''' </summary>
    Public Sub mskPeriodo_Leave(sender As Object, e As EventArgs)
        Try
            Dim msk As ISUMask = CType(sender, ISUMask)

            If (optPeriodo.Value = False) Then
                msk.Clear()
                Exit Sub
            End If


            If supValidaCampo(msk) = False Then
                Exit Sub
            End If

            If supCampoPreenchido(msk) = False Then
                Exit Sub
            End If

            If Not supValidaData(msk, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then Exit Sub

            If CDate6(msk.FormattedText) > Today Then
                Call supSMsgBox("Data informada maior que a data atual.", vbExclamation)
                supVoltaCampo(msk)
            Else

                If mskPeriodo0.Text <> "" AndAlso mskPeriodo1.Text <> "" Then
                    If CDate6(mskPeriodo0.FormattedText) > CDate6(mskPeriodo1.FormattedText) Then
                        Call supSMsgBox("Data final não pode ser menor que a data inicial.", vbExclamation)
                        optPeriodo.Value = True
                        supVoltaCampo(mskPeriodo1)
                    End If
                End If

            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Switches to number mode: the year field is shown and set to the current year, and the number
    ''' panel replaces the period panel. The empty If body means only the supCampoPreenchido call
    ''' itself runs.
    ''' </summary>
    Public Sub optNumero_Click()
        Try

            If (optNumero.Value = True) Then
                mskAno.Visible = True
                mskAno.Text = Year(Now)
                picNumero.Visible = True
                picPeriodo.Visible = False
                If (mskUnidadeGestora.Text = "") Then
                    If supCampoPreenchido(mskcdAlmoxarifado) = False Then
                    End If
                End If
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Writing 0 into mskAno keeps the Nota de recebimento query from adding a year filter, since
    ''' that query skips the year when pAno is 0. The other reports ignore the year in date mode
    ''' anyway.
    ''' </summary>
    Public Sub optPeriodo_Click()
        Try
            If optPeriodo.Value = True Then
                picPeriodo.Visible = True
                mskAno.Text = 0
                mskAno.Visible = False
                picNumero.Visible = False
                If (mskUnidadeGestora.Text = "") Then
                    glfValidouAlmoxarifado = True
                    If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub
                    If supCampoPreenchido(mskcdAlmoxarifado) = False Then
                    End If
                End If
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the click logic on entry only while no unit is typed and the warehouse check has not
    ''' yet run; optPeriodo_Click records that check in glfValidouAlmoxarifado.
    ''' </summary>
    Public Sub optPeriodo_Enter()
        Try
            If (mskUnidadeGestora.Text = "") AndAlso (glfValidouAlmoxarifado = False) Then
                Call optPeriodo_Click()
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Both search buttons share ConsultaDocumento and differ only in the field that receives the
    ''' pick.
    ''' </summary>
    Public Sub txtnrDocumento0_ButtonClick()
        Call ConsultaDocumento(txtnrDocumento0)
    End Sub

    Public Sub txtnrDocumento1_ButtonClick()
        Call ConsultaDocumento(txtnrDocumento1)
    End Sub

    ''' <summary>
    ''' Builds in glbSQL a lookup for the number search buttons. It mirrors the warehouse, type and
    ''' integration filters of funLocMontaSQLSelecao, but always filters by the year field and never
    ''' by the number range, then opens the lookup table. The chosen value comes back through
    ''' supRetiraRetorno.
    ''' </summary>
    Private Sub ConsultaDocumento(parCampo As ISUMask)
        Try

            Dim inCdAlmoxarifado As Integer

            inCdAlmoxarifado = VB.Val(mskcdAlmoxarifado.Text)

            Select Case (glfTipoRelatorio)
                Case "R"

                    '-- Mesmo macete feito com a null query na consulta de documentos,
                    '-- fiz aqui, aproveitando a coluna da pesquisa como aplicação imediata...
                    glbSQL = "SELECT * FROM Requisicao "
                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & "))"
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & "))"
                        End If
                    End If

                    If cboTipoDocumento.ListIndex <> -1 Then
                        If inCdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                            If cboTipoDocumento.ListIndex <> 1 Then
                                glbSQL = glbSQL & " AND inAplicacao <> 'I'"
                                glbSQL = glbSQL & " AND inAplicacao <> 'B'"
                                glbSQL = glbSQL & " AND inAplicacao <> 'O'"
                            Else
                                glbSQL = glbSQL & " AND inAplicacao = 'I'"
                            End If
                        Else
                            If cboTipoDocumento.ListIndex = 0 Then
                                glbSQL = glbSQL & " AND inAplicacao = 'B'"
                            ElseIf cboTipoDocumento.ListIndex = 1 Then
                                glbSQL = glbSQL & " AND inAplicacao = 'O'"
                            ElseIf cboTipoDocumento.ListIndex = 3 Then
                                glbSQL = glbSQL & " AND inAplicacao = 'I'"
                            Else
                                glbSQL = glbSQL & " AND inAplicacao <> 'I'"
                                glbSQL = glbSQL & " AND inAplicacao <> 'B'"
                                glbSQL = glbSQL & " AND inAplicacao <> 'O'"
                            End If
                        End If
                    Else
                        If inCdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                            glbSQL = glbSQL & " AND inAplicacao <> 'B'"
                            glbSQL = glbSQL & " AND inAplicacao <> 'O'"
                        End If
                    End If

                    If glbParInIntegradoAF <> 0 Then

                        'Se estiver integrado despreza as Req que já virarem Recibos pois
                        'Os mesmos serão listados no relatório de Recibos.
                        If inCdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                            If cboTipoDocumento.ListIndex <> 2 Then
                                glbSQL = glbSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                            Else
                                glbSQL = glbSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                            End If
                        Else
                            If cboTipoDocumento.ListIndex <> 4 Then
                                glbSQL = glbSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                            Else
                                glbSQL = glbSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                            End If
                        End If

                        glbSQL = glbSQL & " Movimento.NrRequisicao, MovtoMaterial.nrRequisicaoCM,"
                        glbSQL = glbSQL & " MovtoMaterial.nrReciboCM"
                        glbSQL = glbSQL & " FROM Movimento, MovtoMaterial"
                        glbSQL = glbSQL & " WHERE MovtoMaterial.nrRequisicaoCM = Movimento.nrDocumento"
                        glbSQL = glbSQL & " AND MovtoMaterial.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                        glbSQL = glbSQL & " AND Movimento.nrDocumento = Requisicao.nrRequisicao"
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Requisicao.cdALmoxarifado"
                        glbSQL = glbSQL & " AND (Movimento.cdOperacao = 1 OR Movimento.cdOperacao=2))"
                    End If

                    ' The year comes straight from mskAno; in period mode that field holds 0.
                    glbSQL = glbSQL & " AND year(dtmovimento)=" & Val(mskAno.Text)

                    If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                        glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2
                    End If


                    Call funConsultaTabela(enumTabela.tpRequisicao,, False)

                Case "E"

                    glbSQL = "SELECT Recibo.* FROM Recibo, Movimento "
                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE Recibo.cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE Recibo.cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE Recibo.cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE Recibo.cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If

                    glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Recibo.cdAlmoxarifado"
                    glbSQL = glbSQL & " AND Movimento.nrRecibo = Recibo.nrRecibo"

                    ' Unlike the print query, no selection (-1) adds no operation filter here.
                    If cboTipoDocumento.ListIndex <> -1 Then

                        If cboTipoDocumento.ListIndex <> 1 Then
                            glbSQL = glbSQL & " AND Movimento.cdOperacao = 1"
                        Else
                            glbSQL = glbSQL & " AND Movimento.cdOperacao = 2"
                        End If
                    End If

                    If glbParInIntegradoAF <> 0 Then

                        ' With integration on, both index 2 and no selection keep linked receipts;
                        ' any other index keeps unlinked ones.
                        If cboTipoDocumento.ListIndex <> 2 AndAlso cboTipoDocumento.ListIndex <> -1 Then
                            glbSQL = glbSQL & " AND NOT EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        Else
                            glbSQL = glbSQL & " AND EXISTS (SELECT Movimento.cdMaterial, Movimento.nrDocumento,"
                        End If

                        glbSQL = glbSQL & " Movimento.NrRequisicao, MovtoMaterial.nrRequisicaoCM,"
                        glbSQL = glbSQL & " MovtoMaterial.nrReciboCM"
                        glbSQL = glbSQL & " FROM Movimento, MovtoMaterial"
                        glbSQL = glbSQL & " WHERE MovtoMaterial.nrRequisicaoCM = Movimento.nrDocumento"
                        glbSQL = glbSQL & " AND MovtoMaterial.nrReciboCM = Movimento.nrRecibo"
                        glbSQL = glbSQL & " AND MovtoMaterial.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                        glbSQL = glbSQL & " AND Movimento.nrRecibo = Recibo.nrRecibo"
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Recibo.cdALmoxarifado"
                        glbSQL = glbSQL & " AND (Movimento.cdOperacao = 1 OR Movimento.cdOperacao=2))"
                    End If

                    glbSQL = glbSQL & " AND year(Recibo.dtmovimento)=" & Val(mskAno.Text)

                    If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                        glbSQL = glbSQL & " AND Recibo.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2
                    End If

                    ' This grouping uses Recibo.cdLocalReduzido where the print query uses
                    ' Movimento.inAplicacaoImediata.
                    glbSQL = glbSQL & " GROUP BY Recibo.cdAlmoxarifado, Recibo.dtMovimento, Recibo.nrRecibo, Recibo.dtRecibo, Recibo.nrRequisicao, Recibo.cdLocalReduzido"

                    Call funConsultaTabela(enumTabela.tpRecibo,, False)

                Case "D"
                    glbSQL = "SELECT cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento "
                    glbSQL = glbSQL & " FROM Movimento "

                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If

                    glbSQL = glbSQL & " AND cdOperacao = 3"

                    glbSQL = glbSQL & " AND year(dtmovimento)=" & Val(mskAno.Text)

                    If glbInControlaUsuarioOrgao <> 0 AndAlso Not funUsuarioXOrgaoInRelatorioTotal Then
                        glbSQL = glbSQL & " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2
                    End If

                    glbSQL = glbSQL & " GROUP BY cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento"

                    Call funConsultaTabela(enumTabela.tpDevolucaoMaterialRequisicao,, False)

                Case "N"
                    glbSQL = "SELECT * FROM Movimento "

                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If

                    glbSQL = glbSQL & " AND cdOperacao = 4"

                    glbSQL = glbSQL & " AND year(dtmovimento)=" & Val(mskAno.Text)

                    Call funConsultaTabela(enumTabela.tpNota,, False)

                Case "T"
                    glbSQL = "SELECT * FROM Movimento "

                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If

                    glbSQL = glbSQL & " AND cdOperacao = 5"

                    glbSQL = glbSQL & " AND year(dtmovimento)=" & Val(mskAno.Text)

                    Call funConsultaTabela(enumTabela.tpTransferencia,, False)

                Case "P"
                    glbSQL = "SELECT * FROM PEDIDO "

                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & "))"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE (cdAlmoxarifado = 0 or cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & "))"
                        End If
                    End If

                    If cboTipoDocumento.ListIndex <> -1 Then
                        If inCdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                            glbSQL = glbSQL & " AND inAplicacao = 'C'"
                        Else
                            If cboTipoDocumento.ListIndex = 0 Then
                                glbSQL = glbSQL & " AND inAplicacao = 'B'"
                            ElseIf cboTipoDocumento.ListIndex = 1 Then
                                glbSQL = glbSQL & " AND inAplicacao = 'O'"
                            Else
                                glbSQL = glbSQL & " AND inAplicacao = 'C'"
                            End If
                        End If
                    Else
                        If inCdAlmoxarifado <> 0 OrElse Val(mskUnidadeGestora.Text) < UNIDADE_GESTORA_LIMITE Then
                            glbSQL = glbSQL & " AND inAplicacao = 'C'"
                        End If
                    End If

                    glbSQL = glbSQL & " AND year(dtpedido)=" & Val(mskAno.Text)

                    Call funConsultaTabela(enumTabela.tpPedido,, False)

                Case "A"
                    glbSQL = "SELECT * FROM Movimento "

                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If

                    ' Without a selection, both operations 8 and 9 are listed.
                    If cboTipoDocumento.ListIndex = 0 Then
                        glbSQL = glbSQL & " AND cdOperacao = 8 "
                    ElseIf cboTipoDocumento.ListIndex = 1 Then
                        glbSQL = glbSQL & " AND cdOperacao = 9 "
                    Else
                        glbSQL = glbSQL & " AND (cdOperacao = 8 OR cdOperacao = 9) "
                    End If

                    glbSQL = glbSQL & " AND year(dtmovimento)=" & Val(mskAno.Text)

                    Call funConsultaTabela(enumTabela.tpAcerto,, False)

                Case "O"
                    glbSQL = "SELECT YEAR(N.dtMovimento) as Ano, N.dtMovimento, N.nrOrdemNota, N.nrNota, N.nrSerie, F.nmFornecedor"
                    glbSQL = glbSQL & " FROM NOTAFISCAL AS N, FORNECEDOR as F"
                    glbSQL = glbSQL & " WHERE N.cdFornecedor = F.cdFornecedor"


                    ' The WHERE clause already holds the supplier join, so the warehouse filters
                    ' here begin with AND.
                    If InformouUnidadeGestora() Then
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " AND cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  FROM PermissaoAlmoxarifado "
                            glbSQL = glbSQL & "  INNER JOIN UNIDADEGESTORAXALMOXARIFADO ON UNIDADEGESTORAXALMOXARIFADO.cdAlmoxarifado =  PermissaoAlmoxarifado.cdAlmoxarifado "
                            glbSQL = glbSQL & "  WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
                            glbSQL = glbSQL & "    AND UNIDADEGESTORAXALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
                            glbSQL = glbSQL & " "
                        End If
                    Else
                        If inCdAlmoxarifado > 0 Then
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & inCdAlmoxarifado
                        Else
                            glbSQL = glbSQL & " AND cdAlmoxarifado IN"
                            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                        End If
                    End If
                    'Não traz pois não cópia essse documento para a movimentação 
                    glbSQL = glbSQL & " AND N.nrOrdemNota <> 0"
                    glbSQL = glbSQL & " AND F.nmFornecedor @"

                    ' The year filter is added only when the year text is non-empty.
                    If mskAno.Text <> "" Then
                        glbSQL = glbSQL & " AND YEAR(dtMovimento) = " & Val(mskAno.Text)
                    End If

                    glbSQL = glbSQL & " ORDER BY F.nmFornecedor"

                    Call funConsultaTabela(enumTabela.tpNotaFiscal,, False)

                ' An unhandled letter exits without opening a lookup.
                Case Else
                    Exit Sub

            End Select

            ' A non-empty glbItemSelect means a row was chosen. TAB then moves focus on so the
            ' field's Leave handler validates the value.
            If glbItemSelect <> "" Then

                parCampo.Text = supRetiraRetorno()
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    Public Sub txtnrDocumento0_Leave()
        txtnrDocumento_Leave(txtnrDocumento0, EventArgs.Empty)
    End Sub

    Public Sub txtnrDocumento1_Leave()
        txtnrDocumento_Leave(txtnrDocumento1, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Clears the field outside number mode. Otherwise it checks the number against the report's
    ''' numbering setting through funConsisteCampoNumeracaoAno, then, when both ends are non-zero,
    ''' checks their order and stores the accepted range.
    ''' </summary>
    Public Sub txtnrDocumento_Leave(sender As Object, e As EventArgs)
        Try
            Dim msk As ISUMask = CType(sender, ISUMask)

            If optNumero.Value = False Then
                msk.Clear()
                Exit Sub
            End If

            If Not supValidaCampo(msk) Then Exit Sub
            If Not supCampoPreenchido(msk) Then Exit Sub

            ' Nota de recebimento (O) has no case here, so its integer numbers skip the numbering
            ' check.
            Select Case glfTipoRelatorio

                Case "R"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinRequisicaoGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "E"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinEntradaGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "D"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinDevRequisicaoGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "N"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinDevNotaGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "T"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinTransferenciaGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "A"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinAcertoGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

                Case "P"
                    If funConsisteCampoNumeracaoAno(msk.Text, glbinPedidoGeral) = False Then
                        supVoltaCampo(msk)
                        Exit Sub
                    End If

            End Select

            ' Val turns '15/3' into 15. A field that is empty or starts with a non-digit gives 0,
            ' and then the range is neither checked nor stored.
            Dim nrDocumentoInicial As Double = VB.Val(txtnrDocumento0.Text)
            Dim nrDocumentoFinal As Double = VB.Val(txtnrDocumento1.Text)

            If nrDocumentoInicial <> 0 AndAlso nrDocumentoFinal <> 0 Then
                If nrDocumentoFinal < nrDocumentoInicial Then
                    Call supSMsgBox("O número final não pode ser menor que o inicial.", vbExclamation)
                    optNumero.Value = True
                    Call supVoltaCampo(txtnrDocumento1)
                Else
                    'OK
                    glfDocumentoInicial = txtnrDocumento0.Text
                    glfDocumentoFinal = txtnrDocumento1.Text
                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub
End Class
