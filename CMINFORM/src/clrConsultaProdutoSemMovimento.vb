' Runs a query screen that lists products with no stock movement between two dates, for one
' warehouse or for every warehouse the chosen management unit allows. The unit must be accepted
' before the warehouse, because warehouse checks and the warehouse lookup both read the unit code.
' The Consulta button builds the SQL into the shared glbSQL and loads the rows into glfMaterial.
' The grid then pulls each cell through the Fetch handler by row index. After a successful query
' the filter fields are locked until Limpa resets them, and the first paint clears the form once.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

''' <summary>
''' Controller for the form passed to the constructor; the event handlers below read and lock its
''' controls.
''' </summary>
Public Class clrConsultaProdutoSemMovimento
    Inherits SUControlador

    ''' <summary>
    ''' Screen controls; the handlers read their Text or Value and toggle Enabled to lock filters
    ''' after they are accepted or used.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkBloqueado As ISUCheckBox
    ''' <summary>
    ''' The three type boxes map, in order, to tpMaterial values 1, 2 and 3 in the query filter, and
    ''' at least one must be checked.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As ISUCheckBox
    Public WithEvents chkTipoProduto1 As ISUCheckBox
    Public WithEvents chkTipoProduto2 As ISUCheckBox

    ''' <summary>
    ''' Passed to supValidaData before each use, then written into the SQL as the period bounds
    ''' instead of the raw mask text.
    ''' </summary>
    Private glfDtInicio As String = ""
    Private glfDtFim As String = ""
    ''' <summary>
    ''' Result rows of the last query; Fetch and DblClick move its Index to the grid row they
    ''' handle.
    ''' </summary>
    Private glfMaterial As clsContainer
    ''' <summary>
    ''' Makes the first Form_Paint clear the form; later paints skip it.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Grid column numbers; Fetch uses the same numbers 1 to 5 as literals, and DblClick compares
    ''' against dsMaterial and Valor.
    ''' </summary>
    Private Enum EColunas
        tpMaterial = 1
        cdMaterial = 2
        dsMaterial = 3
        dtMovimento = 4
        Valor = 5
    End Enum

    Public Sub New(ByVal parForm As ISUForm)

        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' An empty unit, or one the user lacks permission for, sends focus back. An accepted unit gets
    ''' its description, is locked so later warehouse checks stay consistent with it, and focus
    ''' moves to the warehouse.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        Try

            If supValidaCampo(mskUnidadeGestora) Then

                If Trim(mskUnidadeGestora.Text) = "" Then

                    supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                    supVoltaCampo(mskUnidadeGestora)

                ElseIf Not fugValidaPermissaoUG(CInt(glbCdUsuario), CType(Trim(mskUnidadeGestora.Text), Integer), True) Then

                    supVoltaCampo(mskUnidadeGestora)

                Else

                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

                    mskUnidadeGestora.Enabled = False

                    supVoltaCampo(mskcdAlmoxarifado)

                End If

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Each check below exits early, in this order: start date, end date, unit present, date range,
    ''' at least one product type. Only then is the SQL built and run; any runtime error jumps to
    ''' Err_Trap.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        On Error GoTo Err_Trap

        Dim locFiltro As String = ""
        Dim locMsg As String = ""

        If Not supValidaData(mskdtInicio, glfDtInicio) Then
            Exit Sub
        End If

        If Not supValidaData(mskdtFim, glfDtFim) Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            supVoltaCampo(mskUnidadeGestora)
            Exit Sub
        End If

        ' A True result from the comparison stops the query.
        If funComparaData(mskdtInicio, mskdtFim) Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            mskcdAlmoxarifado.Description = "Todos"
        End If

        If (chkTipoProduto0.Value = 0) And (chkTipoProduto1.Value = 0) And (chkTipoProduto2.Value = 0) Then
            supSMsgBox("Tipo de Produto não informado.", vbExclamation)
            supVoltaCampo(chkTipoProduto0)
            Exit Sub
        End If

        trgMaterial.Enabled = True

        ' Selects products whose cdMaterial is not among materials that had a movement inside the
        ' period in the chosen warehouse or warehouses; a product moved once in the range is
        ' excluded.
        glbSQL = "SELECT Produto.* FROM Produto"

        glbSQL = glbSQL & " WHERE Produto.cdMaterial NOT IN"
        glbSQL = glbSQL & " (SELECT Movimento.cdMaterial FROM Movimento"
        glbSQL = glbSQL & " WHERE Movimento.dtMovimento >= " & fugAjustaCampoSQL(glfDtInicio, enuContainerDataType.tpData, True)
        glbSQL = glbSQL & " AND Movimento.dtMovimento <= " & fugAjustaCampoSQL(glfDtFim, enuContainerDataType.tpData, True)

        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
        Else
            ' The helper reports problems through locMsg; a non-empty message aborts before the
            ' query runs.
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN (" & fugRetornaAlmoxarifadosPermitidosUG(CShort(mskUnidadeGestora.Text), locMsg) & ")"

            If locMsg <> "" Then
                supSMsgBox(locMsg, vbExclamation)
                Exit Sub
            End If
        End If

        ' Grouping collapses repeated material codes in the subquery, and the parenthesis closes
        ' the NOT IN.
        glbSQL = glbSQL & " GROUP BY Movimento.cdMaterial"
        glbSQL = glbSQL & ")"

        locFiltro = ""
        If chkTipoProduto0.Value = 1 Then
            If locFiltro <> "" Then locFiltro = locFiltro & " OR"
            locFiltro = locFiltro & " Produto.tpMaterial = 1"
        End If
        If chkTipoProduto1.Value = 1 Then
            If locFiltro <> "" Then locFiltro = locFiltro & " OR"
            locFiltro = locFiltro & " Produto.tpMaterial = 2"
        End If
        If chkTipoProduto2.Value = 1 Then
            If locFiltro <> "" Then locFiltro = locFiltro & " OR"
            locFiltro = locFiltro & " Produto.tpMaterial = 3"
        End If
        glbSQL = glbSQL & " AND (" & locFiltro & ")"

        ' With the box unchecked, blocked products are dropped, and a NULL inBloqueio counts as
        ' not blocked.
        If chkBloqueado.Value = 0 Then
            glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        glbSQL = glbSQL & " ORDER BY Produto.cdMaterial"

        ' A fresh container per query. A failed or empty load shows the no-products message and
        ' clears the form.
        glfMaterial = New clsContainer

        If Not glfMaterial.LoadFromSQL(glbSQL, glbDataBaseODBC, 512, False) Then
            supSMsgBox("Não existem produtos sem movimentação no período selecionado.", vbExclamation)
            supLimpaForm(Me.Form)
        Else
            ' Setting Rows to the row count and refreshing makes the grid call Fetch for the
            ' visible cells. Disabling Consulta and the filters means Limpa is needed before
            ' another query.
            trgMaterial.Rows = glfMaterial.Count
            trgMaterial.Refresh(0)
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdAlmoxarifado.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
        End If

        Exit Sub
Err_Trap:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' The unit code travels to the lookup screen through glbCondicaoSQL. The chosen code comes
    ''' back in glbItemSelect, which is reset after copying so a later lookup cannot reuse it.
    ''' Sending TAB moves focus on, so the field's Leave validation runs.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(ETabelas.glbTelaLimiteAlmoxarifado, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the fields to their defaults and returns focus to the unit, the first field to fill.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            subInicializaCampos()
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form once: help, centering, transparent labels and button permissions.
    ''' </summary>
    Public Sub Form_Load()

        Try

            funMudaHelp(Me.Form)

            supCentralizaForm(Me.Form)

            supTornaLabelTransparente(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_Leave()

        Dim locMsgErro As String = ""

        Try

            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                mskcdAlmoxarifado.Description = "Todos"

            Else

                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))

                If mskcdAlmoxarifado.Description = "" Then
                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                locMsgErro = ""
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locMsgErro) Then
                    supSMsgBox(locMsgErro, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                    supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

            End If

            mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Fills an empty end date with the start date plus one month minus one day. A start on day 1
    ''' gives that month's last day, while a start on the 15th gives the 14th of the next month. An
    ''' empty start uses day 1 of the current month.
    ''' </summary>
    Public Sub mskdtFim_Enter()

        Dim locDtInicio As Date, locAuxData As Date

        Try

            If String.IsNullOrEmpty(mskdtFim.Text) Then

                locDtInicio = CType(If(String.IsNullOrEmpty(mskdtInicio.Text), "01/" & Month(Now) & "/" & Year(Now), mskdtInicio.FormattedText), Date)

                locAuxData = locDtInicio.AddMonths(1).AddDays(-1)

                mskdtFim.Text = CStr(locAuxData)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub MskDtInicio_Leave()

        Try

            VB6Methods.DoEvents6()

            ' DoEvents lets pending focus changes finish first. The date is only checked once
            ' focus has moved away from the start field.
            If Me.Form.ActiveControl6 Is mskdtInicio Then Exit Sub

            If Not supValidaCampo(mskdtInicio) Then
                Exit Sub
            End If

            ' The result is not used here; Consulta validates the date again before querying.
            supValidaData(mskdtInicio, glfDtInicio)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Restores defaults: only the first type box checked, blocked products excluded, all filters
    ''' and Consulta enabled, and the grid emptied and disabled until a query succeeds.
    ''' </summary>
    Private Sub subInicializaCampos()

        On Error GoTo Err_Trap

        mskcdAlmoxarifado.Clear()
        mskUnidadeGestora.Clear()
        mskUnidadeGestora.Description = ""
        mskcdAlmoxarifado.Description = ""
        chkTipoProduto0.Value = 1
        chkTipoProduto1.Value = 0
        chkTipoProduto2.Value = 0
        chkBloqueado.Value = 0

        mskUnidadeGestora.Enabled = True
        mskcdAlmoxarifado.Enabled = True
        chkTipoProduto0.Enabled = True
        chkTipoProduto1.Enabled = True
        chkTipoProduto2.Enabled = True
        mskdtInicio.Enabled = True
        mskdtFim.Enabled = True
        sbbButtonBar.Buttons("Consulta").Enabled = True

        ' Dates are filled only when empty, so a date already present stays.
        If String.IsNullOrEmpty(mskdtInicio.Text) Then

            mskdtInicio.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)

        End If

        If String.IsNullOrEmpty(mskdtFim.Text) Then

            ' Same rule as mskdtFim_Enter: start plus one month, minus one day.
            mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText)))

        End If

        trgMaterial.RowIndex = 0
        trgMaterial.Clear()
        trgMaterial.Refresh(0)
        trgMaterial.Enabled = False

        Exit Sub
Err_Trap:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub


    ''' <summary>
    ''' Moves the container to the clicked row and ignores rows past the data. The description
    ''' column opens the material view with the typed warehouse, or 0 when none is given. The Valor
    ''' column opens the supplier view for the row's cdFornecedor.
    ''' </summary>
    Public Sub trgMaterial_DblClick()

        Try

            glfMaterial.Index = trgMaterial.RowIndex

            If glfMaterial.EOF Then
                Exit Sub
            End If

            If trgMaterial.ColumnIndex = EColunas.dsMaterial Then

                If Trim(mskcdAlmoxarifado.Text) = "" Then
                    Call subMaterialModal(CInt(glfMaterial.Fields("cdMaterial").Value), 0)
                Else
                    Call subMaterialModal(CInt(glfMaterial.Fields("cdMaterial").Value), CInt(Val(mskcdAlmoxarifado.Text)))
                End If

            ElseIf trgMaterial.ColumnIndex = EColunas.Valor Then

                Call subFornecedorModal(CInt(glfMaterial.Fields("cdFornecedor").Value))
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Grid callback for one cell: Row selects the container record and Col picks the field,
    ''' written back through Value. Columns outside 1 to 5 leave Value unchanged.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        glfMaterial.Index = Row

        Select Case Col

            Case 1
                Value = glfMaterial.FieldByName("tpMaterial").AsString
            Case 2
                Value = glfMaterial.FieldByName("cdMaterial").AsString
            Case 3
                Value = glfMaterial.FieldByName("dsMaterial").AsString
            Case 4
                Value = glfMaterial.FieldByName("dtUltimoMovimento").AsString
            Case 5
                Value = glfMaterial.FieldByName("vlUltimaCompra").AsString

        End Select

    End Sub

End Class
