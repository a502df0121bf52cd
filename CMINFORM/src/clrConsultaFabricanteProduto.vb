''' <summary>
''' Controller for a form that lists which materials each manufacturer supplies, filtered by a
''' manufacturer code, a material code or both. The lookup buttons fill a code field from the shared
''' glbItemSelect value, and leaving a field resolves its description or sends focus back to it.
''' Consulta builds its query in the shared glbSQL, loads the rows into glfFabricanteProduto and
''' gives the grid a row count. The grid then pulls each cell through Fetch, which positions that
''' same container on the requested row. Limpa resets fields, options, container and grid, and the
''' first Paint clears the form once.
''' </summary>
Public Class clrConsultaFabricanteProduto
    Inherits SULibrary.SUControlador

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Set to True when the material lookup returns nothing while the manufacturer field is empty;
    ''' reset by subInicializaCampos and at the start of each material lookup.
    ''' </summary>
    Private glfCampoObrigatorio As Boolean
    ''' <summary>
    ''' Holds the current query result, shared by Consulta, Fetch and DblClick, which all move its
    ''' Index to a grid row before reading fields.
    ''' </summary>
    Private glfFabricanteProduto As New SULibrary.clsContainer
    ''' <summary>
    ''' Makes Form_Paint clear the form on the first paint only, not on every repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    Public WithEvents mskcdFabricante As SUControls.ISUMask
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents trgFabricanteProduto As SUControls.ISUGrid
    Public WithEvents optOrdem0 As SUControls.ISUOptionButton
    Public WithEvents optOrdem1 As SUControls.ISUOptionButton
    Public WithEvents optOrdem2 As SUControls.ISUOptionButton
    Public Property optOrdem3 As SUControls.ISUOptionButton

    Public Sub Form_Load()
        Try
            ' Prepares help, centring, label transparency and button permissions; any failure is
            ' shown as a translated message built from Err.
            [AS].Comum.modXLIB.funMudaHelp(Form)
            SULibrary.modSULIB.supCentralizaForm(Form)
            SULibrary.modSULIB.supTornaLabelTransparente(Form)
            SULibrary.modSULIB.supAtribuiPermissaoBotoes(Form)
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Private Sub subInicializaCampos()
        ' Normal flow leaves through Exit Sub before L0, so the error message appears only when a
        ' step raises an error.
        On Error GoTo L0

        mskcdFabricante.Clear()
        mskcdFabricante.Description = ""
        mskcdMaterial.Clear()
        mskcdMaterial.Description = ""

        glfCampoObrigatorio = False

        ' Option 0 is the default order, by manufacturer code.
        optOrdem0.Value = True
        optOrdem1.Value = False
        optOrdem2.Value = False
        optOrdem3.Value = False

        sbbButtonBar.Buttons("Consulta").Enabled = True

        ' The container is emptied before the grid is reset, so no later Fetch can read rows from
        ' the previous query.
        glfFabricanteProduto.DeleteAll()

        trgFabricanteProduto.RowIndex = 0
        trgFabricanteProduto.Clear()
        trgFabricanteProduto.Refresh(0)
        ' The grid stays disabled until Consulta loads a new result.
        trgFabricanteProduto.Enabled = False

        Exit Sub

L0:
        Call SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Public Sub mskcdFabricante_ButtonClick()
        Try
            ' The chosen code comes back in glbItemSelect; an empty value means the user picked
            ' nothing.
            Call [AS].Comum.modXLIB.funConsultaTabela(65, "", False)

            If SULibrary.modSULIB.glbItemSelect <> "" Then
                mskcdFabricante.Text = SULibrary.modSULIB.glbItemSelect
                ' The global is cleared after use so a later lookup cannot reuse a stale
                ' selection.
                SULibrary.modSULIB.glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                ' Sending TAB moves focus off the field so its Leave handler can resolve the typed
                ' code.
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub MskCdFabricante_Leave()
        Try
            ' An empty field is allowed; text that CInt cannot convert raises an error, which the
            ' Catch reports.
            If mskcdFabricante.Text <> "" Then
                mskcdFabricante.Description = [AS].Comum.modXLIB.funProcuradsFabricante(CInt(mskcdFabricante.Text))

                ' An empty description means the code was not found, so focus returns to the field
                ' for correction.
                If mskcdFabricante.Description = "" Then
                    Call SULibrary.modSULIB.supSMsgBox("Fabricante não cadastrado.", vbExclamation + vbOKOnly)

                    SULibrary.modSULIB.supVoltaCampo(mskcdFabricante)
                End If
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub mskcdMaterial_ButtonClick()
        Try
            If glfCampoObrigatorio = True Then
                glfCampoObrigatorio = False
            End If

            ' glbSQL is set to list only products with tpMaterial = 1, ordered by description,
            ' right before the material lookup is opened.
            SULibrary.modSULIB.glbSQL = "SELECT 'Material de Consumo' as Tipo,"

            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " cdMaterial, daMaterial FROM Produto "

            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " WHERE tpMaterial = 1"

            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " ORDER BY tpMaterial, daMaterial"

            Call [AS].Comum.modXLIB.funConsultaTabela(44, "", False)

            If SULibrary.modSULIB.glbItemSelect <> "" Then
                mskcdMaterial.Text = SULibrary.modSULIB.glbItemSelect
                SULibrary.modSULIB.glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                modRotinas.SendKeys("{TAB}", False)
            Else
                ' The flag is set only when nothing was picked and no manufacturer filter exists
                ' either.
                If String.IsNullOrEmpty(mskcdFabricante.Text) Then
                    glfCampoObrigatorio = True
                End If
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub mskCdMaterial_Leave()
        Try
            ' If the shared field validation fails, no lookup is done.
            If SULibrary.modSULIB.supValidaCampo(mskcdMaterial) = False Then
                Exit Sub
            End If

            ' Val makes "0", empty or non-numeric text skip the lookup, so only positive codes are
            ' searched.
            If Val(mskcdMaterial.Text) > 0 Then
                mskcdMaterial.Description = [AS].Comum.modXLIB.funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

                If mskcdMaterial.Description = "" Then
                    Call SULibrary.modSULIB.supSMsgBox("Produto não cadastrado.", vbExclamation + vbOKOnly)

                    SULibrary.modSULIB.supVoltaCampo(mskcdMaterial)
                End If
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub sbbButtonBar_Consulta()
        Try
            ' At least one filter is required, so the query never runs over the whole table.
            If String.IsNullOrEmpty(mskcdFabricante.Text) And String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Call SULibrary.modSULIB.supSMsgBox("É necessário informar ao menos um filtro para efetuar a consulta.", vbExclamation + vbOKOnly)

                SULibrary.modSULIB.supVoltaCampo(mskcdFabricante)
            Else
                ' The hourglass is reset on every exit: an empty result, normal completion and the
                ' Catch.
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

                trgFabricanteProduto.Enabled = True

                ' Old rows are dropped before loading so the grid never mixes results.
                glfFabricanteProduto.DeleteAll()

                SULibrary.modSULIB.glbSQL = "select FabricanteMaterial.cdFabricante, "
                SULibrary.modSULIB.glbSQL += "Fabricante.dsFabricante, "
                SULibrary.modSULIB.glbSQL += "FabricanteMaterial.cdMaterial, "
                SULibrary.modSULIB.glbSQL += "Produto.daMaterial "

                SULibrary.modSULIB.glbSQL += "FROM FabricanteMaterial, Fabricante, Produto "

                SULibrary.modSULIB.glbSQL += "WHERE FabricanteMaterial.cdFabricante = Fabricante.cdFabricante "
                SULibrary.modSULIB.glbSQL += "AND FabricanteMaterial.cdMaterial = Produto.cdMaterial"

                If mskcdFabricante.Text <> "" Then
                    ' Val turns the text into a number before it is joined in, e.g. "12" gives "
                    ' AND FabricanteMaterial.cdFabricante = 12".
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " AND FabricanteMaterial.cdFabricante = " & Val(mskcdFabricante.Text)
                End If

                If mskcdMaterial.Text <> "" Then
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " AND FabricanteMaterial.cdMaterial = " & Val(mskcdMaterial.Text)
                End If

                ' Options 0 to 3 order by manufacturer code, manufacturer name, material code and
                ' material description.
                If optOrdem0.Value = True Then
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " ORDER BY FabricanteMaterial.cdFabricante"
                End If

                If optOrdem1.Value = True Then
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " ORDER BY Fabricante.dsFabricante"
                End If

                If optOrdem2.Value = True Then
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " ORDER BY FabricanteMaterial.cdMaterial"
                End If

                If optOrdem3.Value = True Then
                    SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.glbSQL & " ORDER BY Produto.daMaterial"
                End If

                glfFabricanteProduto.LoadFromSQL(SULibrary.modSULIB.glbSQL, Nothing, 0, False)

                ' With no rows the user is told, the form is cleared and the pointer restored
                ' before leaving early.
                If glfFabricanteProduto.EOF = True Then
                    Call SULibrary.modSULIB.supSMsgBox("Não existem produtos para a seleção !", vbExclamation + vbOKOnly)

                    SULibrary.modSULIB.supLimpaForm(Form)

                    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

                    Exit Sub
                End If

                ' Setting Rows to the container's Count and refreshing makes the grid call Fetch
                ' for each visible cell.
                trgFabricanteProduto.Rows = glfFabricanteProduto.Count
                trgFabricanteProduto.Refresh(0)

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            End If
        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            ' Resets everything, then puts focus back on the manufacturer field for a new search.
            subInicializaCampos()

            SULibrary.modSULIB.supVoltaCampo(mskcdFabricante)
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            ' The flag is cleared before clearing the form, so later paints do nothing.
            If locPrimeiraVez = True Then
                locPrimeiraVez = False

                SULibrary.modSULIB.supLimpaForm(Form)
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub trgFabricanteProduto_DblClick()
        Try
            ' With no loaded rows there is nothing to open.
            If glfFabricanteProduto.Count = 0 Then
                Exit Sub
            End If

            ' Only a double-click on column 3, the material code, opens the material window.
            If trgFabricanteProduto.ColumnIndex = 3 Then
                ' The container must be moved to the clicked row before reading cdMaterial.
                glfFabricanteProduto.Index = trgFabricanteProduto.RowIndex

                ' Passes the row's material code as text along with "0".
                Global.CM.Comum.modCMLIB.subMaterialModal(CStr(glfFabricanteProduto.FieldByName("cdMaterial").AsInteger), CStr(0))
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub frmConsultaFabricanteProduto_Unload(ByRef value As Short)
        ' Releases the result container when the form unloads.
        glfFabricanteProduto = Nothing
    End Sub

    Public Sub trgFabricanteProduto_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgFabricanteProduto.Fetch
        Try
            ' Grid rows map one-to-one to container positions, so Row is used directly as the
            ' Index.
            glfFabricanteProduto.Index = Row

            ' Columns 1 to 4 map to manufacturer code, manufacturer name, material code and
            ' material description; any other column leaves Value unchanged.
            Select Case Col
                Case 1
                    Value = CStr(glfFabricanteProduto.FieldByName("cdFabricante").AsInteger)
                Case 2
                    Value = (glfFabricanteProduto.FieldByName("dsFabricante").AsString)
                Case 3
                    Value = CStr(glfFabricanteProduto.FieldByName("cdMaterial").AsInteger)
                Case 4
                    Value = (glfFabricanteProduto.FieldByName("daMaterial").AsString)
            End Select
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
End Class
