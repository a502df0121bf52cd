Imports VB = Microsoft.VisualBasic
Imports VBRUN = Microsoft.VisualBasic.Constants
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls.modSUCONTROLS
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG
Imports [AS].Comum.modXLIB
Imports SUControls
Imports CM.Comum.modCMLIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods


''' <summary>
''' The ISUMask, option, frame and button-bar properties expose the form's controls, which the
''' handlers below read and set.
''' </summary>
Public Class clrRelBaixaInservivel
Inherits SULibrary.SUControlador

''' <summary>
''' Set on load and cleared on the first paint, so supLimpaForm runs once and not on every repaint.
''' </summary>
Dim locPrimeiraVez     As Short
Dim snpAlmoxarifado    As VBLibrary.DAORecordset
''' <summary>
''' Reopened and closed on each classification Leave and read only there.
''' </summary>
Dim snpClassificacao   As VBLibrary.DAORecordset
Dim locdtInicial       As String = ""
Dim locdtFinal         As String = ""
''' <summary>
''' Filled by mskcdClasseReduzido_Leave from the Classificacao row it finds. When locLike is True,
''' the print queries match cdClassificacao by this value as a prefix instead of matching
''' cdClasseReduzido exactly.
''' </summary>
Dim locClassificacao   As String = ""
''' <summary>
''' Reset to False on every classification lookup and set True only when the row found has
''' inNatureza "S".
''' </summary>
Dim locLike            As Boolean
Dim locCdClassificacao As Integer
''' <summary>
''' Receives the parsed date from supValidaData in the print routine, where only the pass or fail
''' result matters.
''' </summary>
Dim locData            As Date
''' <summary>
''' Holds the text of each report line before it goes to supImprimeLinha; it is reused for every
''' line.
''' </summary>
Dim locLinha           As String = ""

Public Property mskcdAlmoxarifado As ISUMask
Public Property mskcdUnidadeGestora As ISUMask
Public Property mskcdClasseReduzido As ISUMask
Public Property mskCdMaterial As ISUMask
Public Property mskdtFinal As ISUMask
Public Property mskdtInicial As ISUMask
Public Property optAnalitico As ISUOptionButton
Public Property optSintetico As ISUOptionButton
Public Property optAlmoxarifado As ISUOptionButton
Public Property optClassificacao As ISUOptionButton
Public Property optMaterial As ISUOptionButton
Public Property fraAgrupa As ISUFrame
Public Property sbbButtonBar As ISUButtonBar

Public Sub New(ByVal parForm As SUControls.ISUForm)

    MyBase.New(parForm)

End Sub
''' <summary>
''' Arms the first-paint flag, then applies the shared label style, centring and button permissions.
''' Errors here and in every handler are shown through supRetornaErroTraduzido instead of being
''' raised.
''' </summary>
Sub Form_Load()

    On Error GoTo TrataErro

    locPrimeiraVez = True

    Call supTornaLabelTransparente(Form)

    ' Centraliza o formulário.
    Call supCentralizaForm(Form)

    'MONTAGEM DO VETOR DE PERMISSÃO DOS BOTÕES
    Call supAtribuiPermissaoBotoes(Form)


    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub Form_Paint()

    'Inicializa os dados da tela.
    On Error GoTo TrataErro


    If locPrimeiraVez Then
        'Não permite que inicialize os campos novamente.
        locPrimeiraVez = False

        Call supLimpaForm(Form)

    End If

    Exit Sub
TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskcdAlmoxarifado_ButtonClick()

    On Error GoTo TrataErro

    '##################################################################
    '##### TRATAMENTO DO BOTAO DE PESQUISA DO CAMPO CÓDIGO DO ALMOXARIFADO #####
    '##################################################################
    'MONTAGEM DO FILTRO UTILIZADO PARA MOSTRAR AS INFORMACOES NO DBGRID
    glbCondicaoSQL = mskcdUnidadeGestora.Text

    ' fica disponivel somente os almoxarifados pertencentes a unidade gestora.
    ' Esta condicao vai ser utilizada no procedimento funConsultaTabela
    Call funConsultaTabela(16, "", False)

    ' An empty glbItemSelect means the lookup closed without a pick, so the field is left
    ' untouched. Otherwise the code is written in and TAB moves focus on, so leaving the field
    ' runs its validation on the chosen value.
    If glbItemSelect <> "" Then
        mskcdAlmoxarifado.Text = CStr(glbItemSelect)
        Call SendKeys("{TAB}", False)
    End If


    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskcdAlmoxarifado_Leave()

    Dim locmsgErro As String = ""

    On Error GoTo TrataErro

    ' A value rejected by supValidaCampo stops the handler before any lookup. A blank field is
    ' valid and means no almoxarifado condition at print time.
    If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

    If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
        mskcdAlmoxarifado.Description = "Todos"
        Exit Sub
    End If

    ' The pairing with the unit is checked only when a unit is filled in.
    ' fugValidaAlmoxarifadoPorUGInformada fills locmsgErro with the text to show when the check
    ' fails.
    If mskcdUnidadeGestora.Text <> "" Then
        If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskcdUnidadeGestora.Text, locmsgErro) Then
            Call supSMsgBox(locmsgErro, vbExclamation)
            Call supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If
    End If

    ' An empty description is treated as an unknown code by the test below.
    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

    If mskcdAlmoxarifado.Description = "" Then
        Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
        Call supVoltaCampo(mskcdAlmoxarifado)
        Exit Sub
    End If

    ' Verifica se o usuário tem acesso a este almoxarifado
    If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
        Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
        Call supVoltaCampo(mskcdAlmoxarifado)
        Exit Sub
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub


Sub mskcdClasseReduzido_ButtonClick()

    On Error GoTo TrataErro

    '##################################################################
    '  TRATAMENTO DO BOTAO DE PESQUISA DO CAMPO CLASSIFICACAO
    '##################################################################
    Call funConsultaTabela(6, "", False)

    ' Same pick-then-TAB pattern as the almoxarifado lookup.
    If glbItemSelect <> "" Then
        mskcdClasseReduzido.Text = CStr(glbItemSelect)
        Call SendKeys("{TAB}", False)
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

End Sub

Sub mskcdClasseReduzido_Leave()

    On Error GoTo TrataErro

    If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

    If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
        mskcdClasseReduzido.Description = "Todos"
        Exit Sub
    End If

    ' Cleared before the lookup, so a prefix match from an earlier classification does not carry
    ' into the next report.
    locLike = False
    glbSQL = "SELECT * FROM "
    glbSQL = glbSQL + "Classificacao "
    ' Val then CLng keep only the leading number of the text, so only digits reach the SQL; for
    ' example "0042" becomes 42.
    glbSQL = glbSQL + " WHERE cdClasseReduzido = " + CStr(CLng(Val(mskcdClasseReduzido.Text)))

    ' If the query cannot be opened, focus returns to the field with no message from this handler.
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpTotal, glbPlataforma, snpClassificacao) Then
        Call supVoltaCampo(mskcdClasseReduzido)
        Exit Sub
    End If

    ' No row means the reduced code is not registered.
    If snpClassificacao.RecordCount = 0 Then
        Call supSMsgBox("Classificação não cadastrada!", vbExclamation)
        Call supVoltaCampo(mskcdClasseReduzido)
        Exit Sub
    End If

    mskcdClasseReduzido.Description = CStr(snpClassificacao!dsclassificacao.Value)
    ' cdClassificacao is kept as text for the LIKE prefix and also as an integer.
    locClassificacao = CStr(snpClassificacao!cdClassificacao.Value)
    locCdClassificacao = CInt(snpClassificacao!cdClassificacao.Value)
    ' A nature of "S" switches the report filter from the exact reduced code to every
    ' classification whose code starts with this one.
    If snpClassificacao!inNatureza.Value = "S" Then
        locLike = True
    End If

    snpClassificacao.Close()

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

End Sub


Sub mskCdMaterial_ButtonClick()

    On Error GoTo TrataErro

    '#################################################################################
    '  TRATAMENTO DO BOTAO DE PESQUISA DO CAMPO CODIGO DO MATERIAL DE CONSUMO - ALWLIB
    '#################################################################################
    Call funConsultaTabela(12, "", False)

    If glbItemSelect <> "" Then
        mskCdMaterial.Text = CStr(glbItemSelect)
        Call SendKeys("{TAB}", False)
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskcdMaterial_Leave()

    On Error GoTo TrataErro

    If Not supValidaCampo(mskCdMaterial) Then Exit Sub

    If String.IsNullOrEmpty(mskCdMaterial.Text) Then
        mskCdMaterial.Description = "Todos"
        Exit Sub
    End If

    ' As with the almoxarifado, an empty description from funProcuraDaProduto counts as an unknown
    ' product.
    mskCdMaterial.Description = funProcuraDaProduto(mskCdMaterial.Text, 1, 0)
    If mskCdMaterial.Description = "" Then
        Call supSMsgBox("Produto não cadastrado!", vbExclamation)
        Call supVoltaCampo(mskCdMaterial)
        Exit Sub
    End If


    ' Only products whose funProcuraTpMaterial type is 1 are accepted; any other type sends focus
    ' back to the field.
    If funProcuraTpMaterial(mskCdMaterial.Text) <> 1 Then

        Call supSMsgBox("Produto não é material de consumo.", vbExclamation)
        Call supVoltaCampo(mskCdMaterial)
        Exit Sub

    End If



    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskcdUnidadeGestora_ButtonClick()

    On Error GoTo TrataErro

    '#################################################################################
    '  TRATAMENTO DO BOTAO DE PESQUISA DA UNIDADE GESTORA
    '#################################################################################
    glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
    Call funConsultaTabela(78, "", False)
    If glbItemSelect <> "" Then

        ' Unlike the other lookups, the code comes from supRetiraRetorno and the description is
        ' filled in here, with no TAB sent.
        mskcdUnidadeGestora.Text = supRetiraRetorno()
        mskcdUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskcdUnidadeGestora.Text)

    End If


    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskCdUnidadeGestora_Leave()

    On Error GoTo TrataErro

    If Not supValidaCampo(mskcdUnidadeGestora) Then Exit Sub

    If String.IsNullOrEmpty(mskcdUnidadeGestora.Text) Then
        mskcdUnidadeGestora.Description = "Todos"
        Exit Sub
    End If

    ' VERIFICACAO DE PERMISSAO DE ACESSO A UNIDADE.
    If fugValidaPermissaoUG(glbCdUsuario, mskcdUnidadeGestora.Text, True) = False Then
        mskcdUnidadeGestora.Clear()
        Call supVoltaCampo(mskcdUnidadeGestora)
    Else
        mskcdUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskcdUnidadeGestora.Text)
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskdtFinal_Leave()

    On Error GoTo TrataErro

    If Not supValidaCampo(mskdtFinal) Then Exit Sub

    ' Both dates are parsed first; if either is invalid, the range check is skipped.
    If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

    If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub


    ' DateDiff6 counts days from the final date to the initial one, so a positive result means the
    ' initial date is later. Example: final on day 10 and initial on day 15 of the same month
    ' gives 5, which is rejected.
    If (DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) > 0 Then
        Call supSMsgBox("Data final não pode ser menor que a data inicial!", vbExclamation)
        Call supVoltaCampo(mskdtFinal)
        Exit Sub
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub mskdtInicial_Leave()

    On Error GoTo TrataErro

    If Not supValidaCampo(mskdtInicial) Then Exit Sub
    If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub

    ' The range is checked only once the final date is filled in. The arguments run the other way
    ' from mskdtFinal_Leave, so here a negative count is the error.
    If mskdtFinal.Text <> "" Then
        If (DateDiff6("d", mskdtInicial.FormattedText, mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) < 0 Then
            Call supSMsgBox("Data final não pode ser menor que a data inicial!", vbExclamation)
            Call supVoltaCampo(mskdtInicial)
            Exit Sub
        End If
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub optAnalitico_Click()

    On Error GoTo TrataErro

    ' The analytic layout has no grouping, so the grouping options and their frame are disabled.
    optAnalitico.Value = True
    optSintetico.Value = False
    optAlmoxarifado.Enabled = False
    optClassificacao.Enabled = False
    optMaterial.Enabled = False
    fraAgrupa.Enabled = False

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

Sub optSintetico_Click()

    On Error GoTo TrataErro

    optAnalitico.Value = False
    optSintetico.Value = True

    ' Grouping is enabled again only while the synthetic option itself is enabled.
    If optSintetico.Enabled Then
        fraAgrupa.Enabled = True
        optAlmoxarifado.Enabled = True
        optClassificacao.Enabled = True
        optMaterial.Enabled = True
    End If

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub

''' <summary>
''' Validates the period, opens the header query, prints the chosen layout, then finalises the
''' report and clears the form. Each filter left blank adds no SQL condition.
''' </summary>
Sub sbbButtonBar_Imprime()

    On Error GoTo TrataErro

    Dim snpMaterial          As VBLibrary.DAORecordset
    Dim snpMovimento         As VBLibrary.DAORecordset
    Dim locTitulo            As String     = ""
    ' A 112-dash rule that separates column headers, items and groups.
    Dim locLinhaConstante    As String     = String6(112, "-")
    Dim locTitulo1           As String
    Dim locTextoAgrupa       As String     = ""
    Dim locValorBaixado      As Double

    ' Both dates are validated again here, independently of the Leave handlers.
    If Not supValidaData(mskdtInicial, locData) Then Exit Sub
    If Not supValidaData(mskdtFinal, locData) Then Exit Sub
    If (DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) > 0 Then
        Call supSMsgBox("Data Inicial maior que a final !", vbExclamation)
        Call supVoltaCampo(mskdtFinal)
        Exit Sub
    End If

    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

    ' The header query returns one row per combination of write-off number, unit, almoxarifado,
    ' reduced classification, date, motive and classification, with GROUP BY acting as a distinct.
    ' A write-off whose items fall in two classifications yields two rows, each later printed with
    ' only that classification's items.
    glbSQL = " SELECT movimento.nrbaixainservivel, almoxarifado.cdunidadegestora, almoxarifado.cdalmoxarifado, classificacao.cdclassereduzido,"
    glbSQL = glbSQL + " baixainservivel.dtmovimento, baixainservivel.cdmotivo, classificacao.cdClassificacao, classificacao.dsClassificacao"
    glbSQL = glbSQL + " FROM   ((classificacao"
    glbSQL = glbSQL + " INNER JOIN produto ON classificacao.cdclassereduzido = produto.cdclassereduzido)"
    glbSQL = glbSQL + " INNER JOIN movimento ON produto.cdmaterial = movimento.cdmaterial)"
    glbSQL = glbSQL + " INNER JOIN almoxarifado ON movimento.cdalmoxarifado = almoxarifado.cdalmoxarifado"
    ' The join to unidadegestoraxalmoxarifado keeps only almoxarifados linked to their own unit in
    ' that table.
    glbSQL = glbSQL + " INNER JOIN unidadegestoraxalmoxarifado ugxa ON ugxa.cdunidadegestora = almoxarifado.cdunidadegestora"
    glbSQL = glbSQL + " AND ugxa.cdalmoxarifado = almoxarifado.cdalmoxarifado"
    ' Matching on both number and almoxarifado keeps equal write-off numbers in different
    ' almoxarifados apart.
    glbSQL = glbSQL + " INNER JOIN baixainservivel ON baixainservivel.nrbaixainservivel = movimento.nrbaixainservivel"
    glbSQL = glbSQL + "                           and baixainservivel.cdAlmoxarifado = movimento.cdAlmoxarifado"
    ' Dates are written as #mm/dd/yyyy# literals, the Jet form, whatever display format the masks
    ' use. Both ends of the range are inclusive.
    glbSQL = glbSQL + " WHERE (Movimento.dtMovimento >= #" + Format6(mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) + "#"
    glbSQL = glbSQL + " AND Movimento.dtMovimento <= #" + Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) + "#)"
    glbSQL = glbSQL + " AND Movimento.cdOperacao = 15"
    glbSQL = glbSQL + " AND Almoxarifado.cdAlmoxarifado In "
    glbSQL = glbSQL + " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & CStr(glbCdUsuario) & " ) "

    ' A unit code of 9990 or more adds no unit condition. For example, 12 adds cdUnidadeGestora =
    ' 12, while 9995 adds nothing.
    If mskcdUnidadeGestora.Text <> "" And Val(mskcdUnidadeGestora.Text) < 9990 Then
        glbSQL = glbSQL + " AND Almoxarifado.cdUnidadeGestora = " + CStr(CLng(Val(mskcdUnidadeGestora.Text)))
    End If

    If mskcdAlmoxarifado.Text <> "" Then
        glbSQL = glbSQL + " And Almoxarifado.cdAlmoxarifado = " + CStr(CLng(Val(mskcdAlmoxarifado.Text)))
    End If

    glbSQL = glbSQL + " AND UGxA.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PERMISSAOALMOXARIFADO WHERE CdUsuario = " & CStr(glbCdUsuario) & ")"

    If mskCdMaterial.Text <> "" Then
        glbSQL = glbSQL + " AND Movimento.cdMaterial = " + CStr(CLng(Val(mskCdMaterial.Text)))
    End If

    ' The form of this condition depends on locLike from the last classification Leave: an exact
    ' reduced code normally, or LIKE with the Jet wildcard *. With locClassificacao "31", the
    ' condition is LIKE '31*' and matches every classification code that starts with 31.
    If mskcdClasseReduzido.Text <> "" Then

        If Not locLike Then
            glbSQL = glbSQL + " AND Classificacao.cdClasseReduzido = " + CStr(CLng(Val(mskcdClasseReduzido.Text)))
        Else
            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & locClassificacao & "*'"
        End If

    End If

    glbSQL = glbSQL + " GROUP BY movimento.nrbaixainservivel, almoxarifado.cdunidadegestora, "
    glbSQL = glbSQL + " almoxarifado.cdAlmoxarifado , Classificacao.cdclassereduzido, "
    glbSQL = glbSQL + " baixainservivel.dtmovimento, baixainservivel.cdmotivo,classificacao.cdClassificacao, classificacao.dsClassificacao"


    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpTotal, glbPlataforma, snpMovimento) Then
        Exit Sub
    End If
    ' EOF straight after opening means no matching movement, so the form is cleared and nothing is
    ' printed.
    If snpMovimento.EOF Then
        Call supSMsgBox("Não existe movimento neste período.", vbExclamation)
        Call supLimpaForm(Form)
        Exit Sub
    End If

    ' The title is built from <@...@> segments: client name, report name, then the layout chosen
    ' by the options.
    locTitulo = "<@" + glbGenericas.NomeCliente + "@>"
    locTitulo = locTitulo + "<@Baixa de Inservível@>"

    If optSintetico.Value Then
        If optAlmoxarifado.Value Then
            locTitulo = locTitulo + "<@Sintético por Almoxarifado@>"
        ElseIf optClassificacao.Value Then
            locTitulo = locTitulo + "<@Sintético por Classificação@>"
        Else
            locTitulo = locTitulo + "<@Sintético por Material@>"
        End If
    Else
        locTitulo = locTitulo + "<@Analítico@>"
    End If

    If Not supInicializaRelatorio(63, locTitulo, Nothing) Then Exit Sub

    locLinha = "De " & Format6(mskdtInicial.FormattedText, "dd/mm/yyyy", 0, 0) & " até " & Format6(mskdtFinal.FormattedText, "dd/mm/yyyy", 0, 0)
    Call supImprimeLinha(locLinha, "")
    If mskcdClasseReduzido.Text <> "" Then
        ' The header shows the full classification code looked up from the reduced code, not the
        ' typed value.
        locLinha = "Classificação: " + funProcuraCdClassificacao(mskcdClasseReduzido.Text) + " - " + funProcuradsClassificacao(funProcuraCdClassificacao(mskcdClasseReduzido.Text))
        Call supImprimeLinha(locLinha, "")
    End If

    ' In the analytic layout, each header row prints a block with number, unit, almoxarifado,
    ' classification, date and motive, followed by its materials and their total.
    If Not optSintetico.Value Then

        Do While Not snpMovimento.EOF
            locLinha = "Classificação: " & snpMovimento!cdClassificacao.Value & " - " & snpMovimento!dsclassificacao.Value
            Call supImprimeLinha(locLinha, "")
            locTitulo1 = ""
            Call supImprimeLinha(locTitulo1, "")
            locLinha = "Número: " & snpMovimento!nrBaixaInservivel.Value
            Call supImprimeLinha(locLinha, "")
            locLinha = "Unidade Gestora: " & Format6(snpMovimento!cdUnidadeGestora.Value, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(snpMovimento!cdUnidadeGestora.Value)
            Call supImprimeLinha(locLinha, "")
            locLinha = "Almoxarifado: " & funProcuraDsAlmoxarifado(snpMovimento!cdAlmoxarifado.Value)
            Call supImprimeLinha(locLinha, "")
            locLinha = "Classificação: " & snpMovimento!cdClassificacao.Value & " - " & snpMovimento!dsclassificacao.Value
            Call supImprimeLinha(locLinha, "")

            locLinha = "Data: " & Format6(snpMovimento!dtMovimento.Value, "dd/mm/yyyy", 0, 0)
            Call supImprimeLinha(locLinha, "")

            locLinha = "Motivo: " & snpMovimento!cdMotivo.Value & " - " & funProcuraDsMotivo(snpMovimento!cdMotivo.Value)
            Call supImprimeLinha(locLinha, "")
            locTitulo1 = ""
            Call supImprimeLinha(locTitulo1, "")
            locLinha = "Materiais Baixados"

            Call supImprimeLinha(locLinha, "<N>")

            ' The column widths match the item line below: code right-aligned in 13, description
            ' 37, unit 7, balance and quantity 12 each, value 15.
            locLinha = Space(7) + "Código" + Space(1) + "| Descrição" + Space(29) + "| Unidade |" + Space(8) + "Saldo |" + Space(3) + "Quantidade |" + Space(4) + "Valor Líquido"
            Call supImprimeLinha(locLinha, "")

            locLinha = locLinhaConstante
            Call supImprimeLinha(locLinha, "")

            glbSQL = " SELECT movimento.cdmaterial, produto.damaterial, produto.cdunidademedida, movimento.sldquantidade, "
            glbSQL = glbSQL + " movimento.qtdeSaida , movimento.vlCustoItem, movimento.dsjustificativabaixa, UnidadeMedida.dsUnidadeMedida"
            glbSQL = glbSQL + " FROM movimento"
            glbSQL = glbSQL + " INNER JOIN produto"
            glbSQL = glbSQL + " ON produto.cdmaterial = movimento.cdmaterial"
            glbSQL = glbSQL + " inner join UnidadeMedida on UnidadeMedida.cdUnidadeMedida = Produto.cdUnidadeMedida"
            ' The write-off number is quoted as text with any single quote doubled. Appending ""
            ' first turns a Null into an empty string.
            glbSQL = glbSQL & " WHERE nrbaixainservivel = '" & Replace(snpMovimento!nrBaixaInservivel.Value & "", "'", "''") & "'"
            glbSQL = glbSQL & "   and cdAlmoxarifado = " & snpMovimento!cdAlmoxarifado.Value
            ' Filtering by the row's reduced classification keeps each block to the items of that
            ' classification.
            glbSQL = glbSQL & "   and Produto.cdClasseReduzido = " & snpMovimento!cdClasseReduzido.Value

            ' Reset for each write-off, so the total printed after the items covers this block
            ' only.
            locValorBaixado = 0

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpTotal, glbPlataforma, snpMaterial) Then
                Exit Sub
            End If

            Do While Not snpMaterial.EOF


                ' The code is right-aligned in 13 columns, so code 457 gets 10 leading spaces. The
                ' description is cut to 36 characters and padded to 37.
                locLinha = Space(13 - Len6(CStr(snpMaterial!cdMaterial.Value))) & snpMaterial!cdMaterial.Value & " | " & Mid(CStr(snpMaterial!daMaterial.Value), 1, 36) & Space(37 - Len6(Mid(CStr(snpMaterial!daMaterial.Value), 1, 36)))
                ' Unit text longer than 7 characters is cut to 7; shorter text is padded to 7.
                If Len6(snpMaterial!dsUnidadeMedida.Value) > 7 Then
                    locLinha = locLinha + " | " + Mid(CStr(snpMaterial!dsUnidadeMedida.Value), 1, 7)
                Else
                    locLinha = locLinha & " | " & snpMaterial!dsUnidadeMedida.Value & Space(7 - Len6(snpMaterial!dsUnidadeMedida.Value))
                End If
                ' Balance and quantity use the material quantity mask from glbMascaraQtdeMaterial
                ' and are right-aligned in 12 columns.
                locLinha = locLinha + " | " + Space(12 - Len6(Format6(snpMaterial!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Formatacao), 0, 0))) + Format6(snpMaterial!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Formatacao), 0, 0) + " | " + Space(12 - Len6(Format6(snpMaterial!qtdeSaida.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Formatacao), 0, 0)))

                ' The value column shows the unit cost vlCustoItem, right-aligned in 15 with
                ' #,##0.00. For example, 1234.5 prints as 1,234.50 (8 characters) after 7 spaces
                ' under a comma-grouping locale.
                locLinha = locLinha + Format6(snpMaterial!qtdeSaida.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Formatacao), 0, 0) + " | " + Space(15 - Len6(Format6(snpMaterial!vlCustoItem.Value, "#,##0.00", 0, 0))) + Format6(snpMaterial!vlCustoItem.Value, "#,##0.00", 0, 0)
                ' The block total uses cost times quantity out, not the printed unit value: a cost
                ' of 2.50 with 4 out adds 10.00.
                locValorBaixado = locValorBaixado + snpMaterial!vlCustoItem.Value * snpMaterial!qtdeSaida.Value
                Call supImprimeLinha(locLinha, "")

                locLinha = "Justificativa: "
                ' The label goes out with the <CR> option. The justification, with double spaces
                ' collapsed by funRemoveEspacoDuplo, is then passed to supWordWrapString.
                Call supImprimeLinha(locLinha, "<CR>")
                Call supWordWrapString(funRemoveEspacoDuplo(snpMaterial!dsjustificativabaixa.Value), 97, 15, True)

                Call supImprimeLinha(locLinha, "")
                locLinha = locLinhaConstante
                Call supImprimeLinha(locLinha, "")

                snpMaterial.MoveNext()
            Loop

            ' The total is right-aligned in 16 columns after a 73-space indent.
            locLinha = Space(73) + "Valor Total da Baixa |" + Space(16 - Len6(Format6(locValorBaixado, "#,##0.00", 0, 0))) + Format6(locValorBaixado, "#,##0.00", 0, 0)
            Call supImprimeLinha(locLinha, "")

            snpMovimento.MoveNext()
        Loop

    Else

        '################################ SINTETICO #########################################

        locTitulo1 = ""
        Call supImprimeLinha(locTitulo1, "")

        ' locTextoAgrupa serves as both the select list and the GROUP BY clause, and the detail
        ' loop reads the matching columns. The option checks here and in that loop must therefore
        ' stay in the same order.
        If optAlmoxarifado.Value Then

            locTextoAgrupa = " ALMOXARIFADO.cdAlmoxarifado, ALMOXARIFADO.dsAlmoxarifado "

            locLinha = "Almoxarifado" + Space(30)

        ElseIf optClassificacao.Value Then

            locTextoAgrupa = " classificacao.cdclassificacao, classificacao.dsclassificacao "

            locLinha = "Classificação" + Space(29)

        Else

            locTextoAgrupa = "PRODUTO.cdMaterial, PRODUTO.daMaterial "

            locLinha = "Material" + Space(34)

        End If

        locLinha = locLinha + " | " + Space(8) + "Quantidade Total Baixado |" + Space(13) + "Valor Total Baixado"
        Call supImprimeLinha(locLinha, "")

        locLinha = locLinhaConstante
        Call supImprimeLinha(locLinha, "")

        ' Each group sums quantity out, and its value sums cost times quantity, the same product
        ' used for the analytic block total.
        glbSQL = " SELECT " + locTextoAgrupa
        glbSQL = glbSQL + " , SUM(movimento.qtdeSaida) qtdBaixado,"
        glbSQL = glbSQL + " SUM(movimento.vlCustoItem * movimento.qtdeSaida)  vlBaixado"
        glbSQL = glbSQL + " FROM   ( ( classificacao"
        glbSQL = glbSQL + " INNER JOIN produto"
        glbSQL = glbSQL + " ON classificacao.cdclassereduzido = produto.cdclassereduzido )"
        glbSQL = glbSQL + " INNER JOIN movimento"
        glbSQL = glbSQL + " ON produto.cdmaterial = movimento.cdmaterial )"
        glbSQL = glbSQL + " INNER JOIN almoxarifado"
        glbSQL = glbSQL + " ON movimento.cdalmoxarifado = almoxarifado.cdalmoxarifado"
        glbSQL = glbSQL + " INNER JOIN unidadegestoraxalmoxarifado ugxa"
        glbSQL = glbSQL + " ON ugxa.cdunidadegestora = almoxarifado.cdunidadegestora"
        glbSQL = glbSQL + " AND ugxa.cdalmoxarifado = almoxarifado.cdalmoxarifado"

        glbSQL = glbSQL + " WHERE  ( movimento.dtmovimento >= #" + Format6(mskdtInicial.FormattedText, "mm/dd/yyyy", 0, 0) + "#"
        glbSQL = glbSQL + " AND movimento.dtmovimento <= #" + Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) + "#)"
        glbSQL = glbSQL + " AND movimento.cdoperacao = 15"
        ' These are the same date, operation, permission and filter conditions as the header
        ' query, so both layouts cover the same movements.
        glbSQL = glbSQL + " AND almoxarifado.cdalmoxarifado IN (SELECT cdalmoxarifado"
        glbSQL = glbSQL + " From permissaoalmoxarifado"
        glbSQL = glbSQL + " WHERE  cdusuario = " & CStr(glbCdUsuario) & " ) "

        glbSQL = glbSQL + " AND ugxa.cdalmoxarifado IN (SELECT cdalmoxarifado"
        glbSQL = glbSQL + " From permissaoalmoxarifado"
        glbSQL = glbSQL + " WHERE  cdusuario = " & CStr(glbCdUsuario) & " ) "

        If mskcdUnidadeGestora.Text <> "" And Val(mskcdUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL + " AND Almoxarifado.cdUnidadeGestora = " + CStr(CLng(Val(mskcdUnidadeGestora.Text)))
        End If
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL + " And Almoxarifado.cdAlmoxarifado = " + CStr(CLng(Val(mskcdAlmoxarifado.Text)))
        End If
        If mskCdMaterial.Text <> "" Then
            glbSQL = glbSQL + " AND Movimento.cdMaterial = " + CStr(CLng(Val(mskCdMaterial.Text)))
        End If
        If mskcdClasseReduzido.Text <> "" Then

            If Not locLike Then
                glbSQL = glbSQL + " AND Classificacao.cdClasseReduzido = " + CStr(CLng(Val(mskcdClasseReduzido.Text)))
            Else
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & locClassificacao & "*'"
            End If

        End If

        glbSQL = glbSQL + " GROUP  BY " + locTextoAgrupa

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpTotal, glbPlataforma, snpMaterial) Then
            Exit Sub
        End If

        Do While Not snpMaterial.EOF
            'Imprime as linhas de detalhe do relatório
            If optAlmoxarifado.Value Then
                locLinha = snpMaterial!cdAlmoxarifado.Value & " - " & snpMaterial!dsAlmoxarifado.Value
            ElseIf optClassificacao.Value Then
                locLinha = snpMaterial!cdClassificacao.Value & " - " & snpMaterial!dsclassificacao.Value
            Else
                locLinha = snpMaterial!cdMaterial.Value & " - " & snpMaterial!daMaterial.Value
            End If

            ' The label is cut to 42 characters and padded to 42 so the columns line up.
            locLinha = Mid(locLinha, 1, 42) + Space(42 - Len6(Mid(locLinha, 1, 42))) + " | "

            ' Quantity is right-aligned in 32 columns and value in 31, both with #,##0.00.
            locLinha = locLinha + Space(32 - Len6(Format6(snpMaterial!qtdBaixado.Value, "#,##0.00", 0, 0))) + Format6(snpMaterial!qtdBaixado.Value, "#,##0.00", 0, 0) + " | " + Space(31 - Len6(Format6(snpMaterial!vlBaixado.Value, "#,##0.00", 0, 0)))
            locLinha = locLinha + Format6(snpMaterial!vlBaixado.Value, "#,##0.00", 0, 0)

            ' locValorBaixado starts at 0 as a local and adds every group's value for the grand
            ' total.
            locValorBaixado = locValorBaixado + snpMaterial!vlBaixado.Value

            ' Imprime linha de detalhe
            Call supImprimeLinha(locLinha, "")

            locLinha = locLinhaConstante
            Call supImprimeLinha(locLinha, "")

            snpMaterial.MoveNext()

        Loop

        ' The grand total is right-aligned in 32 columns after a 55-space indent.
        locLinha = Space(55) + "Valor Total das Baixas |" + Space(32 - Len6(Format6(locValorBaixado, "#,##0.00", 0, 0))) + Format6(locValorBaixado, "#,##0.00", 0, 0)
        Call supImprimeLinha(locLinha, "")

        snpMovimento.MoveNext()

    End If

    ' Both layouts end here: the report is finalised and the form cleared.
    Call supFinalizaRelatorio(Nothing)
    Call supLimpaForm(Form)

    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

    Exit Sub

TrataErro:

    ' Restores the normal pointer before showing the translated error message.
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    Exit Sub
    Resume
End Sub


''' <summary>
''' Builds a comma-separated list of the almoxarifado codes in PermissaoAlmoxarifado for
''' glbCdUsuario; codes 3, 7 and 12 give "3,7,12". It returns an empty string if the query cannot be
''' opened.
''' </summary>
Private Function funAchaAlmox() As String

    On Error GoTo TrataErro

    Dim snpAlmox As VBLibrary.DAORecordset

    Dim sAlmoxs As String = ""

    funAchaAlmox = ""
    sAlmoxs = "SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
    sAlmoxs = sAlmoxs + " WHERE cdUsuario = " & CStr(glbCdUsuario)

    If Not supCreateRecordset(sAlmoxs, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpTotal, glbPlataforma, snpAlmox) Then
        Exit Function
    End If

    sAlmoxs = ""
    Do While Not snpAlmox.EOF

        sAlmoxs = sAlmoxs & snpAlmox!cdAlmoxarifado.Value & ","
        snpAlmox.MoveNext()

    Loop

    ' Drops the trailing comma left by the loop.
    sAlmoxs = Mid(sAlmoxs, 1, Len6(sAlmoxs) - 1)

    funAchaAlmox = sAlmoxs

    snpAlmox.Close()

    Exit Function
TrataErro:

    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Function

''' <summary>
''' Resets the filters to their defaults: all code fields blank, synthetic output grouped by
''' almoxarifado with the grouping options enabled, and the period from the first of the current
''' month to today.
''' </summary>
Sub sbbButtonBar_Limpa()

    On Error GoTo TrataErro

    mskcdUnidadeGestora.Clear()
    mskcdAlmoxarifado.Clear()
    mskcdClasseReduzido.Clear()
    mskCdMaterial.Clear()
    mskdtInicial.Clear()
    mskdtFinal.Clear()
    optSintetico.Value = True
    optAnalitico.Value = False
    optAlmoxarifado.Value = True
    optClassificacao.Value = False
    optMaterial.Value = False
    fraAgrupa.Enabled = True
    optAlmoxarifado.Enabled = True
    optClassificacao.Enabled = True
    optMaterial.Enabled = True

    If String.IsNullOrEmpty(mskdtInicial.Text) Then
        ' Takes today's date as text from its fourth character, which is the month and year part
        ' for a dd/mm/yyyy format, and puts day 01 in front.
        mskdtInicial.Text = "01/" & Mid(Today, 4)
    End If

    If String.IsNullOrEmpty(mskdtFinal.Text) Then
        mskdtFinal.Text = CStr(Today)
    End If

    ' Focus returns to the unit field.
    Call supVoltaCampo(mskcdUnidadeGestora)

    Exit Sub

TrataErro:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
End Sub


End Class
