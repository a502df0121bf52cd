' Drives a form that prints a virtual-balance report of materials, filtered by material type
' (three check boxes mapped to tpMaterial 1, 2 and 3), an optional classification or product code,
' and a sort order. Lookup buttons fill the code fields, and the Leave handlers validate them.
' Once one code is accepted, both code fields and the type boxes are locked until
' sbbButtonBar_Limpa resets the form through subInicializaCampos. sbbButtonBar_Imprime turns the
' choices into filters, builds the query from them and hands the open recordset to
' subMontaRelacaoMaterial. That method prints one fixed-width line per material and closes the
' recordset itself.
Imports SULibrary
Imports [AS].Comum

Public Class clrRelatorioSaldoVirtual
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' The base controller receives the hosting form, which the Form_Load helpers later reach
    ''' through Me.Form.
    ''' </summary>
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' These control properties are dereferenced without checks by every handler, including
    ''' subInicializaCampos during Form_Load, so they must be assigned before the form loads.
    ''' </summary>
    Public Property txtcdClassificacao As SUControls.ISUMask
    Public Property mskcdProduto As SUControls.ISUMask
    Public Property optMaterialNumerico As SUControls.ISUOptionButton
    Public Property optMaterialAlfabetico As SUControls.ISUOptionButton
    ''' <summary>
    ''' The three type boxes stand for tpMaterial 1, 2 and 3, matching the order used in the product
    ''' lookup SQL and in the report's type text.
    ''' </summary>
    Public Property chkTipoProduto0 As SUControls.ISUCheckBox
    Public Property chkTipoProduto1 As SUControls.ISUCheckBox
    Public Property chkTipoProduto2 As SUControls.ISUCheckBox
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property lbldaProduto As SUControls.ISULabel
    Public Property lbldsClassificacao As SUControls.ISULabel
    ''' <summary>
    ''' Starts empty and is built in Form_Load from the client name; it is passed as the header to
    ''' supInicializaRelatorio when printing.
    ''' </summary>
    Private locCabecalho As String = ""

    Dim snpSaldoVirtual As VBLibrary.DAORecordset
    ''' <summary>
    ''' Each type box forwards to one shared handler, which recounts all three boxes, so the box
    ''' passed in does not change the outcome.
    ''' </summary>
    Public Sub chkTipoProduto0_Click()
        chkTipoProduto_Click(chkTipoProduto0)
    End Sub
    Public Sub chkTipoProduto1_Click()
        chkTipoProduto_Click(chkTipoProduto1)
    End Sub
    Public Sub chkTipoProduto2_Click()
        chkTipoProduto_Click(chkTipoProduto2)
    End Sub

    ''' <summary>
    ''' Counts the checked type boxes. For example, with boxes 0 and 2 checked, piSoma is 2 and the
    ''' classification field is disabled. With zero or one box checked, both code fields are
    ''' re-enabled.
    ''' </summary>
    Public Sub chkTipoProduto_Click(ByVal chkTipoProduto As SUControls.ISUCheckBox)
        Try
            Dim piSoma As Short
            piSoma = 0
            If chkTipoProduto0.Value = 1 Then piSoma = piSoma + 1
            If chkTipoProduto1.Value = 1 Then piSoma = piSoma + 1
            If chkTipoProduto2.Value = 1 Then piSoma = piSoma + 1
            If piSoma > 1 Then
                txtcdClassificacao.Enabled = False
            Else
                txtcdClassificacao.Enabled = True
                mskcdProduto.Enabled = True
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtcdClassificacao_ButtonClick()
        Try
            ' If no type is checked, the first box is forced on so that the lookup and mask choice
            ' below always has a type; the same default is repeated in the other handlers that
            ' depend on a type.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' When several boxes are checked, the first checked box in this order decides which
            ' table is consulted.
            If chkTipoProduto0.Value = 1 Then
                Call funConsultaTabela(4, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                Call funConsultaTabela(37, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                Call funConsultaTabela(38, "", False)
            End If

            ' An empty glbItemSelect after the lookup leaves the field untouched. Otherwise the
            ' mask is picked with the same priority as the lookup, and the Else branch covers the
            ' third box. The TAB keystroke moves focus away, so txtcdClassificacao_Leave then
            ' validates the chosen code.
            If glbItemSelect <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    Me.txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasse)
                ElseIf chkTipoProduto1.Value = 1 Then
                    Me.txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasseBens)
                Else
                    Me.txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasseObras)
                End If
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub mskcdProduto_ButtonClick()
        Dim lsTipoSelecionado As String = ""
        Try
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The lookup query is left in the shared glbSQL before funConsultaTabela is called.
            ' iif gives each row a readable type text, and rows are ordered by type and then by
            ' description.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            lsTipoSelecionado = ""

            ' Builds an OR list from the checked boxes. With boxes 0 and 2 checked, the clause
            ' becomes "( tpMaterial = 1  OR  tpMaterial = 3 )". The default above guarantees at
            ' least one term, so the parentheses are never empty.
            If chkTipoProduto0.Value = 1 Then
                If lsTipoSelecionado <> "" Then lsTipoSelecionado = lsTipoSelecionado & " OR "
                lsTipoSelecionado = lsTipoSelecionado & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If lsTipoSelecionado <> "" Then lsTipoSelecionado = lsTipoSelecionado & " OR "
                lsTipoSelecionado = lsTipoSelecionado & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If lsTipoSelecionado <> "" Then lsTipoSelecionado = lsTipoSelecionado & " OR "
                lsTipoSelecionado = lsTipoSelecionado & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & lsTipoSelecionado & ")"
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            Call funConsultaTabela(44, "", False)

            If glbItemSelect <> "" Then
                Me.mskcdProduto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub sbbButtonBar_Imprime()
        Dim snpDados As VBLibrary.DAORecordset = Nothing
        Dim objFiltros As [AS].Comum.clsSaldoVirtualRepository.filtros
        Try
            ' The hourglass is restored in Finally, so it also resets on the early Exit Sub and on
            ' errors.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            objFiltros = New [AS].Comum.clsSaldoVirtualRepository.filtros()
            objFiltros.CodigoUsuario = glbCdUsuario
            ' Val of an empty or non-numeric mask gives 0, so CInt never fails on a blank product
            ' field; 0 is passed as the product code.
            objFiltros.CodigoMaterial = CInt(Val(mskcdProduto.Text))
            objFiltros.Classificacao = txtcdClassificacao.Text
            objFiltros.ExibeMaterialConsumo = chkTipoProduto0.Value = 1
            objFiltros.ExibeBensPatrimonial = chkTipoProduto1.Value = 1
            objFiltros.ExibeObrasServicos = chkTipoProduto2.Value = 1
            If optMaterialNumerico.Value Then
                objFiltros.Ordenacao = [AS].Comum.clsSaldoVirtualRepository.filtros.enuOrdenacao.OrderPorCodigo
            Else
                objFiltros.Ordenacao = [AS].Comum.clsSaldoVirtualRepository.filtros.enuOrdenacao.OrderPorDescricao
            End If

            ' If the recordset cannot be created, the method leaves here without clearing the
            ' form. The Finally block still resets the cursor.
            If Not supCreateRecordset([AS].Comum.clsSaldoVirtualRepository.RetornaSQLConsultaSaldoVirtual(objFiltros, True),
                                  0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.TpDynaset, glbPlataforma,
                                  snpDados) Then Exit Sub

            ' EOF on a freshly opened recordset means the filters matched no rows.
            If snpDados.EOF Then

                Call supSMsgBox("Não existe saldo para o Material selecionado!", vbOKOnly + vbExclamation)
                snpDados.Close()

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Else
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

                ' The cursor is set back to normal before supInicializaRelatorio, then to the
                ' hourglass while lines print. If initialisation fails, the recordset is closed
                ' here, because subMontaRelacaoMaterial is the one that closes it otherwise.
                If supInicializaRelatorio(36, locCabecalho, Nothing) Then
                    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

                    Call subMontaRelacaoMaterial(snpDados)

                    Call supFinalizaRelatorio(Nothing)
                Else
                    snpDados.Close()
                End If
            End If

            ' The form is reset after every run that gets past the query, whether or not anything
            ' was printed.
            Call sbbButtonBar_Limpa()
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Finally
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            ' subInicializaCampos re-enables every field, which undoes the locks set by the Leave
            ' handlers; focus then returns to the first type box.
            Call subInicializaCampos()
            Call supVoltaCampo(chkTipoProduto0)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' subInicializaCampos runs before the header is built, so the form starts with the first type
    ''' box checked and numeric ordering selected.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call supTornaLabelTransparente(Me.Form)
            Call supCentralizaForm(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call subInicializaCampos()
            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub Form_Paint()
        Call supLimpaForm(Me.Form)
    End Sub

    ''' <summary>
    ''' Validates a typed product code against the checked types. Empty or zero codes are ignored,
    ''' so the field can be left blank to report every product.
    ''' </summary>
    Public Sub mskcdProduto_Leave()
        Dim liTpProduto As Short
        Try
            If Not supValidaCampo(mskcdProduto) Then Exit Sub

            If String.IsNullOrEmpty(Me.mskcdProduto.Text) Or Val(Me.mskcdProduto.Text) = 0 Then Exit Sub

            ' The material type found for the code is checked against the boxes: a type-2 product
            ' with box 1 unchecked is rejected and focus returns to the field.
            liTpProduto = funProcuraTpMaterial(Me.mskcdProduto.Text)

            ' Valida o tipo selecionado com o produto digitado.
            If (liTpProduto = 1 And chkTipoProduto0.Value = 0) Then
                Call supSMsgBox("Produto não é do tipo selecionado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            If (liTpProduto = 2 And chkTipoProduto1.Value = 0) Then
                Call supSMsgBox("Produto não é do tipo selecionado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            If (liTpProduto = 3 And chkTipoProduto2.Value = 0) Then
                Call supSMsgBox("Produto não é do tipo selecionado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' The description lookup also receives the type just found. An empty caption is
            ' treated as an unregistered product.
            Me.lbldaProduto.Caption = funProcuraDaProduto(Me.mskcdProduto.Text, liTpProduto, 0)
            If Me.lbldaProduto.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' Once a product is accepted, the code fields and type boxes are locked so the filters
            ' cannot change before printing or clearing.
            Me.mskcdProduto.Enabled = False
            Me.txtcdClassificacao.Enabled = False
            Me.chkTipoProduto0.Enabled = False
            Me.chkTipoProduto1.Enabled = False
            Me.chkTipoProduto2.Enabled = False
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default state: every field is blank and enabled, the first type box is the only
    ''' one checked, ordering is numeric and the print button is enabled.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            Me.txtcdClassificacao.Clear()
            Me.lbldsClassificacao.Caption = ""
            Me.mskcdProduto.Clear()
            Me.lbldaProduto.Caption = ""
            Me.optMaterialNumerico.Value = True
            Me.chkTipoProduto0.Value = 1
            Me.chkTipoProduto1.Value = 0
            Me.chkTipoProduto2.Value = 0
            sbbButtonBar.Buttons.Item("Imprime").Enabled = True
            Me.txtcdClassificacao.Enabled = True
            Me.mskcdProduto.Enabled = True
            Me.optMaterialNumerico.Enabled = True
            Me.optMaterialAlfabetico.Enabled = True
            Me.chkTipoProduto0.Enabled = True
            Me.chkTipoProduto1.Enabled = True
            Me.chkTipoProduto2.Enabled = True
            ' The classification mask is assigned only outside the desktop environment.
            If Not supAmbienteDesktop() Then
                Me.txtcdClassificacao.Mask = glbMascClasse
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one line per row of the recordset it receives and closes that recordset in Finally,
    ''' so callers must not use it afterwards.
    ''' </summary>
    Public Sub subMontaRelacaoMaterial(ByVal snpParametro As VBLibrary.DAORecordset)
        Dim lsLinha As String = ""
        Dim lsLimpaLinha As String = ""
        Dim laDadosProduto As VBLibrary.VB6FixedString
        Dim lsCdProduto As VBLibrary.VB6FixedString
        Dim lsDaMaterial As VBLibrary.VB6FixedString
        Dim lsSgUnidadeMedida As VBLibrary.VB6FixedString

        ' Fixed-length strings pad with spaces or truncate on assignment, which keeps the columns
        ' aligned. "Material de Consumo" fills all 19 characters, while "Obras e Serviços" gets
        ' three trailing spaces. Descriptions are cut to 40 characters and unit symbols to 4.
        laDadosProduto = New VBLibrary.VB6FixedString(19)
        lsCdProduto = New VBLibrary.VB6FixedString(6)
        lsDaMaterial = New VBLibrary.VB6FixedString(40)
        lsSgUnidadeMedida = New VBLibrary.VB6FixedString(4)

        Dim lsSaldoFormatado As String = ""
        Dim lsComprasFormatado As String = ""

        Try
            lsLimpaLinha = "  TIPO PRODUTO         CÓDIGO      DESCRIÇÃO                                     UNID          QTDE EM ESTOQUE        QTDE EM COMPRAS"

            ' Rewinds to the first row, since the recordset has already been read for the EOF
            ' check.
            snpParametro.MoveFirst()

            While Not snpParametro.EOF

                ' The loop stops early when the report has been cancelled. The Finally block still
                ' closes the recordset.
                If glbRelatorioCancelado Then
                    Exit While
                End If

                lsLimpaLinha = "  TIPO PRODUTO         CÓDIGO      DESCRIÇÃO                                     UNID          QTDE EM ESTOQUE        QTDE EM COMPRAS"
                ' The column header is printed again each time the printer has moved to a new
                ' page.
                If glbSaltouPagina Then supImprimeLinha(lsLimpaLinha, "<N>")

                laDadosProduto.Value = If(snpParametro("tpMaterial").Value = 1, "Material de Consumo",
                                         If(snpParametro("tpMaterial").Value = 2, "Bens Patrimoniais", "Obras e Serviços"))
                ' Pads the material code to six digits; for example, 42 prints as "000042".
                lsCdProduto.Value = VBLibrary.VB6Methods.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
                lsDaMaterial.Value = snpParametro("daMaterial").Value
                lsSgUnidadeMedida.Value = funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value)
                lsSaldoFormatado = VBLibrary.VB6Methods.Format6(snpParametro("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tpNumeroQuantidade), 0, 0)
                ' The purchase quantity is looked up separately for each material, not read from
                ' the recordset.
                Dim valor As Decimal = funProcuraComprasLC(snpParametro("cdMaterial").Value)
                lsComprasFormatado = VBLibrary.VB6Methods.Format6(valor, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tpNumeroQuantidade), 0, 0)


                ' Materials with zero stock and zero purchases are skipped.
                If (snpParametro("sldQuantidade").Value <> 0 Or valor <> 0) Then
                    lsLinha = VBLibrary.VB6Methods.String6(2, " ")
                    lsLinha &= laDadosProduto.Value
                    lsLinha &= VBLibrary.VB6Methods.String6(2, " ")
                    lsLinha &= lsCdProduto.Value
                    lsLinha &= VBLibrary.VB6Methods.String6(6, " ")
                    lsLinha &= lsDaMaterial.Value
                    lsLinha &= VBLibrary.VB6Methods.String6(6, " ")
                    lsLinha &= lsSgUnidadeMedida.Value
                    ' Right-aligns the stock quantity in a 25-character column: a formatted value
                    ' of 8 characters gets 17 leading spaces. The purchase quantity below uses a
                    ' 23-character column in the same way.
                    lsLinha &= VBLibrary.VB6Methods.String6(25 - VBLibrary.VB6Methods.Len6(lsSaldoFormatado), " ")
                    lsLinha &= lsSaldoFormatado
                    lsLinha &= VBLibrary.VB6Methods.String6(23 - VBLibrary.VB6Methods.Len6(lsComprasFormatado), " ")
                    lsLinha &= lsComprasFormatado

                    Call supImprimeLinha(lsLinha, "")
                End If

                snpParametro.MoveNext()

            End While

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Finally
            snpParametro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key is swallowed by zeroing KeyCode, and character code 255 is sent to the
    ''' control in its place.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = Keys.Delete Then
                KeyCode = 0
                SendKeys(CStr(VBLibrary.VB6VariantMethods.Chr6(255)), False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Typed characters are always checked against glbMascClasse, whichever type box is checked.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short)
        Try
            Call supDigitaMascara(Me.txtcdClassificacao, KeyAscii, glbMascClasse)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' A blank classification is accepted without a lookup, so the report is then not limited by
    ''' classification.
    ''' </summary>
    Public Sub txtcdClassificacao_Leave()
        Try
            If Not supValidaCampo(Me.txtcdClassificacao) Then Exit Sub

            If String.IsNullOrEmpty(Me.txtcdClassificacao.Text) Then Exit Sub

            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' Each checked box applies its own mask and lookup in turn, so the last checked box
            ' wins. With boxes 0 and 2 checked, the text is completed with glbMascClasse and then
            ' glbMascClasseObras, and the caption comes from funProcuradsClassificacaoObras.
            If chkTipoProduto0.Value = 1 Then
                Me.txtcdClassificacao.Text = supCompletaMascara(Me.txtcdClassificacao.Text, glbMascClasse, "0")
            End If
            If chkTipoProduto1.Value = 1 Then
                Me.txtcdClassificacao.Text = supCompletaMascara(Me.txtcdClassificacao.Text, glbMascClasseBens, "0")
            End If
            If chkTipoProduto2.Value = 1 Then
                Me.txtcdClassificacao.Text = supCompletaMascara(Me.txtcdClassificacao.Text, glbMascClasseObras, "0")
            End If

            If chkTipoProduto0.Value = 1 Then
                Me.lbldsClassificacao.Caption = funProcuradsClassificacao(supTiraMascara(Me.txtcdClassificacao.Text, glbErro))
            End If
            If chkTipoProduto1.Value = 1 Then
                Me.lbldsClassificacao.Caption = funProcuradsClassificacaoBens(supTiraMascara(Me.txtcdClassificacao.Text, glbErro))
            End If
            If chkTipoProduto2.Value = 1 Then
                Me.lbldsClassificacao.Caption = funProcuradsClassificacaoObras(supTiraMascara(Me.txtcdClassificacao.Text, glbErro))
            End If

            ' A blank description means the classification was not found; focus goes back to the
            ' field and nothing is locked.
            If Trim(lbldsClassificacao.Caption) = "" Then
                Call supSMsgBox("Classificação não cadastrada.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(Me.txtcdClassificacao)
                Exit Sub
            End If

            ' Once a classification is accepted, the same fields are locked as after a valid
            ' product, leaving only the sort order and the button bar available.
            Me.mskcdProduto.Enabled = False
            Me.txtcdClassificacao.Enabled = False
            Me.chkTipoProduto0.Enabled = False
            Me.chkTipoProduto1.Enabled = False
            Me.chkTipoProduto2.Enabled = False
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
End Class
