' Drives a screen that queries the virtual stock balance of products, filtered by product type
' checkboxes and optionally by a product code or a classification code. Lookups hand their choice
' back through glbItemSelect, and the product lookup passes its query text through glbSQL. The
' query handler fills the array locSaldoVirtual, and the grid reads each cell back from it in its
' Fetch event. Form_Load and InicializaCampos must reset the array before a query. After a query
' the filters stay locked until Limpa resets the screen.
Option Explicit On

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.clsSaldoVirtualRepository
Imports SULibrary.modSUGRID
Imports SULibrary.TipoRecordset

Public Class clrConsultaSaldoVirtual
    Inherits SULibrary.SUControlador

    Public WithEvents txtcdClassificacao As SUControls.ISUMask
    Public WithEvents mskcdProduto As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents trgSaldoProduto As SUControls.ISUGrid
    Public WithEvents lbldaProduto As SUControls.ISULabel
    Public WithEvents lbldsClassificacao As SUControls.ISULabel
    Public WithEvents chkTipoProduto0 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.ISUCheckBox

    ''' <summary>
    ''' Grid rows in memory. Element 0 is always left empty, so grid row n reads element n.
    ''' Form_Load and InicializaCampos shrink it back to that single empty element.
    ''' </summary>
    Private locSaldoVirtual() As Global.CM.Comum.typSaldoVirtual

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub chkTipoProduto0_Click()
        chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto1_Click()
        chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto2_Click()
        chkTipoProdutoClick()
    End Sub

    ''' <summary>
    ''' Counts the checked types. Classification lookups and masks depend on one type, so with two
    ''' or more checked the classification field is cleared and disabled. For example, types 0 and 2
    ''' checked gives Cont = 2 and disables it. With zero or one checked, both the classification
    ''' and product fields are enabled again.
    ''' </summary>
    Private Sub chkTipoProdutoClick()

        Try

            Dim Cont As Int16

            Cont = 0

            If chkTipoProduto0.Value = 1 Then Cont = Cont + 1
            If chkTipoProduto1.Value = 1 Then Cont = Cont + 1
            If chkTipoProduto2.Value = 1 Then Cont = Cont + 1

            If Cont > 1 Then
                txtcdClassificacao.Clear()
                lbldsClassificacao.Caption = ""
                txtcdClassificacao.Enabled = False
            Else
                txtcdClassificacao.Enabled = True
                mskcdProduto.Enabled = True
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the filter object, runs the balance query and loads the result into the grid, then
    ''' locks the filter controls so the shown rows match the filters on screen.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim consulta As DAORecordset

        On Error GoTo TrataErro
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' With no type checked the query falls back to the first type, as the lookup and Leave
        ' handlers do.
        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
        End If

        Dim saldo As New clsSaldoVirtualRepository.filtros

        saldo.CodigoUsuario = glbCdUsuario
        ' Val turns an empty or non-numeric code into 0.
        saldo.CodigoMaterial = Val(mskcdProduto.Text)
        saldo.Classificacao = txtcdClassificacao.Text

        saldo.ExibeMaterialConsumo = (chkTipoProduto0.Value = 1)
        saldo.ExibeBensPatrimonial = (chkTipoProduto1.Value = 1)
        saldo.ExibeObrasServicos = (chkTipoProduto2.Value = 1)

        saldo.Ordenacao = clsSaldoVirtualRepository.filtros.enuOrdenacao.pelaDescricao

        glbSQL = clsSaldoVirtualRepository.RetornaSQLConsultaSaldoVirtual(saldo, True)

        ' If the recordset cannot be created, the cursor is restored and the method returns
        ' without touching the grid.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rsSnapShot, glbPlataforma, consulta) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' An empty result leaves the grid and filters as they were, so the user can change the
        ' filters and try again.
        If consulta.EOF Then
            supSMsgBox("Não existe saldo para o produto selecionado!", vbExclamation)
            consulta.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        trgSaldoProduto.Enabled = True

        ' ConsultaMaterial appends to locSaldoVirtual, so this relies on the array having been
        ' reset by Form_Load or Limpa.
        ConsultaMaterial(consulta)
        consulta.Close()
        consulta = Nothing

        supVoltaCampo(sbbButtonBar)

        ' Disabling the query button and the filters means a new query can only follow Limpa,
        ' which also empties the array.
        sbbButtonBar.Buttons("Consulta").Enabled = False

        mskcdProduto.Enabled = False
        txtcdClassificacao.Enabled = False

        chkTipoProduto0.Enabled = False
        chkTipoProduto1.Enabled = False
        chkTipoProduto2.Enabled = False

        supVoltaCampo(trgSaldoProduto)

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Restores the default cursor before showing the translated error and closes the recordset only if
' it was created.
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        If Not consulta Is Nothing Then consulta.Close()
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Opens the classification lookup for the first checked type, checking type 0, then 1, then 2.
    ''' A choice comes back in glbItemSelect and is formatted with that type's mask.
    ''' </summary>
    Public Sub txtcdClassificacao_ButtonClick()

        Try

            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            If chkTipoProduto0.Value = 1 Then
                funConsultaTabela(4, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                funConsultaTabela(37, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                funConsultaTabela(38, "", False)
            End If

            ' The branch order matches the lookup order above, so the mask used fits the table
            ' that was shown.
            If glbItemSelect <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasse)
                ElseIf chkTipoProduto1.Value = 1 Then
                    txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasseBens)
                Else
                    txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasseObras)
                End If
                ' glbItemSelect is cleared so a later handler does not reuse this choice, and the
                ' TAB keystroke moves focus on so the field's Leave handler validates the value.
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a product lookup query in glbSQL, limited to the checked types, then opens lookup 44.
    ''' The Tipo column maps tpMaterial 1 and 2 to their labels and any other value to Obras e
    ''' Serviços.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()

        Dim varTpMaterial As String = ""

        Try

            ' Defaulting to the first type guarantees at least one condition, so the parentheses
            ' in WHERE are never empty.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            ' Conditions are joined with OR only between terms. For example, types 0 and 1 checked
            ' gives "WHERE ( tpMaterial = 1  OR  tpMaterial = 2 ) AND daMaterial @ ORDER BY
            ' tpMaterial, daMaterial".
            varTpMaterial = ""

            If chkTipoProduto0.Value = 1 Then
                If varTpMaterial <> "" Then
                    varTpMaterial = varTpMaterial & " OR "
                End If
                varTpMaterial = varTpMaterial & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If varTpMaterial <> "" Then
                    varTpMaterial = varTpMaterial & " OR "
                End If
                varTpMaterial = varTpMaterial & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If varTpMaterial <> "" Then
                    varTpMaterial = varTpMaterial & " OR "
                End If
                varTpMaterial = varTpMaterial & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & varTpMaterial & ")"
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            funConsultaTabela(44, "", False)

            ' As in the classification lookup, the selection is taken from glbItemSelect, cleared,
            ' and TAB triggers the product field's Leave validation.
            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the screen to its initial state and puts focus on the first type checkbox.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            InicializaCampos()

            supVoltaCampo(chkTipoProduto0)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Turns each record into one array element. Per material it looks up the purchase balance and
    ''' the unit abbreviation, then formats both quantities with the material quantity formatting
    ''' mask. The array grows by one per record.
    ''' </summary>
    Private Sub ConsultaMaterial(ByVal consulta As DAORecordset)

        Dim estoqueCompra As Decimal
        Dim Cont As Int16

        Try

            ' The caller already checks EOF, but this check closes the recordset and restores the
            ' cursor itself when called on an empty set.
            If consulta.EOF Then
                supSMsgBox("Não existe saldo para o Material selecionado!", vbExclamation)
                consulta.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            consulta.MoveFirst()

            Cont = 0

            Do While Not consulta.EOF

                '## Trazer o saldo por cota como compra
                estoqueCompra = funProcuraComprasLC(consulta("cdMaterial").Value)

                ' Cont starts at 0 and is incremented before use, so the first record goes to
                ' element 1. This matches the array's upper bound only when the array held just
                ' element 0 on entry.
                Cont = Cont + 1

                ReDim Preserve locSaldoVirtual(VB6ArrayMethods.UBound6(locSaldoVirtual, 1) + 1)

                locSaldoVirtual(Cont).tpMaterial = VB6Methods.Str6(consulta("tpMaterial").Value)
                locSaldoVirtual(Cont).cdMaterial = VB6Methods.Str6(consulta("cdMaterial").Value)
                locSaldoVirtual(Cont).daMaterial = consulta("daMaterial").Value
                locSaldoVirtual(Cont).dsUnidadeMedida = funProcuraSgUnidadeMedida(consulta("cdUnidadeMedida").Value)
                locSaldoVirtual(Cont).sldQuantidade = VB6Methods.Format6(consulta("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                locSaldoVirtual(Cont).sldCompras = VB6Methods.Format6(estoqueCompra, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

                consulta.MoveNext()

            Loop

            ' The upper bound equals the row count because element 0 is unused. For example, 3
            ' records give elements 0 to 3 and Rows = 3, and the first row is then selected.
            trgSaldoProduto.Rows = VB6ArrayMethods.UBound6(locSaldoVirtual, 1)

            trgSaldoProduto.Refresh(0)

            If trgSaldoProduto.Rows > 0 Then
                trgSaldoProduto.RowIndex = 1
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form and empties the array before InicializaCampos. Outside the desktop
    ''' environment, it reads the classification mask parameter into glbMascClasse and applies it to
    ''' the classification field.
    ''' </summary>
    Public Sub Form_Load()

        Try

            funMudaHelp(Me.Form)

            supCentralizaForm(Me.Form)

            ReDim locSaldoVirtual(0)

            InicializaCampos()
            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)

            If supAmbienteDesktop() = False Then
                glbMascClasse = Trim(funLeParametro("dsMascaraClassificacao"))

                txtcdClassificacao.Mask = glbMascClasse

            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Restores the defaults: only type 0 checked, all filters and the query button enabled,
    ''' product and classification cleared, and the grid emptied and disabled.
    ''' </summary>
    Private Sub InicializaCampos()

        Try

            mskcdProduto.Clear()
            lbldaProduto.Caption = ""

            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            txtcdClassificacao.Clear()
            lbldsClassificacao.Caption = ""

            sbbButtonBar.Buttons("Consulta").Enabled = True

            mskcdProduto.Enabled = True

            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            txtcdClassificacao.Enabled = True

            ReDim locSaldoVirtual(0)

            trgSaldoProduto.Rows = 0
            trgSaldoProduto.Refresh(0)

            trgSaldoProduto.Enabled = False

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the typed product code. An empty or zero code is accepted silently. Otherwise the
    ''' product's type must be one of the checked types and the product must have a description, or
    ''' focus returns to the field.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Dim varTpMaterial As Int16

        Try

            If supValidaCampo(mskcdProduto) = False Then Exit Sub

            ' Or evaluates both sides, but Val of empty text is 0 anyway, so either test alone
            ' would exit.
            If String.IsNullOrEmpty(mskcdProduto.Text) Or Val(mskcdProduto.Text) = 0 Then
                Exit Sub
            End If

            ' Types 1, 2 and 3 correspond to checkboxes 0, 1 and 2. Any other value passes all
            ' three type checks.
            varTpMaterial = funProcuraTpMaterial(mskcdProduto.Text)

            If varTpMaterial = 1 And chkTipoProduto0.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            If varTpMaterial = 2 And chkTipoProduto1.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            If varTpMaterial = 3 And chkTipoProduto2.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' An empty description is taken to mean the code is not registered.
            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), varTpMaterial, 0)

            If lbldaProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' Product and classification are alternative filters: a valid product clears the
            ' classification, and the classification handler clears the product in the same way.
            txtcdClassificacao.Clear()
            lbldsClassificacao.Caption = ""

            supVoltaCampo(sbbButtonBar)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoProduto_CellChange()

        Try

            supTGCellChange(trgSaldoProduto)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the material window for the clicked row. RowIndex is used directly as the array index
    ''' because rows start at element 1. An empty code, as in element 0, does nothing.
    ''' </summary>
    Public Sub trgSaldoProduto_DblClick()

        Try

            If locSaldoVirtual(trgSaldoProduto.RowIndex).cdMaterial = "" Then
                Exit Sub
            End If

            Global.CM.Comum.modCMLIB.subMaterialModal(CInt(Val(locSaldoVirtual(trgSaldoProduto.RowIndex).cdMaterial)), 0)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' The grid asks for each cell here. Row is used directly as the index into locSaldoVirtual.
    ''' Columns outside 3 to 7, and types other than 1 to 3 in column 3, leave Value unchanged.
    ''' </summary>
    Public Sub trgSaldoProduto_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoProduto.Fetch

        Try

            Select Case col

                Case 3
                    If (Val(locSaldoVirtual(Row).tpMaterial)) = 1 Then
                        Value = "Material"
                    ElseIf (Val(locSaldoVirtual(Row).tpMaterial)) = 2 Then
                        Value = "Bens"
                    ElseIf (Val(locSaldoVirtual(Row).tpMaterial)) = 3 Then
                        Value = "Obras"
                    End If

                Case 4
                    Value = locSaldoVirtual(Row).daMaterial

                Case 5
                    Value = locSaldoVirtual(Row).dsUnidadeMedida

                Case 6
                    Value = locSaldoVirtual(Row).sldQuantidade

                Case 7
                    Value = locSaldoVirtual(Row).sldCompras

            End Select

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoProduto_Enter()

        Try

            supTGGotFocus(trgSaldoProduto)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Delete is cancelled by zeroing KeyCode, and character 255 is sent in its place so it reaches
    ''' the KeyPress handler and its mask routine instead.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = Keys.Delete Then
                KeyCode = 0
                modRotinas.SendKeys(CStr(VB6VariantMethods.Chr6(255)), False)
            End If

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Typing is always shaped by glbMascClasse. The Leave handler then pads the code using the
    ''' mask of the checked type.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short)

        Try

            supDigitaMascara(txtcdClassificacao, KeyAscii, glbMascClasse)

        Catch ex As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Pads the classification code with zeros to the mask of each checked type, then looks up its
    ''' description with the mask removed, using the table for that type. A blank description sends
    ''' focus back to the field.
    ''' </summary>
    Public Sub txtcdClassificacao_Leave()

        On Error GoTo TrataErro


        If supValidaCampo(txtcdClassificacao) = False Then Exit Sub

        If String.IsNullOrEmpty(txtcdClassificacao.Text) Then Exit Sub

        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
        End If

        ' The field is disabled when more than one type is checked, so normally only one padding
        ' branch and one lookup branch run.
        If chkTipoProduto0.Value = 1 Then
            txtcdClassificacao.Text = supCompletaMascara(txtcdClassificacao.Text, glbMascClasse, "0")
        End If

        If chkTipoProduto1.Value = 1 Then
            txtcdClassificacao.Text = supCompletaMascara(txtcdClassificacao.Text, glbMascClasseBens, "0")
        End If

        If chkTipoProduto2.Value = 1 Then
            txtcdClassificacao.Text = supCompletaMascara(txtcdClassificacao.Text, glbMascClasseObras, "0")
        End If

        If chkTipoProduto0.Value = 1 Then
            lbldsClassificacao.Caption = funProcuradsClassificacao(supTiraMascara(txtcdClassificacao.Text, modRotinas.glbErro))
        End If

        If chkTipoProduto1.Value = 1 Then
            lbldsClassificacao.Caption = funProcuradsClassificacaoBens(supTiraMascara(txtcdClassificacao.Text, modRotinas.glbErro))

        End If

        If chkTipoProduto2.Value = 1 Then
            lbldsClassificacao.Caption = funProcuradsClassificacaoObras(supTiraMascara(txtcdClassificacao.Text, modRotinas.glbErro))

        End If

        If Trim(lbldsClassificacao.Caption) = "" Then
            supSMsgBox("Classificação não cadastrada.", vbExclamation)
            supVoltaCampo(txtcdClassificacao)
            Exit Sub
        End If

        ' A valid classification clears the product filter, mirroring the product Leave handler.
        mskcdProduto.Clear()
        lbldaProduto.Caption = ""

        supVoltaCampo(sbbButtonBar)

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    Public Sub Form_Paint()

    End Sub
End Class
