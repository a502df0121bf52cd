' Prints a monthly or annual stock-inventory report for the almoxarifados the user may access,
' optionally narrowed by unidade gestora, almoxarifado, classification and material. The Leave
' handlers validate each filter field and store lookup results (locLike, locClassificacao) that
' sbbButtonBar_Imprime later adds to its SQL. subConfiguraRelatorio sets TipoRelatorioInventario,
' which switches the reference field between a year mask and a month/year mask and changes which
' balances are read. The print routine loops over almoxarifados and, for each one, reads either
' current balances (Saldo) or a monthly snapshot (SaldoMensal), recording that choice in
' locSaldoMensal before printing each material and calling subImprimeLocalFisico and
' subImprimeVencimentoPorLocal for optional detail lines. Every query is built in the shared
' glbSQL string, and totals per classification, per almoxarifado and overall are accumulated
' inside the loop.
Option Explicit On
Imports SULibrary.modSUFORMS
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports SULibrary.modSUSQL
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports SUControls
Imports VBLibrary

Public Class clrInventarioMensal
    Inherits SULibrary.SUControlador

#Region "Declaracoes proprias da classe"
    'inserir variaveis de classe neste ponto.
    Private snpAlmoxarifado As VBLibrary.DAORecordset
    ''' <summary>
    ''' Holds the Classificacao lookup opened in mskcdClasseReduzido_Leave; Form_Unload closes it if
    ''' it is still assigned.
    ''' </summary>
    Private snpClassificacao As VBLibrary.DAORecordset
    ''' <summary>
    ''' Recordset for the per-location balance query in subImprimeLocalFisico; it is kept at class
    ''' level so Form_Unload can close it.
    ''' </summary>
    Private snpSaldoLocalFisico As VBLibrary.DAORecordset

    ''' <summary>
    ''' Set to 1 in Form_Load and cleared on the first Form_Paint, so supLimpaForm runs once, after
    ''' the form is first drawn.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Full cdClassificacao code of the class typed in mskcdClasseReduzido; it is used as the LIKE
    ''' prefix when locLike is nonzero.
    ''' </summary>
    Private locClassificacao As String = ""
    ''' <summary>
    ''' A value of 0 filters by the exact reduced class code. A value of -1 (set when the class has
    ''' inNatureza "S") matches every classification code that starts with locClassificacao.
    ''' </summary>
    Private locLike As Short
    ''' <summary>
    ''' Filled by modCMLIB.subMontaTrueGridLocalFisico inside subImprimeLocalFisico and reset to two
    ''' slots before each material.
    ''' </summary>
    Private locLocalFisico() As typLocalFisicoMaterial
    ''' <summary>
    ''' Receives the reason text from fugValidaAlmoxarifadoPorUGInformada when an almoxarifado does
    ''' not belong to the chosen unidade gestora.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Per-almoxarifado flag written in the print loop: 0 means current Saldo balances were read,
    ''' -1 means SaldoMensal was read. subImprimeLocalFisico reads it to query the matching location
    ''' table.
    ''' </summary>
    Private locSaldoMensal As Short

#End Region 'Declaracoes proprias da classe

#Region "Propriedades"
    ''' <summary>
    ''' Anual or Mensal. It is set by subConfiguraRelatorio and read by the reference validation,
    ''' the report header setup and every balance query, to choose between year-based and
    ''' month/year-based selection.
    ''' </summary>
    Public Property TipoRelatorioInventario() As enuTipoRelatorioInventario
#End Region 'Propriedades

#Region "Procedimentos de evento"

    ''' <summary>
    ''' Opens lookup list 16, restricted through glbCondicaoSQL to the unidade gestora typed. A
    ''' chosen code is copied into the field, and the TAB that follows moves on so that field's
    ''' Leave validation runs.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        'Incluir o procedimento para o evento ButtonClick no objeto mskcdAlmoxarifado.. 
        Try
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text())

            modXLIB.funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern with list 6. The TAB sent after a selection triggers
    ''' mskcdClasseReduzido_Leave, which sets locLike and locClassificacao.
    ''' </summary>
    Sub mskcdClasseReduzido_ButtonClick()
        'Incluir o procedimento para o evento ButtonClick no objeto mskcdClasseReduzido..
        Try
            modXLIB.funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup list 12 fills the material code. The TAB that follows runs mskCdMaterial_Leave, which
    ''' checks that the product exists and has material type 1.
    ''' </summary>
    Sub mskCdMaterial_ButtonClick()
        'Incluir o procedimento para o evento ButtonClick no objeto mskCdMaterial..
        Try
            modXLIB.funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub mskUnidadeGestora_Leave()
        'Incluir o procedimento para o evento Leave no objeto mskUnidadeGestora..
        Try
            If supValidaCampo(mskUnidadeGestora) Then
                If mskUnidadeGestora.Text <> "" Then
                    'Testar a permissão ANTES de carregar a descrição
                    'pra não ocorrer o caso da descrição ficar vazio.
                    If Not fugValidaPermissaoUG(CInt(glbCdUsuario), CInt(Trim(mskUnidadeGestora.Text())), True) Then
                        supVoltaCampo(mskUnidadeGestora)
                        Exit Sub
                    End If
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                Else
                    mskUnidadeGestora.Description = "Todos"
                End If
                mskUnidadeGestora.Enabled = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and prints the whole report. Control leaves through labels: Fim_sbbButtonBar_Imprime
    ''' does cleanup, and Err_Rotina handles any runtime error by reporting it and resuming at
    ''' Erro_sbbButtonBar_Imprime, which closes a started report as cancelled before reaching the
    ''' same cleanup.
    ''' </summary>
    Sub sbbButtonBar_Imprime()

        Dim snpData As VBLibrary.DAORecordset
        Dim decSldValor As Decimal
        Dim decSldQuantidade As Decimal
        Dim decVlCustoMedio As Decimal
        Dim intTotalFinal As Integer
        Dim intTotalParcial As Integer = 0
        Dim strdsClassificacao As String = ""
        ' True only between supInicializaRelatorio and the normal supFinalizaRelatorio call, so
        ' the error path finalizes the report at most once.
        Dim blnRelatorioIniciado As Boolean = False

        On Error GoTo Err_Rotina

        'Para imprimir o nome do mês/ano caso não seja anual
        If TipoRelatorioInventario = enuTipoRelatorioInventario.Anual Then
            ' mskdtMovimento must be filled here, before any query. mskDataReferencia_Leave clears
            ' it, while the per-almoxarifado date test and subImprimeVencimentoPorLocal read it.
            ' An annual year becomes the first of January of that year; a month/year becomes the
            ' first day of that month.
            Me.mskdtMovimento.Text = "01/01/" & Me.mskDataReferencia.FormattedText
        Else
            Me.mskdtMovimento.Text = "01/" & Me.mskDataReferencia.FormattedText
        End If

        If Not supCampoPreenchido(Me.mskDataReferencia) Then Exit Sub

        Dim locParamCab As Short
        Dim strdsClasseReduzido As String = ""
        Dim strImpressao As String = ""
        Dim inLoteNaoImpresso As Short
        Dim ldTotalAlmox As Object
        Dim ldTotalClasse As Object
        Dim strLinha As String

        ' The first query uses TOP 1 with the report's filters only to learn whether any balance
        ' row exists. It is closed right after the check, and the almoxarifado list is queried
        ' again below.
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        'BUSCAR OS MATERIAIS PARA TODOS OS ALMOXARIFADOS

        glbSQL = "SELECT TOP 1 Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado,"
        glbSQL = glbSQL + " Produto.cdMaterial, Produto.dsMaterial, Produto.daMaterial,"
        glbSQL = glbSQL + " Produto.cdUnidadeMedida, Saldo.cdLocalFisico, Classificacao.cdClassificacao,"
        glbSQL = glbSQL + " Saldo.sldQuantidade, Saldo.sldValor,"
        glbSQL = glbSQL + " Saldo.vlCustoMedio"

        'PARTE FIXA DO FROM
        glbSQL = glbSQL + " FROM Almoxarifado, Saldo, Produto, Classificacao"

        'PARTE FIXA DO WHERE
        glbSQL = glbSQL + " WHERE Almoxarifado.cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL + " AND Saldo.cdMaterial = Produto.cdMaterial"
        glbSQL = glbSQL + " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "

        'APENAS ALMOXARIFADOS DO USUARIO
        glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado IN "
        glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL + " WHERE cdUsuario = " & glbCdUsuario & " )"

        ' Unidade gestora codes of 9990 and above add no UG restriction, so such a code behaves
        ' like an empty field.
        If mskUnidadeGestora.Text <> "" AndAlso Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL + " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text) & ")"
        End If

        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
        End If

        If mskcdClasseReduzido.Text <> "" Then
            ' locLike comes from mskcdClasseReduzido_Leave. When it is 0 the filter uses the exact
            ' reduced code; otherwise it uses a prefix match on the full classification code with
            ' a trailing * wildcard.
            If locLike = 0 Then
                glbSQL = glbSQL + " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            Else
                glbSQL = glbSQL + " AND cdClassificacao LIKE '" + locClassificacao + "*'"
            End If
        End If

        If mskcdMaterial.Text <> "" Then
            glbSQL = glbSQL + " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpAlmoxarifado) Then Exit Sub

        If snpAlmoxarifado.EOF Then
            supSMsgBox("Não existem dados a imprimir !", vbExclamation)
            GoTo Fim_sbbButtonBar_Imprime
        Else
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        End If
        ' Only the emptiness test was needed here; the same recordset variable is reused for the
        ' almoxarifado list.
        snpAlmoxarifado.Close()

        ' For the annual report, stored parameter set 52 is loaded, its name, header line and file
        ' name are replaced, and then 0 is passed to supInicializaRelatorio. The monthly report
        ' passes 52 directly. The header's <@ @> tokens are filled from Parametros_Cab.
        If TipoRelatorioInventario = enuTipoRelatorioInventario.Anual Then
            locParamCab = 0
            With glbNovoParametrosRelatorio
                If .Carrega(52) Then
                    .nmRelatorio = "Inventário Anual"
                    .dsCabecalhoLinha1 = "INVENTÁRIO ANUAL Ano Referência: <@P periodo @>"
                    .dsNomeArquivo = "INVAN@@@.rel"
                    .inSaidaCriptografada = 0
                    .nrColunasLinha = 0
                End If
            End With
        Else
            locParamCab = 52
        End If
        If Not supInicializaRelatorio(locParamCab, Parametros_Cab(), Nothing) Then GoTo Fim_sbbButtonBar_Imprime
        blnRelatorioIniciado = True

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Starts at -1, meaning nothing has been printed yet, and drops to 0 after the first
        ' material line. Because the variable is a Short, Not -1 is 0 (false) and Not 0 is -1
        ' (true); this drives the page break and the final total check.
        inLoteNaoImpresso = -1
        ' Late-bound total of quantity times average cost across all almoxarifados printed.
        Dim ldTotalAlmoxGeral As Object = 0

        'obtém a data de movimento de cada almoxarifado
        glbSQL = "SELECT DataMovimento.cdAlmoxarifado,"
        glbSQL = glbSQL + " Almoxarifado.dsAlmoxarifado, DataMovimento.dtMovimento, "
        ' Pads the unidade gestora code to four digits by prefixing zeros and keeping the
        ' rightmost four characters, so code 7 becomes 0007.
        glbSQL = glbSQL + " Right ('0000' + Cast (Almoxarifado.cdunidadegestora AS VARCHAR), 4) as cdUnidadeGestora, "
        ' This correlated subquery takes, for the almoxarifado's unidade gestora, the description
        ' from the row with the latest dtVigencia.
        glbSQL = glbSQL + "(SELECT UG.DsUnidadeGestora FROM "
        glbSQL = glbSQL + "    ( SELECT UG0.cdUnidadeGestora , "
        glbSQL = glbSQL + " MAX ( UG0.dtVigencia ) dtVigencia FROM UNIDADEGESTORA UG0"
        glbSQL = glbSQL + " GROUP BY UG0.cdUnidadeGestora ) UG1"
        glbSQL = glbSQL + " INNER JOIN UNIDADEGESTORA UG"
        glbSQL = glbSQL + " ON UG1.cdUnidadeGestora = UG.cdUnidadeGestora"
        glbSQL = glbSQL + " AND UG1.dtVigencia = UG.dtVigencia"
        glbSQL = glbSQL + " WHERE UG.CdUnidadeGestora = Almoxarifado.cdunidadegestora) as dsUnidadeGestora"

        glbSQL = glbSQL + " FROM DataMovimento, Almoxarifado"
        glbSQL = glbSQL + " WHERE DataMovimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
        glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado IN"
        glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL + " WHERE cdUsuario = " & glbCdUsuario & ")"

        'Restringir os almoxarifados a serem impressos pela UG

        If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL + " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text) & ")"
        End If

        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
        End If
        ' Almoxarifados are ordered either by UG code and almoxarifado code, or alphabetically by
        ' the dsUnidadeGestora alias and almoxarifado name.
        If Me.optAlmoxarifadoNumerico.Value Then
            glbSQL = glbSQL + " ORDER BY Almoxarifado.cdUnidadeGestora, Almoxarifado.cdAlmoxarifado "
        Else
            glbSQL = glbSQL + " ORDER BY dsUnidadeGestora, Almoxarifado.dsAlmoxarifado "
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpAlmoxarifado) Then Exit Sub

        If snpAlmoxarifado.EOF Then
            supSMsgBox("Não existem dados a imprimir !", vbExclamation)
            GoTo Fim_sbbButtonBar_Imprime
        End If

        ' Stops at the end of the list, or as soon as glbRelatorioCancelado is set.
        Do While Not snpAlmoxarifado.EOF() AndAlso Not glbRelatorioCancelado

            ' Both dates are formatted as yyyymm text, so a plain string comparison orders them by
            ' year and then month. If the almoxarifado's dtMovimento is not after the reference
            ' month, its current Saldo rows are read; if it is later, the SaldoMensal snapshot is
            ' read instead. For example, within the same year, month 03 against reference month 02
            ' compares as greater and takes the SaldoMensal branch.
            If Format6(snpAlmoxarifado.Item("dtMovimento").Value, "yyyymm", 0, 0) <= Format6(CDate6(Me.mskdtMovimento.FormattedText), "yyyymm", 0, 0) Then
                locSaldoMensal = 0
                glbSQL = "SELECT Produto.cdMaterial, Produto.dsMaterial, Produto.daMaterial, "
                glbSQL = glbSQL + " Produto.cdUnidadeMedida, Classificacao.cdClassificacao, "
                glbSQL = glbSQL + " Saldo.sldQuantidade, Saldo.sldValor, Saldo.vlCustoMedio, Classificacao.cdClasseReduzido "
                glbSQL = glbSQL + " FROM Saldo, Produto, Classificacao"
                glbSQL = glbSQL + " WHERE Saldo.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL + " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                glbSQL = glbSQL & (" AND Saldo.cdAlmoxarifado = " & snpAlmoxarifado.Item("cdAlmoxarifado").Value)
                ' With chkSaldoZero unchecked (0), only rows with a positive sldValor are listed;
                ' when it is checked, zero-value rows are kept as well.
                If Me.chkSaldoZero.Value = 0 Then
                    glbSQL = glbSQL + " AND Saldo.sldValor > 0 "
                End If
            Else
                locSaldoMensal = -1
                glbSQL = "SELECT Produto.cdMaterial, Produto.dsMaterial, Produto.daMaterial, "
                glbSQL = glbSQL + " Produto.cdUnidadeMedida, Classificacao.cdClassificacao, "
                glbSQL = glbSQL + " SaldoMensal.sldQuantidade, SaldoMensal.sldValor, "
                glbSQL = glbSQL + " SaldoMensal.vlCustoMedio, Classificacao.cdClasseReduzido"
                glbSQL = glbSQL + " FROM SaldoMensal, Produto, Classificacao"
                glbSQL = glbSQL + " WHERE SaldoMensal.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL + " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                ' For the annual report, each almoxarifado/material pair takes one snapshot: the
                ' one whose last four characters of mesanoSaldo are not after the reference year,
                ' choosing the latest such year first and then the highest mesanoSaldo text.
                If TipoRelatorioInventario = enuTipoRelatorioInventario.Anual Then
                    glbSQL = glbSQL + " AND SaldoMensal.mesanoSaldo = (SELECT TOP 1 SM.mesanoSaldo"
                    glbSQL = glbSQL + "                                  FROM SALDOMENSAL SM"
                    glbSQL = glbSQL + "                                 WHERE SM.cdAlmoxarifado = SaldoMensal.cdAlmoxarifado"
                    glbSQL = glbSQL + "                                   AND SM.cdMaterial = SaldoMensal.cdMaterial"
                    glbSQL = glbSQL + "                                   AND RIGHT(SM.mesanoSaldo, 4) <= " & mskDataReferencia.FormattedText
                    glbSQL = glbSQL + "                                 ORDER BY RIGHT(SM.mesanoSaldo, 4) DESC, SM.mesanoSaldo DESC)"
                Else
                    ' For the monthly report, the raw Text of the reference field is appended
                    ' unquoted and compared directly with mesanoSaldo.
                    glbSQL = glbSQL + " AND SaldoMensal.mesanoSaldo = " & Me.mskDataReferencia.Text
                End If
                glbSQL = glbSQL & (" AND SaldoMensal.cdAlmoxarifado = " & snpAlmoxarifado.Item("cdAlmoxarifado").Value)
                If Me.chkSaldoZero.Value = 0 Then
                    glbSQL = glbSQL + " AND SaldoMensal.sldValor > 0 "
                End If
            End If

            'CONSISTENCIA PARA CLASSIFICACAO
            If mskcdClasseReduzido.Text <> "" Then
                ' Repeats the class filter of the existence check, so both queries select the same
                ' materials.
                If locLike = 0 Then
                    glbSQL = glbSQL + " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                Else
                    glbSQL = glbSQL + " AND cdClassificacao LIKE '" + locClassificacao + "*'"
                End If
            End If

            'DIGITACAO DE MATERIAL ESPECIFICO ?
            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL + " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
            End If

            'CLASSIFICACAO AGRUPADA
            If chkClasse.Value = 1 Then
                ' When grouping by classification, the classification code leads the sort. Equal
                ' codes therefore arrive together, and the change test inside the loop prints one
                ' subtotal per group.
                glbSQL = glbSQL + " ORDER BY Classificacao.cdClassificacao, "
            Else
                glbSQL = glbSQL + " ORDER BY "
            End If

            'ORDENACAO POR CODIGO OU ALFABETICA
            If optMaterialNumerico.Value Then
                ' Materials are sorted by code, or by the daMaterial text when alphabetical order
                ' is chosen.
                glbSQL = glbSQL + " Produto.cdMaterial"
            Else
                glbSQL = glbSQL + " Produto.daMaterial"
            End If

            ' A failed query ends the almoxarifado loop, but execution still continues to the
            ' grand total and finalization below.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpData) Then Exit Do

            ' An almoxarifado with no matching balance prints nothing, not even its header, and
            ' leaves inLoteNaoImpresso unchanged.
            If snpData.EOF Then
                GoTo Proximo_Registro
            End If

            ldTotalAlmox = 0
            ldTotalClasse = 0

            ' Every almoxarifado after the first one that printed something starts on a new page;
            ' the first shares the opening page.
            If Not inLoteNaoImpresso Then
                supNovaPagina()
            End If

            strImpressao = "Unidade Gestora: " & snpAlmoxarifado.Item("cdUnidadeGestora").Value & " - " & snpAlmoxarifado.Item("dsUnidadeGestora").Value

            supImprimeLinha(strImpressao, "<N>")

            ' Format6 with "0000" pads the code to four digits, so 12 prints as 0012.
            strImpressao = "ALMOXARIFADO No. " & Format6(snpAlmoxarifado.Item("cdAlmoxarifado").Value, "0000", 0, 0)
            strImpressao = strImpressao & (" - " & snpAlmoxarifado.Item("dsAlmoxarifado").Value)
            supImprimeLinha(strImpressao, "<N>")

            ' Column at which supWordWrapString places the wrapped material description under each
            ' material line.
            Const COL_DESCRICAO_MATERIAL As Short = 39
            ' The heading for the first classification is printed here. strdsClasseReduzido then
            ' holds its code, so the loop prints a new heading only when the code changes.
            If chkClasse.Value = 1 Then
                strLinha = ""
                supImprimeLinha(strLinha, "")
                strImpressao = "CLASSIFICAÇÃO: " & snpData.Item("cdClasseReduzido").Value & "  "
                strImpressao = strImpressao & supEditaMascara(snpData.Item("cdClassificacao").Value, glbMascClasse)
                strImpressao = strImpressao & " - " & funProcuradsClassificacao(snpData.Item("cdClassificacao").Value)
                supImprimeLinha(strImpressao, "<N>")
                strdsClasseReduzido = snpData.Item("cdClassificacao").Value
            End If

            ' The titles are padded to line up with the row layout: 21 + 26 characters put
            ' CLASSIFICAÇÃO at column 48, where the classification text starts. QUANTIDADE, VALOR
            ' and CUSTO MÉDIO end where their 17-wide number fields at columns 71, 103 and 120
            ' end.
            strImpressao = "MATERIAL/LOCAL FÍSICO" & Space(26) & "CLASSIFICAÇÃO" & Space(17) _
                     & "QUANTIDADE" & " " & "UNIDADE MEDIDA" & Space(12) & "VALOR" & Space(6) & "CUSTO MÉDIO"

            supImprimeLinha(strImpressao, "<N>")

            Dim intCd_Almox As Short = CShort(snpAlmoxarifado.Item("cdAlmoxarifado").Value)
            ' Moving to the last row and back before reading RecordCount gives the row total used
            ' as the progress denominator.
            snpData.MoveLast(0)
            snpData.MoveFirst()

            ' Progress restarts for each almoxarifado; after 3 of 8 rows the label shows 37.5 %.
            intTotalParcial = 0
            intTotalFinal = snpData.RecordCount()
            While Not snpData.EOF

                ' On cancel, the data recordset is closed here, which is why the close at
                ' Proximo_Registro is skipped when the flag is set.
                If glbRelatorioCancelado Then
                    snpData.Close()
                    Exit While
                End If
                intTotalParcial = intTotalParcial + 1
                'Alterar a contagem para atualizar o valor do progress bar.
                frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Almoxarifado: " & snpAlmoxarifado.Item("cdAlmoxarifado").Value & " - " & Format6(intTotalParcial * 100 / intTotalFinal, "0.0", 0, 0) & " %"
                frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()

                ' The VALOR and CUSTO MÉDIO columns print the stored sldValor and vlCustoMedio,
                ' while the totals below are recomputed from quantity and average cost.
                decSldValor = snpData.Item("sldValor").Value

                decSldQuantidade = snpData.Item("sldQuantidade").Value

                decVlCustoMedio = snpData.Item("vlCustoMedio").Value

                If chkClasse.Value = 1 Then
                    ' A classification change first prints the subtotal of the group just finished
                    ' and resets it, then prints the new heading. For example, rows with codes A,
                    ' A, B print the A subtotal before B's first row.
                    If strdsClasseReduzido <> snpData.Item("cdClassificacao").Value Then
                        strLinha = ""
                        supImprimeLinha(strLinha, "")
                        strImpressao = " TOTAL FINANCEIRO DA CLASSIFICAÇÃO: "
                        strImpressao = strImpressao + Format6(ldTotalClasse, "#,##0.00", 0, 0)
                        supImprimeLinha(strImpressao, "<N>")
                        ldTotalClasse = 0
                        strLinha = ""
                        supImprimeLinha(strLinha, "")
                        strImpressao = "CLASSIFICAÇÃO: " & snpData.Item("cdClasseReduzido").Value & "  "
                        strImpressao = strImpressao & supEditaMascara(snpData.Item("cdClassificacao").Value, glbMascClasse)
                        strImpressao = strImpressao & " - " & funProcuradsClassificacao(snpData.Item("cdClassificacao").Value)
                        supImprimeLinha(strImpressao, "<N>")
                        strdsClasseReduzido = snpData.Item("cdClassificacao").Value
                    Else
                        ' glbSaltouPagina = -1 marks that the print layer has just started a new
                        ' page. The UG, classification, almoxarifado and column headings are
                        ' repeated so each page carries its context.
                        If glbSaltouPagina = -1 Then
                            strImpressao = "Unidade Gestora: " & snpAlmoxarifado.Item("cdUnidadeGestora").Value & " - " & snpAlmoxarifado.Item("dsUnidadeGestora").Value
                            supImprimeLinha(strImpressao, "<N>")
                            strLinha = ""
                            supImprimeLinha(strLinha, "")
                            strImpressao = "CLASSIFICAÇÃO: " & snpData.Item("cdClasseReduzido").Value & "  "
                            strImpressao = strImpressao & supEditaMascara(snpData.Item("cdClassificacao").Value, glbMascClasse)
                            strImpressao = strImpressao & " - " & funProcuradsClassificacao(snpData.Item("cdClassificacao").Value)
                            supImprimeLinha(strImpressao, "<N>")
                            strImpressao = "ALMOXARIFADO No. " & Format6(snpAlmoxarifado.Item("cdAlmoxarifado").Value, "0000", 0, 0)
                            strImpressao = strImpressao & (" - " & snpAlmoxarifado.Item("dsAlmoxarifado").Value)
                            supImprimeLinha(strImpressao, "<N>")
                            strImpressao = "MATERIAL/LOCAL FÍSICO" & Space(26) & "CLASSIFICAÇÃO" & Space(17) _
                                     & "QUANTIDADE" & " " & "UNIDADE MEDIDA" & Space(12) & "VALOR" & Space(6) & "CUSTO MÉDIO"
                            supImprimeLinha(strImpressao, "<N>")
                        End If
                    End If
                Else
                    ' Without grouping, only the UG, almoxarifado and column headings are repeated
                    ' after a page break.
                    If glbSaltouPagina = -1 Then
                        strImpressao = "Unidade Gestora: " & snpAlmoxarifado.Item("cdUnidadeGestora").Value & " - " & snpAlmoxarifado.Item("dsUnidadeGestora").Value
                        supImprimeLinha(strImpressao, "<N>")
                        strImpressao = "ALMOXARIFADO No. " & Format6(snpAlmoxarifado.Item("cdAlmoxarifado").Value, "0000", 0, 0)
                        strImpressao = strImpressao & (" - " & snpAlmoxarifado.Item("dsAlmoxarifado").Value)
                        supImprimeLinha(strImpressao, "<N>")
                        strImpressao = "MATERIAL/LOCAL FÍSICO" & Space(26) & "CLASSIFICAÇÃO" & Space(17) _
                                 & "QUANTIDADE" & " " & "UNIDADE MEDIDA" & Space(12) & "VALOR" & Space(6) & "CUSTO MÉDIO"
                        supImprimeLinha(strImpressao, "<N>")
                    End If
                End If

                ' The classification description is cut to 25 characters to fit its 25-wide field
                ' at column 48.
                strdsClassificacao = funProcuradsClassificacao(snpData.Item("cdClassificacao").Value)
                If Len6(strdsClassificacao) > 25 Then
                    strdsClassificacao = Left(strdsClassificacao, 25)
                End If

                ' Each row is laid out in a 140-space buffer; supMontaLinha writes a value at a
                ' start column with a given width and a D or E flag.
                strImpressao = Space(140)
                supMontaLinha(strImpressao, snpData.Item("cdMaterial").Value, 6, "D", 1)                 'CODIGO DO MATERIAL
                supMontaLinha(strImpressao, strdsClassificacao, 25, "E", 48)

                supMontaLinha(strImpressao, Format6(decSldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 71)

                supMontaLinha(strImpressao, funProcuraDsUnidadeMedida(snpData.Item("cdUnidadeMedida").Value), _
                              15, "E", 90)                 'UNIDADE
                supMontaLinha(strImpressao, Format6(decSldValor, "#,##0.00", 0, 0), 17, "D", 103)                 'VALOR
                supMontaLinha(strImpressao, Format6(decVlCustoMedio, "#,##0.0000", 0, 0), 17, "D", 120)   'CUSTO MÉDIO

                ' With optDescricaoMaterial0 selected the text comes from dsMaterial, otherwise
                ' from daMaterial. Double spaces are collapsed, and the text is wrapped from
                ' column 39 after the row has been emitted with <CR>.
                If optDescricaoMaterial0.Value Then
                    supImprimeLinha(strImpressao, "<CR>")
                    supWordWrapString(funRemoveEspacoDuplo(snpData.Item("dsMaterial").Value), _
                             COL_DESCRICAO_MATERIAL, 7, True)
                Else
                    supImprimeLinha(strImpressao, "<CR>")
                    supWordWrapString(funRemoveEspacoDuplo(snpData.Item("daMaterial").Value), _
                             COL_DESCRICAO_MATERIAL, 7, True)
                End If

                ' All three totals add quantity times average cost; for example, 4 units at 2.5000
                ' add 10.00 to the classification, almoxarifado and overall totals.
                ldTotalAlmox = ldTotalAlmox + (snpData.Item("sldQuantidade").Value * snpData.Item("vlCustoMedio").Value)
                ldTotalClasse = ldTotalClasse + (snpData.Item("sldQuantidade").Value * snpData.Item("vlCustoMedio").Value)
                ldTotalAlmoxGeral = ldTotalAlmoxGeral + (snpData.Item("sldQuantidade").Value * snpData.Item("vlCustoMedio").Value)
                ' A material line has now been printed. This enables the page break for later
                ' almoxarifados and the grand total at the end.
                inLoteNaoImpresso = 0
                ' Optional detail lines follow each material: per-location balances first, then
                ' lots by location.
                If Me.chkLocalFisico.Value = 1 Then
                    subImprimeLocalFisico(CShort(snpAlmoxarifado.Item("cdAlmoxarifado").Value), snpData.Item("cdMaterial").Value)
                End If

                If Me.chkLotePorLocal.Value = 1 Then
                    subImprimeVencimentoPorLocal(CShort(snpAlmoxarifado.Item("cdAlmoxarifado").Value), snpData.Item("cdMaterial").Value)
                End If

                snpData.MoveNext()
            End While

            ' Closes the last group of the almoxarifado, which the change test inside the loop
            ' never reaches.
            If chkClasse.Value = 1 Then
                strLinha = ""
                supImprimeLinha(strLinha, "")
                strImpressao = " TOTAL FINANCEIRO DA CLASSIFICAÇÃO: "
                strImpressao = strImpressao + Format6(ldTotalClasse, "#,##0.00", 0, 0)
                supImprimeLinha(strImpressao, "<N>")
                ldTotalClasse = 0
            End If

            ' The almoxarifado total is printed even when the row loop was left early by a cancel.
            strLinha = ""
            supImprimeLinha(strLinha, "")
            strImpressao = " TOTAL FINANCEIRO DO ALMOXARIFADO: "
            strImpressao = strImpressao + Format6(ldTotalAlmox, "#,##0.00", 0, 0)
            supImprimeLinha(strImpressao, "<N>")

            ldTotalAlmox = 0

' Reached after a normal pass and from the empty-result jump; in the jump case the recordset is
' still open and is closed here.
Proximo_Registro:
            If Not glbRelatorioCancelado Then snpData.Close()
            snpAlmoxarifado.MoveNext()
        Loop
        ' The grand total is printed only if some material line was printed. Otherwise the report
        ' is flagged as cancelled before finalizing, and the user is told there was no data.
        If Not inLoteNaoImpresso Then
            strLinha = ""
            supImprimeLinha(strLinha, "")
            strLinha = ""
            supImprimeLinha(strLinha, "")
            strImpressao = "TOTAL FINANCEIRO DOS ALMOXARIFADOS: "
            strImpressao = strImpressao + Format6(ldTotalAlmoxGeral, "#,##0.00", 0, 0)
            supImprimeLinha(strImpressao, "<N>")
        Else
            glbRelatorioCancelado = True
            supSMsgBox("Não existem dados para a geração do relatório!", vbExclamation)
        End If

        ' Cleared before the normal finalize, so falling through into the block below does not
        ' finalize the report a second time.
        blnRelatorioIniciado = False
        supFinalizaRelatorio(Nothing)

' Entered by falling through after a normal run, or by Resume from Err_Rotina. A report that was
' started but not finished is closed as cancelled.
Erro_sbbButtonBar_Imprime:
        On Error Resume Next
        If blnRelatorioIniciado Then
            glbRelatorioCancelado = True
            supFinalizaRelatorio(Nothing)
        End If

Fim_sbbButtonBar_Imprime:
        ' Errors are ignored here because either recordset may never have been opened or may
        ' already be closed.
        On Error Resume Next
        snpAlmoxarifado.Close()
        snpData.Close()
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        ' The filter form is cleared after every print attempt, including the no-data paths.
        Call sbbButtonBar_Limpa()
        Exit Sub

Err_Rotina:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' Resume clears the error state and continues at the recovery label, which then falls
        ' through to cleanup.
        Resume Erro_sbbButtonBar_Imprime
    End Sub

    ''' <summary>
    ''' Imprime os lotes não vencidos por Local Físico
    ''' em uma determinada posição do estoque.
    ''' </summary>
    Private Sub subImprimeVencimentoPorLocal(ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer)

        Dim strLinha1 As String = ""
        Dim strLinha2 As String = ""
        Dim strLocalFisico As String = ""
        Dim snpDados As DAORecordset

        ' An error shows a message and leaves this sub; the caller's print loop carries on with
        ' the next material.
        On Error GoTo Err_subImprimeVencimentoPorLocal

        ' Only materials for which funProcurainVencimento returns nonzero get lot lines.
        If (funProcurainVencimento(parcdMaterial) <> 0) Then
            glbSQL = "SELECT MovimentoLoteLocal.nrLote, MovimentoLoteLocal.cdLocalFisicoReduzido, "
            ' Each lot's balance per location is the sum of its movement quantities, joined to
            ' Movimento to reach the movement date.
            glbSQL = glbSQL + " SUM(MovimentoLoteLocal.QtdeMovimentada) as sldQuantidade , "
            glbSQL = glbSQL + " LocalFisico.dsLocalFisico, "
            glbSQL = glbSQL + " MovimentoLoteLocal.dtValidade FROM MovimentoLoteLocal,Localfisico, Movimento "
            glbSQL = glbSQL + " WHERE MovimentoLoteLocal.cdAlmoxarifado = " & parcdAlmoxarifado
            glbSQL = glbSQL + " AND LocalFisico.cdLocalFisicoReduzido = MovimentoLoteLocal.cdLocalFisicoReduzido "
            glbSQL = glbSQL + " AND MovimentoLoteLocal.cdMaterial = " & parcdMaterial
            glbSQL = glbSQL + " AND Movimento.nrLancamento = MovimentoLoteLocal.nrLancamento"
            ' Includes movements up to the end of the month in mskdtMovimento, or up to the end of
            ' the year for the annual report: an earlier year, or the same year with a month not
            ' after it.
            glbSQL = glbSQL + " AND (Year(Movimento.dtMovimento) < " & Format6(CDate6(Me.mskdtMovimento.Text), "yyyy", 0, 0)
            glbSQL = glbSQL + " OR (Year(Movimento.dtMovimento) = " & Format6(CDate6(Me.mskdtMovimento.Text), "yyyy", 0, 0)
            glbSQL = glbSQL + " AND Month(Movimento.dtMovimento) <= " & If(TipoRelatorioInventario = enuTipoRelatorioInventario.Anual, "12", Format6(CDate6(Me.mskdtMovimento.Text), "mm", 0, 0)) & "))"

            ' Grouping by lot, location and validity gives one row per combination. HAVING drops
            ' combinations whose movements net to zero, such as +10 and -10.
            glbSQL = glbSQL + " GROUP BY MovimentoLoteLocal.nrLote, MovimentoLoteLocal.cdLocalFisicoReduzido,LocalFisico.dsLocalFisico, MovimentoLoteLocal.dtValidade "
            glbSQL = glbSQL + " HAVING SUM(MovimentoLoteLocal.QtdeMovimentada) <> 0"
            ' Every lot with a nonzero net is listed, earliest validity date first.
            glbSQL = glbSQL + " ORDER BY MovimentoLoteLocal.dtValidade "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpDados) Then Exit Sub

            If Not snpDados.EOF Then
                ' The column header is printed only when at least one lot row exists.
                strLinha1 = String6(7, " ") _
                             & "LOTE" & Space(19) _
                             & "VALIDADE" & Space(14) _
                             & "LOCAL FÍSICO" & Space(37) _
                             & "QUANTIDADE"

                supImprimeLinha(strLinha1, "<N>")
            End If

            Do While Not snpDados.EOF

                If glbRelatorioCancelado Then
                    Exit Do
                End If

                ' Each line pads its fields to fixed widths: a 7-space indent, the lot in 23, the
                ' validity date in 22, the location in 49 and the quantity right-aligned in 16. A
                ' 3-character lot number gets 20 trailing spaces.
                strLinha2 = String6(7, " ")
                strLinha2 = strLinha2 & (snpDados.Item("nrLote").Value & String6(23 - Len6(snpDados.Item("nrLote").Value), " "))
                strLinha2 = strLinha2 & Format6(snpDados.Item("dtValidade").Value, "dd/mm/yyyy", 0, 0) & _
                            String6(22 - Len6(Format6(snpDados.Item("dtValidade").Value, "dd/mm/yyyy", 0, 0)), " ")

                ' The location shows its reduced code followed by its description.
                strLocalFisico = Format6(snpDados.Item("cdLocalFisicoReduzido").Value, "0", 0, 0) & " - " & snpDados.Item("dsLocalFisico").Value
                strLinha2 = strLinha2 & strLocalFisico & String6(49 - Len6(strLocalFisico), " ")
                ' Leading spaces are 16 minus the formatted length, so a 6-character quantity gets
                ' 10.
                strLinha2 = strLinha2 & String6(16 - Len6(Format6(snpDados.Item("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ")
                strLinha2 = strLinha2 & Format6(snpDados.Item("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

                supImprimeLinha(strLinha2, "")
                snpDados.MoveNext()
            Loop
            ' A blank line separates this lot block from the next material.
            Dim strLinha As String = ""
            supImprimeLinha(strLinha, "")
            snpDados.Close()
        End If

        Exit Sub
Err_subImprimeVencimentoPorLocal:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Resets filters and options to their defaults: numeric ordering, daMaterial descriptions, no
    ''' zero balances, and no detail lines or grouping. The UG field is re-enabled because its Leave
    ''' handler disables it.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        'Incluir o procedimento para o evento Limpa no objeto sbbButtonBar..
        Try
            Me.mskDataReferencia.Clear()

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            mskcdAlmoxarifado.Clear()
            lbldsAlmoxarifado.Caption = ""

            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = ""

            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""

            Me.chkSaldoZero.Value = 0

            Me.chkLocalFisico.Value = 0
            Me.chkClasse.Value = 0

            Me.optAlmoxarifadoNumerico.Value = True
            Me.optAlmoxarifadoAlfabetico.Value = False

            Me.optMaterialNumerico.Value = True
            Me.optMaterialAlfabetico.Value = False

            Me.optDescricaoMaterial1.Value = True
            Me.optDescricaoMaterial0.Value = False
            Me.chkLotePorLocal.Value = 0

            ' Focus returns to the reference field, the one input the print routine requires.
            supVoltaCampo(mskDataReferencia)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the first paint as pending, prepares the form and picks the report kind. In the
    ''' desktop environment the monthly layout is always used; elsewhere TipoRelatorioInventario is
    ''' used as already set.
    ''' </summary>
    Sub Form_Load()
        Try
            locPrimeiraVez = 1

            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)
            supAtribuiPermissaoBotoes(Form)

            If supAmbienteDesktop() Then
                subConfiguraRelatorio(enuTipoRelatorioInventario.Mensal)
            Else
                subConfiguraRelatorio(TipoRelatorioInventario)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub Form_Paint()
        Try
            'Alterar para o primeiro foco
            If locPrimeiraVez Then
                ' Clearing the flag first keeps later repaints from resetting what the user has
                ' typed.
                locPrimeiraVez = 0
                supLimpaForm(Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes any class-level recordset still assigned; a failure goes to supTrataErro rather than
    ''' a message box.
    ''' </summary>
    Sub Form_Unload(ByRef Cancel As Short)
        Try
            If Not snpAlmoxarifado Is Nothing Then
                snpAlmoxarifado.Close()
            End If

            If Not snpClassificacao Is Nothing Then
                snpClassificacao.Close()
            End If

            If Not snpSaldoLocalFisico Is Nothing Then
                snpSaldoLocalFisico.Close()
            End If
        Catch ex As Exception
            modRotinas.supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty field means all almoxarifados. A code is checked against the chosen UG when one
    ''' below 9990 is set, must exist (a blank description means it does not) and must be permitted
    ''' for the user. Any failure shows a message and returns focus to the field.
    ''' </summary>
    Sub mskcdAlmoxarifado_Leave()
        'Incluir o procedimento para o evento Leave no objeto mskcdAlmoxarifado..
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                lbldsAlmoxarifado.Caption = "Todos"
                Exit Sub
            End If

            'Verificar se o almoxarifado pertence à Unidade Gestora informada
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                'Trazer a descrição do almoxarifado respeitando o código da unidade
                If Not modCMUG.fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), _
                                                                 CInt(mskUnidadeGestora.Text), _
                                                                 locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            Else
                'Se não é um cara de UG definida, exibir todos os almoxarifados do sistema
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            End If

            If lbldsAlmoxarifado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            'CONSISTENCIA - ACESSO PERMITIDO AO ALMOXARIFADO
            'obs: aqui é que define o acesso a UG do usuário
            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the reduced class code, shows its description and stores its full code. A class
    ''' whose inNatureza is "S" switches the print filter to a prefix match. An empty field exits
    ''' before locLike is touched, but the print routine ignores locLike when the field is empty.
    ''' </summary>
    Sub mskcdClasseReduzido_Leave()
        'Incluir o procedimento para o evento Leave no objeto mskcdClasseReduzido..
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub

            ' Reset before the lookup, so a previously chosen "S" class does not leave prefix
            ' matching on.
            locLike = 0

            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL + " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpClassificacao) Then Exit Sub

            If snpClassificacao.RecordCount = 0 Then
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            lbldsClassificacao.Caption = snpClassificacao.Item("dsClassificacao").Value
            locClassificacao = snpClassificacao.Item("cdClassificacao").Value

            If snpClassificacao.Item("inNatureza").Value = "S" Then locLike = -1

            snpClassificacao.Close()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Requires an existing product, meaning a non-empty daMaterial from funProcuraDaProduto, whose
    ''' material type from funProcuraTpMaterial is 1.
    ''' </summary>
    Sub mskCdMaterial_Leave()
        'Incluir o procedimento para o evento Leave no objeto mskCdMaterial..
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                lbldaMaterial.Caption = ""
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' For the annual report, the year must lie between 1753 and the current year plus 500. For the
    ''' monthly report, the month/year is turned into a first-of-month date in mskdtMovimento and
    ''' checked both as a date and by funValidaMesAno; mskdtMovimento is then cleared again, and the
    ''' print routine refills it.
    ''' </summary>
    Sub mskDataReferencia_Leave()
        'Incluir o procedimento para o evento Leave no objeto mskDataReferencia..

        'Consistir a data informada
        Try
            If Not supValidaCampo(mskDataReferencia) Then Exit Sub
            If Not supCampoPreenchido(mskDataReferencia) Then Exit Sub
            If Me.TipoRelatorioInventario = enuTipoRelatorioInventario.Anual Then
                'Validação que verifica se o ano foi informado e se está entre 1.753 e data atual + 500
                If CDbl(mskDataReferencia.Text()) < 1753 Then
                    supSMsgBox("O ano não pode ser menor que 1753.", vbExclamation)
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub

                ElseIf CDbl(mskDataReferencia.Text()) > Year(Today()) + 500 Then
                    supSMsgBox("O ano não pode ser maior que " & CStr(Year(Today()) + 500) & ".", vbExclamation)
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub
                End If
            Else
                mskdtMovimento.Text = "01/" & mskDataReferencia.FormattedText

                If Not IsDate6(mskdtMovimento.FormattedText) Then
                    supSMsgBox("Data Inválida.", vbExclamation)
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub
                ElseIf Not funValidaMesAno(mskDataReferencia.FormattedText) Then
                    supSMsgBox("Data inválida.", vbExclamation)
                    supVoltaCampo(mskDataReferencia)
                    Exit Sub
                End If
                Me.mskdtMovimento.Clear()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' mskdtMovimento only carries a derived date for the print routine, so entering it sends focus
    ''' back to the reference field.
    ''' </summary>
    Sub mskdtMovimento_Enter()
        'Incluir o procedimento para o evento Enter no objeto mskdtMovimento..
        Try
            supVoltaCampo(mskDataReferencia)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region 'Procedimentos de evento

#Region "Procedimentos privados"

    Private Function Parametros_Cab() As String
        Try
            ' Builds the header tokens: the client name and the formatted reference, each wrapped
            ' in <@ @> and separated by one space. glbSQL is used as the buffer, which overwrites
            ' the last query text.
            glbSQL = "<@" & glbGenericas.NomeCliente & "@>" + Chr(32) & "<@"
            glbSQL = glbSQL & Me.mskDataReferencia.FormattedText & "@>"
            Return glbSQL
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Prints one line per physical location entry for the material in the almoxarifado, below the
    ''' material's row.
    ''' </summary>
    Private Sub subImprimeLocalFisico(ByVal pcdAlmoxarifado As Short, ByVal pcdMaterial As Integer)

        On Error GoTo Err_SubLocalFisico

        Dim lngCondicao1 As Short = 1
        Dim intIndex As Short
        Dim strLinha As String = ""

        ' The array is reset to indices 0 and 1 before each material. If the grid builder does not
        ' run or adds nothing, UBound stays 1 and nothing prints.
        ReDim locLocalFisico(0)
        ReDim locLocalFisico(1)

        ' Uses the same table family as the material row: the monthly location snapshot when
        ' locSaldoMensal is -1, and current location balances when it is 0.
        If locSaldoMensal Then
            glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido,"
            glbSQL = glbSQL + " LocalFisico.nrNivel, LocalFisico.inNatureza, SaldoLocalFisicoMensal.cdMaterial,"
            glbSQL = glbSQL + " SUM(SaldoLocalFisicoMensal.sldQuantidade) AS SaldoQtdade,"
            glbSQL = glbSQL + " SUM(SaldoLocalFisicoMensal.sldValor) AS SaldoValor"
            glbSQL = glbSQL + " FROM LocalFisico LEFT JOIN SaldoLocalFisicoMensal ON"
            glbSQL = glbSQL + " LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisicoMensal.cdLocalFisicoReduzido"
            ' Locations of nature "S" are always returned. Locations of nature "A" are returned
            ' only when they have a balance row for this almoxarifado and material, and, in the
            ' monthly table, for the reference period. Rows come out ordered by cdLocalFisico
            ' descending.
            glbSQL = glbSQL + " WHERE (LocalFisico.inNatureza = """ & "S" & Chr(34) & " OR"
            glbSQL = glbSQL + " (SaldoLocalFisicoMensal.cdAlmoxarifado = " & pcdAlmoxarifado
            glbSQL = glbSQL + " AND LocalFisico.inNatureza = " & "'A'"
            glbSQL = glbSQL + " AND SaldoLocalFisicoMensal.cdMaterial = " & pcdMaterial

            ' The annual snapshot choice mirrors the SaldoMensal query in the print routine: the
            ' latest snapshot whose year part is not after the reference year.
            If TipoRelatorioInventario = enuTipoRelatorioInventario.Anual Then
                glbSQL = glbSQL + " AND SaldoLocalFisicoMensal.mesanoSaldo = (SELECT TOP 1 SM.mesanoSaldo"
                glbSQL = glbSQL + "                                             FROM SaldoLocalFisicoMensal SM"
                glbSQL = glbSQL + "                                            WHERE SM.cdAlmoxarifado = SaldoLocalFisicoMensal.cdAlmoxarifado"
                glbSQL = glbSQL + "                                              AND SM.cdMaterial = SaldoLocalFisicoMensal.cdMaterial"
                glbSQL = glbSQL + "                                              AND RIGHT(SM.mesanoSaldo, 4) <= " & mskDataReferencia.FormattedText
                glbSQL = glbSQL + "                                            ORDER BY RIGHT(SM.mesanoSaldo, 4) DESC, SM.mesanoSaldo DESC)"
            Else
                glbSQL = glbSQL + " AND SaldoLocalFisicoMensal.MesAnoSaldo = " & Me.mskDataReferencia.Text
            End If

            glbSQL = glbSQL + "))"
            glbSQL = glbSQL + " GROUP BY LocalFisico.cdLocalFisico,"
            glbSQL = glbSQL + " LocalFisico.cdLocalFisicoReduzido, LocalFisico.nrNivel,"
            glbSQL = glbSQL + " LocalFisico.inNatureza, SaldoLocalFisicoMensal.cdMaterial"
            glbSQL = glbSQL + " ORDER BY LocalFisico.cdLocalFisico DESC"

        Else
            glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido,"
            glbSQL = glbSQL + " LocalFisico.nrNivel, LocalFisico.inNatureza, SaldoLocalFisico.cdMaterial,"
            glbSQL = glbSQL + " SUM(SaldoLocalFisico.sldQuantidade) AS SaldoQtdade,"
            glbSQL = glbSQL + " SUM(SaldoLocalFisico.sldValor) AS SaldoValor"
            glbSQL = glbSQL + " FROM LocalFisico LEFT JOIN SaldoLocalFisico ON"
            glbSQL = glbSQL + " LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido"
            glbSQL = glbSQL + " WHERE (LocalFisico.inNatureza = """ & "S" & Chr(34) & " OR"
            glbSQL = glbSQL + " (SaldoLocalFisico.cdAlmoxarifado = " & pcdAlmoxarifado
            glbSQL = glbSQL + " AND LocalFisico.inNatureza = " & "'A'"
            glbSQL = glbSQL + " AND SaldoLocalFisico.cdMaterial = " & pcdMaterial & "))"
            glbSQL = glbSQL + " GROUP BY LocalFisico.cdLocalFisico,"
            glbSQL = glbSQL + " LocalFisico.cdLocalFisicoReduzido, LocalFisico.nrNivel,"
            glbSQL = glbSQL + " LocalFisico.inNatureza ,SaldoLocalFisico.cdMaterial"
            glbSQL = glbSQL + " ORDER BY LocalFisico.cdLocalFisico DESC"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SERVIDOR_LOCAL, glbPlataforma, snpSaldoLocalFisico) Then Exit Sub


        ' The grid builder runs only when the query returned rows.
        If snpSaldoLocalFisico.RecordCount > 0 Then
            modCMLIB.subMontaTrueGridLocalFisico(snpSaldoLocalFisico, locLocalFisico, pcdAlmoxarifado, lngCondicao1, -1)
        End If

        strLinha = Space(140)

        ' Entries from index UBound - 2 down to 1 are printed; for example, UBound 5 prints
        ' indices 3, 2 and 1. Index 0 and the last two slots are never printed.
        If UBound6(locLocalFisico, 1) > 2 Then
            For intIndex = (UBound6(locLocalFisico, 1) - 2) To 1 Step -1

                If glbRelatorioCancelado Then
                    Exit For
                End If

                ' The same 140-character buffer is reused; each pass writes the location text from
                ' column 3 and the quantity from column 71 over the previous values.
                supMontaLinha(strLinha, Mid(locLocalFisico(intIndex).LocalFisico, 1, 70), 70, "E", 3)
                supMontaLinha(strLinha, Format6(locLocalFisico(intIndex).sldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 71)
                supImprimeLinha(strLinha, "")
            Next
        End If
        snpSaldoLocalFisico.Close()

        Exit Sub

Err_SubLocalFisico:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

#End Region 'Procedimentos privados

#Region "Construtor"
    ''' <summary>
    ''' Sets TipoRelatorioInventario and adapts the form: title, reference caption, and the mask
    ''' YYYY or MM/YYYY. The width is changed only when the form is an SUForm: 1830 for the year
    ''' mask and 2550 for month/year.
    ''' </summary>
    Public Sub subConfiguraRelatorio(ByVal parTipoInventario As enuTipoRelatorioInventario)
        TipoRelatorioInventario = parTipoInventario
        Select Case parTipoInventario
            Case enuTipoRelatorioInventario.Anual
                Me.Form.Text = "Inventário Anual"
                Me.mskDataReferencia.Caption = "Ano Referência"
                Me.mskDataReferencia.Mask = "YYYY"
                If TypeOf Form Is SUForm Then
                    CObj(Me.mskDataReferencia).Width = 1830
                End If
            Case enuTipoRelatorioInventario.Mensal
                Me.Form.Text = "Inventário Mensal"
                Me.mskDataReferencia.Caption = "Mês/Ano Referência"
                Me.mskDataReferencia.Mask = "MM/YYYY"
                If TypeOf Form Is SUForm Then
                    CObj(Me.mskDataReferencia).Width = 2550
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Hands the bound form to the base SUControlador.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
        'Insira aqui o código necessário para o construtor desta classe
    End Sub
#End Region 'Construtor
#Region "Propriedades dos controles do form atrelado"
    Private _mskDataReferencia As ISUMask
    Public Property mskDataReferencia() As ISUMask
        Get
            Return _mskDataReferencia
        End Get
        Set(ByVal value As ISUMask)
            _mskDataReferencia = value
        End Set
    End Property

    Private _mskcdAlmoxarifado As ISUMask
    Public Property mskcdAlmoxarifado() As ISUMask
        Get
            Return _mskcdAlmoxarifado
        End Get
        Set(ByVal value As ISUMask)
            _mskcdAlmoxarifado = value
        End Set
    End Property

    Private _mskcdClasseReduzido As ISUMask
    Public Property mskcdClasseReduzido() As ISUMask
        Get
            Return _mskcdClasseReduzido
        End Get
        Set(ByVal value As ISUMask)
            _mskcdClasseReduzido = value
        End Set
    End Property

    Private _mskcdMaterial As ISUMask
    Public Property mskcdMaterial() As ISUMask
        Get
            Return _mskcdMaterial
        End Get
        Set(ByVal value As ISUMask)
            _mskcdMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 restricts both balance queries to rows with sldValor &gt; 0.
    ''' </summary>
    Private _chkSaldoZero As ISUCheckBox
    Public Property chkSaldoZero() As ISUCheckBox
        Get
            Return _chkSaldoZero
        End Get
        Set(ByVal value As ISUCheckBox)
            _chkSaldoZero = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1 prints per-location lines through subImprimeLocalFisico under each material.
    ''' </summary>
    Private _chkLocalFisico As ISUCheckBox
    Public Property chkLocalFisico() As ISUCheckBox
        Get
            Return _chkLocalFisico
        End Get
        Set(ByVal value As ISUCheckBox)
            _chkLocalFisico = value
        End Set
    End Property

    Private _optAlmoxarifadoAlfabetico As ISUOptionButton
    Public Property optAlmoxarifadoAlfabetico() As ISUOptionButton
        Get
            Return _optAlmoxarifadoAlfabetico
        End Get
        Set(ByVal value As ISUOptionButton)
            _optAlmoxarifadoAlfabetico = value
        End Set
    End Property

    ''' <summary>
    ''' When selected, almoxarifados are sorted by UG code and then almoxarifado code; otherwise by
    ''' the two descriptions.
    ''' </summary>
    Private _optAlmoxarifadoNumerico As ISUOptionButton
    Public Property optAlmoxarifadoNumerico() As ISUOptionButton
        Get
            Return _optAlmoxarifadoNumerico
        End Get
        Set(ByVal value As ISUOptionButton)
            _optAlmoxarifadoNumerico = value
        End Set
    End Property

    Private _optMaterialNumerico As ISUOptionButton
    Public Property optMaterialNumerico() As ISUOptionButton
        Get
            Return _optMaterialNumerico
        End Get
        Set(ByVal value As ISUOptionButton)
            _optMaterialNumerico = value
        End Set
    End Property

    Private _optMaterialAlfabetico As ISUOptionButton
    Public Property optMaterialAlfabetico() As ISUOptionButton
        Get
            Return _optMaterialAlfabetico
        End Get
        Set(ByVal value As ISUOptionButton)
            _optMaterialAlfabetico = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1 groups materials by classification, with a heading and a financial subtotal per
    ''' group.
    ''' </summary>
    Private _chkClasse As ISUCheckBox
    Public Property chkClasse() As ISUCheckBox
        Get
            Return _chkClasse
        End Get
        Set(ByVal value As ISUCheckBox)
            _chkClasse = value
        End Set
    End Property

    ''' <summary>
    ''' Unidade gestora filter; empty, or codes of 9990 and above, add no UG restriction to the
    ''' queries.
    ''' </summary>
    Private _mskUnidadeGestora As ISUMask
    Public Property mskUnidadeGestora() As ISUMask
        Get
            Return _mskUnidadeGestora
        End Get
        Set(ByVal value As ISUMask)
            _mskUnidadeGestora = value
        End Set
    End Property

    Private _sbbButtonBar As ISUButtonBar
    Public Property sbbButtonBar() As ISUButtonBar
        Get
            Return _sbbButtonBar
        End Get
        Set(ByVal value As ISUButtonBar)
            _sbbButtonBar = value
        End Set
    End Property

    ''' <summary>
    ''' Helper field holding the first-day date derived from the reference. The print routine fills
    ''' it and reads it for the per-almoxarifado date test and the lot query.
    ''' </summary>
    Private _mskdtMovimento As ISUMask
    Public Property mskdtMovimento() As ISUMask
        Get
            Return _mskdtMovimento
        End Get
        Set(ByVal value As ISUMask)
            _mskdtMovimento = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1 prints lot and location lines for materials where funProcurainVencimento is
    ''' nonzero.
    ''' </summary>
    Private _chkLotePorLocal As ISUCheckBox
    Public Property chkLotePorLocal() As ISUCheckBox
        Get
            Return _chkLotePorLocal
        End Get
        Set(ByVal value As ISUCheckBox)
            _chkLotePorLocal = value
        End Set
    End Property

    Private _lbldsAlmoxarifado As ISULabel
    Public Property lbldsAlmoxarifado() As ISULabel
        Get
            Return _lbldsAlmoxarifado
        End Get
        Set(ByVal value As ISULabel)
            _lbldsAlmoxarifado = value
        End Set
    End Property

    Private _lbldsClassificacao As ISULabel
    Public Property lbldsClassificacao() As ISULabel
        Get
            Return _lbldsClassificacao
        End Get
        Set(ByVal value As ISULabel)
            _lbldsClassificacao = value
        End Set
    End Property

    Private _lbldaMaterial As ISULabel
    Public Property lbldaMaterial() As ISULabel
        Get
            Return _lbldaMaterial
        End Get
        Set(ByVal value As ISULabel)
            _lbldaMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' When selected, descriptions come from dsMaterial; otherwise from daMaterial, which
    ''' sbbButtonBar_Limpa makes the default.
    ''' </summary>
    Private _optDescricaoMaterial0 As ISUOptionButton
    Public Property optDescricaoMaterial0() As ISUOptionButton
        Get
            Return _optDescricaoMaterial0
        End Get
        Set(ByVal value As ISUOptionButton)
            _optDescricaoMaterial0 = value
        End Set
    End Property

    Private _optDescricaoMaterial1 As ISUOptionButton
    Public Property optDescricaoMaterial1() As ISUOptionButton
        Get
            Return _optDescricaoMaterial1
        End Get
        Set(ByVal value As ISUOptionButton)
            _optDescricaoMaterial1 = value
        End Set
    End Property
#End Region 'Propriedades dos controles do form atrelado
End Class
