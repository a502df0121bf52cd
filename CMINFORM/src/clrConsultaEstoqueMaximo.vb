' Drives a stock-level query screen that lists materials by warehouse with their current balance
' against the minimum, average, maximum and replenishment thresholds stored per material. The user
' picks a management unit, warehouse, product and one of five control-point options through masked
' fields with lookup buttons, and each Leave handler validates the value and locks fields as they
' are confirmed. The Consulta handler builds one SQL statement from those choices, fills the grid
' and then disables the filters until Limpa resets them through subInicializaCampos. The grid's
' unbound columns are filled row by row in FetchUnBound, which also recomputes which control-point
' band each row falls in.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports [AS].Comum
Imports CM.Comum

Public Class clrConsultaEstoqueMaximo
    Inherits SUControlador

    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskcdProduto As ISUMask
    Public WithEvents chkAquisicao As ISUCheckBox
    Public WithEvents trgEstoqueMaximo As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkBloqueado As ISUCheckBox
    Public WithEvents fraPontoControle As ISUFrame
    Public WithEvents fraAquisicao As ISUFrame
    Public WithEvents lbldsAlmoxarifado As ISULabel
    Public WithEvents lbldsProduto As ISULabel

    Public WithEvents optPontoControle0 As ISUOptionButton
    Public WithEvents optPontoControle1 As ISUOptionButton
    Public WithEvents optPontoControle3 As ISUOptionButton
    Public WithEvents optPontoControle2 As ISUOptionButton
    Public WithEvents optPontoControle4 As ISUOptionButton

    ''' <summary>
    ''' Receives the message text from fugValidaAlmoxarifadoPorUGInformada in
    ''' mskcdAlmoxarifado_Leave, which shows it when the warehouse does not match the informed
    ''' management unit.
    ''' </summary>
    Dim glfMensagem As String = ""

    Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)

    End Sub

    Sub chkAquisicao_Leave()

        Try

            supValidaCampo(chkAquisicao)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the management-unit lookup with an extra OR condition so codes at or above 9990 are
    ''' also listed.
    ''' </summary>
    Sub mskUnidadeGestora_ButtonClick()

        Try

            glbCondicaoSQL = "OR cdUnidadeGestora >= 9990"
            funConsultaTabela(78, "", False)

            ' glbItemSelect is reset to Null after use so a later lookup starts empty, and the TAB
            ' moves focus off the field so its Leave validation runs on the chosen value.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Runs three checks in order: field validation, existence of the unit and the user's
    ''' permission for it. Only when all pass is the description filled and the field locked, and an
    ''' empty value skips the unit checks.
    ''' </summary>
    Sub mskUnidadeGestora_Leave()

        On Error GoTo Erro

        If supValidaCampo(mskUnidadeGestora) Then

            If mskUnidadeGestora.Text <> "" Then

                If funValidaUnidadeGestora(Val(mskUnidadeGestora.Text)) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text)) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                Else
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                    mskUnidadeGestora.Enabled = False
                End If

            End If

        End If

        Exit Sub

Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Checks the inputs, optionally recreates two views over the integrated database, builds the
    ''' query text in glbSQL piece by piece and loads it into the grid. Any runtime error jumps to
    ''' Erro, which restores the cursor before showing the message.
    ''' </summary>
    Sub sbbButtonBar_Consulta()

        Dim strFiltro As String = ""

        On Error GoTo Erro

        ' A query needs either a control-point option or a product code, because the product
        ' filter replaces the control-point filter further down.
        If optPontoControle0.Value = False And optPontoControle1.Value = False And _
           optPontoControle2.Value = False And optPontoControle3.Value = False And _
           optPontoControle4.Value = False And (mskcdProduto.Text = "") Then
            supSMsgBox("Selecione ao menos um ponto de controle para a consulta!", vbExclamation)
            supVoltaCampo(optPontoControle0)
            Exit Sub
        Else
            ' Considering quantities in purchasing requires the integration flag, and without it
            ' the form is cleared and nothing is queried.
            If chkAquisicao.Value = 1 Then
                If Not glbinIntegradoLC Then
                    supSMsgBox(String.Format("Sistema não está interligado com o {0}. A opção de considerar a quantidade em compras " + _
                                             "somente pode ser utilizada se existir esta integração !", "GARMETIX LC"), _
                               48)
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Each view is dropped first with any failure ignored, so a first run where the view does
        ' not exist yet still goes on to CREATE VIEW. A failing CREATE restores the cursor and
        ' stops, since the later subquery reads these views.
        If chkAquisicao.Value = 1 And glbinIntegradoLC Then

            glbSQL = "DROP VIEW PROCESSOLICITATORIO"

            If Not supCreateRecordset(glbSQL, &H80) Then

            End If

            glbSQL = "CREATE VIEW PROCESSOLICITATORIO AS SELECT * FROM " + funRetornaNomeBanco(glbDataBaseODBCLC.Connect) + ".dbo.ProcessoLicitatorio"

            If Not supCreateRecordset(glbSQL) Then
                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            glbSQL = "DROP VIEW ITEMOBJETO"

            If Not supCreateRecordset(glbSQL, &H80) Then

            End If

            glbSQL = "CREATE VIEW ITEMOBJETO AS SELECT * FROM " + funRetornaNomeBanco(glbDataBaseODBCLC.Connect) + ".dbo.ItemObjeto"

            If Not supCreateRecordset(glbSQL) Then
                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

        End If

        trgEstoqueMaximo.Enabled = True

        '-- Rotina de consulta ao banco de dados
        glbSQL = "SELECT (RIGHT('0000' + CAST(Almoxarifado.cdUnidadeGestora as VARCHAR(4)),4)) AS cdUnidadeGestora," _
               & " Saldo.cdAlmoxarifado , ParametroEstoque.cdMaterial, " _
               & " Produto.daMaterial,"

        ' Both branches leave a column named Soma in the result: the plain balance when purchases
        ' are ignored, or the pending-purchase sum added below when they are considered.
        If chkAquisicao.Value = 0 Then
            glbSQL = glbSQL & " Saldo.sldQuantidade AS Soma, "
        Else
            glbSQL = glbSQL & " Saldo.sldQuantidade, "
        End If

        glbSQL = glbSQL & _
               " ParametroEstoque.qtdeEstoqueMaximo , " _
               & " ParametroEstoque.qtdeEstoqueMinimo, ParametroEstoque.qtdeEstoqueMedio, " _
               & " Round"

        ' Reposicao is the minimum raised by perReposicao percent, rounded to 2 places. For
        ' example, a minimum of 40 with perReposicao 25 gives 40*25/100 + 40 = 50.
        glbSQL = glbSQL & "((((ParametroEstoque.qtdeEstoqueMinimo * ParametroEstoque.perReposicao) / 100) + ParametroEstoque.qtdeEstoqueMinimo), " _
                        & " 2) as Reposicao"

        If chkAquisicao.Value = 1 And glbinIntegradoLC Then

            strFiltro = ""

            ' Sums item quantities of processes with stProcesso 0 for the row's material. The
            ' subquery is kept in strFiltro so the control-point conditions below can reuse it,
            ' and the CASE turns a material with no such items into 0 instead of NULL.
            strFiltro = "(SELECT SUM(ItemObjeto.qtItemObjeto) FROM ItemObjeto, ProcessoLicitatorio "
            strFiltro = strFiltro & " WHERE ItemObjeto.dtAnoProcesso = ProcessoLicitatorio.dtAnoProcesso"
            strFiltro = strFiltro & " AND ItemObjeto.cdTipoProcesso = ProcessoLicitatorio.cdTipoProcesso"
            strFiltro = strFiltro & " AND ItemObjeto.nrProcesso = ProcessoLicitatorio.nrProcesso"
            strFiltro = strFiltro & " AND ProcessoLicitatorio.stProcesso = 0"
            strFiltro = strFiltro & " AND ItemObjeto.cdMaterial = ParametroEstoque.cdMaterial"
            strFiltro = strFiltro & " GROUP BY ItemObjeto.cdMaterial)"

            glbSQL = glbSQL & ", (CASE WHEN " + strFiltro
            glbSQL = glbSQL & " IS NULL THEN 0 "

            glbSQL = glbSQL & " ELSE " + strFiltro
            glbSQL = glbSQL & " END)AS SOMA "

        End If

        glbSQL = glbSQL & _
               " FROM ParametroEstoque, Saldo, Produto, Almoxarifado"
        ' Picks the parameter row of the balance's own warehouse when one exists for that
        ' material, otherwise the row with warehouse 0. For example, material 15 in warehouse 3
        ' uses the warehouse-3 row if there is one, else the warehouse-0 row.
        glbSQL = glbSQL & " WHERE ParametroEstoque.cdAlmoxarifado = CASE WHEN EXISTS(SELECT CDALMOXARIFADO FROM PARAMETROESTOQUE " _
               & " WHERE cdMaterial = Saldo.cdMaterial"
        glbSQL = glbSQL & " AND CDALMOXARIFADO = SALDO.CDALMOXARIFADO) THEN SALDO.CDALMOXARIFADO ELSE 0 END" _
               & " AND saldo.cdalmoxarifado = ALMOXARIFADO.cdalmoxarifado " _
               & " AND ParametroEstoque.cdMaterial = Saldo.cdMaterial"

        glbSQL = glbSQL & " AND ParametroEstoque.cdMaterial = Produto.cdMaterial"

        ' A product code ends the filter here, so no control-point condition is added. CLng(Val())
        ' turns the text into a number, and non-numeric text becomes 0.
        If mskcdProduto.Text <> "" Then
            glbSQL = glbSQL & " AND ParametroEstoque.cdMaterial = " & CStr(CLng(Val(mskcdProduto.Text)))

        Else
            glbSQL = glbSQL & " AND "

            ' Each option tests the balance, plus the pending-purchase sum when chkAquisicao is
            ' checked, against the thresholds. Option 0 means at or below the minimum and option 1
            ' at or above the maximum. Option 2 is strictly between minimum and average, option 3
            ' is from the average up to below the maximum, and option 4 is at or below the
            ' replenishment level.
            If optPontoControle0.Value Then
                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If
                glbSQL = glbSQL & " <= ParametroEstoque.qtdeEstoqueMinimo "
            ElseIf optPontoControle1.Value Then

                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If

                glbSQL = glbSQL & " >= ParametroEstoque.qtdeEstoqueMaximo "
            ElseIf optPontoControle2.Value Then
                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If

                glbSQL = glbSQL & " < ParametroEstoque.qtdeEstoqueMedio And "

                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If

                glbSQL = glbSQL & " > ParametroEstoque.qtdeEstoqueMinimo "

            ElseIf optPontoControle3.Value Then

                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If

                glbSQL = glbSQL & " >= ParametroEstoque.qtdeEstoqueMedio AND"

                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If
                glbSQL = glbSQL & " < ParametroEstoque.qtdeEstoqueMaximo"
            ElseIf optPontoControle4.Value Then
                If chkAquisicao.Value = 1 Then
                    glbSQL = glbSQL & " (CASE WHEN " + strFiltro
                    glbSQL = glbSQL & " IS NULL THEN 0 "
                    glbSQL = glbSQL & " ELSE " + strFiltro
                    glbSQL = glbSQL & " END)+" & " Saldo.sldQuantidade "
                Else
                    glbSQL = glbSQL & " Saldo.sldQuantidade"
                End If

                ' The same replenishment formula as the Reposicao column, written here unrounded.
                glbSQL = glbSQL & " <= " & _
                                  "(((ParametroEstoque.qtdeEstoqueMinimo * ParametroEstoque.perReposicao) /100) + ParametroEstoque.qtdeEstoqueMinimo)"

            End If
        End If

        ' Warehouse scope, in order of precedence: an explicit warehouse, else the user's
        ' permitted warehouses within a unit below 9990, else every warehouse the user is
        ' permitted. Non-numeric unit text raises an error that is handled at Erro.
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & CStr(CLng(Val(mskcdAlmoxarifado.Text)))
        ElseIf Not (mskUnidadeGestora.Text = "") AndAlso Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
            glbSQL = glbSQL & "   AND cdUnidadeGestora = " & CStr(Convert.ToInt32(mskUnidadeGestora.Text)) & " ) "
        Else
            glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & " ) "
        End If

        ' Blocked products are excluded unless chkBloqueado is checked; a NULL inBloqueio counts
        ' as not blocked.
        If chkBloqueado.Value = 0 Then

            glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        ' Parameter rows whose three thresholds are all zero are left out of the result.
        glbSQL = glbSQL & " AND (ParametroEstoque.qtdeEstoqueMaximo <> 0 OR ParametroEstoque.qtdeEstoqueMedio <> 0 OR ParametroEstoque.qtdeEstoqueMinimo <> 0)"
        glbSQL = glbSQL & " ORDER BY Saldo.cdAlmoxarifado, Saldo.cdMaterial"

        ' An empty or failed refresh shows a message, clears the whole form and restores the
        ' cursor before leaving.
        If funDataGridRefresh(glbSQL, glbDataBaseODBC, trgEstoqueMaximo) Then
        Else
            supSMsgBox("Não existem dados para Consultar.", VBRUN.vbExclamation)
            supLimpaForm(Me.Form)
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        '-- Desativador os Objetos do Form
        sbbButtonBar.Buttons.Item("Consulta").Enabled = False

        ' After a successful query the filters stay locked so the grid always matches them, and
        ' Limpa is the way back.
        mskcdAlmoxarifado.Enabled = False
        mskcdProduto.Enabled = False
        fraPontoControle.Enabled = False
        fraAquisicao.Enabled = False
        mskUnidadeGestora.Enabled = False
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' When a management unit is filled, it is passed as the lookup condition so only that unit's
    ''' warehouses are listed.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        Try

            If mskUnidadeGestora.Text <> "" Then
                glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            End If

            funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The lookup lists products with a type label, mapping tpMaterial 1 and 2 to their labels and
    ''' any other value to the third label, ordered by type then description.
    ''' </summary>
    Sub mskcdProduto_ButtonClick()

        Try

            '-- Retorna a pesquisa de materiais
            glbSQL = "SELECT IIf (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " IIf (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE daMaterial @ ORDER BY tpMaterial, daMaterial"
            funConsultaTabela(44, "", False)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the initial state and returns focus to the management unit, the first filter of the
    ''' screen.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        Try

            '-- Chamada para voltar ao estado original
            subInicializaCampos()
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The grid column masks are set after subInicializaCampos, so columns 7 to 10 show quantities
    ''' in the configured material quantity format.
    ''' </summary>
    Sub Form_Load()
        Try

            funMudaHelp(Me.Form)
            supCentralizaForm(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)

            Call subInicializaCampos()

            trgEstoqueMaximo.Column(7).Mask = glbMascaraQtdeMaterial.Mascara
            trgEstoqueMaximo.Column(8).Mask = glbMascaraQtdeMaterial.Mascara
            trgEstoqueMaximo.Column(9).Mask = glbMascaraQtdeMaterial.Mascara
            trgEstoqueMaximo.Column(10).Mask = glbMascaraQtdeMaterial.Mascara

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty or zero warehouse code exits without checks. Otherwise the warehouse is checked
    ''' against the informed unit, its description is shown and the user's permission is verified.
    ''' When the permission check passes, both the warehouse and the unit are locked.
    ''' </summary>
    Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            ' Or evaluates both sides, and Val returns 0 for text that is not a number, so such
            ' text also exits here.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or (Val(mskcdAlmoxarifado.Text) = 0) Then
                Exit Sub
            End If

            If mskUnidadeGestora.Text <> "" Then

                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then

                    supSMsgBox(glfMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

            End If

            lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CType(mskcdAlmoxarifado.Text, Short))

            If funPermissaoAlmoxarifado(CType(mskcdAlmoxarifado.Text, Short)) = False Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            Else
                mskcdAlmoxarifado.Enabled = False
                lbldsAlmoxarifado.Enabled = False
                mskUnidadeGestora.Enabled = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Sub mskcdProduto_Leave()

        Try

            ' Clearing the product re-enables the control points even when field validation then
            ' fails.
            If String.IsNullOrEmpty(mskcdProduto.Text) Then
                lbldsProduto.Caption = ""
                fraPontoControle.Enabled = True
            End If

            If Not supValidaCampo(mskcdProduto) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdProduto.Text) Then
                fraPontoControle.Enabled = True
            Else
                ' A product code makes the options irrelevant, because the query filters by the
                ' product alone, so they are cleared and their frame is disabled.
                optPontoControle0.Value = False
                optPontoControle1.Value = False
                optPontoControle2.Value = False
                optPontoControle3.Value = False
                optPontoControle4.Value = False

                fraPontoControle.Enabled = False
            End If

            If String.IsNullOrEmpty(mskcdProduto.Text) = False Then

                ' An empty description means the code was not found, and focus returns to the
                ' field. A found product forces chkBloqueado on and locks it, so the
                ' blocked-product exclusion in the query is not applied to an explicitly chosen
                ' product.
                lbldsProduto.Caption = funProcuraDsProduto(CInt(mskcdProduto.Text), 1)

                If lbldsProduto.Caption = "" Then
                    supSMsgBox("Produto não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdProduto)
                    Exit Sub
                Else
                    chkBloqueado.Value = 1
                    chkBloqueado.Enabled = False
                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Puts every control back to its starting state. The grid is disabled until a query succeeds,
    ''' and chkAquisicao is disabled when the integration flag is off.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try

            mskcdAlmoxarifado.Clear()
            lbldsAlmoxarifado.Caption = ""
            mskcdProduto.Clear()
            lbldsProduto.Caption = ""
            chkAquisicao.Value = 0
            chkBloqueado.Value = 0
            chkBloqueado.Enabled = True
            trgEstoqueMaximo.RowIndex = 0
            trgEstoqueMaximo.Clear()
            trgEstoqueMaximo.Refresh(0)

            sbbButtonBar.Buttons.Item("Consulta").Enabled = True
            mskcdAlmoxarifado.Enabled = True
            mskcdProduto.Enabled = True
            fraPontoControle.Enabled = True
            fraAquisicao.Enabled = True
            trgEstoqueMaximo.Enabled = False

            If glbinIntegradoLC = False Then
                chkAquisicao.Enabled = False
            End If

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The EOF check avoids reading column text when there is no current row. Column 4 and column 2
    ''' are converted to integers and passed on.
    ''' </summary>
    Sub trgEstoqueMaximo_DblClick()
        Try
            If trgEstoqueMaximo.Recordset.EOF Then
                Exit Sub
            End If

            subMaterialModal(
                CType(trgEstoqueMaximo.ColumnText(4), Integer),
                CType(trgEstoqueMaximo.ColumnText(2), Integer))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Fills unbound grid cells on demand from the current row's values. Column 3 gets the
    ''' warehouse description from column 2, column 5 gets the product description from column 4 and
    ''' column 6 gets the unit of measure from column 4.
    ''' </summary>
    Sub trgEstoqueMaximo_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgEstoqueMaximo.FetchUnBound
        On Error GoTo Erro

        If col = 3 Then
            Value = funProcuraDsAlmoxarifado(CType(Val(trgEstoqueMaximo.ColumnText(2)), Short))

        ElseIf col = 5 Then
            Value = funProcuraDaProduto(CType(Val(trgEstoqueMaximo.ColumnText(4)), Integer), 1)

        ElseIf col = 6 Then
            Value = funProcuraSgUnidadeMedidaMaterial(CType(Val(trgEstoqueMaximo.ColumnText(4)), Integer))

        ElseIf col = 7 Then
            ' Without a product, a row gets a code only for the option that is selected, using the
            ' same band tests as the query, so each listed row normally shows that option's code.
            If String.IsNullOrEmpty(mskcdProduto.Text) Then

                If Val(trgEstoqueMaximo.ColumnText(6)) <= Val(trgEstoqueMaximo.ColumnText(9)) And optPontoControle0.Value Then
                    Value = "0"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) >= Val(trgEstoqueMaximo.ColumnText(11)) And optPontoControle1.Value Then
                    Value = "1"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) < Val(trgEstoqueMaximo.ColumnText(10)) And _
                       Val(trgEstoqueMaximo.ColumnText(6)) > Val(trgEstoqueMaximo.ColumnText(8)) And optPontoControle2.Value Then
                    Value = "2"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) >= Val(trgEstoqueMaximo.ColumnText(10)) And _
                       Val(trgEstoqueMaximo.ColumnText(6)) < Val(trgEstoqueMaximo.ColumnText(11)) And optPontoControle3.Value Then
                    Value = "3"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) <= Val(trgEstoqueMaximo.ColumnText(12)) And optPontoControle4.Value Then
                    Value = "4"
                End If
            Else
                ' With a product, no option is selected, so the first band that matches wins in
                ' order 0, 1, 2, 3, 4. Because of this order, a row at or below the minimum shows
                ' 0 even though it also meets the replenishment test of code 4.
                If Val(trgEstoqueMaximo.ColumnText(6)) <= Val(trgEstoqueMaximo.ColumnText(9)) Then
                    Value = "0"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) >= Val(trgEstoqueMaximo.ColumnText(11)) Then
                    Value = "1"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) < Val(trgEstoqueMaximo.ColumnText(10)) And _
                       Val(trgEstoqueMaximo.ColumnText(6)) > Val(trgEstoqueMaximo.ColumnText(8)) Then
                    Value = "2"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) >= Val(trgEstoqueMaximo.ColumnText(10)) And _
                       Val(trgEstoqueMaximo.ColumnText(6)) < Val(trgEstoqueMaximo.ColumnText(11)) Then
                    Value = "3"
                ElseIf Val(trgEstoqueMaximo.ColumnText(6)) <= Val(trgEstoqueMaximo.ColumnText(12)) Then
                    Value = "4"
                End If
            End If
        End If

        Exit Sub
Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Exit Sub
        Resume
    End Sub

End Class
