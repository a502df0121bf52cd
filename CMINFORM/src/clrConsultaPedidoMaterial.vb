' Searches material purchase orders, with filters for product type, classification, product code,
' order date range and whether item quantities are fully received. The matching orders go in one
' grid, and the items of the selected order go in a second grid on another tab. Form_Load and
' subInicializaCampos set the default filters, and the Leave handlers validate entries and store
' the dates and classification code in the loc fields. sbbButtonBar_Consulta builds the order
' query in glbSQL, fills trgPedido and locks the filters until Limpa resets them. Clicking an
' order runs trgPedido_Click, which repeats the classification and product filters for that
' order's items, while the FetchUnBound handlers fill the computed columns. Lookup dialogs return
' their choice through the shared glbItemSelect.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMLIB

Public Class clrConsultaPedidoMaterial
  Inherits SUControlador

  Public WithEvents trgItemPedido As ISUGrid
  Public WithEvents trgPedido As ISUGrid

  Public WithEvents mskcdClasseReduzido As ISUMask
  Public WithEvents mskcdProduto As ISUMask
  Public WithEvents picConsulta As ISUSSTab
  Public WithEvents picPedido As ISUPictureBox
  Public WithEvents picItemPedido As ISUPictureBox
  Public WithEvents lblnrPedido As ISULabel
  Public WithEvents sbbButtonBar As ISUButtonBar
  Public WithEvents mskdtInicio As ISUMask
  Public WithEvents mskdtFim As ISUMask
  Public WithEvents lbldsClassificacao As ISULabel
  Public WithEvents lbldaProduto As ISULabel
  Public WithEvents chkTipoProduto0 As ISUCheckBox
  Public WithEvents chkTipoProduto1 As ISUCheckBox
  Public WithEvents chkTipoProduto2 As ISUCheckBox
  Public WithEvents chkTipoPedido0 As ISUCheckBox
  Public WithEvents chkTipoPedido1 As ISUCheckBox

  ''' <summary>
  ''' Holds the date text validated by supValidaData. It is rewritten on each Leave and again in
  ''' Consulta, and is the value formatted into the date conditions.
  ''' </summary>
  Private locdtInicio As String = ""
  Private locdtFim As String = ""
  Private locSQL As String = ""
  ''' <summary>
  ''' Sized with ReDim in Form_Load. Only indices 1 and 2 are filled, with the two tab captions.
  ''' </summary>
  Private locTabItens() As String
  ''' <summary>
  ''' Set by mskcdClasseReduzido_Leave when the lookup result starts with "S". When not empty, both
  ''' queries filter by classification prefix with LIKE instead of an exact match on the reduced
  ''' class code.
  ''' </summary>
  Private locCdClassificacao As String = ""

  Public Sub New(parForm As ISUForm)
    MyBase.New(parForm)
  End Sub

  Public Sub chkTipoProduto0_Click()
    Call chkTipoProduto_Click()
  End Sub

  Public Sub chkTipoProduto1_Click()
    Call chkTipoProduto_Click()
  End Sub

  Public Sub chkTipoProduto2_Click()
    Call chkTipoProduto_Click()
  End Sub

  ''' <summary>
  ''' Counts the checked product-type boxes. When more than one is checked, the classification and
  ''' product fields are disabled, because their lookups and filters act on a single type, picked as
  ''' the first checked box. Example: boxes 0 and 2 checked gives flTp = 2, so both fields are
  ''' disabled.
  ''' </summary>
  Private Sub chkTipoProduto_Click()

    Try

      Dim flTp As Short = 0

      If chkTipoProduto0.Value = 1 Then
        flTp = flTp + 1
      End If

      If chkTipoProduto1.Value = 1 Then
        flTp = flTp + 1
      End If

      If chkTipoProduto2.Value = 1 Then
        flTp = flTp + 1
      End If

      If flTp > 1 Then
        mskcdClasseReduzido.Enabled = False
        mskcdProduto.Enabled = False

      Else
        mskcdClasseReduzido.Enabled = True
        mskcdProduto.Enabled = True

      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  Public Sub picConsulta_Click()

    ' Tab 0 shows the orders panel and tab 1 shows the items panel. Focus returns to a grid only
    ' if a search has enabled it.
    Select Case picConsulta.Tab
      Case 0
        picPedido.Visible = True
        picItemPedido.Visible = False
        If trgPedido.Enabled Then
          supVoltaCampo(trgPedido)
        End If

      Case 1
        ' Builds the header from the order row under the cursor. With no recordset or at EOF, the
        ' previous caption stays.
        If Not trgPedido.Recordset Is Nothing Then
          If Not trgPedido.Recordset.EOF Then
            Me.lblnrPedido.Caption = "Almoxarifado: " & trgPedido.Recordset("cdAlmoxarifado").Value & " - "
            Me.lblnrPedido.Caption = Me.lblnrPedido.Caption & funProcuraDsAlmoxarifado(trgPedido.Recordset("cdAlmoxarifado").Value)
            Me.lblnrPedido.Caption = Me.lblnrPedido.Caption & "   Pedido: " & Trim(trgPedido.Recordset("nrPedido").Value)
          End If
        End If

        picPedido.Visible = False
        picItemPedido.Visible = True

        If Me.trgItemPedido.Enabled Then
          supVoltaCampo(trgItemPedido)
        End If
    End Select

  End Sub

  Public Sub sbbButtonBar_Consulta()

    Try

      ' Fills in defaults when nothing is checked. Product type falls back to the first box alone,
      ' and both order-status boxes are checked, so the status group lists every item. Without
      ' this, the OR groups built below would be empty parentheses.
      If chkTipoProduto0.Value = vbUnchecked And
        chkTipoProduto1.Value = vbUnchecked And
        chkTipoProduto2.Value = vbUnchecked Then
        chkTipoProduto0.Value = vbChecked
        chkTipoProduto1.Value = vbUnchecked
        chkTipoProduto2.Value = vbUnchecked
      End If

      If chkTipoPedido0.Value = vbUnchecked And
        chkTipoPedido1.Value = vbUnchecked Then
        chkTipoPedido0.Value = vbChecked
        chkTipoPedido1.Value = vbChecked
      End If

      ' Dates are validated again here, so a typed value that skipped its Leave handler still
      ' reaches locdtInicio and locdtFim. A True result from funComparaData ends the search
      ' without querying.
      If Not supValidaData(mskdtInicio, locdtInicio) Then
        Exit Sub
      End If

      If Not supValidaData(mskdtFim, locdtFim) Then
        Exit Sub
      End If

      If funComparaData(mskdtInicio, mskdtFim) Then
        Exit Sub
      End If

      Me.trgPedido.Enabled = True
      Me.trgItemPedido.Enabled = True

      glbSQL = "SELECT Pedido.inAplicacao, Pedido.cdAlmoxarifado , "
      glbSQL = glbSQL & " RIGHT('0000' + CAST(Almoxarifado.cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora, "
      glbSQL = glbSQL & " ItemPedido.cdLocalReduzido, Pedido.nrPedido, Pedido.dtPedido, "
      glbSQL = glbSQL & " Pedido.nrProcesso, Pedido.dtAnoProcesso, Pedido.cdTipoProcesso"
      glbSQL = glbSQL & " FROM Pedido"
      glbSQL = glbSQL & " left join ALMOXARIFADO on pedido.cdAlmoxarifado = ALMOXARIFADO.cdAlmoxarifado "
      glbSQL = glbSQL & "          AND almoxarifado.cdunidadegestora IN (select "
      glbSQL = glbSQL & "              unidadegestora.cdunidadegestora  from unidadegestora where "
      glbSQL = glbSQL & "              pedido.cdalmoxarifado IN (SELECT cdalmoxarifado "
      glbSQL = glbSQL & "          From permissaoalmoxarifado "
      glbSQL = glbSQL & "          WHERE  cdusuario = " & glbCdUsuario & " ) )"
      glbSQL = glbSQL & " left JOIN ItemPedido ON Pedido.nrPedido = ItemPedido.nrPedido "
      glbSQL = glbSQL & "              AND Pedido.cdAlmoxarifado = ItemPedido.cdAlmoxarifado"
      glbSQL = glbSQL & " INNER JOIN Produto ON Produto.cdMaterial = ItemPedido.cdMaterial"
      glbSQL = glbSQL & " LEFT JOIN Classificacao ON Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
      glbSQL = glbSQL & " LEFT JOIN Classificacao_Bens ON Classificacao_Bens.cdClasseReduzido = Produto.cdClasseReduzido"
      glbSQL = glbSQL & " LEFT JOIN Classificacao_Obras ON Classificacao_Obras.cdClasseReduzido = Produto.cdClasseReduzido"
      glbSQL = glbSQL & " WHERE "
      ' First condition group: the order's storeroom code must be one the current user has a
      ' PermissaoAlmoxarifado row for, or the order must have storeroom code 0.
      glbSQL = glbSQL & " ((Pedido.cdAlmoxarifado > 0 "
      glbSQL = glbSQL & " AND Pedido.cdAlmoxarifado IN "
      glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
      glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

      glbSQL = glbSQL & " OR pedido.cdAlmoxarifado = 0) "

      ' Only the first checked product type picks the classification table. With a stored
      ' classification code, the unmasked code followed by "*" matches every classification that
      ' starts with it; otherwise the typed reduced class code must match exactly.
      If Me.mskcdClasseReduzido.Text <> "" Then
        If chkTipoProduto0.Value = vbChecked Then
          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If
        ElseIf chkTipoProduto1.Value = vbChecked Then

          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If
        ElseIf chkTipoProduto2.Value = vbChecked Then
          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If
        End If
      End If

      If Me.mskcdProduto.Text <> "" Then
        glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdProduto.Text)
      End If

      ' Dates are written month first between # delimiters, and each bound is added only when its
      ' field has text.
      If Me.mskdtInicio.Text <> "" Then
        glbSQL = glbSQL & " AND Pedido.dtPedido >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
      End If

      If Me.mskdtFim.Text <> "" Then
        glbSQL = glbSQL & " AND Pedido.dtPedido <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
      End If

      ' Closes the first group and opens the status group. Each checked box adds one quantity
      ' comparison, joined with OR. Example: both boxes checked gives "qtdePedida = qtdeRecebida
      ' OR qtdePedida <> qtdeRecebida", which keeps fully received and pending items alike.
      glbSQL = glbSQL & ") AND (("
      locSQL = ""

      If Me.chkTipoPedido0.Value = vbChecked Then
        If locSQL <> "" Then
          locSQL = locSQL & " OR "
        End If
        locSQL = locSQL & "ItemPedido.qtdePedida = ItemPedido.qtdeRecebida"
      End If

      If Me.chkTipoPedido1.Value = vbChecked Then
        If locSQL <> "" Then
          locSQL = locSQL & " OR "
        End If
        locSQL = locSQL & "ItemPedido.qtdePedida <> ItemPedido.qtdeRecebida"
      End If

      glbSQL = glbSQL & locSQL & "))"

      ' Type group: each checked box adds its inAplicacao letter (C, B or O), joined with OR.
      ' Example: boxes 0 and 1 checked gives "inAplicacao = 'C' OR inAPlicacao = 'B'".
      glbSQL = glbSQL & " AND (("
      locSQL = ""

      If chkTipoProduto0.Value = vbChecked Then
        If locSQL <> "" Then
          locSQL = locSQL & " OR "
        End If
        locSQL = locSQL & "Pedido.inAplicacao = 'C' "
      End If

      If chkTipoProduto1.Value = vbChecked Then
        If locSQL <> "" Then
          locSQL = locSQL & " OR "
        End If
        locSQL = locSQL & "Pedido.inAPlicacao = 'B' "
      End If

      If chkTipoProduto2.Value = vbChecked Then
        If locSQL <> "" Then
          locSQL = locSQL & " OR "
        End If
        locSQL = locSQL & "Pedido.inAplicacao = 'O' "
      End If

      glbSQL = glbSQL & locSQL & "))"

      'Filtro UGE
      If (glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInConsultaTotal(-1)) Then
        glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
      End If

      ' The GROUP BY collapses the item join to one row per order and item location, so an order
      ' with many items is not repeated once per item.
      glbSQL = glbSQL & " GROUP BY Pedido.inAplicacao, Pedido.cdALmoxarifado, almoxarifado.cdUnidadeGestora,  ItemPedido.cdLocalReduzido, Pedido.nrPedido, "
      glbSQL = glbSQL & "Pedido.dtPedido, Pedido.nrProcesso, Pedido.dtAnoProcesso, "
      glbSQL = glbSQL & "Pedido.cdTipoProcesso "
      glbSQL = glbSQL & " ORDER BY Pedido.cdAlmoxarifado, Pedido.inAplicacao, Pedido.nrPedido"

      ' OrElse keeps RecordCount from being read when the refresh fails. With no rows, the form is
      ' cleared and the filters are never locked.
      If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, Me.trgPedido) OrElse
            Me.trgPedido.Recordset.RecordCount = 0 Then

        supSMsgBox("Não existem pedidos para a seleção!", vbExclamation + vbOKOnly)
        supLimpaForm(Form)
        Exit Sub
      End If

      ' Locks the filters after a successful search, so the grid always matches the criteria on
      ' screen. Only subInicializaCampos enables them again.
      Me.sbbButtonBar.Buttons("Consulta").Enabled = False
      Me.mskdtInicio.Enabled = False
      Me.mskdtFim.Enabled = False
      Me.mskcdClasseReduzido.Enabled = False
      Me.mskcdProduto.Enabled = False
      Me.chkTipoPedido0.Enabled = False
      Me.chkTipoPedido1.Enabled = False
      Me.chkTipoProduto0.Enabled = False
      Me.chkTipoProduto1.Enabled = False
      Me.chkTipoProduto2.Enabled = False

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Opens the lookup table for the first checked product type. The chosen code comes back in
  ''' glbItemSelect, which is reset to Null so a later lookup cannot reuse it. The TAB key moves
  ''' focus out, which runs the Leave validation on the filled value.
  ''' </summary>
  Public Sub mskcdClasseReduzido_ButtonClick()

    Try

      If Me.chkTipoProduto0.Value = vbChecked Then
        Call funConsultaTabela(6, "", False)
      ElseIf Me.chkTipoProduto1.Value = vbChecked Then
        Call funConsultaTabela(39, "", False)
      ElseIf Me.chkTipoProduto2.Value = vbChecked Then
        Call funConsultaTabela(40, "", False)
      End If

      If glbItemSelect <> "" Then
        Me.mskcdClasseReduzido.Text = glbItemSelect
        glbItemSelect = VB6VariantMethods.Null6
        SendKeys("{TAB}", False)
      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Same pattern as the classification lookup, with the product tables for each type.
  ''' </summary>
  Public Sub mskcdProduto_ButtonClick()

    Try

      If Me.chkTipoProduto0.Value = vbChecked Then
        Call funConsultaTabela(12, "", False)
      ElseIf Me.chkTipoProduto1.Value = vbChecked Then
        Call funConsultaTabela(41, "", False)
      ElseIf Me.chkTipoProduto2.Value = vbChecked Then
        Call funConsultaTabela(42, "", False)
      End If

      If glbItemSelect <> "" Then
        Me.mskcdProduto.Text = glbItemSelect
        glbItemSelect = VB6VariantMethods.Null6
        SendKeys("{TAB}", False)
      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  Public Sub sbbButtonBar_Limpa()

    Try

      'motivo - A BOTAO LIMPAR não estava limpando os dados da picture.
      Me.picConsulta.Tab = 0
      Me.picPedido.Visible = True
      Me.picItemPedido.Visible = False

      subInicializaCampos()
      supVoltaCampo(Me.chkTipoProduto0)

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Sets the quantity masks for item-grid columns 5 and 6 before subInicializaCampos clears and
  ''' refreshes the grids.
  ''' </summary>
  Public Sub Form_Load()

    Try

      Call supCentralizaForm(Form)
      Call supTornaLabelTransparente(Form)
      Call supAtribuiPermissaoBotoes(Form)

      Me.trgItemPedido.Column(5).Mask = glbMascaraQtdeMaterial.Mascara()
      Me.trgItemPedido.Column(6).Mask = glbMascaraQtdeMaterial.Mascara()

      Call subInicializaCampos()

      ReDim locTabItens(2)
      locTabItens(1) = "&Pedidos"
      locTabItens(2) = "&Itens do pedido"

      Me.picConsulta.Tab = 0
      Me.picPedido.Visible = True
      Me.picItemPedido.Visible = False

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Validates the reduced class code and looks it up in the table of the first checked type. The
  ''' result is a flag character, then the classification code up to the first space, then the
  ''' description. Example: "S123 Parafusos" has its first space at position 5, so Mid(2, 3) gives
  ''' "123" and Right(14 - 5) gives "Parafusos". On success, both filter fields are locked.
  ''' </summary>
  Public Sub mskcdClasseReduzido_Leave()

    Dim strClass As String = ""

    Try

      If Not supValidaCampo(mskcdClasseReduzido) Then
        Exit Sub
      ElseIf String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
        Exit Sub
      End If

      Me.lbldsClassificacao.Caption = ""

      If Me.mskcdClasseReduzido.Text <> "" Then
        If Me.chkTipoProduto0.Value = vbChecked Then
          strClass = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)
        ElseIf Me.chkTipoProduto1.Value = vbChecked Then
          strClass = funProcuraClassificacaoBens(mskcdClasseReduzido.Text)
        ElseIf Me.chkTipoProduto2.Value = vbChecked Then
          strClass = funProcuraClassificacaoObras(mskcdClasseReduzido.Text)
        End If

        ' An empty lookup result means the code is unknown. Focus returns to the field and the
        ' other fields stay unlocked.
        If strClass = "" Then
          supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
          supVoltaCampo(mskcdClasseReduzido)
          Exit Sub
        End If

        If Left(strClass, 1) = "S" Then
          locCdClassificacao = Mid(strClass, 2, InStr(strClass, " ") - 2)
          Me.lbldsClassificacao.Caption = Right(strClass, VB6Methods.Len6(strClass) - InStr(strClass, " "))
        Else
          locCdClassificacao = ""
          Me.lbldsClassificacao.Caption = Right(strClass, VB6Methods.Len6(strClass) - InStr(strClass, " "))
        End If

      End If

      Me.mskcdClasseReduzido.Enabled = False
      Me.mskcdProduto.Enabled = False

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Maps the first checked box to type 1, 2 or 3 and requires the product's material type to equal
  ''' it. On success, the type boxes are locked and the classification is cleared, so the product
  ''' code alone narrows the search.
  ''' </summary>
  Public Sub mskcdProduto_Leave()

    Dim inTp As Short

    Try

      If Not supValidaCampo(mskcdProduto) Then
        Exit Sub
      ElseIf String.IsNullOrEmpty(mskcdProduto.Text) Then
        Exit Sub
      End If
      If Me.chkTipoProduto0.Value = vbChecked Then
        inTp = 1
      ElseIf Me.chkTipoProduto1.Value = vbChecked Then
        inTp = 2
      ElseIf Me.chkTipoProduto2.Value = vbChecked Then
        inTp = 3
      End If

      Me.lbldaProduto.Caption = funProcuraDaProduto(mskcdProduto.Text, inTp, 0)

      If Me.lbldaProduto.Caption = "" Then
        supSMsgBox("Produto não cadastrado!", vbExclamation + vbOKOnly)
        supVoltaCampo(mskcdProduto)
        Exit Sub
      End If

      If funProcuraTpMaterial(Me.mskcdProduto.Text) <> inTp Then
        supSMsgBox("Produto não é do tipo selecionado.", vbExclamation + vbOKOnly)
        supVoltaCampo(Me.mskcdProduto)
        Exit Sub
      End If

      Me.mskcdProduto.Enabled = False
      Me.mskcdClasseReduzido.Enabled = False
      Me.chkTipoProduto0.Enabled = False
      Me.chkTipoProduto1.Enabled = False
      Me.chkTipoProduto2.Enabled = False
      Me.mskcdClasseReduzido.Clear()
      Me.lbldsClassificacao.Caption = ""

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Entering the end date first checks that the start date is filled.
  ''' </summary>
  Public Sub mskdtFim_Enter()

    Try

      Call supCampoPreenchido(mskdtInicio)

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Stores the validated end date in locdtFim, then compares it against the start date right away.
  ''' </summary>
  Public Sub mskdtFim_Leave()

    Try

      If Not supValidaCampo(mskdtFim) Then
        Exit Sub

      ElseIf Not supValidaData(mskdtFim, locdtFim) Then
        Exit Sub
      End If

      funComparaData(mskdtInicio, mskdtFim)

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  Public Sub MskDtInicio_Leave()

    Try
      If Not supValidaCampo(mskdtInicio) Then
        Exit Sub
      ElseIf Not supValidaData(mskdtInicio, locdtInicio) Then
        Exit Sub
      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Restores every filter to its default: first product type, both order statuses, empty codes,
  ''' all fields enabled. Both grids are emptied and disabled until a search succeeds.
  ''' </summary>
  Private Sub subInicializaCampos()

    Try

      Me.mskcdClasseReduzido.Clear()
      Me.locCdClassificacao = ""
      Me.lbldsClassificacao.Caption = ""
      Me.chkTipoProduto0.Value = vbChecked
      Me.chkTipoProduto1.Value = vbUnchecked
      Me.chkTipoProduto2.Value = vbUnchecked
      Me.chkTipoPedido0.Value = vbChecked
      Me.chkTipoPedido1.Value = vbChecked
      Me.mskcdProduto.Clear()
      Me.lbldaProduto.Caption = ""
      Me.lblnrPedido.Caption = ""

      Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = True
      Me.mskcdClasseReduzido.Enabled = True
      Me.chkTipoProduto0.Enabled = True
      Me.chkTipoProduto1.Enabled = True
      Me.chkTipoProduto2.Enabled = True
      Me.chkTipoPedido0.Enabled = True
      Me.chkTipoPedido1.Enabled = True
      Me.mskcdProduto.Enabled = True
      Me.mskdtInicio.Enabled = True
      Me.mskdtFim.Enabled = True

      Me.trgPedido.RowIndex = 0
      Me.trgPedido.Clear()
      Me.trgPedido.Refresh(0)
      Me.trgItemPedido.RowIndex = 0
      Me.trgItemPedido.Clear()
      Me.trgItemPedido.Refresh(0)

      ' Dates are filled only when empty, so Limpa keeps any dates the user typed. The start
      ' defaults to day 01 of the current month.
      If String.IsNullOrEmpty(mskdtInicio.Text) Then

        Me.mskdtInicio.Text = "01" & "/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)

      End If

      If String.IsNullOrEmpty(mskdtFim.Text) Then

        ' End date = start plus one month minus one day, which is the last day of the start month.
        ' Example: in a 30-day month, day 01 becomes day 01 of the next month, then day 30.
        Me.mskdtFim.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, Me.mskdtInicio.FormattedText))

      End If
      Me.trgPedido.Enabled = False
      Me.trgItemPedido.Enabled = False

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  Public Sub trgItemPedido_DblClick()

    Try

      If Me.trgPedido.Recordset("inAplicacao").Value <> "C" Then
        If trgPedido.Recordset("inAplicacao").Value = "B" Then

        ElseIf trgPedido.Recordset("inAplicacao").Value = "O" Then

        End If
      End If

      ' With no current item row, nothing opens. Otherwise the material modal opens for the item's
      ' material, in the selected order's storeroom.
      If Me.trgItemPedido.Recordset.EOF Then
        Exit Sub
      End If

      Call subMaterialModal(CInt(trgItemPedido.Recordset("cdMaterial").Value),
                            CInt(Val(trgPedido.Recordset("cdAlmoxarifado").Value)))

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Reads the cell text as a location code. Zero or non-numeric text gives a fixed message; any
  ''' other value is looked up in Localizacao for its description.
  ''' </summary>
  Public Sub trgItemPedido_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

    Try

      If Val(ColumnText) = 0 Then
        Value = "Item pedido sem identificação do órgão"
      Else
        Value = funRetornoDescricao(Val(ColumnText), "Localizacao", "cdLocalReduzido", "dsLocalizacao")
      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Unbound item columns are keyed by the material code in column 2. Column 3 gets the product
  ''' description for the current order's type (C=1, B=2, O=3), and column 4 gets the unit of
  ''' measure.
  ''' </summary>
  Public Sub trgItemPedido_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemPedido.FetchUnBound

    Dim inTp As Short

    Try

      If col = 3 Then
        If Me.trgPedido.Recordset("inAplicacao").Value = "C" Then
          inTp = 1
        ElseIf Me.trgPedido.Recordset("inAplicacao").Value = "B" Then
          inTp = 2
        ElseIf Me.trgPedido.Recordset("inAplicacao").Value = "O" Then
          inTp = 3
        End If
        Value = funProcuraDaProduto(Val(Me.trgItemPedido.ColumnText(2)), inTp, 0)

      ElseIf col = 4 Then
        Value = funProcuraSgUnidadeMedidaMaterial(Val(Me.trgItemPedido.ColumnText(2)))

      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

  ''' <summary>
  ''' Builds the item query from three sections with AddSQLS, then adds the current order's
  ''' storeroom and number, the user's storeroom permission, and the same classification and product
  ''' filters used in Consulta. The item list therefore follows the same criteria as the order
  ''' search.
  ''' </summary>
  Public Sub trgPedido_Click()


    Try

      If Me.trgPedido.Recordset.EOF Then
        Exit Sub
      End If

      Call InicializaSQL(3)
      Call AddSQLS(1, "SELECT ItemPedido.nrRequisicao, ItemPedido.cdMaterial, ItemPedido.qtdePedida, ItemPedido.qtdeRecebida")
      Call AddSQLS(2, "FROM ItemPedido INNER JOIN Produto ON ItemPedido.cdMaterial = Produto.cdMaterial")

      Call AddSQLS(2, " LEFT JOIN Classificacao ON Classificacao.cdClasseReduzido = Produto.cdClasseReduzido")
      Call AddSQLS(2, " LEFT JOIN Classificacao_Bens ON Classificacao_Bens.cdClasseReduzido = Produto.cdClasseReduzido")
      Call AddSQLS(2, " LEFT JOIN Classificacao_Obras ON Classificacao_Obras.cdClasseReduzido = Produto.cdClasseReduzido")
      Call AddSQLS(3, "WHERE ")

      glbSQL = RetornaSQL()
      glbSQL = glbSQL & " cdAlmoxarifado = " & Me.trgPedido.Recordset("cdAlmoxarifado").Value
      ' The order number is compared as text, wrapped in double quotes.
      glbSQL = glbSQL & " AND nrPedido = " & Chr(34) & Me.trgPedido.Recordset("nrPedido").Value & Chr(34)
      glbSQL = glbSQL & " AND (ItemPedido.cdAlmoxarifado IN "
      glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
      glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
      glbSQL = glbSQL & " OR cdAlmoxarifado = 0)"


      If Me.mskcdClasseReduzido.Text <> "" Then
        If Me.chkTipoProduto0.Value = vbChecked Then
          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If

        ElseIf Me.chkTipoProduto1.Value = vbChecked Then
          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If

        ElseIf Me.chkTipoProduto2.Value = vbChecked Then
          If Me.locCdClassificacao <> "" Then
            glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE " & Chr(34) & supTiraMascara(locCdClassificacao, glbErro) & "*" & Chr(34)
          Else
            glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
          End If
        End If
      End If

      If Me.mskcdProduto.Text <> "" Then
        glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdProduto.Text)
      End If

      Call funDataGridRefresh(glbSQL, glbDataBaseODBC, Me.trgItemPedido)

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try


  End Sub

  ''' <summary>
  ''' The description column shows a fixed label for B and O orders; for other orders it shows the
  ''' storeroom description, looked up from the code in column 2.
  ''' </summary>
  Public Sub trgPedido_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgPedido.FetchUnBound

    Try

      If col = 4 Then 'Almoxarifado

        If Me.trgPedido.ColumnText(3) = "B" Then
          Value = "Bens Patrimoniais"
        ElseIf Me.trgPedido.ColumnText(3) = "O" Then
          Value = "Obras e Serviços"
        Else
          Value = funProcuraDsAlmoxarifado(Val(Me.trgPedido.ColumnText(2)))
        End If

      End If

    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Try

  End Sub

End Class
