' Looks up which suppliers carry each material. The user ticks one or more product-type boxes and
' can enter a material code, and a query joins MaterialFornecedor with Produto on those types to
' fill the shared container glfFornecedorMaterial. The grid is fed on demand: after loading, only
' its row count is set, and the Fetch handler moves the container to each requested row and works
' out the description, the supplier name and the last-purchase figures. Double-click reuses the
' same container to open a modal for the material or the supplier. A successful query locks the
' code field and the Consulta button until Limpa resets everything.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrConsultaMaterialFornecedor
    Inherits SULibrary.SUControlador

    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents trgMaterialFornecedor As SUControls.ISUGrid
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents lbldsMaterial As SUControls.ISULabel
    Public WithEvents chkTipoProduto0 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.ISUCheckBox

    ''' <summary>
    ''' Result rows of the last query, filled by Consulta and read by Fetch and DblClick through
    ''' Index, so container positions match grid row indices.
    ''' </summary>
    Dim glfFornecedorMaterial As New SULibrary.clsContainer
    ''' <summary>
    ''' Makes Form_Paint clear the form only on the first paint, not on every repaint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
    
    ''' <summary>
    ''' Builds the supplier query from the ticked types and the optional code, loads it and sizes
    ''' the grid.
    ''' </summary>
    Sub sbbButtonBar_Consulta()

        Dim locWhere As String = ""

        Try

            ' With no box ticked, the OR group built below would be empty and the SQL would end in
            ' "AND ()", so the query is refused before it is built.
            If chkTipoProduto0.Value = 0 And _
                chkTipoProduto1.Value = 0 And _
                chkTipoProduto2.Value = 0 Then
                Call supSMsgBox("Tipo de Produto não informado !", vbExclamation)
                Call supVoltaCampo(chkTipoProduto0)
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            ' Drops rows from any earlier query before the reload.
            glfFornecedorMaterial.DeleteAll()

            trgMaterialFornecedor.Enabled = True

            glbSQL = "SELECT MaterialFornecedor.*, tpMaterial"
            glbSQL = glbSQL & " FROM MaterialFornecedor, Produto "
            glbSQL = glbSQL & " WHERE MaterialFornecedor.cdMaterial = Produto.cdMaterial"
            ' The parenthesis keeps the OR terms apart from the join condition, so they cannot
            ' bypass it. For example, boxes 0 and 2 ticked give "AND ( Produto.tpMaterial = 1 OR
            ' Produto.tpMaterial = 3)".
            glbSQL = glbSQL & " AND ("

            ' Box 0 maps to tpMaterial 1, box 1 to 2 and box 2 to 3. The OR separator is added
            ' only once an earlier term exists.
            locWhere = ""
            If chkTipoProduto0.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " Produto.tpMaterial = 1"
            End If
            If chkTipoProduto1.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " Produto.tpMaterial = 2"
            End If
            If chkTipoProduto2.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " Produto.tpMaterial = 3"
            End If

            glbSQL = glbSQL & locWhere & ")"

            ' An empty or zero code means all materials of the ticked types. The value is
            ' formatted with the invariant culture, so a locale decimal separator never enters the
            ' SQL literal.
            If mskcdMaterial.Text <> "" And Val(mskcdMaterial.Text) <> 0 Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If

            glbSQL = glbSQL & " ORDER BY Produto.cdMaterial"

            Call glfFornecedorMaterial.LoadFromSQL(glbSQL, Nothing, 0, False)

            ' The cursor is restored here because Exit Sub skips the reset at the end of the
            ' method.
            If glfFornecedorMaterial.EOF Then
                Call supSMsgBox("Não existem fornecedores para a seleção !", vbExclamation)
                Call supLimpaForm(Me.Form)

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

                Exit Sub
            Else
                ' Setting Rows to the row count is all the grid gets. The cell values come later
                ' through trgMaterialFornecedor_Fetch.
                trgMaterialFornecedor.Rows = glfFornecedorMaterial.Count
                trgMaterialFornecedor.Refresh(0)
            End If

            ' Code and Consulta stay locked until subInicializaCampos enables them again.
            mskcdMaterial.Enabled = False
            sbbButtonBar.Buttons("Consulta").Enabled = False

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Opens a product picker limited to the ticked types, with nested iif calls turning tpMaterial
    ''' into a type label and sorting by type and then description. The finished statement is left
    ''' in glbSQL before funConsultaTabela is called.
    ''' </summary>
    Sub mskcdMaterial_ButtonClick()

        Dim locWhere As String = ""

        Try

            ' If nothing is ticked, the type-1 box is ticked so the OR group below is not empty.
            If chkTipoProduto0.Value = 0 And _
               chkTipoProduto1.Value = 0 And
               chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto1.Value = 0
            End If

            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            locWhere = ""
            If chkTipoProduto0.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If locWhere <> "" Then locWhere = locWhere & " OR "
                locWhere = locWhere & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & locWhere & ")"

            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            Call funConsultaTabela(44, "", False)

            ' A chosen item comes back in glbItemSelect. It is copied into the code field and then
            ' reset to Null6, so a later lookup cannot pick up a stale value. Sending TAB then
            ' moves focus out of the field.
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                Call modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Returns the screen to its start state for a new query and puts focus on the first type box.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try

            Call subInicializaCampos()

            Call supVoltaCampo(chkTipoProduto0)

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    Sub Form_Load()

        Try

            Call funMudaHelp(Me.Form)
            Call supCentralizaForm(Me.Form)
            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)

            ' Column 7 is filled by Fetch with the quantity of the last purchase, so it takes the
            ' material quantity mask.
            trgMaterialFornecedor.Column(7).Mask = glbMascaraQtdeMaterial.Mascara

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    Sub Form_Paint()

        Try

            If locPrimeiraVez = True Then
                locPrimeiraVez = False

                Call supLimpaForm(Me.Form)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Checks the typed code against the ticked types. For example, a product whose tpMaterial is 2
    ''' is refused while box 1 is unticked. An empty or zero code passes, meaning no code filter.
    ''' Once accepted, the code and type boxes are locked, so the filter cannot change before
    ''' Consulta.
    ''' </summary>
    Sub mskcdMaterial_Leave()

        Try

            ' Assigning Nothing to a Short gives 0, which matches none of the type checks below.
            Dim locTpMaterial As Short = Nothing

            If chkTipoProduto0.Value = 0 And _
               chkTipoProduto1.Value = 0 And
               chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If mskcdMaterial.Text = "" Or Val(mskcdMaterial.Text) = 0 Then Exit Sub

            locTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)

            If locTpMaterial = 1 And chkTipoProduto0.Value = 0 Then
                Call supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            If locTpMaterial = 2 And chkTipoProduto1.Value = 0 Then
                Call supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If


            If locTpMaterial = 3 And chkTipoProduto2.Value = 0 Then
                Call supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' A blank description is read as a product that does not exist.
            lbldsMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), locTpMaterial, 0)
            If lbldsMaterial.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            mskcdMaterial.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Resets to the defaults: only type 1 ticked, inputs and Consulta enabled, and the grid
    ''' emptied and disabled until a query fills it.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try

            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            mskcdMaterial.Clear()

            lbldsMaterial.Caption = ""

            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            mskcdMaterial.Enabled = True
            sbbButtonBar.Buttons("Consulta").Enabled = True

            ' The row index returns to the top before the grid is cleared and redrawn.
            trgMaterialFornecedor.RowIndex = 0

            trgMaterialFornecedor.Clear()
            trgMaterialFornecedor.Refresh(0)

            trgMaterialFornecedor.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Column 3 (material description) opens the material modal and column 5 (supplier name) opens
    ''' the supplier modal. Other columns do nothing. The EOF check skips the action when no rows
    ''' are loaded.
    ''' </summary>
    Sub trgMaterialFornecedor_DblClick()

        Try

            If glfFornecedorMaterial.EOF Then
                Exit Sub
            End If

            ' Fetch also moves Index, so the row under the cursor is selected again here before
            ' fields are read.
            glfFornecedorMaterial.Index = trgMaterialFornecedor.RowIndex

            If trgMaterialFornecedor.ColumnIndex = 3 Then
                Call modCMLIB.subMaterialModal(glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger, 0)
            ElseIf trgMaterialFornecedor.ColumnIndex = 5 Then
                Call modCMLIB.subFornecedorModal(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
    ''' <summary>
    ''' Releases the result container when the form unloads.
    ''' </summary>
    Sub frmConsultaMaterialFornecedor_Unload(ByRef value As Short)

        glfFornecedorMaterial = Nothing

    End Sub
    ''' <summary>
    ''' Called by the grid for each cell it shows. Every call moves the shared container to Row.
    ''' Columns 3 and 5 to 9 are computed by lookups using the row's cdMaterial, tpMaterial and
    ''' cdFornecedor. Other columns leave Value as the grid passed it.
    ''' </summary>
    Sub trgMaterialFornecedor_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgMaterialFornecedor.Fetch

        Try

            glfFornecedorMaterial.Index = Row

            If Col = 3 Then
                Value = funProcuraDaProduto(glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger, _
                                            glfFornecedorMaterial.FieldByName("tpMaterial").AsInteger)

            ElseIf Col = 5 Then
                Value = funProcuranmFantasia(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger)

            ElseIf Col = 6 Then
                Value = funProcuraUltimaCompra(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger, _
                                               glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger)

            ElseIf Col = 7 Then
                Value = funProcuraQtdeUltimaCompra(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger, _
                                                   glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger)

            ElseIf Col = 8 Then
                Value = funProcuraValorUltimaCompra(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger, _
                                                    glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger)

            ElseIf Col = 9 Then
                Value = funProcuraCustoUltimaCompra(glfFornecedorMaterial.FieldByName("cdFornecedor").AsInteger, _
                                                    glfFornecedorMaterial.FieldByName("cdMaterial").AsInteger)

            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

End Class
