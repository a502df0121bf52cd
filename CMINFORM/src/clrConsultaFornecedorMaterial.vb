' Runs a query of materials linked to a fornecedor (supplier), filtered by product type and
' blocked status, and shows the rows in a grid. The user enters a supplier code or picks one from
' a lookup, and Leave validates it. Consulta builds the SQL in the shared glbSQL, refreshes the
' grid and then locks the filter controls. They stay locked until Limpa calls subInicializaCampos,
' which Form_Load also uses for the starting state. The grid's unbound columns 3 and 5 to 9 are
' filled cell by cell from lookups keyed on bound columns 1, 2 and 4.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum

Public Class clrConsultaFornecedorMaterial
  Inherits SUControlador

  Public WithEvents mskcdFornecedor As ISUMask
  Public WithEvents trgFornecedorMaterial As ISUGrid
  Public WithEvents sbbButtonBar As ISUButtonBar
  Public WithEvents chkBloqueado As ISUCheckBox
  Public WithEvents lblnmFornecedor As ISULabel
  Public WithEvents chkTipoProduto0 As ISUCheckBox
  Public WithEvents chkTipoProduto1 As ISUCheckBox
  Public WithEvents chkTipoProduto2 As ISUCheckBox

  Public Sub New(ByVal parForm As ISUForm)
    MyBase.New(parForm)
  End Sub

  ' ------- Eventos customizados --------- '
  Sub sbbButtonBar_Consulta()

    Dim strNM As String = ""

    Try

      ' An empty code stops the query and returns focus to the field, so the type check below runs
      ' only when a code is present.
      If String.IsNullOrEmpty(mskcdFornecedor.Text) Then
        Call supVoltaCampo(mskcdFornecedor)
        Exit Sub
      End If

      ' At least one type is required; otherwise the "AND (" group opened below would be closed
      ' with nothing inside it.
      If chkTipoProduto0.Value = 0 And _
         chkTipoProduto1.Value = 0 And _
         chkTipoProduto2.Value = 0 Then
        Call supSMsgBox("Tipo de Produto não informado !", vbExclamation + vbOKOnly)
        Call supVoltaCampo(chkTipoProduto0)
        Exit Sub
      End If

      VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
      trgFornecedorMaterial.Enabled = True

      ' glbSQL is shared state read by funDataGridRefresh and is rebuilt from scratch on every
      ' query.
      glbSQL = "SELECT MaterialFornecedor.*, Produto.tpMaterial, Produto.daMaterial,  "
      glbSQL &= " Fornecedor.nmFantasia FROM "
      glbSQL &= " MaterialFornecedor, Produto, Fornecedor "
      glbSQL &= " WHERE MaterialFornecedor.cdMaterial = Produto.cdMaterial "
      glbSQL &= " AND MaterialFornecedor.cdFornecedor = Fornecedor.cdFornecedor"
      glbSQL &= " AND ("

      strNM = ""

      If chkTipoProduto0.Value = 1 Then
        If strNM <> "" Then strNM += " OR "
        strNM += " tpMaterial = 1 "
      End If

      If chkTipoProduto1.Value = 1 Then
        If strNM <> "" Then strNM += " OR "
        strNM += " tpMaterial = 2 "
      End If

      If chkTipoProduto2.Value = 1 Then
        If strNM <> "" Then strNM += " OR "
        strNM += " tpMaterial = 3 "
      End If

      glbSQL = glbSQL + strNM + ")"

      ' Val and then CLng turn the text into a whole number before it is concatenated. Text that
      ' evaluates to 0 adds no supplier filter.
      If mskcdFornecedor.Text <> "" And Val(mskcdFornecedor.Text) <> 0 Then
        glbSQL = glbSQL + " AND MaterialFornecedor.cdFornecedor = " + CStr(CLng(Val(mskcdFornecedor.Text)))
      End If

      ' With the box unchecked, blocked products are excluded, and a NULL inBloqueio counts as not
      ' blocked.
      If (chkBloqueado.Value = 0) Then
        glbSQL &= " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
      End If

      Call [AS].Comum.modXLIB.funDataGridRefresh(glbSQL, glbDataBaseODBC, trgFornecedorMaterial)

      If trgFornecedorMaterial.Recordset.RecordCount = 0 Then
        Call supSMsgBox("Não existem produtos para a seleção.", vbExclamation + vbOKOnly)
        Call supLimpaForm(Form)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
      End If

      ' Locking the filters keeps the grid matched to the criteria that produced it;
      ' subInicializaCampos enables them again.
      mskcdFornecedor.Enabled = False
      sbbButtonBar.Buttons("Consulta").Enabled = False
      chkTipoProduto0.Enabled = False
      chkTipoProduto1.Enabled = False
      chkTipoProduto2.Enabled = False
      chkBloqueado.Enabled = False

      VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  Sub mskcdFornecedor_ButtonClick()

    Try

      ' funConsultaTabela returns the chosen code in the shared glbItemSelect, which is reset
      ' after it is copied.
      Call [AS].Comum.modXLIB.funConsultaTabela(1, "", False)
      If glbItemSelect <> "" Then
        mskcdFornecedor.Text = CStr(glbItemSelect)
        glbItemSelect = VB6VariantMethods.Null6
        ' TAB moves focus off the field, which raises mskcdFornecedor_Leave to validate the code.
        Call modRotinas.SendKeys("{TAB}", False)
      End If

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  Sub sbbButtonBar_Limpa()

    Try

      Call subInicializaCampos()
      Call supVoltaCampo(mskcdFornecedor)

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  Sub Form_Load()

    Try

      Call funMudaHelp(Form)
      Call supCentralizaForm(Form)
      Call supTornaLabelTransparente(Form)
      Call supAtribuiPermissaoBotoes(Form)
      ' Column 7 holds the quantity from funProcuraQtdeUltimaCompra, so it takes the quantity
      ' mask.
      trgFornecedorMaterial.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Pincipal)
      Call subInicializaCampos()

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  Sub mskcdFornecedor_Leave()

    Try

      If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

      ' With no type checked, the first type is selected by default so that Consulta's type check
      ' can pass.
      If chkTipoProduto0.Value = 0 And _
         chkTipoProduto1.Value = 0 And _
         chkTipoProduto2.Value = 0 Then
        chkTipoProduto0.Value = 1
        chkTipoProduto1.Value = 0
        chkTipoProduto2.Value = 0
      End If

      ' An empty name from funProcuranmFantasia means the code was not found.
      lblnmFornecedor.Caption = funProcuranmFantasia(CInt(mskcdFornecedor.Text))
      If lblnmFornecedor.Caption = "" Then
        Call supSMsgBox("Fornecedor não cadastrado.", vbExclamation + vbOKOnly)
        Call supVoltaCampo(mskcdFornecedor)
        Exit Sub
      End If

      ' Once validated, the code is locked and can only be edited again after subInicializaCampos.
      mskcdFornecedor.Enabled = False

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  ''' <summary>
  ''' Restores the starting state: first type checked, blocked products excluded, all filters
  ''' enabled, and the grid emptied and disabled.
  ''' </summary>
  Private Sub subInicializaCampos()

    On Error GoTo PROC_ERR

    'object initial values
    mskcdFornecedor.Clear()

    lblnmFornecedor.Caption = ""
    chkTipoProduto0.Value = 1
    chkTipoProduto1.Value = 0
    chkTipoProduto2.Value = 0
    mskcdFornecedor.Enabled = True
    sbbButtonBar.Buttons("Consulta").Enabled = True
    chkTipoProduto0.Enabled = True
    chkTipoProduto1.Enabled = True
    chkTipoProduto2.Enabled = True
    chkBloqueado.Enabled = True
    chkBloqueado.Value = 0

    ' The recordset is detached before Clear and Refresh(0), so the grid is redrawn with no rows.
    If Not trgFornecedorMaterial.Recordset Is Nothing Then
      trgFornecedorMaterial.Recordset = Nothing
    End If

    trgFornecedorMaterial.RowIndex = 0
    trgFornecedorMaterial.Clear()
    trgFornecedorMaterial.Refresh(0)
    trgFornecedorMaterial.Enabled = False

    Call supVoltaCampo(mskcdFornecedor)

PROC_EXIT:
    Exit Sub

PROC_ERR:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    Resume PROC_EXIT

  End Sub

  Sub trgFornecedorMaterial_DblClick()

    Try

      ' The EOF check ignores double-clicks when there is no current row.
      If trgFornecedorMaterial.Recordset.EOF Then Exit Sub

      ' These column indexes match FetchUnBound, where column 5 is the product description and
      ' column 3 is the supplier's nmFantasia.
      If trgFornecedorMaterial.ColumnIndex = 5 Then

        ' Chama a tela de Produto
        Call subMaterialModal(CInt(trgFornecedorMaterial.Recordset("cdMaterial").Value), 0)

      ElseIf trgFornecedorMaterial.ColumnIndex = 3 Then

        ' chama a tela de Fornecedor
        Call subFornecedorModal(CInt(trgFornecedorMaterial.Recordset("cdFornecedor").Value))

      End If

    Catch ex As Exception
      Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Try

  End Sub

  ''' <summary>
  ''' Runs once for each unbound cell and reads that row's keys from the bound columns: column 2 for
  ''' the supplier code and column 4 for the material, with column 1 also passed for the
  ''' description. Each cell makes its own lookup call.
  ''' </summary>
  Sub trgFornecedorMaterial_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgFornecedorMaterial.FetchUnBound

    On Error GoTo PROC_ERR

    If col = 3 Then
      Value = funProcuranmFantasia(Val(trgFornecedorMaterial.Column(2).Text))
    ElseIf col = 5 Then
      Value = funProcuraDaProduto(Val(trgFornecedorMaterial.Column(4).Text), Val(trgFornecedorMaterial.Column(1).Text), 0)
    ElseIf col = 6 Then
      Value = funProcuraUltimaCompra(Val(trgFornecedorMaterial.Column(2).Text), Val(trgFornecedorMaterial.Column(4).Text))
    ElseIf col = 7 Then
      Value = funProcuraQtdeUltimaCompra(Val(trgFornecedorMaterial.Column(2).Text), Val(trgFornecedorMaterial.Column(4).Text))
    ElseIf col = 8 Then
      Value = funProcuraValorUltimaCompra(Val(trgFornecedorMaterial.Column(2).Text), Val(trgFornecedorMaterial.Column(4).Text))
    ElseIf col = 9 Then
      Value = funProcuraCustoUltimaCompra(Val(trgFornecedorMaterial.Column(2).Text), Val(trgFornecedorMaterial.Column(4).Text))
    End If

PROC_EXIT:
    Exit Sub

' On error, the message is shown for that cell and Value is returned unchanged.
PROC_ERR:
    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    Resume PROC_EXIT

  End Sub

End Class
