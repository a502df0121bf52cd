' Backs a purchase suggestion screen that lists stock balances at or below each material's minimum
' stock, filtered by management unit, warehouse, minimum-stock and blocked-product options. The
' management unit must be entered first; its Leave handler checks the user's permission and then
' locks the field, and the warehouse Leave handler checks the warehouse against that unit. The
' Consulta button builds one SQL statement in glbSQL and loads it into the grid, whose unbound
' description columns are filled row by row by FetchUnBound. Limpa re-enables everything that the
' Leave handlers and Consulta disable.
Imports SUControls
Imports SULibrary
Imports SULibrary.modSULIB
Imports CM.Comum
Imports [AS].Comum
Imports VisualBasic6_Support

Public Class clrConsultaSugestaoCompra
    Inherits SUControlador

    ''' <summary>
    ''' Reset to "" before each call to fugValidaAlmoxarifadoPorUGInformada, which is given this
    ''' variable; it is then shown when that validation fails.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Makes Form_Paint clear the form only on the first paint, so later repaints keep what the
    ''' user typed.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents chkinEstoqueMinimo As ISUCheckBox
    Public WithEvents trgSugestaoCompra As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkBloqueado As ISUCheckBox
    Public WithEvents lbldsAlmoxarifado As ISULabel

    Public Sub chkinEstoqueMinimo_Leave()
        On Error GoTo Trata_Erro
        supValidaCampo(chkinEstoqueMinimo)
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' An empty unit is refused and focus goes back. A unit the user may not use also sends focus
    ''' back. An accepted unit gets its description and is disabled until Limpa re-enables it.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo Trata_Erro
        If supValidaCampo(mskUnidadeGestora) = True Then
            If mskUnidadeGestora.Text = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
            Else
                If fugValidaPermissaoUG(CInt(glbCdUsuario), Trim(mskUnidadeGestora.Text), True) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                Else
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                    mskUnidadeGestora.Enabled = False
                End If
            End If
        End If
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub sbbButtonBar_Consulta()
        On Error GoTo L0
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        ' The grid is disabled by subInicializaCampos, so it must be enabled before results are
        ' loaded.
        trgSugestaoCompra.Enabled = True

        On Error GoTo L0
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        trgSugestaoCompra.Enabled = True

        ' Suggestion is the minimum plus the replenishment percentage, minus the balance: minimum
        ' 10, perReposicao 50, balance 4 gives 10 + 10*50/100 - 4 = 11.
        glbSQL = "SELECT Saldo.cdAlmoxarifado, Saldo.cdMaterial, Produto.daMaterial, Saldo.sldQuantidade,"
        ' Pads the unit code to four digits, so unit 7 is shown as 0007.
        glbSQL = glbSQL & " Right ('0000' + Cast (Almoxarifado.cdunidadegestora AS VARCHAR), 4) as cdUnidadeGestora, "
        glbSQL = glbSQL & " (SELECT ParametroEstoque.qtdeEstoqueMinimo+(ParametroEstoque.qtdeEstoqueMinimo*ParametroEstoque.perReposicao/100)"
        glbSQL = glbSQL & " From ParametroEstoque"
        glbSQL = glbSQL & " Where ParametroEstoque.cdMaterial = Saldo.cdMaterial"
        ' Uses the parameter row of the row's own warehouse when one exists with a minimum above
        ' zero, otherwise the row of warehouse 0.
        glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado =("
        glbSQL = glbSQL & " iif (EXISTS(SELECT cdAlmoxarifado"
        glbSQL = glbSQL & " FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0),"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado"
        glbSQL = glbSQL & " FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0), 0))) - Saldo.sldQuantidade as sugestao,"
        ' The minimum column picks its parameter row by the same warehouse fallback as the
        ' suggestion column, so both values come from the same row.
        glbSQL = glbSQL & " (SELECT ParametroEstoque.qtdeEstoqueMinimo FROM ParametroEstoque WHERE parametroEstoque.cdMaterial = Saldo.cdMaterial"
        glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado ="
        glbSQL = glbSQL & " (iif(EXISTS(SELECT cdAlmoxarifado"
        glbSQL = glbSQL & " FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0),"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0) , 0 ))) as qtdeEstoqueMinimo"
        glbSQL = glbSQL & " From Produto, Saldo"
        glbSQL = glbSQL & " INNER JOIN ALMOXARIFADO ON (SALDO.cdAlmoxarifado = ALMOXARIFADO.cdAlmoxarifado)"
        glbSQL = glbSQL & " Where Produto.cdMaterial = Saldo.cdMaterial"
        ' Keeps only balances at or below the chosen minimum, including equal ones. Where no
        ' parameter row matches, the subquery yields NULL, the comparison is not true and the row
        ' is dropped.
        glbSQL = glbSQL & " AND Saldo.sldQuantidade <= (SELECT qtdeEstoqueMinimo FROM ParametroEstoque WHERE"
        glbSQL = glbSQL & " ParametroEstoque.cdMaterial = Saldo.cdMaterial"
        glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado ="
        glbSQL = glbSQL & " (iif( EXISTS(SELECT cdAlmoxarifado"
        glbSQL = glbSQL & " FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0),"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado"
        glbSQL = glbSQL & " FROM ParametroEstoque WHERE cdAlmoxarifado = Saldo.cdAlmoxarifado"
        glbSQL = glbSQL & " AND Saldo.cdMaterial = ParametroEstoque.cdMaterial AND ParametroEstoque.qtdeEstoqueMinimo > 0)"
        glbSQL = glbSQL & " , 0 )))"

        ' An empty warehouse field leaves this filter out, so every permitted warehouse is listed.
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
        End If

        ' Limits rows to materials with a positive minimum in their own warehouse or warehouse 0.
        ' Without this, a row whose chosen minimum is 0 still appears when its balance is 0 or
        ' less.
        If chkinEstoqueMinimo.Value <> 0 Then
            glbSQL = glbSQL & " AND EXISTS (SELECT cdAlmoxarifado FROM ParametroEstoque WHERE ParametroEstoque.cdMaterial = Saldo.cdMaterial"
            glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado IN (Saldo.cdAlmoxarifado, 0) AND ParametroEstoque.qtdeEstoqueMinimo > 0) "
        End If

        ' With the box unchecked, blocked products are left out; a NULL inBloqueio counts as not
        ' blocked.
        If chkBloqueado.Value = 0 Then
            glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        ' Always added, so the query never returns warehouses outside the current user's
        ' PermissaoAlmoxarifado rows.
        glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"

        ' The unit filter applies only when the field is filled and its value is below 9990. Units
        ' 9990 and above add no warehouse restriction beyond user permission.
        If mskUnidadeGestora.Text <> "" AndAlso mskUnidadeGestora.Text < 9990 Then
            glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text) & ")"
        End If

        ' When the refresh returns False, the user is told there is no data and the whole form is
        ' cleared.
        If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgSugestaoCompra) Then
            supSMsgBox("Não existem dados para serem consultados!", vbExclamation)
            supLimpaForm(MyBase.Form)
            Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The Consulta button and the warehouse field stay disabled after a successful query until
        ' Limpa re-enables them.
        sbbButtonBar.Buttons("Consulta").Enabled = False
        mskcdAlmoxarifado.Enabled = False
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L0:
        ' The pointer is reset here because an error can occur after the hourglass was set.
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        On Error GoTo Trata_Erro
        ' The lookup receives the current unit text as its SQL condition.
        glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
        funConsultaTabela(16, "", False)

        ' glbItemSelect is set only when the user picks a row. It is copied and reset to Null so a
        ' later lookup cannot reuse it. The TAB moves focus out of the field so
        ' mskcdAlmoxarifado_Leave validates the pick.
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = glbItemSelect
            glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            modRotinas.SendKeys("{TAB}", False)
        End If
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub sbbButtonBar_Limpa()
        On Error GoTo Trata_Erro
        subInicializaCampos()
        ' After the reset, focus returns to the unit field, which must be filled before anything
        ' else.
        supVoltaCampo(mskUnidadeGestora)
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub Form_Load()
        On Error GoTo Trata_Erro
        supCentralizaForm(MyBase.Form)
        supTornaLabelTransparente(MyBase.Form)
        supAtribuiPermissaoBotoes(MyBase.Form)

        ' Columns 7 to 9 show quantities, so they use the shared material-quantity mask.
        trgSugestaoCompra.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraQuatro)
        trgSugestaoCompra.Column(8).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraQuatro)
        trgSugestaoCompra.Column(9).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TipoMascaraQuatro)
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub Form_Paint()
        On Error GoTo Trata_Erro
        If locPrimeiraVez = True Then
            locPrimeiraVez = False
            supLimpaForm(MyBase.Form)
        End If
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        On Error GoTo Trata_Erro
        If supValidaCampo(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If
        ' A blank or zero warehouse is accepted without checks and leaves the query unfiltered by
        ' warehouse.
        If mskcdAlmoxarifado.Text = "" Or Val(mskcdAlmoxarifado.Text) = 0 Then
            Exit Sub
        End If

        locMensagem = ""
        ' The membership check runs only under the same condition that adds the unit filter in
        ' sbbButtonBar_Consulta. Otherwise only the description lookup runs.
        If mskUnidadeGestora.Text <> "" AndAlso mskUnidadeGestora.Text < 9990 Then
            If fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) = False Then
                supSMsgBox(locMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            Else
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            End If
        Else
            lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
        End If

        ' An empty description is taken to mean the warehouse does not exist.
        If lbldsAlmoxarifado.Caption = "" Then
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If
        If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
            supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If
        ' Disabled only after existence and permission checks pass, so an invalid code keeps focus
        ' in the field.
        mskcdAlmoxarifado.Enabled = False
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Undoes every lock set by the Leave handlers and Consulta and empties the grid, which stays
    ''' disabled until the next query.
    ''' </summary>
    Private Sub subInicializaCampos()
        On Error GoTo Trata_Erro
        mskUnidadeGestora.Clear()
        mskUnidadeGestora.Enabled = True
        mskcdAlmoxarifado.Clear()
        lbldsAlmoxarifado.Caption = ""
        chkinEstoqueMinimo.Value = 0
        chkBloqueado.Value = 0
        trgSugestaoCompra.RowIndex = 0
        trgSugestaoCompra.Clear()
        trgSugestaoCompra.Refresh(0)
        sbbButtonBar.Buttons("Consulta").Enabled = True
        mskcdAlmoxarifado.Enabled = True
        trgSugestaoCompra.Enabled = False
        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub trgSugestaoCompra_DblClick()
        On Error GoTo Trata_Erro
        ' At EOF there is no current row, so nothing is opened.
        If trgSugestaoCompra.Recordset.EOF Then
            Exit Sub
        End If

        ' Opens the material window for the selected row's material and warehouse codes.
        Call subMaterialModal(CInt(trgSugestaoCompra.Recordset("cdMaterial").Value), CInt(trgSugestaoCompra.Recordset("cdAlmoxarifado").Value))
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub trgSugestaoCompra_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgSugestaoCompra.FetchUnBound
        On Error GoTo Trata_Erro

        ' Column 3 shows the description of the warehouse code in column 2. Columns 5 and 6 show
        ' the product name and unit of measure of the material code in column 4. Other columns are
        ' left unchanged.
        If col = 3 Then
            Value = funProcuraDsAlmoxarifado(Val(trgSugestaoCompra.ColumnText(2)))
        ElseIf col = 5 Then
            Value = funProcuraDaProduto(Val(trgSugestaoCompra.ColumnText(4)), 1)
        ElseIf col = 6 Then
            Value = funProcuraSgUnidadeMedidaMaterial(Val(trgSugestaoCompra.ColumnText(4)))
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

End Class
