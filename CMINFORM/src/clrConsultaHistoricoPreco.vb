' Drives a purchase price history inquiry: the user filters by material, supplier, date range,
' material types 1 to 3 and whether blocked items are included, and the grid lists matching
' movements with operation codes 7, 12 and 13, showing quantity, unit cost and total. Leave
' handlers validate each filter field when it is exited and fill its description, and the lookup
' buttons fill the code fields from glbItemSelect. Consulta first runs a TOP 1 existence query,
' then builds a fuller grid query with the same filters and passes it to funDataGridRefresh. On
' success the filters are locked until Limpa calls subInicializaCampos. The dates used in SQL are
' kept in glfDtInicio and glfDtFim, and every query built here is assembled in the shared global
' glbSQL.
Option Explicit On
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrConsultaHistoricoPreco
    Inherits SULibrary.SUControlador

    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents mskcdFornecedor As SUControls.ISUMask
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents mskdtFim As SUControls.ISUMask
    Public WithEvents trgMovimento As SUControls.ISUGrid
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents chkBloqueado As SUControls.ISUCheckBox
    ''' <summary>
    ''' chkTipoProduto0, 1 and 2 select material types 1, 2 and 3 in the Consulta filters, the
    ''' material lookup and the material leave check.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.ISUCheckBox

    ''' <summary>
    ''' These fields receive the start and end dates through supValidaData. The SQL date bounds are
    ''' formatted from them rather than from the mask text, so validation must run before a query is
    ''' built.
    ''' </summary>
    Private glfDtInicio As String = ""
    Private glfDtFim As String = ""

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub sbbButtonBar_Consulta()
        Dim rscAux As DAORecordset
        Dim vllSQLTipo As String

        vllSQLTipo = ""

        Try
            ' Validating both dates here, and not only on leave, also covers dates that
            ' subInicializaCampos defaulted and the user never visited.
            If Not supValidaData(mskdtInicio, glfDtInicio) Then Exit Sub
            If Not supValidaData(mskdtFim, glfDtFim) Then Exit Sub

            ' A True result from funComparaData rejects the range, so the query is abandoned.
            If funComparaData(mskdtInicio, mskdtFim) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                mskcdMaterial.Description = "Todos"
            End If

            If String.IsNullOrEmpty(mskcdFornecedor.Text) Or Val(mskcdFornecedor.Text) = 0 Then
                mskcdFornecedor.Description = "Todos"
            End If
            ' With no type box checked, type 1 alone is forced on. This keeps the OR list built
            ' below from being empty, which would otherwise leave 'AND ()' in the SQL.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The hourglass is set back to vbDefault on each exit path below, including the catch.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            trgMovimento.Enabled = True

            'verifica se existem movimentações pra esse campo
            glbSQL = "SELECT TOP 1 Movimento.cdAlmoxarifado, Movimento.cdMaterial, "
            glbSQL = glbSQL & " Movimento.cdFornecedor, "
            glbSQL = glbSQL & " Movimento.nrDocumento, Movimento.nrSerie, Movimento.dtMovimento, "
            glbSQL = glbSQL & " Movimento.qtdeComprada, Movimento.vlCustoItem, "
            glbSQL = glbSQL & " (Movimento.qtdeComprada * Movimento.vlCustoItem) as vlTotal "
            glbSQL = glbSQL & " FROM Movimento "
            ' When blocked items are excluded, Produto joins the FROM list so its inBloqueio flag
            ' can be tested. When chkBloqueado is 1, Produto is not joined and blocked items pass.
            If chkBloqueado.Value = 0 Then  'item bloqueado
                glbSQL = glbSQL & ", Produto"
            End If
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial > 0 "
            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (7, 12, 13) "

            ' In this existence check the boxes map to material types 1, 2 and 3, as in the grid
            ' query, with the operation codes fixed to 7, 12 and 13 above.
            vllSQLTipo = ""
            If chkTipoProduto0.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " Movimento.cdMaterial IN (SELECT cdMaterial FROM Produto WHERE tpMaterial = 1) "
            End If
            If chkTipoProduto1.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " Movimento.cdMaterial IN (SELECT cdMaterial FROM Produto WHERE tpMaterial = 2) "
            End If
            If chkTipoProduto2.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " Movimento.cdMaterial IN (SELECT cdMaterial FROM Produto WHERE tpMaterial = 3) "
            End If
            ' With boxes 0 and 2 checked, this appends two IN subqueries, for types 1 and 3,
            ' joined by OR. A movement then qualifies if its material has either type.
            glbSQL = glbSQL & " AND (" & vllSQLTipo & ")"

            ' Only warehouses granted to glbCdUsuario in PermissaoAlmoxarifado are visible, plus
            ' warehouse 0.
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            If chkBloqueado.Value = 0 Then  'item bloqueado
                glbSQL = glbSQL & " AND Produto.cdMaterial = Movimento.cdMaterial"
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If

            If mskcdMaterial.Text <> "" AndAlso Val(mskcdMaterial.Text) <> 0 Then
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CLng(mskcdMaterial.Text)
            End If

            ' Any non-empty supplier text adds a condition, so a typed 0 restricts the results to
            ' cdFornecedor = 0.
            If mskcdFornecedor.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & CLng(mskcdFornecedor.Text)
            End If

            ' Dates are written as #mm/dd/yyyy# literals, whatever layout the mask shows. An empty
            ' mask leaves that end of the range open.
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(glfDtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(glfDtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If
            ' If the read-only recordset cannot be opened, the pointer is restored and the form is
            ' left untouched.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.adLockReadOnly, glbPlataforma, rscAux) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' No row means nothing to show, so the form is cleared through supLimpaForm instead of
            ' loading the grid.
            If rscAux.EOF Then
                supSMsgBox("Não há movimentações para esta seleção no período!", vbExclamation)
                rscAux.Close()
                supLimpaForm(Form)
            Else
                rscAux.Close()

                'preenche a trgMovimento com os dados da consulta para o usuário visualizar as alterações

                glbSQL = "SELECT Movimento.cdAlmoxarifado, Movimento.cdMaterial, Produto.daMaterial, "
                ' This query inner-joins Produto, Fornecedor and UnidadeMedida. Movements whose
                ' supplier or unit has no matching row are therefore dropped, even though the
                ' existence check may have counted them.
                glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida, UnidadeMedida.sgUnidadeMedida, "
                glbSQL = glbSQL & " Movimento.cdFornecedor, Fornecedor.nmFantasia, "
                glbSQL = glbSQL & " Movimento.nrDocumento, Movimento.nrSerie, Movimento.dtMovimento, "
                glbSQL = glbSQL & " Movimento.qtdeComprada, convert(money,Movimento.vlCustoItem) as vlCustoItem, "
                ' The total is computed per row as quantity times unit cost and converted to
                ' money, like the unit cost.
                glbSQL = glbSQL & " convert(money,(Movimento.qtdeComprada * Movimento.vlcustoItem)) as vlTotal "
                glbSQL = glbSQL & " FROM Movimento, Produto, Fornecedor, UnidadeMedida "
                glbSQL = glbSQL & " WHERE Produto.cdMaterial = Movimento.cdMaterial"
                glbSQL = glbSQL & " AND Fornecedor.cdFornecedor = Movimento.cdFornecedor"
                glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (7, 12, 13) "

                glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
                glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"
                glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

                ' Produto is always joined in this query, so only the inBloqueio test depends on
                ' chkBloqueado.
                If chkBloqueado.Value = 0 Then  'item bloqueado
                    glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
                End If

                If mskcdMaterial.Text <> "" AndAlso Val(mskcdMaterial.Text) <> 0 Then
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CLng(mskcdMaterial.Text)
                End If

                If mskcdFornecedor.Text <> "" Then
                    glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & CLng(mskcdFornecedor.Text)
                End If

                If mskdtInicio.Text <> "" Then
                    glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(glfDtInicio, "mm/dd/yyyy", 0, 0) & "#"
                End If

                If mskdtFim.Text <> "" Then
                    glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(glfDtFim, "mm/dd/yyyy", 0, 0) & "#"
                End If

                ' This is the same type rule as in the existence check, but tested directly on the
                ' joined Produto.tpMaterial.
                vllSQLTipo = ""
                If chkTipoProduto0.Value = 1 Then
                    If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                    vllSQLTipo = vllSQLTipo & " Produto.tpMaterial = 1"
                End If
                If chkTipoProduto1.Value = 1 Then
                    If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                    vllSQLTipo = vllSQLTipo & " Produto.tpMaterial = 2"
                End If
                If chkTipoProduto2.Value = 1 Then
                    If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                    vllSQLTipo = vllSQLTipo & " Produto.tpMaterial = 3"
                End If
                glbSQL = glbSQL & " AND (" & vllSQLTipo & ")"

                ' Sorting by type first groups the rows by material kind, then by description,
                ' date, supplier name and document.
                glbSQL = glbSQL & " ORDER BY Produto.tpMaterial, Produto.daMaterial, Movimento.dtMovimento, "
                glbSQL = glbSQL & " Fornecedor.nmFantasia, Movimento.nrDocumento "

                ' A False result from funDataGridRefresh is treated as having no data: the form is
                ' cleared and the method returns.
                If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgMovimento) Then
                    supSMsgBox("Não há dados a serem consultados !", vbExclamation)
                    supLimpaForm(Form)
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
                supVoltaCampo(trgMovimento)
                ' After a successful load the filters are locked so the grid keeps matching them.
                ' chkBloqueado stays enabled, and sbbButtonBar_Limpa re-enables the rest.
                sbbButtonBar.Buttons("Consulta").Enabled = False
                mskcdMaterial.Enabled = False
                mskcdFornecedor.Enabled = False
                mskdtInicio.Enabled = False
                mskdtFim.Enabled = False
                chkTipoProduto0.Enabled = False
                chkTipoProduto1.Enabled = False
                chkTipoProduto2.Enabled = False
            End If
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskcdFornecedor_ButtonClick()
        Try
            ' A non-empty glbItemSelect after lookup 1 means a supplier row was chosen.
            Call funConsultaTabela(1, "", False)
            If glbItemSelect <> "" Then

                mskcdFornecedor.Text = CStr(glbItemSelect)
                ' Resetting glbItemSelect to Null6 keeps a later lookup from seeing this
                ' selection.
                glbItemSelect = VB6VariantMethods.Null6

                ' The Tab keystroke moves focus off the field, as if the user had typed the code
                ' and left it.
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskCdMaterial_ButtonClick()
        Dim vllSQLTipo As String

        vllSQLTipo = ""
        Try
            ' This is the same fallback as in Consulta, so the type list below is never empty.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The lookup labels each type for display and lists only the checked types. Materials
            ' picked here therefore pass the type check in mskCdMaterial_Leave.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "

            glbSQL = glbSQL & " WHERE ("
            vllSQLTipo = ""
            If chkTipoProduto0.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If vllSQLTipo <> "" Then vllSQLTipo = vllSQLTipo & " OR "
                vllSQLTipo = vllSQLTipo & " tpMaterial = 3 "
            End If
            glbSQL = glbSQL & vllSQLTipo & ")"
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            ' funConsultaTabela receives no SQL argument, so glbSQL must be fully built before
            ' this call.
            Call funConsultaTabela(44, "", False)
            If glbItemSelect <> "" Then

                mskcdMaterial.Text = CStr(glbItemSelect)
                glbItemSelect = VB6VariantMethods.Null6

                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub sbbButtonBar_Limpa()
        Try
            ' subInicializaCampos catches its own errors, so this catch only sees failures outside
            ' it.
            Call subInicializaCampos()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub Form_Load()
        Try
            Call funMudaHelp(Form)
            Call supCentralizaForm(Form)
            Call supTornaLabelTransparente(Form)
            Call supAtribuiPermissaoBotoes(Form)
            ' Column 9 gets the quantity mask from glbMascaraQtdeMaterial before the grid is first
            ' filled.
            trgMovimento.Column(9).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.enuQuantidade)
            Call subInicializaCampos()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskcdFornecedor_Leave()
        Try
            If Not supValidaCampo(mskcdFornecedor) Then
                Exit Sub
            End If

            ' An empty or zero code means all suppliers, so no name lookup is done.
            If String.IsNullOrEmpty(mskcdFornecedor.Text) Or Val(mskcdFornecedor.Text) = 0 Then
                mskcdFornecedor.Description = "Todos"
            Else
                ' An empty name from funProcuranmFantasia counts as an unknown supplier, and focus
                ' goes back to the field.
                mskcdFornecedor.Description = funProcuranmFantasia(CInt(mskcdFornecedor.Text))
                If mskcdFornecedor.Description = "" Then
                    supSMsgBox("Fornecedor não cadastrado", vbExclamation)
                    supVoltaCampo(mskcdFornecedor)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskCdMaterial_Leave()
        Dim vliTpMaterial As Short

        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                mskcdMaterial.Description = "Todos"
            Else
                ' The material's type must match a checked box. A type outside 1 to 3 passes all
                ' three checks and goes on to the name lookup.
                vliTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)

                If vliTpMaterial = 1 And chkTipoProduto0.Value = 0 Then
                    supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
                If vliTpMaterial = 2 And chkTipoProduto1.Value = 0 Then
                    supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
                If vliTpMaterial = 3 And chkTipoProduto2.Value = 0 Then
                    supSMsgBox("Produto não é do tipo selecionado!", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                ' An empty description means the code was not found for that type, and focus is
                ' returned to the field.
                mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), vliTpMaterial, 0)
                If mskcdMaterial.Description = "" Then
                    supSMsgBox("Produto não cadastrado", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtFim_Leave()
        Try
            If Not supValidaCampo(mskdtFim) Then Exit Sub
            If Not supValidaData(mskdtFim, glfDtFim) Then Exit Sub
            ' With no start date there is nothing to compare against.
            If String.IsNullOrEmpty(mskdtInicio.Text) Then Exit Sub

            ' The result is not acted on here. Consulta repeats this comparison and refuses to run
            ' when it returns True.
            Call funComparaData(mskdtInicio, mskdtFim)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub MskDtInicio_Leave()
        Try
            If Not supValidaCampo(mskdtInicio) Then Exit Sub
            ' Only the date itself is validated here. Range order is checked when the end field is
            ' left and again in Consulta.
            If Not supValidaData(mskdtInicio, glfDtInicio) Then Exit Sub
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by Form_Load and the Limpa button. It returns the form to the state in which a new
    ''' query can be made.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try
            mskcdMaterial.Clear()
            mskcdFornecedor.Clear()

            ' The filters are reset to type 1 only with blocked items excluded, the same default
            ' Consulta falls back to.
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            chkBloqueado.Value = 0

            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            mskcdFornecedor.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            trgMovimento.RowIndex = 0

            trgMovimento.Clear()
            trgMovimento.Refresh(0)

            ' Dates are filled in only when empty, so Limpa keeps a period already entered. The
            ' default start is day 01 of the current month and year.
            If String.IsNullOrEmpty(mskdtInicio.Text) Then
                mskdtInicio.Text = "01" & "/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

            If String.IsNullOrEmpty(mskdtFim.Text) Then
                ' Adding one month and then subtracting one day gives the last day of the start
                ' month, for example day 28 or 29 for February.
                mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText)))
            End If

            ' The grid stays disabled until Consulta enables it.
            trgMovimento.Enabled = False
            supVoltaCampo(chkTipoProduto0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgMovimento_DblClick()
        Try
            ' Opens the material form for the cdMaterial of the current grid row. Val turns
            ' non-numeric text into 0 before CInt.
            Call subMaterialModal(CStr(CInt(Val(trgMovimento.Recordset("cdMaterial").Value))), CStr(0))
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub trgMovimento_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgMovimento.FetchUnBound
        Try
            Select Case col
                Case 2
                    ' Column 2 is unbound and is derived from the type code in column 1: 1 gives
                    ' 'Material', 2 'Bens' and 3 'Obras'. Any other code leaves Value as it was
                    ' passed in.
                    If Val(trgMovimento.ColumnText(1)) = 1 Then
                        Value = "Material"
                    ElseIf Val(trgMovimento.ColumnText(1)) = 2 Then
                        Value = "Bens"
                    ElseIf Val(trgMovimento.ColumnText(1)) = 3 Then
                        Value = "Obras"
                    End If
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
