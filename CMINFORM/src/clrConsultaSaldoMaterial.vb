' Shows a material's stock balance, either as of today or as of an earlier date, in a screen with
' two tabs: one grid per material and one grid per classification. The consult button first runs a
' short existence check and then calls ConsultaMaterial, which fills locSaldoMaterial. For today
' only, it also calls ConsultaClassificacao, which fills locClasseMaterial. The grids do not hold
' the data: their Fetch events read these arrays row by row. After a successful consultation the
' inputs stay locked until Limpa calls InicializaCampos, which empties both arrays and unlocks the
' fields.
Imports VB = Microsoft.VisualBasic
Imports CR = [AS].Comum
Imports CMC = CM.Comum
Imports SUC = SUControls
Imports SU = SULibrary
Imports SUG = SULibrary.modSUGRID
Imports SULibrary.modSULIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support


''' <summary>
''' Controller for the balance-consultation form; the form hands itself to the base SUControlador,
''' and the handlers below are reached through the form's events.
''' </summary>
Public Class clrConsultaSaldoMaterial
    Inherits SU.SUControlador
    '************************************************************************************
    'Definição de Variáveis
    '************************************************************************************
    Private locTabItens() As String
    ''' <summary>
    ''' Rows for the classification grid, filled by subMontaTrueGridClasse and read in reverse order
    ''' by trgSaldoClasse_Fetch.
    ''' </summary>
    Private locClasseMaterial() As CMC.typClasseMaterial
    ''' <summary>
    ''' Rows for the material grid, used from index 1 upward; index 0 is left empty, so the grid row
    ''' count equals UBound.
    ''' </summary>
    Private locSaldoMaterial() As CMC.typSaldoMaterial
    ''' <summary>
    ''' Consultation date handed to supValidaData in mskDtConsulta_Leave; the past-date query in
    ''' sbbButtonBar_Consulta reads it, so that leave handler must run first.
    ''' </summary>
    Private locDtConsulta As String = ""
    ''' <summary>
    ''' Date of the newest movement on or before the consultation date, found by
    ''' sbbButtonBar_Consulta and used by ConsultaMaterial to pick each warehouse's balance.
    ''' </summary>
    Private locDtEvento As String = ""
    ''' <summary>
    ''' Set to True (-1) in Form_Load and cleared on the first Form_Paint, so the form is cleaned
    ''' only once.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Set by ConsultaMaterial's error handler; the caller resets it before the call and checks it
    ''' afterwards.
    ''' </summary>
    Private locErroConsulta As Boolean
    '************************************************************************************
    'Definição de Propriedades
    '************************************************************************************
    Public WithEvents txtcdClassificacao As SUC.ISUMask
    Public WithEvents mskcdMaterial As SUC.ISUMask
    Public WithEvents chkinSaldoZero As SUC.ISUCheckBox
#Region "Events map for: SUGrid"
    ''' <summary>
    ''' Grid of balances per material, fed through trgSaldoMaterial_Fetch.
    ''' </summary>
    Public WithEvents trgSaldoMaterial As SUC.ISUGrid
#End Region
#Region "Events map for: SUGrid"
    ''' <summary>
    ''' Grid of balances per classification, fed through trgSaldoClasse_Fetch.
    ''' </summary>
    Public WithEvents trgSaldoClasse As SUC.ISUGrid
#End Region
    ''' <summary>
    ''' Tab control: tab 0 shows picMaterial and tab 1 shows picClassificacao.
    ''' </summary>
    Public WithEvents picConsulta As SUC.ISUSSTab
    Public WithEvents picMaterial As SUC.ISUPictureBox
    Public WithEvents picClassificacao As SUC.ISUPictureBox
    Public WithEvents sbbButtonBar As SUC.ISUButtonBar
    Public WithEvents mskDtConsulta As SUC.ISUMask
    Public WithEvents chkInBloqueio As SUC.ISUCheckBox
    Public WithEvents lbldaMaterial As SUC.ISULabel
    Public WithEvents lbldsClassificacao As SUC.ISULabel
    ''' <summary>
    ''' With optOrdemMaterial0 this pair selects the ORDER BY of the material query: code when
    ''' option 0 is set, description otherwise.
    ''' </summary>
    Public WithEvents optOrdemMaterial1 As SUC.ISUOptionButton
    Public WithEvents optOrdemMaterial0 As SUC.ISUOptionButton
    '************************************************************************************
    'Definição de Métodos de Controle
    '************************************************************************************
    Public Sub New(ByVal parForm As SUC.ISUForm)
        MyBase.New(parForm)
    End Sub
    ''' <summary>
    ''' Shows the panel for the chosen tab and moves focus to its code field, or to its grid once a
    ''' consultation has locked the field.
    ''' </summary>
    Public Sub picConsulta_Click()

        Select Case picConsulta.Tab
            Case 0
                picMaterial.Visible = True
                picClassificacao.Visible = False
                If mskcdMaterial.Enabled Then
                    SU.modSULIB.supVoltaCampo(mskcdMaterial)
                Else
                    SU.modSULIB.supVoltaCampo(trgSaldoMaterial)
                End If
            Case 1
                picClassificacao.Visible = True
                picMaterial.Visible = False
                If txtcdClassificacao.Enabled Then
                    SU.modSULIB.supVoltaCampo(txtcdClassificacao)
                Else
                    SU.modSULIB.supVoltaCampo(trgSaldoClasse)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Validates the inputs, runs a pre-query to confirm that data exists, then fills the grids and
    ''' locks the inputs. A date other than today requires a material code. Errors jump to
    ''' Trata_Erro, which shows the translated message.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()
        On Error GoTo Trata_Erro

        Dim locCdConsulta As String
        locCdConsulta = ""
        ' Without a date nothing happens; supCampoPreenchido presumably reports the empty field
        ' itself.
        If Not SU.modSULIB.supCampoPreenchido(mskDtConsulta) Then Exit Sub
        ' Short flag: -1 (True) means the date is today, 0 (False) means an earlier or later date.
        ' It is passed on to ConsultaMaterial in the same form.
        Dim locdtHoje As Short = -1
        ' Both sides are formatted as dd/mm/yyyy so the comparison ignores the time part of Now.
        If Format6(mskDtConsulta.Text, "dd/mm/yyyy") <> Format6(Now, "dd/mm/yyyy") Then
            locdtHoje = False
            If mskcdMaterial.Text = "" Then
                SU.modSULIB.supSMsgBox("Não é possível buscar vários materiais com esta data!", vbExclamation)
                Exit Sub
            End If
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' A material code takes precedence over a classification. Without either, all materials
        ' are consulted. The leave handlers clear the other field, so normally only one is filled.
        If mskcdMaterial.Text <> "" Then
            locCdConsulta = "MATERIAL"
        ElseIf txtcdClassificacao.Text <> "" Then
            locCdConsulta = "CLASSIFICACAO"
        Else
            locCdConsulta = "TODOS"
        End If

        ' Today: this only checks that at least one balance row matches the same filters that
        ' ConsultaMaterial will apply.
        If locdtHoje <> False Then
            '---> Monta SQL para mostrar conta analítica com saldo
            glbSQL = "SELECT Saldo.cdMaterial FROM Saldo "
            glbSQL &= "INNER JOIN "
            glbSQL &= " PRODUTO ON SALDO.cdMaterial = PRODUTO.cdMaterial "
            If locCdConsulta = "MATERIAL" Then
                ' Val turns the typed code into a number, so no quotes are placed in the SQL.
                glbSQL = glbSQL & " WHERE Saldo.cdMaterial = " & Val(mskcdMaterial.Text)
                If chkinSaldoZero.Value = 0 Then
                    glbSQL = glbSQL & " AND (Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0) "
                End If
            ElseIf locCdConsulta = "TODOS" Then
                ' With the zero-balance box unchecked, this pre-check keeps a row if either
                ' quantity or value is nonzero. ConsultaMaterial, unlike this check, requires
                ' both.
                If chkinSaldoZero.Value = 0 Then
                    glbSQL = glbSQL & " WHERE (Saldo.sldQuantidade <> 0 OR Saldo.sldValor <> 0) "
                Else
                    glbSQL = glbSQL & " WHERE Saldo.cdMaterial > 0"
                End If
            Else
                glbSQL = glbSQL & " INNER JOIN Classificacao ON "
                glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                ' Classification filter as a prefix match: the mask is stripped, embedded double
                ' quotes are doubled so they stay inside the literal, and * is the Jet-style
                ' wildcard.
                glbSQL = glbSQL & " WHERE cdClassificacao LIKE """ & Replace(SU.modSULIB.supTiraMascara(txtcdClassificacao.Text, glbErro), """", """""") & "*"""
                If chkinSaldoZero.Value = 0 Then
                    glbSQL = glbSQL & " AND (Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0) "
                End If
            End If
            ' Each branch above has already opened a WHERE, so the blocked-product filter can
            ' always start with AND.
            If chkInBloqueio.Value = 0 Then
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If
        Else
            '---> Monta SQL para saldo do material selecionado na data selecionada
            glbSQL = "SELECT MAX(dtMovimento) as DataMovimento FROM Movimento, Produto "
            ' Past date: MAX returns a single row even when nothing matches, so the null check
            ' below, not EOF, detects a missing movement.
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = " & Val(mskcdMaterial.Text)
            glbSQL = glbSQL & " AND Produto.cdMaterial = Movimento.cdMaterial"
            ' Dates are written between # in month/day/year order, as Jet-style SQL expects.
            glbSQL = glbSQL & " AND dtMovimento <=  #" & Format6(locDtConsulta, "mm/dd/yyyy") & "#"
            If chkInBloqueio.Value = 0 Then
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If
        End If

        Dim locRs As DAORecordset
        ' If the recordset cannot be created the routine just leaves; the hourglass cursor set
        ' above is not restored here.
        If Not SU.modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, SU.modSUSQL.glbDataBaseODBC, SU.TipoRecordset.SUDynaset, SU.modSUSQL.glbPlataforma, locRs) Then Exit Sub

        ' An empty result means no balance row survived the filters, for example a blocked product
        ' with the blocked box unchecked.
        If locRs.EOF Then
            SU.modSULIB.supSMsgBox("Não existe saldo para o produto selecionado ou está bloqueado!", vbExclamation)
            locRs.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        Else
            ' Not on the Short flag: Not 0 gives -1, so this branch runs only for a date other
            ' than today.
            If Not locdtHoje Then
                ' The newest movement date is kept in locDtEvento so ConsultaMaterial can read
                ' each warehouse's balance as of that day.
                If Not IsNull(locRs("DataMovimento")) Then
                    locDtEvento = locRs("DataMovimento").Value
                Else
                    SU.modSULIB.supSMsgBox("Não existe nenhum movimento anterior a esta data!", vbExclamation)
                    locRs.Close()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
            End If
        End If

        locRs.Close()

        ' The grids start disabled by InicializaCampos and are only enabled once a consultation
        ' gets this far.
        trgSaldoMaterial.Enabled = True
        trgSaldoClasse.Enabled = True

        ' The flag is cleared first because ConsultaMaterial only ever sets it. If it is set, the
        ' material grid is emptied so no partial rows remain.
        locErroConsulta = False
        ConsultaMaterial(locCdConsulta, locdtHoje)
        If locErroConsulta Then
            ReDim locSaldoMaterial(0)
            trgSaldoMaterial.Rows = 0
            trgSaldoMaterial.Refresh(0)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' The classification grid is filled only for today's date; for past dates it stays as it
        ' was.
        If locdtHoje <> False Then ConsultaClassificacao(locCdConsulta)

        SU.modSULIB.supVoltaCampo(sbbButtonBar)

        ' Inputs stay locked after a result so the grids always match the filters shown;
        ' sbbButtonBar_Limpa unlocks them.
        sbbButtonBar.Buttons("Consulta").Enabled = False
        mskcdMaterial.Enabled = False
        optOrdemMaterial0.Enabled = False
        optOrdemMaterial1.Enabled = False
        txtcdClassificacao.Enabled = False
        mskDtConsulta.Enabled = False

        ' Focus goes to the grid of whichever panel is visible.
        If picMaterial.Visible Then
            SU.modSULIB.supVoltaCampo(trgSaldoMaterial)
        Else
            SU.modSULIB.supVoltaCampo(trgSaldoClasse)
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:
        SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
    ''' <summary>
    ''' Opens lookup table 4. If an item was picked, it is shown with the classification mask, the
    ''' global selection is reset, and TAB is sent so the leave handler validates it.
    ''' </summary>
    Public Sub txtcdClassificacao_ButtonClick()
        Try
            CR.modXLIB.funConsultaTabela(4, "", False)
            If glbItemSelect <> "" Then
                txtcdClassificacao.Text = SU.modSULIB.supEditaMascara(glbItemSelect, CR.modXLIB.glbMascClasse)
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup flow with table 12 for materials; the code is stored without a mask.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Try
            CR.modXLIB.funConsultaTabela(12, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Resets to the material tab and calls InicializaCampos to clear filters and grids and unlock
    ''' the inputs.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            picConsulta.Tab = 0
            picMaterial.Visible = True
            picClassificacao.Visible = False
            InicializaCampos()
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Totals quantity and value per classification, unit of measure and level. It keeps synthetic
    ''' classifications ("S") and analytic ones ("A") that belong to products with tpMaterial = 1.
    ''' Any material or classification filter applies only to the analytic branch.
    ''' </summary>
    Private Sub ConsultaClassificacao(ByVal parTipoConsulta As String)
        Try
            'Preenche trgSaldo
            glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.cdClasseReduzido,"
            glbSQL = glbSQL & " Classificacao.nrNivel, Classificacao.inNatureza, Produto.cdUnidadeMedida,"
            glbSQL = glbSQL & " SUM(Saldo.sldQuantidade) AS SaldoQtdade, SUM(Saldo.sldValor) AS SaldoValor"
            glbSQL = glbSQL & " FROM SALDO "
            glbSQL = glbSQL & " INNER JOIN PRODUTO ON SALDO.cdMaterial = PRODUTO.cdMaterial "
            glbSQL = glbSQL & " LEFT JOIN CLASSIFICACAO ON PRODUTO.cdClasseReduzido = CLASSIFICACAO.cdClasseReduzido"
            glbSQL = glbSQL & " WHERE "
            ' The opening parentheses here are closed by the "))" appended after the optional
            ' filters, so every filter lands inside the analytic condition.
            glbSQL = glbSQL & "  (Classificacao.inNatureza = ""S"""
            glbSQL = glbSQL & " OR (Classificacao.inNatureza = ""A"""
            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
            glbSQL = glbSQL & " AND Produto.tpMaterial = 1"
            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            ElseIf parTipoConsulta = "CLASSIFICACAO" Then
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & Replace(SU.modSULIB.supTiraMascara(txtcdClassificacao.Text, glbErro), """", """""") & "*"""
            End If
            glbSQL = glbSQL & "))"
            glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.cdClasseReduzido, "
            glbSQL = glbSQL & " Classificacao.nrNivel, Classificacao.inNatureza, Produto.cdUnidadeMedida "
            ' Sorted descending; trgSaldoClasse_Fetch reads the array from its end, so the first
            ' grid row shows the highest index.
            glbSQL = glbSQL & " ORDER BY Classificacao.cdClassificacao DESC"
            Dim locRs As DAORecordset
            If Not SU.modSUSQL.supCreateRecordset(glbSQL, 0, glbDatabase, SU.modSUSQL.glbDataBaseODBC, SU.TipoRecordset.SUDynaset, SU.modSUSQL.glbPlataforma, locRs) Then Exit Sub
            ' Converts the recordset into locClasseMaterial; the grid's row count is derived from
            ' the resulting upper bound.
            CMC.modCMLIB.subMontaTrueGridClasse(locRs, locClasseMaterial)
            ' Row count is UBound + 1, one more than the material grid uses, matching the reversed
            ' index in trgSaldoClasse_Fetch.
            trgSaldoClasse.Rows = UBound6(locClasseMaterial, 1) + 1
            trgSaldoClasse.Refresh(0)
            'Coloca o cursor para primeiro registro
            If trgSaldoClasse.Rows > 0 Then
                ' Places the cursor on the first row when there is data.
                trgSaldoClasse.RowIndex = 1
            End If
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Fills locSaldoMaterial. For today it builds one aggregated query that
    ''' subMontaTrueGridMaterial converts. For another date it reads one balance per permitted
    ''' warehouse and builds two rows itself. Errors set locErroConsulta for sbbButtonBar_Consulta.
    ''' </summary>
    Private Sub ConsultaMaterial(ByVal parTipoConsulta As String, ByVal locdtHoje As Short)
        On Error GoTo Trata_Erro

        Dim locTmSQL As String
        Dim locRsAlmoxarifado As DAORecordset
        Dim locRs As DAORecordset
        Dim locTotalVl As Decimal
        Dim locTotalQt As Decimal
        Dim locTotalCu As Decimal
        Dim locQtAlmoxarifados As Short
        Dim locTotalVlCs As Decimal
        Dim locCdProduto As Integer
        Dim locDaProduto As String = ""
        Dim locCdUnidade As Integer
        Dim locIndice As Short

        ' locdtHoje is -1 for today, which If treats as True; 0 takes the per-warehouse branch.
        If locdtHoje Then

            locTmSQL = "SELECT Saldo.cdMaterial, daMaterial, cdUnidadeMedida, "
            ' Quantity and value are summed across warehouses, while the average cost is a plain
            ' mean of the warehouses' average costs.
            locTmSQL = locTmSQL & "SUM(Saldo.sldQuantidade) sldQuantidade, SUM(Saldo.sldValor) sldValor, AVG(Saldo.vlCustoMedio) vlCustoMedio "
            locTmSQL = locTmSQL & "FROM Saldo "
            locTmSQL = locTmSQL & "INNER JOIN "
            locTmSQL = locTmSQL & " PRODUTO ON SALDO.cdMaterial = PRODUTO.cdMaterial "
            If parTipoConsulta = "MATERIAL" Then
                locTmSQL = locTmSQL & " WHERE Saldo.cdMaterial = " & Val(mskcdMaterial.Text)
                If chkinSaldoZero.Value = 0 Then
                    locTmSQL = locTmSQL & " AND (Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0) "
                End If
            Else
                If parTipoConsulta = "TODOS" Then
                    If chkinSaldoZero.Value = 0 Then
                        locTmSQL = locTmSQL & " WHERE (Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0) "
                    Else
                        locTmSQL = locTmSQL & " WHERE Saldo.cdMaterial > 0 "
                    End If
                Else
                    locTmSQL = locTmSQL & " INNER JOIN Classificacao ON "
                    locTmSQL = locTmSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    locTmSQL = locTmSQL & " WHERE cdClassificacao LIKE """ & Replace(SU.modSULIB.supTiraMascara(txtcdClassificacao.Text, glbErro), """", """""") & "*"""
                    If chkinSaldoZero.Value = 0 Then
                        locTmSQL = locTmSQL & " AND (Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0) "
                    End If
                End If
            End If
            If chkInBloqueio.Value = 0 Then
                locTmSQL = locTmSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If
            ' Only warehouses that PermissaoAlmoxarifado grants to glbCdUsuario count in the
            ' totals. Every branch above opened a WHERE, so AND is valid.
            locTmSQL = locTmSQL & " AND Saldo.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & ")"
            locTmSQL = locTmSQL & " GROUP BY Saldo.cdMaterial, Produto.daMaterial, PRODUTO.cdUnidadeMedida "
            ' Option 0 sorts by code, otherwise by description.
            If optOrdemMaterial0.Value Then
                locTmSQL = locTmSQL & " ORDER BY Saldo.cdMaterial"
            Else
                locTmSQL = locTmSQL & " ORDER BY daMaterial"
            End If

        Else

            ' Past date: one query per warehouse the user may access.
            locTmSQL = "SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario

            If Not SU.modSUSQL.supCreateRecordset(locTmSQL, 0, glbDatabase, SU.modSUSQL.glbDataBaseODBC, SU.TipoRecordset.SUDynaset, SU.modSUSQL.glbPlataforma, locRsAlmoxarifado) Then Exit Sub

            ' For each warehouse, the newest movement not later than locDtEvento carries that
            ' warehouse's running balance as of that day.
            While Not locRsAlmoxarifado.EOF

                ' TOP 1 with dtMovimento desc and nrLancamento desc picks the last entry of the
                ' last day. The trailing sort keys only break remaining ties.
                locTmSQL = "SELECT top 1 Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, Movimento.sldQuantidade, "
                locTmSQL = locTmSQL & " Movimento.cdAlmoxarifado, Movimento.sldValor, Movimento.vlCustoMedio FROM Produto, Movimento "
                locTmSQL = locTmSQL & " WHERE Produto.cdMaterial = Movimento.cdMaterial "
                ' Uses locDtEvento, the newest movement date across all warehouses, not the typed
                ' date. A warehouse without movement by then contributes nothing.
                locTmSQL = locTmSQL & " AND Movimento.dtMovimento <= #" & Format6(locDtEvento, "mm/dd/yyyy") & "# "
                locTmSQL = locTmSQL & " AND Movimento.cdAlmoxarifado = " & locRsAlmoxarifado("cdAlmoxarifado").Value
                locTmSQL = locTmSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
                locTmSQL = locTmSQL & " ORDER BY dtMovimento desc, nrLancamento desc, cdalmoxarifado, "
                If optOrdemMaterial0.Value Then
                    locTmSQL = locTmSQL & " Produto.cdMaterial"
                Else
                    locTmSQL = locTmSQL & " Produto.daMaterial"
                End If

                If Not SU.modSUSQL.supCreateRecordset(locTmSQL, 0, glbDatabase, SU.modSUSQL.glbDataBaseODBC, SU.TipoRecordset.SUDynaset, SU.modSUSQL.glbPlataforma, locRs) Then
                    locRsAlmoxarifado.Close()
                    Exit Sub
                End If

                ' Warehouses without a qualifying movement are skipped and do not count toward the
                ' average cost divisor.
                If Not locRs.EOF Then
                    locTotalQt += locRs("sldQuantidade").Value
                    locTotalVl += locRs("sldValor").Value
                    locTotalCu += locRs("vlCustoMedio").Value
                    locQtAlmoxarifados += 1
                    locCdProduto = locRs("cdMaterial").Value
                    locDaProduto = locRs("daMaterial").Value
                    locCdUnidade = locRs("cdUnidadeMedida").Value
                    ' Accumulates the same value as locTotalVl; it feeds the separate total row.
                    locTotalVlCs += locRs("sldValor").Value
                    locRs.MoveNext()
                End If
                locRs.Close()
                locRsAlmoxarifado.MoveNext()

            End While
            locRsAlmoxarifado.Close()

            ' Builds the rows by hand: the product row at index 1 and the total row at index 3, so
            ' index 2 stays blank as a spacer.
            locIndice = 1
            ' Enlarges the array by one and keeps its contents; coming from InicializaCampos,
            ' upper bound 0 becomes 1.
            ReDim Preserve locSaldoMaterial(UBound6(locSaldoMaterial, 1) + 1)
            locSaldoMaterial(locIndice).cdMaterial = Str6(locCdProduto)
            locSaldoMaterial(locIndice).daMaterial = locDaProduto
            locSaldoMaterial(locIndice).dsUnidadeMedida = CR.modPROCURA.funProcuraSgUnidadeMedida(CShort(locCdUnidade))
            locSaldoMaterial(locIndice).sldQuantidade = Format6(locTotalQt, CR.modXLIB.glbMascaraQtdeMaterial.Mascara(CR.enuTipoMascara.EntradaSaida))
            locSaldoMaterial(locIndice).sldValor = Format6(locTotalVl, "#,##0.00")
            ' Average cost is the total divided by the warehouses found. Example: costs 10.00 and
            ' 12.00 in two warehouses give 11.0000; with no warehouse it shows 0.
            locSaldoMaterial(locIndice).vlCustoMedio = Format6(If(locQtAlmoxarifados = 0, 0, locTotalCu / locQtAlmoxarifados), "#,##0.0000")

            ' Index 1 + 2 = 3; the resize below takes upper bound 1 to 3.
            locIndice = locIndice + 2
            ' The total row has no code, so trgSaldoMaterial_DblClick ignores it.
            ReDim Preserve locSaldoMaterial(UBound6(locSaldoMaterial, 1) + 2)
            locSaldoMaterial(locIndice).cdMaterial = ""
            locSaldoMaterial(locIndice).daMaterial = "Valor Total"
            locSaldoMaterial(locIndice).dsUnidadeMedida = ""
            locSaldoMaterial(locIndice).sldQuantidade = ""
            locSaldoMaterial(locIndice).sldValor = Format6(locTotalVlCs, "#,##0.00")
            locSaldoMaterial(locIndice).vlCustoMedio = ""

        End If

        'Preenche trgSaldo
        If locdtHoje Then
            ' Today's query is only run here. An empty result shows a message and leaves without
            ' touching the grid's row count.
            If Not SU.modSUSQL.supCreateRecordset(locTmSQL, 0, glbDatabase, SU.modSUSQL.glbDataBaseODBC, SU.TipoRecordset.SUDynaset, SU.modSUSQL.glbPlataforma, locRs) Then Exit Sub
            If locRs.EOF Then
                SU.modSULIB.supSMsgBox("Não existe saldo para o produto selecionado!", vbExclamation)
                locRs.Close()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            Else
                ' Converts the recordset into locSaldoMaterial; the row count below comes from its
                ' upper bound.
                CMC.modCMLIB.subMontaTrueGridMaterial(locRs, locSaldoMaterial)
            End If
        End If

        ' Rows equals UBound because index 0 is unused. In the past-date case UBound is 3, giving
        ' three rows: product, blank, total.
        trgSaldoMaterial.Rows = UBound6(locSaldoMaterial, 1)
        trgSaldoMaterial.Refresh(0)

        'Coloca o cursor para primeiro registro
        If trgSaldoMaterial.Rows > 0 Then
            ' Moves the cursor to the first row.
            trgSaldoMaterial.RowIndex = 1
        End If

        Exit Sub

Trata_Erro:
        ' Flags the failure so sbbButtonBar_Consulta clears the material grid and stops.
        locErroConsulta = True
        SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
    ''' <summary>
    ''' Centers the form, sizes both arrays to index 0, resets the fields, applies button
    ''' permissions, and opens on the material tab.
    ''' </summary>
    Public Sub Form_Load()
        Try
            ' Short field set to True (-1) so Form_Paint cleans the form on its first paint.
            locPrimeiraVez = True
            SU.modSULIB.supCentralizaForm(MyBase.Form)

            ReDim locSaldoMaterial(0)
            ReDim locClasseMaterial(0)

            InicializaCampos()

            SU.modSULIB.supAtribuiPermissaoBotoes(MyBase.Form)

            SU.modSULIB.supTornaLabelTransparente(MyBase.Form)

            ' Tab captions are stored at indexes 1 and 2; index 0 is left empty.
            ReDim locTabItens(2)
            locTabItens(1) = "&Material"
            locTabItens(2) = "&Classificação"

            picConsulta.Tab = 0
            picMaterial.Visible = True
            picClassificacao.Visible = False

        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Returns every filter to its default, re-enables the inputs locked by a consultation, empties
    ''' both arrays and grids, and sets the date to today.
    ''' </summary>
    Private Sub InicializaCampos()
        Try
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            optOrdemMaterial0.Value = True
            optOrdemMaterial1.Value = False
            chkinSaldoZero.Value = 0
            txtcdClassificacao.Clear()
            lbldsClassificacao.Caption = ""
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            optOrdemMaterial0.Enabled = True
            optOrdemMaterial1.Enabled = True
            txtcdClassificacao.Enabled = True
            chkinSaldoZero.Enabled = True
            mskDtConsulta.Enabled = True
            chkInBloqueio.Enabled = True
            chkInBloqueio.Value = 0

            ' The arrays shrink to index 0 together with their grids' row counts, so Fetch never
            ' reads beyond the data.
            ReDim locSaldoMaterial(0)
            trgSaldoMaterial.Rows = 0
            trgSaldoMaterial.Refresh(0)

            ReDim locClasseMaterial(0)
            trgSaldoClasse.Rows = 0
            trgSaldoClasse.Refresh(0)

            ' The grids stay disabled until a consultation succeeds.
            trgSaldoMaterial.Enabled = False
            trgSaldoClasse.Enabled = False

            ' Day and month padded to two digits, then the four-digit year, with no separators;
            ' the mask supplies the slashes.
            mskDtConsulta.Text = Format6(VB.Day(Now), "00") & Format6(VB.Month(Now), "00") & VB.Year(Now)

            SU.modSULIB.supVoltaCampo(optOrdemMaterial0)

        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the material code. An empty or zero code switches to the classification tab. A
    ''' longer or non-numeric entry is resolved as a manufacturer code. A valid material clears the
    ''' classification filter.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Not SU.modSULIB.supValidaCampo(mskcdMaterial) Then Exit Sub

            ' Val of an empty or non-numeric text is 0, so both cases fall into the classification
            ' tab.
            If mskcdMaterial.Text = "" Or Val(mskcdMaterial.Text) = 0 Then
                picConsulta.Tab = 1
                Me.lbldaMaterial.Caption = ""
                Exit Sub
            Else
                mskcdMaterial.Text = Trim(mskcdMaterial.Text)
                ' Codes longer than 6 characters or non-numeric are looked up as manufacturer
                ' codes; glbSQL only holds the returned material code here.
                If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                    glbSQL = CR.modVinculaMaterialFabricante.funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                    If Not glbSQL = "" Then
                        mskcdMaterial.Text = glbSQL
                    Else
                        SU.modSULIB.supSMsgBox("Produto não cadastrado!", vbExclamation)
                        SU.modSULIB.supVoltaCampoComSSTab(picConsulta, mskcdMaterial, 0)
                        Exit Sub
                    End If
                End If

            End If
            ' An empty description means the code does not exist, so the material tab and field
            ' regain focus.
            Me.lbldaMaterial.Caption = CR.modXLIB.funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
            If lbldaMaterial.Caption = "" Then
                SU.modSULIB.supSMsgBox("Produto não cadastrado.", vbExclamation)
                SU.modSULIB.supVoltaCampoComSSTab(picConsulta, mskcdMaterial, 0)
                Exit Sub
            End If

            ' A material and a classification filter are mutually exclusive; choosing a material
            ' clears the classification.
            txtcdClassificacao.Clear()
            lbldsClassificacao.Caption = ""
            SU.modSULIB.supVoltaCampo(sbbButtonBar)
            Exit Sub
        Catch Ex As Exception
            modRotinas.supTrataErro(Err, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the date and stores it in locDtConsulta. A date other than today disables the
    ''' zero-balance box and forces the blocked box on, since the past-date queries do not use those
    ''' filters.
    ''' </summary>
    Public Sub mskDtConsulta_Leave()
        Try
            If Not SU.modSULIB.supValidaCampo(mskDtConsulta) Then Exit Sub
            If Not SU.modSULIB.supCampoPreenchido(mskDtConsulta) Then Exit Sub
            ' If supValidaData fails, the checkboxes are left as they were.
            If Not SU.modSULIB.supValidaData(mskDtConsulta, locDtConsulta) Then Exit Sub

            ' Comparing both as dd/mm/yyyy ignores the time part of Now.
            If Not (Format6(mskDtConsulta.Text, "dd/mm/yyyy") = Format6(Now, "dd/mm/yyyy")) Then
                chkinSaldoZero.Enabled = False
                chkInBloqueio.Value = 1
                chkInBloqueio.Enabled = False
            Else
                chkinSaldoZero.Enabled = True
                chkInBloqueio.Enabled = True
            End If

        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgSaldoClasse_CellChange()
        Try
            SUG.supTGCellChange(trgSaldoClasse)
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Supplies cell text on demand. The array is read from the end: with UBound 4 (Rows 5), row 1
    ''' maps to index 4 and row 4 to index 1.
    ''' </summary>
    Public Sub trgSaldoClasse_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoClasse.Fetch
        Try
            Select Case col
                ' Column 1 is not handled, so it stays empty in this grid.
                Case 2 : Value = locClasseMaterial(UBound6(locClasseMaterial, 1) - Row + 1).Classificacao
                Case 3 : Value = locClasseMaterial(UBound6(locClasseMaterial, 1) - Row + 1).dsUnidadeMedida
                Case 4 : Value = locClasseMaterial(UBound6(locClasseMaterial, 1) - Row + 1).sldQuantidade
                Case 5 : Value = locClasseMaterial(UBound6(locClasseMaterial, 1) - Row + 1).sldValor
            End Select
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgSaldoClasse_Enter()
        Try
            SUG.supTGGotFocus(trgSaldoClasse)
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgSaldoMaterial_CellChange()
        Try
            SUG.supTGCellChange(trgSaldoMaterial)
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the material's detail modal for the current row; rows without a code, such as the
    ''' spacer and the total, are ignored.
    ''' </summary>
    Public Sub trgSaldoMaterial_DblClick()
        Try

            ' RowIndex is used directly as the array index, matching the 1-based layout of
            ' locSaldoMaterial.
            If locSaldoMaterial(trgSaldoMaterial.RowIndex).cdMaterial = "" Then Exit Sub
            CMC.modCMLIB.subMaterialModal(CInt(locSaldoMaterial(trgSaldoMaterial.RowIndex).cdMaterial), 0)
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Grid row N reads locSaldoMaterial(N) directly, since index 0 is unused; columns 2 to 7 map
    ''' to the row's fields.
    ''' </summary>
    Public Sub trgSaldoMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoMaterial.Fetch
        Try

            Select Case col
                ' Column 1 is not handled and stays empty.
                Case 2 : Value = locSaldoMaterial(Row).cdMaterial
                Case 3 : Value = locSaldoMaterial(Row).daMaterial
                Case 4 : Value = locSaldoMaterial(Row).dsUnidadeMedida
                Case 5 : Value = locSaldoMaterial(Row).sldQuantidade
                Case 6 : Value = locSaldoMaterial(Row).sldValor
                Case 7 : Value = locSaldoMaterial(Row).vlCustoMedio
            End Select
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgSaldoMaterial_Enter()
        Try
            SUG.supTGGotFocus(trgSaldoMaterial)
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Completes the classification mask with zeros, looks up its description, and rejects unknown
    ''' codes. A valid classification clears the material field so the consultation takes the
    ''' classification branch.
    ''' </summary>
    Public Sub txtcdClassificacao_Leave()
        Try
            If Not SU.modSULIB.supValidaCampo(txtcdClassificacao) Then Exit Sub
            If txtcdClassificacao.Text = "" Then
                lbldsClassificacao.Caption = ""
                Exit Sub
            End If
            ' Pads the typed digits with "0" to the full classification mask before the lookup.
            txtcdClassificacao.Text = SU.modSULIB.supCompletaMascara(txtcdClassificacao.Text, CR.modXLIB.glbMascClasse, "0")
            lbldsClassificacao.Caption = CR.modPROCURA.funProcuradsClassificacao(SU.modSULIB.supTiraMascara(txtcdClassificacao.Text, glbErro))
            ' Trim guards against a description made only of spaces.
            If Trim(lbldsClassificacao.Caption) = "" Then
                SU.modSULIB.supSMsgBox("Classificação não cadastrada.", vbExclamation)
                SU.modSULIB.supVoltaCampoComSSTab(picConsulta, txtcdClassificacao, 1)
                Exit Sub
            Else
                'Classificação Existe e é Analítica
                'Limpa Material e prepara para consultar
                mskcdMaterial.Clear()
                ' Clearing the material makes sbbButtonBar_Consulta choose CLASSIFICACAO.
                lbldaMaterial.Caption = ""
            End If
        Catch Ex As Exception
            modRotinas.supTrataErro(Err, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The static flag and locPrimeiraVez together make supLimpaForm run only on the first paint
    ''' after Form_Load.
    ''' </summary>
    Public Sub Form_Paint()
        Static CalledFormPaint As Boolean
        Try
            ' AndAlso stops the check once the static flag is set, even if locPrimeiraVez were
            ' still True.
            If Me.locPrimeiraVez AndAlso Not CalledFormPaint Then
                CalledFormPaint = True
                SU.modSULIB.supLimpaForm(MyBase.Form)
                locPrimeiraVez = False
            End If
        Catch Ex As Exception
            SU.modSULIB.supSMsgBox(SU.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '************************************************************************************
    'Definição de Métodos do Negócio
    '************************************************************************************

End Class
