' Runs a consumption query screen. The user picks a requesting location, product, classification,
' period, product types and row order, and the screen lists requested, delivered and returned
' quantities plus a cost value for requested minus supplied quantities. sbbButtonBar_Consulta
' validates the criteria and runs a probe query to see whether any movement matches. It then sets
' locqtMeses and calls ConsultaMaterial and, when glbConsultaClasse allows it,
' ConsultaClassificacao. Each builds SQL in the shared glbSQL, fills locConsumoMaterial or
' locConsumoClasse through the subMontaTG routines, and the grids read those arrays row by row in
' their Fetch handlers. The Leave handlers must run before a query, since they fill
' locCdClassificacao and loccdLocalizacao, which the SQL builders use as prefix filters;
' sbbButtonBar_Limpa and InicializaCampos reset all of this state.
#Region "Imports"

Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports SULibrary
Imports SULibrary.modSUControles
Imports SULibrary.modSUGRID
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary.VB6Operators
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Structures
Imports VBLibrary.VB6Variables
Imports VBLibrary.VBRUN.FileAttribute
Imports VBLibrary.VBRUN.MsgBoxStyle
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VBLibrary
Imports VisualBasic6_Support

#End Region

Public Class clrConsultaDemandaReprimida
    Inherits SUControlador

#Region "Variáveis Locais"

    ''' <summary>
    ''' Form_Load sizes this to four entries and writes captions for the three tabs into indices 1
    ''' to 3; index 0 stays empty.
    ''' </summary>
    Private locTabItens() As String

    ''' <summary>
    ''' Rows shown by the classification grid, filled by subMontaTGConsumoClasse. The Fetch handler
    ''' reads them from the highest index downwards and never reads index 0, so ReDim to 0 leaves
    ''' the grid with nothing to show.
    ''' </summary>
    Private locConsumoClasse() As typConsumoClasse
    ''' <summary>
    ''' Rows shown by the product grid, filled by subMontaTGConsumoMaterial and read by
    ''' trgConsumoMaterial_Fetch and the double-click handler with the same reversed indexing as
    ''' locConsumoClasse.
    ''' </summary>
    Private locConsumoMaterial() As typConsumoMaterial
    ''' <summary>
    ''' Start of the period as a date string. It is passed to supValidaData in day mode and rebuilt
    ''' from the month text in month mode. All three SQL builders write it as an mm/dd/yyyy literal.
    ''' </summary>
    Private locdtInicio As String = ""
    ''' <summary>
    ''' End of the period, set the same way as locdtInicio. In month mode it is the last day of the
    ''' end month, so the whole month is included by the &lt;= comparison.
    ''' </summary>
    Private locdtFim As String = ""
    ''' <summary>
    ''' Divisor applied to every SUM in the two aggregate queries. It is 1 in day mode and the
    ''' inclusive month count in month mode. Example: start month 03 and end month 05 of one year
    ''' give DateDiff "m" of 2, plus 1, so 3.
    ''' </summary>
    Private locqtMeses As Short
    ''' <summary>
    ''' Holds -1 (True) when at most one product type is checked and 0 otherwise. It decides whether
    ''' the classification query runs and whether its grid and panel are enabled.
    ''' chkTipoProduto_Click sets it, and InicializaCampos calls that routine, so it is set before
    ''' any query.
    ''' </summary>
    Private glbConsultaClasse As Short
    ''' <summary>
    ''' Classification code found by mskcdClasseReduzido_Leave when the lookup result starts with
    ''' "S". When set, the queries filter with a LIKE prefix on cdClassificacao; when empty, they
    ''' compare the reduced class code exactly.
    ''' </summary>
    Private locCdClassificacao As String = ""
    ''' <summary>
    ''' Location code found by mskcdLocalReduzido_Leave when the lookup result starts with "S". It
    ''' is used as a LIKE prefix on cdLocalizacao; when empty, the queries compare cdLocalReduzido
    ''' to the typed number.
    ''' </summary>
    Private loccdLocalizacao As String = ""

#End Region

#Region "Constructor"

    ''' <summary> Construtor usado para formulários mdi-filhos (estado da arte)</summary>
    ''' <param name="parForm">Formulário que será controlado</param>
    Public Sub New(ByVal parForm As ISUForm)
        ' Hands the controlled form to SUControlador; all state of this controller starts at its
        ' declared defaults until Form_Load runs.
        MyBase.New(parForm)

    End Sub

#End Region

#Region "Componentes - Delegator Methods "

    ''' <summary>
    ''' The controls below are declared WithEvents so the controller can receive their events; the
    ''' public handlers further down are named after them.
    ''' </summary>
    Public WithEvents mskcdMaterial As ISUMask

    Public WithEvents mskdtInicio As ISUMask

    Public WithEvents mskdtFim As ISUMask

    Public WithEvents mskcdClasseReduzido As ISUMask

    Public WithEvents mskcdLocalReduzido As ISUMask

    ''' <summary>
    ''' Grid of per-location, per-classification totals. It is disabled until a query runs and is
    ''' enabled only when glbConsultaClasse is true.
    ''' </summary>
    Public WithEvents trgConsumoClasse As ISUGrid

    ''' <summary>
    ''' Grid of per-location, per-product totals. Double-clicking its description column opens the
    ''' product through subMaterialModal.
    ''' </summary>
    Public WithEvents trgConsumoMaterial As ISUGrid

    ''' <summary>
    ''' Tab control: tab 0 shows picCriterios, tab 1 picMaterial and tab 2 picClassificacao, as
    ''' picConsulta_Click and the query code switch them.
    ''' </summary>
    Public WithEvents picConsulta As ISUSSTab

    Public WithEvents picCriterios As ISUPictureBox

    Public WithEvents picMaterial As ISUPictureBox

    Public WithEvents picClassificacao As ISUPictureBox

    Public WithEvents sbbButtonBar As ISUButtonBar

    Public WithEvents lbldsLocal As ISULabel

    Public WithEvents lbldaMaterial As ISULabel

    Public WithEvents lbldsClassificacao As ISULabel

    ''' <summary>
    ''' The three type boxes map to tpMaterial 1, 2 and 3 in every SQL filter. The lookup query
    ''' names these values 'Material de Consumo', 'Bens Patrimoniais' and 'Obras e Serviços'.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As ISUCheckBox

    Public WithEvents chkTipoProduto1 As ISUCheckBox

    Public WithEvents chkTipoProduto2 As ISUCheckBox

    ''' <summary>
    ''' Option 0 takes full dd/mm/yyyy dates with locqtMeses = 1. Option 1 takes mm/yyyy months, and
    ''' the sums are averaged over the number of months.
    ''' </summary>
    Public WithEvents optTipoValores0 As ISUOptionButton

    Public WithEvents optTipoValores1 As ISUOptionButton

    ''' <summary>
    ''' Option 0 groups and sorts by product or classification first and passes "MATERIAL" to the
    ''' grid fillers; option 1 puts location first and passes "REQUISITANTE". InicializaCampos
    ''' selects option 1.
    ''' </summary>
    Public WithEvents optOrdemMaterial0 As ISUOptionButton

    Public WithEvents optOrdemMaterial1 As ISUOptionButton

#End Region

#Region "Componentes - event Handlers "

    ''' <summary>
    ''' The three type check boxes share one routine, so any click recounts all three boxes.
    ''' </summary>
    Public Sub chkTipoProduto0_Click()

        chkTipoProduto_Click()

    End Sub


    Public Sub chkTipoProduto1_Click()

        chkTipoProduto_Click()

    End Sub


    Public Sub chkTipoProduto2_Click()

        chkTipoProduto_Click()

    End Sub


    ''' <summary>
    ''' Recounts the checked types and updates the class field and glbConsultaClasse. Code that sets
    ''' the boxes directly, in InicializaCampos, sbbButtonBar_Consulta and
    ''' mskCdMaterial_ButtonClick, calls this afterwards so the field state matches the boxes.
    ''' </summary>
    Private Sub chkTipoProduto_Click()

        Dim qtItens As Short

        Try
            'Conta o número de seleções 
            qtItens = 0
            ' A checked box has a nonzero Value, so the If treats it as true. With no box checked
            ' the count is 0 and the class field stays enabled; the query and the product lookup
            ' later force type 0 on.
            If chkTipoProduto0.Value Then qtItens = CShort(qtItens + 1)
            If chkTipoProduto1.Value Then qtItens = CShort(qtItens + 1)
            If chkTipoProduto2.Value Then qtItens = CShort(qtItens + 1)

            ' Classification lookups and ConsultaClassificacao pick their classification table
            ' from the first checked type. With two or more types the class code is cleared and disabled and
            ' glbConsultaClasse becomes 0, which skips the classification query and tab.
            If qtItens > 1 Then
                ' Clearing the class code, its prefix and its caption here keeps a code chosen for
                ' one type from filtering another type's classification table.
                mskcdClasseReduzido.Clear()
                locCdClassificacao = ""
                lbldsClassificacao.Caption = ""
                mskcdClasseReduzido.Enabled = False
                glbConsultaClasse = 0
            Else
                mskcdClasseReduzido.Enabled = True
                ' -1 is True in Visual Basic, so the later If glbConsultaClasse tests take this as
                ' true.
                glbConsultaClasse = -1
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Shows only the panel that belongs to the selected tab and moves focus into it.
    ''' </summary>
    Public Sub picConsulta_Click()
        Try
            Select Case picConsulta.Tab
                Case 0
                    picCriterios.Visible = True
                    picMaterial.Visible = False
                    picClassificacao.Visible = False
                    ' Criteria tab: focus goes back to the location field, the first criterion.
                    supVoltaCampo(mskcdLocalReduzido)
                Case 1
                    picCriterios.Visible = False
                    picMaterial.Visible = True
                    picClassificacao.Visible = False
                    ' The grids stay disabled until a query has filled them, so focus moves only
                    ' to an enabled grid.
                    If trgConsumoMaterial.Enabled Then
                        supVoltaCampo(trgConsumoMaterial)
                    End If
                Case 2
                    picCriterios.Visible = False
                    picMaterial.Visible = False
                    picClassificacao.Visible = True
                    If trgConsumoClasse.Enabled Then
                        supVoltaCampo(trgConsumoClasse)
                    End If
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the query in fixed steps: validate the period, make sure a type is checked, probe for
    ''' any matching movement, compute locqtMeses, fill the product grid, then the classification
    ''' grid when allowed. Finally it locks the criteria and moves to the product tab. Any exception
    ''' lands in the Catch and is shown as a critical message.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim rrConsumo As VBLibrary.DAORecordset
        Dim strTpConsumo As String = ""
        Dim criterioTipoMaterial As String = ""

        Try
            'Verifica datas
            If optTipoValores0.Value Then
                ' Day mode: each date must pass supValidaData, and a True result from
                ' funComparaData on the two fields also stops the query.
                If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
                If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub
                If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub
            ElseIf optTipoValores1.Value Then
                ' Month mode: both fields must hold a valid month and year before the period
                ' bounds are derived.
                If Not funConsisteMesAno(mskdtInicio.Text) Then
                    supSMsgBox("Período inválido !", vbExclamation)
                    supVoltaCampo(mskdtInicio)
                    Exit Sub
                End If
                If Not funConsisteMesAno(mskdtFim.Text) Then
                    supSMsgBox("Período inválido !", vbExclamation)
                    supVoltaCampo(mskdtFim)
                    Exit Sub
                End If

                ' The field text holds month and year digits; formatting with "##/####" inserts
                ' the slash, and "01/" makes it the first day. Example: start month 03 becomes day
                ' 1 of month 03. For an end month 05, adding one month gives day 1 of month 06,
                ' and subtracting one day gives day 31 of month 05.
                locdtInicio = CStr(CDate6("01/" & Format6(mskdtInicio.Text, "##/####", 0, 0)))
                locdtFim = CStr(DateAdd6("d", -1, (DateAdd6("m", 1, CDate6("01/" & Format6(mskdtFim.Text, "##/####", 0, 0))))))
            End If

            'Verifica Selecao do tipo
            If chkTipoProduto0.Value = vbUnchecked And chkTipoProduto1.Value = vbUnchecked And chkTipoProduto2.Value = vbUnchecked Then
                ' With no type checked, type 0 is checked so the tpMaterial filter below never
                ' ends up as an empty "AND ()". chkTipoProduto_Click then recomputes
                ' glbConsultaClasse.
                chkTipoProduto0.Value = vbChecked
                chkTipoProduto1.Value = vbUnchecked
                chkTipoProduto2.Value = vbUnchecked
                chkTipoProduto_Click()
            End If

            ' Both grids are enabled before they are filled; the classification grid only when its
            ' query will run.
            Screen6.MousePointer = vbHourglass
            trgConsumoMaterial.Enabled = True
            If glbConsultaClasse Then
                trgConsumoClasse.Enabled = True
            End If

            ' A product code takes priority over a class code, and with neither the query covers
            ' all products. The chosen mode decides the filters here and in both aggregate
            ' queries.
            If mskcdMaterial.Text <> "" Then
                strTpConsumo = "MATERIAL"
            ElseIf mskcdClasseReduzido.Text <> "" Then
                strTpConsumo = "CLASSIFICACAO"
            Else
                strTpConsumo = "TODOS"
            End If

            'Monta SQL para LOCALIZACAO                                                               (procedimento100.doc)
            glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
            ' Every branch below replaces this statement with its own full join, so these base
            ' joins stand only if no branch matches.
            glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
            glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"

            ' The probe returns one row per location with matching movements, and only its
            ' emptiness is used. The class branches take the classification table of the first
            ' checked type; a class code can only be present when a single type is checked,
            ' because chkTipoProduto_Click clears it otherwise.
            If strTpConsumo = "MATERIAL" Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11)"
                ' CInt needs a numeric product code; text that cannot convert raises an error that
                ' reaches the Catch and stops the query.
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CInt(mskcdMaterial.Text)
            ElseIf strTpConsumo = "TODOS" Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
            ElseIf chkTipoProduto0.Value = vbChecked Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                ' With a classification code from the lookup, the mask is stripped, quotes are
                ' doubled, and "*" is appended so LIKE matches the code and every code starting
                ' with it. Otherwise the reduced class number is compared exactly.
                If locCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                End If
            ElseIf chkTipoProduto1.Value = vbChecked Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao_Bens"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                If locCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                End If
            ElseIf chkTipoProduto2.Value = vbChecked Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao_Obras"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                If locCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                End If
            End If

            ' The location filter works like the class filter: a prefix on cdLocalizacao when the
            ' lookup gave one, else an exact cdLocalReduzido match. It applies only when the field
            ' is filled.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '" & Replace(supTiraMascara(loccdLocalizacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CInt(mskcdLocalReduzido.Text)
                End If
            End If

            If mskdtInicio.Text <> "" Then
                ' Date literals go between # signs in mm/dd/yyyy order, whatever display format
                ' locdtInicio holds; an empty date field adds no lower bound.
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            '11/06/2003 - Usuário tem acesso ao ALX ou oAlmx eh todos.
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            ' The user number is joined straight into the subquery text, so movements count only
            ' for storerooms listed for glbCdUsuario or with cdAlmoxarifado 0.
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            ' Builds an OR list of the checked types. Example: boxes 0 and 2 checked give "
            ' tpMaterial = 1  OR  tpMaterial = 3 ", which is wrapped as AND ( ... ) so the OR
            ' cannot escape the other conditions.
            criterioTipoMaterial = ""
            If chkTipoProduto0.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & criterioTipoMaterial & ")"
            ' Grouping by location keeps the probe result to one row per location.
            glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"
            'Pesquisa consumo, para ver se existe
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rrConsumo) Then Exit Sub
            ' No rows means nothing to list: the user is told, the pointer is restored, and the
            ' criteria stay editable. Otherwise the recordset is closed at once, since only its
            ' existence mattered.
            If rrConsumo.EOF Then
                supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
                rrConsumo.Close()
                Screen6.MousePointer = vbDefault
                Exit Sub
            Else
                rrConsumo.Close()
            End If

            If optTipoValores0.Value Then
                ' Day mode does not average, so the divisor is 1; month mode counts both end
                ' months, as in the example at locqtMeses.
                locqtMeses = 1
            ElseIf optTipoValores1.Value Then
                locqtMeses = CShort(DateDiff6("m", locdtInicio, locdtFim, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1)
            End If

            ' locqtMeses, the period bounds and the lookup prefixes must all be set before these
            ' calls, because both builders read them directly.
            ConsultaMaterial(strTpConsumo)

            If glbConsultaClasse Then
                ConsultaClassificacao(strTpConsumo)
            End If

            '17/07/2003 - desabilita os controles da consulta
            sbbButtonBar.Buttons("Consulta").Enabled = False
            ' The criteria stay locked after a query until sbbButtonBar_Limpa calls
            ' InicializaCampos, which enables them again; this keeps the shown grids matching the
            ' criteria on screen.
            mskcdLocalReduzido.Enabled = False
            mskcdMaterial.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            optOrdemMaterial1.Enabled = False
            optOrdemMaterial0.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

            ' The classification panel is enabled only when its query ran, so a multi-type query
            ' leaves that tab unusable.
            picCriterios.Enabled = False
            picMaterial.Enabled = True
            If glbConsultaClasse Then
                picClassificacao.Enabled = True
            Else
                picClassificacao.Enabled = False
            End If
            ' The product tab is shown directly by setting the panels, the same way
            ' picConsulta_Click would for tab 1.
            picConsulta.Tab = 1
            picCriterios.Visible = False
            picMaterial.Visible = True
            picClassificacao.Visible = False

            Screen6.MousePointer = vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the classification lookup whose table number depends on the first checked type; with
    ''' no type checked no lookup runs.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            If chkTipoProduto0.Value = vbChecked Then
                funConsultaTabela(6, "", False)
            ElseIf chkTipoProduto1.Value = vbChecked Then
                funConsultaTabela(39, "", False)
            ElseIf chkTipoProduto2.Value = vbChecked Then
                funConsultaTabela(40, "", False)
            End If
            ' The lookup hands back its choice in glbItemSelect. It is reset to Null6 so a later
            ' lookup cannot reuse it, and TAB moves focus on so the Leave handler resolves the
            ' code and its description.
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = CStr(glbItemSelect)
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' The location lookup receives the year of the start date through glbParametro, the same year
    ''' mskcdLocalReduzido_Leave passes to its search.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            glbParametro = CStr(Year(CDate(mskdtInicio.FormattedText)))
            funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = CStr(glbItemSelect)
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the product lookup query for the checked types and optional class, then opens lookup
    ''' 44; the choice comes back through glbItemSelect like the other lookups.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()

        Dim strClasseProduto As String = ""

        Try
            'Verifica Selecao de tipo
            If chkTipoProduto0.Value = vbUnchecked And chkTipoProduto1.Value = vbUnchecked And chkTipoProduto2.Value = vbUnchecked Then
                chkTipoProduto0.Value = vbChecked
                chkTipoProduto1.Value = vbUnchecked
                chkTipoProduto2.Value = vbUnchecked
                chkTipoProduto_Click()
            End If

            'Monta SQL
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            strClasseProduto = ""
            If chkTipoProduto0.Value = vbChecked Then
                If strClasseProduto <> "" Then
                    strClasseProduto = strClasseProduto & " OR "
                End If
                strClasseProduto = strClasseProduto & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = vbChecked Then
                If strClasseProduto <> "" Then
                    strClasseProduto = strClasseProduto & " OR "
                End If
                strClasseProduto = strClasseProduto & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = vbChecked Then
                If strClasseProduto <> "" Then
                    strClasseProduto = strClasseProduto & " OR "
                End If
                strClasseProduto = strClasseProduto & " tpMaterial = 3 "
            End If
            ' The class condition is added only when some type is checked. Example: type box 1
            ' checked and class 12 give "( tpMaterial = 2  AND cdClasseReduzido = 12)".
            If mskcdClasseReduzido.Text <> "" AndAlso strClasseProduto <> "" Then
                strClasseProduto = strClasseProduto & " AND cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
            End If
            glbSQL = glbSQL & strClasseProduto & ")"
            ' The statement is left in the shared glbSQL just before funConsultaTabela(44, ...) is
            ' called; the "@" after daMaterial is left as is for that call.
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"
            funConsultaTabela(44, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = CStr(glbItemSelect)
                glbItemSelect = Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Returns to the criteria tab with only its panel enabled, resets every field and grid through
    ''' InicializaCampos, and puts focus on the first criterion.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False
            InicializaCampos()
            supVoltaCampo(mskcdLocalReduzido)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Totals per location, classification, type, unit and year, built with implicit joins on the
    ''' classification table of the first checked type. It runs only when glbConsultaClasse is true,
    ''' so at most one type is checked here. Its operation filter depends on the type, unlike the
    ''' wider list in ConsultaMaterial. The result fills locConsumoClasse and the classification
    ''' grid.
    ''' </summary>
    Private Sub ConsultaClassificacao(ByVal parTipoConsulta As String)

        Dim rrConsumo As VBLibrary.DAORecordset
        Dim strclassif As String = ""
        Dim criterioTipoMaterial As String = ""

        Try
            'Monta SQL para ALMOXARIFADO                                                               (procedimento100.doc)
            glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            ' The same first-checked-type choice picks the table in the SELECT, FROM, join,
            ' filter, GROUP BY and ORDER BY parts, so all of them name the same table.
            If chkTipoProduto0.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
            ElseIf chkTipoProduto1.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
            ElseIf chkTipoProduto2.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
            End If
            glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida, "
            ' Each sum is divided by locqtMeses inside the SQL. Example: 90 units requested over 3
            ' months shows as 30.
            glbSQL = glbSQL & "(SUM(Movimento.qtdeRequisitada)/" & CStr(locqtMeses) & ")  AS qtdeRequisitada, "
            glbSQL = glbSQL & "(SUM(Movimento.qtdeEntrada)/" & CStr(locqtMeses) & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL & "(SUM(Movimento.qtdeSaida)/" & CStr(locqtMeses) & ")  AS qtdeEntregue, "
            ' Value here is (requested minus supplied) times the product's average cost, summed
            ' and divided by locqtMeses.
            glbSQL = glbSQL & "(SUM((Movimento.qtdeRequisitada * Produto.vlCustoMedio) - "
            glbSQL = glbSQL & "(Movimento.qtdeFornecida * Produto.vlCustoMedio))/" & CStr(locqtMeses) & ")  AS Valor "
            ' The year of the movement is also selected and grouped, so a period crossing a year
            ' boundary gives separate rows per year for the same location and classification.
            glbSQL = glbSQL & ", Year(Movimento.dtMovimento) as dtAno "
            glbSQL = glbSQL & "FROM Localizacao, Movimento, Produto, "
            If chkTipoProduto0.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao"
            ElseIf chkTipoProduto1.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao_Bens"
            ElseIf chkTipoProduto2.Value = vbChecked Then
                glbSQL = glbSQL & "Classificacao_Obras"
            End If
            glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
            glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"

            If chkTipoProduto0.Value = vbChecked Then
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                ' Each type keeps only its own operation codes here, while the probe and
                ' ConsultaMaterial accept the full list 1, 2, 3, 10 and 11.
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3)"
            ElseIf chkTipoProduto1.Value = vbChecked Then
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (10)"
            ElseIf chkTipoProduto2.Value = vbChecked Then
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (11)"
            End If

            'Primeira Posição
            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CInt(mskcdMaterial.Text)

            ElseIf parTipoConsulta = "CLASSIFICACAO" Then
                If chkTipoProduto0.Value = vbChecked Then
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                End If
            End If

            ' The location and date filters repeat the rules used in the probe query, so both see
            ' the same movements.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '" & Replace(supTiraMascara(loccdLocalizacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CInt(mskcdLocalReduzido.Text)
                End If
            End If

            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' Built as in the probe query; here it adds nothing beyond the single checked type,
            ' but keeps the filter aligned with the other queries.
            criterioTipoMaterial = ""
            If chkTipoProduto0.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & criterioTipoMaterial & ")"
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            'Lista por Local ou por Material
            If optOrdemMaterial0.Value Then
                If chkTipoProduto0.Value = vbChecked Then
                    glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    glbSQL = glbSQL & " GROUP BY Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    glbSQL = glbSQL & " GROUP BY Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
                End If
                glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"

                If chkTipoProduto0.Value = vbChecked Then
                    glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC, "
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC, "
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC, "
                End If
                glbSQL = glbSQL & " Localizacao.cdLocalizacao DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                If chkTipoProduto0.Value = vbChecked Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
                End If
                glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & "ORDER BY Localizacao.cdLocalizacao DESC, "
                If chkTipoProduto0.Value = vbChecked Then
                    glbSQL = glbSQL & " Classificacao.cdClassificacao DESC"
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC"
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC"
                End If
            End If

            ' If the recordset cannot be created the method returns early, leaving the grid as it
            ' was.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rrConsumo) Then Exit Sub
            If optOrdemMaterial0.Value Then
                strclassif = "MATERIAL"
            Else
                strclassif = "REQUISITANTE"
            End If

            ' The type argument is 1, 2 or 3 for the first checked box and 0 if none; strclassif
            ' passes the row order chosen above to the filler.
            subMontaTGConsumoClasse(rrConsumo, locConsumoClasse, strclassif, CShort(If(chkTipoProduto0.Value = vbChecked, 1, If(chkTipoProduto1.Value = vbChecked, 2, If(chkTipoProduto2.Value = vbChecked, 3, 0)))), "D")
            ' Rows is set to the array's upper bound, so Fetch rows 1 to UBound map to indices
            ' UBound down to 1; after ReDim to 0 the grid shows no rows.
            trgConsumoClasse.Rows = UBound6(locConsumoClasse, 1)
            If optOrdemMaterial0.Value Then
                trgConsumoClasse.ColumnOrder(2) = 2
            Else
                trgConsumoClasse.ColumnOrder(2) = 1
            End If
            trgConsumoClasse.Refresh(0)
            ' The first row is selected only when the query returned rows.
            If trgConsumoClasse.Rows > 0 Then trgConsumoClasse.RowIndex = 1

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Totals per location, product, unit and year over the chosen period. Sums are divided by
    ''' locqtMeses, and the classification join is added only in "CLASSIFICACAO" mode. The recordset
    ''' is turned into locConsumoMaterial by subMontaTGConsumoMaterial and shown by the product
    ''' grid.
    ''' </summary>
    Private Sub ConsultaMaterial(ByVal parTipoConsulta As String)

        Dim rrConsumo As VBLibrary.DAORecordset
        Dim strclassif As String = ""
        Dim criterioTipoMaterial As String = ""

        Try
            'Monta SQL para ALMOXARIFADO                                                               (procedimento100.doc)
            glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, "
            glbSQL = glbSQL & "(SUM(Movimento.qtdeRequisitada)/" & CStr(locqtMeses) & ")  AS qtdeRequisitada, "
            glbSQL = glbSQL & "(SUM(Movimento.qtdeEntrada)/" & CStr(locqtMeses) & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL & "(SUM(Movimento.qtdeSaida)/" & CStr(locqtMeses) & ")  AS qtdeEntregue, "
            glbSQL = glbSQL & "(SUM((Movimento.qtdeRequisitada * Produto.vlCustoMedio) - "
            glbSQL = glbSQL & "(Movimento.qtdeFornecida * Produto.vlCustoMedio))/" & CStr(locqtMeses) & ")  AS Valor "
            glbSQL = glbSQL & ", Year(Movimento.dtMovimento) as dtAno "
            ' Access SQL needs each earlier join in parentheses before another INNER JOIN can
            ' follow, which is why the classification join can be appended below.
            glbSQL = glbSQL & "FROM ((Localizacao INNER JOIN Movimento ON "
            glbSQL = glbSQL & "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
            glbSQL = glbSQL & "INNER JOIN Produto ON Movimento.cdMaterial = "
            glbSQL = glbSQL & "Produto.cdMaterial) "

            ' Later conditions begin with AND, so each path here must open the WHERE clause. The
            ' class path relies on sbbButtonBar_Consulta having made sure a type is checked.
            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                glbSQL = glbSQL & "AND Produto.cdMaterial = " & CInt(mskcdMaterial.Text)
            ElseIf parTipoConsulta = "TODOS" Then
                glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
            Else
                If chkTipoProduto0.Value = vbChecked Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & "AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao_Bens ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & "AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao_Bens.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao_Obras ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & "AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao_Obras.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                End If

            End If

            ' The location, date, type and storeroom filters repeat the probe query's rules, so a
            ' probe that found rows means this query finds rows too.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '" & Replace(supTiraMascara(loccdLocalizacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CInt(mskcdLocalReduzido.Text)
                End If
            End If

            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            criterioTipoMaterial = ""
            If chkTipoProduto0.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = vbChecked Then
                If criterioTipoMaterial <> "" Then
                    criterioTipoMaterial = criterioTipoMaterial & " OR "
                End If
                criterioTipoMaterial = criterioTipoMaterial & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & criterioTipoMaterial & ")"
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            'Lista por Local ou por Material
            If optOrdemMaterial0.Value Then
                glbSQL = glbSQL & " GROUP BY Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & "ORDER BY Produto.cdMaterial DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & "ORDER BY Localizacao.cdLocalizacao DESC"
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rrConsumo) Then Exit Sub
            If optOrdemMaterial0.Value Then
                strclassif = "MATERIAL"
            Else
                strclassif = "REQUISITANTE"
            End If

            ' The filler receives the row order; the grid row count then follows the array's upper
            ' bound, as in ConsultaClassificacao.
            subMontaTGConsumoMaterial(rrConsumo, locConsumoMaterial, strclassif, "D")
            trgConsumoMaterial.Rows = UBound6(locConsumoMaterial, 1)
            ' Column sorting indicators follow the same choice: column 4 for product order, column
            ' 2 for location order.
            If optOrdemMaterial0.Value Then
                trgConsumoMaterial.ColumnOrder(4) = 1
            Else
                trgConsumoMaterial.ColumnOrder(2) = 1
            End If
            trgConsumoMaterial.Refresh(0)
            If trgConsumoMaterial.Rows > 0 Then trgConsumoMaterial.RowIndex = 1

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


#End Region

#Region "Form_Load"

    ''' <summary>
    ''' Prepares the screen on load: centers the form, empties both arrays, resets the fields,
    ''' applies label and button permissions, sets the tab captions and opens on the criteria tab.
    ''' </summary>
    Public Sub Form_Load()
        Try
            'Centraliza form
            supCentralizaForm(Form)
            ' The arrays are emptied before InicializaCampos so they exist before any grid refresh
            ' can fetch from them.
            ReDim locConsumoMaterial(0)
            ReDim locConsumoClasse(0)
            InicializaCampos()

            supTornaLabelTransparente(Form)
            supAtribuiPermissaoBotoes(Form)
            ReDim locTabItens(3)
            locTabItens(1) = "C&ritérios de seleção"
            locTabItens(2) = "&Produto"
            locTabItens(3) = "&Classificação"
            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "InicializaCampos"

    ''' <summary>
    ''' Puts every criterion back to its default and unlocks it, then empties both arrays and grids
    ''' and disables the grids until the next query. It runs from Form_Load and sbbButtonBar_Limpa.
    ''' </summary>
    Private Sub InicializaCampos()
        Try
            mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""
            lbldsLocal.Caption = ""
            lbldaMaterial.Caption = ""
            ' Location order is the default; day mode is selected.
            optOrdemMaterial0.Value = 0
            optOrdemMaterial1.Value = 1
            optTipoValores0.Value = True
            optTipoValores1.Value = False

            ' Outside the desktop environment the mask and default dates for day mode are applied
            ' by calling the option handler directly.
            If supAmbienteDesktop() = False Then
                optTipoValores0_Click()
            End If

            mskcdClasseReduzido.Clear()
            mskcdMaterial.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""
            ' Type 0 alone is the default, and the shared routine recomputes glbConsultaClasse and
            ' enables the class field.
            chkTipoProduto0.Value = vbChecked
            chkTipoProduto1.Value = vbUnchecked
            chkTipoProduto2.Value = vbUnchecked
            chkTipoProduto_Click()

            mskcdLocalReduzido.Enabled = True

            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            optOrdemMaterial0.Enabled = True
            optOrdemMaterial1.Enabled = True
            mskcdClasseReduzido.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            '24/09/2003 - Inicializa os campos de data
            If mskdtInicio.Text = "" Then
                mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            End If

            If mskdtFim.Text = "" Then
                mskdtFim.Text = CStr(DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText)))
            End If

            ' Both arrays go back to one empty element, and the grids are emptied and disabled so
            ' Fetch and double-click cannot run against stale rows.
            ReDim locConsumoMaterial(0)
            trgConsumoMaterial.Rows = 0
            trgConsumoMaterial.Refresh(0)
            ReDim locConsumoClasse(0)
            trgConsumoClasse.Rows = 0
            trgConsumoClasse.Refresh(0)
            trgConsumoMaterial.Enabled = False
            trgConsumoClasse.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "Event Handlers dos Masks"

    ''' <summary>
    ''' Resolves the typed reduced class code against the table of the first checked type and fills
    ''' locCdClassificacao and the description label.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim strClassificacao As String = ""
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            ' An empty field returns here, before the lookup and before the caption is cleared.
            If mskcdClasseReduzido.Text = "" Then Exit Sub

            'Limpa Classificacao
            lbldsClassificacao.Caption = ""

            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value = vbChecked Then
                    strClassificacao = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto1.Value = vbChecked Then
                    strClassificacao = funProcuraClassificacaoBens(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto2.Value = vbChecked Then
                    strClassificacao = funProcuraClassificacaoObras(CInt(mskcdClasseReduzido.Text))
                End If

                ' The lookup returns text with a leading flag, a code up to the first space and a
                ' description after it. Example: "S1234 Papel" gives the code Mid from 2 for 6 - 2
                ' = 4 characters, "1234", and the caption Right for 11 - 6 = 5 characters,
                ' "Papel". Without a leading "S" the code is cleared and only the description is
                ' kept.
                If strClassificacao = "" Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub

                ElseIf Left(strClassificacao, 1) = "S" Then
                    locCdClassificacao = Mid(strClassificacao, 2, InStr(strClassificacao, " ") - 2)
                    lbldsClassificacao.Caption = Right(strClassificacao, Len6(strClassificacao) - InStr(strClassificacao, " "))
                Else
                    locCdClassificacao = ""
                    lbldsClassificacao.Caption = Right(strClassificacao, Len6(strClassificacao) - InStr(strClassificacao, " "))
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Resolves the typed location for the start date's year and keeps its code as a prefix filter
    ''' when the result starts with "S", using the same format as the classification lookup.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Dim strLocalizacao As String = ""
        Try
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub
            'Limpa Local
            lbldsLocal.Caption = ""

            If mskcdLocalReduzido.Text <> "" Then
                ' CDate on the formatted start date gives the year passed to the search; the same
                ' year goes to the location lookup.
                strLocalizacao = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(CDate(mskdtInicio.FormattedText))), "TODOS")
                If strLocalizacao = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub

                ElseIf Left(strLocalizacao, 1) = "S" Then
                    loccdLocalizacao = Mid(strLocalizacao, 2, InStr(strLocalizacao, " ") - 2)
                    lbldsLocal.Caption = Right(strLocalizacao, Len6(strLocalizacao) - InStr(strLocalizacao, " "))
                Else
                    loccdLocalizacao = ""
                    lbldsLocal.Caption = Right(strLocalizacao, Len6(strLocalizacao) - InStr(strLocalizacao, " "))
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Checks that the typed product exists and belongs to a checked type, shows its description,
    ''' then locks the product, class and type fields so later criteria cannot contradict it.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Dim intTpMaterial As Short
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            ' An empty product code or one whose value is 0 is accepted without a lookup.
            If mskcdMaterial.Text = "" Or Val(mskcdMaterial.Text) = 0 Then Exit Sub

            'Le Tipo Produto....
            intTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)
            ' Each product type must match its check box. Example: a product of type 2 with box 1
            ' unchecked is rejected and focus returns to the field.
            If intTpMaterial = 1 And chkTipoProduto0.Value = vbUnchecked Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            ElseIf intTpMaterial = 2 And chkTipoProduto1.Value = vbUnchecked Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            ElseIf intTpMaterial = 3 And chkTipoProduto2.Value = vbUnchecked Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' The reduced class code is passed as well, as 0 when empty through Val; an empty
            ' description means the product was not found.
            lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), intTpMaterial, CInt(Val(mskcdClasseReduzido.Text)))
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            mskcdMaterial.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Checks the end field as it loses focus. In day mode the comparison with the start date runs
    ''' but its result is not used here, because sbbButtonBar_Consulta repeats it and stops on
    ''' failure.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        Try

            If Not supValidaCampo(mskdtFim) Then Exit Sub

            If optTipoValores0.Value Then
                If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub
                funComparaData(mskdtInicio, mskdtFim)
            ElseIf optTipoValores1.Value Then
                If Not funConsisteMesAno(mskdtFim.Text) Then
                    supSMsgBox("Período inválido !", vbExclamation)
                    supVoltaCampo(mskdtFim)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the start field on leaving, with the same day or month rules the query applies.
    ''' </summary>
    Public Sub MskDtInicio_Leave()
        Try
            If Not supValidaCampo(mskdtInicio) Then Exit Sub

            If optTipoValores0.Value Then
                If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
            ElseIf optTipoValores1.Value Then
                If Not funConsisteMesAno(mskdtInicio.Text) Then
                    supSMsgBox("Período inválido !", vbExclamation)
                    supVoltaCampo(mskdtInicio)
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub optTipoValores0_Click()
        optTipoValores_Click(0)
    End Sub


    Public Sub optTipoValores1_Click()
        optTipoValores_Click(1)
    End Sub


    ''' <summary>
    ''' Switches the two date masks between day and month entry and resets both dates to the current
    ''' month. Index 0 is day mode and index 1 is month mode.
    ''' </summary>
    Private Sub optTipoValores_Click(ByVal Index As Integer)
        Try
            If Index = 0 Then

                mskdtInicio.Mask = "##/##/####"
                mskdtInicio.Mask = "dd/mm/yyyy"
                mskdtInicio.MaxLength = 10
                mskdtFim.Mask = "##/##/####"
                mskdtFim.Mask = "dd/mm/yyyy"
                mskdtFim.MaxLength = 10

                ' Month digits are padded to two places, so month 3 becomes "03". The end date is
                ' the first of the next month minus one day, the last day of the current month.
                mskdtInicio.Text = "01/" & Format6(Month(Now), "00", 0, 0) & "/" & CStr(Year(Now))
                mskdtFim.Text = CStr(DateAdd6("d", -1, (DateAdd6("m", 1, CDate6(mskdtInicio.FormattedText)))))

            ElseIf Index = 1 Then

                mskdtInicio.Mask = "##/####"
                mskdtInicio.Mask = "mm/yyyy"
                mskdtInicio.MaxLength = 7
                mskdtFim.Mask = "##/####"
                mskdtFim.Mask = "mm/yyyy"
                mskdtFim.MaxLength = 7

                ' Month mode stores only the digits of month and year; the mask shows the slash,
                ' and Consulta adds it back with "##/####" before building dates.
                mskdtInicio.Text = Format6(Month(Now), "00", 0, 0) & CStr(Year(Now))
                mskdtFim.Text = Format6(Month(Now), "00", 0, 0) & CStr(Year(Now))

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "Eventos da Time Grids"

    ''' <summary>
    ''' Delegates cell-change handling to the shared grid helper.
    ''' </summary>
    Public Sub trgConsumoClasse_CellChange()
        Try
            supTGCellChange(trgConsumoClasse)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Supplies each cell on demand from locConsumoClasse. Row 1 reads the last element; example:
    ''' with upper bound 5, Row 1 reads index 5 and Row 5 reads index 1. Column 1 is not supplied
    ''' here.
    ''' </summary>
    Public Sub trgConsumoClasse_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgConsumoClasse.Fetch
        Try
            Select Case col
                Case 2
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).Requisitante
                Case 3
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).Classificacao
                Case 4
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).dsUnidadeMedida
                Case 5
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada
                Case 6
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue
                Case 7
                    ' The shortfall column shows requested minus delivered with two decimals and
                    ' stays blank when they are equal. Example: 10 requested and 4 delivered shows
                    ' 6 with two decimals.
                    If Val(locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada) - Val(locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue) = 0 Then
                        Value = ""
                    Else
                        Value = Format6(CDec(locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada) - CDec(locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue), "#,##0.00", 0, 0)
                    End If
                Case 8
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).qtdeDevolvida
                Case 9
                    Value = locConsumoClasse(UBound6(locConsumoClasse, 1) + 1 - Row).Valor
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates grid focus handling to the shared helper.
    ''' </summary>
    Public Sub trgConsumoClasse_Enter()
        Try
            supTGGotFocus(trgConsumoClasse)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgConsumoMaterial_CellChange()
        Try
            supTGCellChange(trgConsumoMaterial)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the selected product only from a double click on the description column, column 4, and
    ''' only when the row has a product code.
    ''' </summary>
    Public Sub trgConsumoMaterial_DblClick()
        Try
            If locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - trgConsumoMaterial.RowIndex).cdMaterial = vbNullString Then Exit Sub
            If trgConsumoMaterial.ColumnIndex = 4 Then
                subMaterialModal(CStr(CInt(locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - trgConsumoMaterial.RowIndex).cdMaterial)), CStr(0))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Supplies product grid cells from locConsumoMaterial with the same reversed row mapping as
    ''' the classification grid, shifted one column right by the product code column. Errors jump to
    ''' TrataErro instead of a Try block.
    ''' </summary>
    Public Sub trgConsumoMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgConsumoMaterial.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 2
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).Requisitante

            Case 3
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).cdMaterial

            Case 4
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).daMaterial

            Case 5
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).dsUnidadeMedida

            Case 6
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada

            Case 7
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue

            Case 8
                ' As in the classification grid, the shortfall column is blank when requested
                ' equals delivered, otherwise the difference with two decimals.
                If Val(locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada) - Val(locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue) = 0 Then
                    Value = ""
                Else
                    Value = Format6(CDec(locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada) - CDec(locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue), "#,##0.00", 0, 0)
                End If

            Case 9
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeDevolvida

            Case 10
                Value = locConsumoMaterial(UBound6(locConsumoMaterial, 1) + 1 - Row).Valor

        End Select

        Exit Sub
' Shows the translated error and leaves, so the cell keeps whatever Value held.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Delegates grid focus handling to the shared helper, as for the classification grid.
    ''' </summary>
    Public Sub trgConsumoMaterial_Enter()
        Try
            supTGGotFocus(trgConsumoMaterial)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

End Class
