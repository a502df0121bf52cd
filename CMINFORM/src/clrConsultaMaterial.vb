' Shows the read-only stock data of one consumption material. The user types a code or picks one
' from a lookup. Leaving the code field validates it and runs the query, which fills the labels
' and checkboxes and loads two arrays. Two grids read those arrays cell by cell through their
' Fetch events. Both arrays leave element 0 unused, so grid row N reads array index N. After a
' query the code field and the Consulta button stay disabled until Limpa calls InicializaObjetos,
' which empties the arrays and enables them again.
#Region "Option and Imports"

Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports System.Math
Imports System.String
Imports SUControls
Imports System.Data.SqlClient
Imports VBLibrary

#End Region

Public Class clrConsultaMaterial
    Inherits SULibrary.SUControlador
    '    -------------------   variáveis locais    -----------------

#Region "Variáveis Locais"

    ''' <summary>
    ''' One entry per stock parameter row of the material, starting at index 1. The first field
    ''' holds the store code and description already joined, such as "3 - " plus the description.
    ''' </summary>
    Private locAlmoxarifado() As Global.CM.Comum.typAlmoxarifadoMaterialConsumo
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint, not on every repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

#End Region

    ''' <summary>
    ''' Month-based stock parameters per store, starting at index 1. Element 0 is left by the ReDim
    ''' in InicializaObjetos.
    ''' </summary>
    Private glfControleEstoqueEmMeses() As [AS].Comum.typControleEstoqueEmMeses

    ''' <summary>
    ''' Form controls bound by the base controller. Event handlers here follow the control_Event
    ''' naming, and the grid Fetch handlers use Handles.
    ''' </summary>
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents lbldsLocalFisico As SUControls.ISULabel
    Public WithEvents lbldsMaterial As SUControls.ISULabel
    Public WithEvents lbldaMaterial As SUControls.ISULabel
    Public WithEvents lbldsClassificacao As SUControls.ISULabel
    Public WithEvents lbldsUnidadeMedida As SUControls.ISULabel
    Public WithEvents lblperIPI As SUControls.ISULabel
    Public WithEvents lblcdLocalFisico As SUControls.ISULabel
    Public WithEvents chkinControleVencimento As SUControls.ISUCheckBox
    Public WithEvents chkinIncideIPI As SUControls.ISUCheckBox
    Public WithEvents chkinControleLocalFisico As SUControls.ISUCheckBox
    Public WithEvents chkinEstocavel As SUControls.ISUCheckBox
    Public WithEvents chkBloqueio As SUControls.ISUCheckBox
    Public WithEvents trgAlmoxarifado As SUControls.ISUGrid
    Public WithEvents trgParametrosConsumoMensal As SUControls.ISUGrid

    Sub sbbButtonBar_Consulta()
        Dim intX As Short
        Dim rsDados As DAORecordset

        Try
            ' An empty code ends the query quietly, with no message.
            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            glbSQL = "SELECT PRODUTO.dsMaterial, PRODUTO.daMaterial, PRODUTO.cdClasseReduzido,"
            glbSQL += " PRODUTO.perIPI, PRODUTO.cdLocalFisico, PRODUTO.inControleVencimento,"
            glbSQL += " PRODUTO.inIncideIPI, PRODUTO.inControleLocalFisico, PRODUTO.inEstocavel,"
            glbSQL += " PRODUTO.inBloqueio, PRODUTO.cdUnidadeMedida, ParametroEstoque.qtdeEstoqueMinimo,"
            glbSQL += " ParametroEstoque.qtdeEstoqueMedio, ParametroEstoque.cdAlmoxarifado, "
            glbSQL += " ParametroEstoque.qtdeEstoqueMaximo, ParametroEstoque.perReposicao"
            ' The LEFT JOIN returns one row per stock parameter record. A material with no
            ' parameters still gives one row, whose ParametroEstoque columns are empty.
            glbSQL += " FROM PRODUTO LEFT JOIN ParametroEstoque ON PRODUTO.cdMaterial = ParametroEstoque.cdMaterial"
            glbSQL = glbSQL & " WHERE  PRODUTO.cdMaterial = " & CInt(mskcdMaterial.Text)

            If Not supCreateRecordset(glbSQL, DBAConcurrency.LockTypeReadOnly, glbDatabase,
                                  glbDataBaseODBC, CursorType.UseClientSide,
                                  glbPlataforma, rsDados) Then
                rsDados = Nothing
                Exit Sub
            End If

            ' No row means the code is not in PRODUTO. The recordset is closed and set to Nothing
            ' here, so the Finally block does not close it again.
            If rsDados.EOF Then
                Call supSMsgBox("Produto não cadastrado !", vbExclamation)
                rsDados.Close()
                rsDados = Nothing
                Exit Sub
            Else
                ' Only a positive location code gets a description lookup. Otherwise the label
                ' keeps whatever it held before.
                If rsDados.Fields("cdLocalFisico").Value > 0 Then
                    lbldsLocalFisico.Caption = [AS].Comum.modXLIB.funProcuraDsLocalFisico(rsDados.Fields("cdLocalFisico").Value)
                End If
                lbldsMaterial.Caption = rsDados.Fields("dsMaterial").Value
                lbldaMaterial.Caption = rsDados.Fields("daMaterial").Value
                lbldsClassificacao.Caption = [AS].Comum.modXLIB.funProcuraClasseRed(rsDados.Fields("cdClasseReduzido").Value)
                lbldsUnidadeMedida.Caption = [AS].Comum.modPROCURA.funProcuraDsUnidadeMedida(rsDados.Fields("cdUnidadeMedida").Value)
                lblperIPI.Caption = VB6Methods.Format6(rsDados.Fields("perIPI").Value, "#,##0.00", 0, 0)
                lblcdLocalFisico.Caption = rsDados.Fields("cdLocalFisico").Value
                chkinControleVencimento.Value = If(CBool(rsDados.Fields("inControleVencimento").Value), 1, 0)
                chkinIncideIPI.Value = If(CBool(rsDados.Fields("inIncideIPI").Value), 1, 0)
                chkinControleLocalFisico.Value = If(CBool(rsDados.Fields("inControleLocalFisico").Value), 1, 0)
                chkinEstocavel.Value = If(CBool(rsDados.Fields("inEstocavel").Value), 1, 0)
                ' A null inBloqueio counts as 0, so the box shows unchecked.
                chkBloqueio.Value = If(CBool(If(IsNull(rsDados.Fields("inBloqueio")), 0, rsDados.Fields("inBloqueio").Value)), 1, 0)

                ' Tested on the first joined row. An empty store code means the LEFT JOIN found no
                ' parameters, so the grid stays empty and the Finally block closes the recordset.
                If CStr(rsDados.Fields("cdAlmoxarifado").Value) <> "" Then
                    intX = 0
                    trgAlmoxarifado.Enabled = True
                    While Not rsDados.EOF
                        intX = intX + 1
                        ' This expects locAlmoxarifado to hold only element 0, as
                        ' InicializaObjetos leaves it, so each growth makes intX equal to the new
                        ' upper bound. For three rows, the bounds go 1, 2, 3 and are filled at
                        ' indexes 1 to 3.
                        ReDim Preserve locAlmoxarifado(VB6ArrayMethods.UBound6(locAlmoxarifado, 1) + 1)
                        locAlmoxarifado(intX).cdAlmoxarifado = rsDados.Fields("cdAlmoxarifado").Value & " - " & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(rsDados.Fields("cdAlmoxarifado").Value)
                        locAlmoxarifado(intX).QtdeEstoqueMinimo = rsDados.Fields("QtdeEstoqueMinimo").Value
                        locAlmoxarifado(intX).QtdeEstoqueMedio = rsDados.Fields("QtdeEstoqueMedio").Value
                        locAlmoxarifado(intX).QtdeEstoqueMaximo = rsDados.Fields("QtdeEstoqueMaximo").Value
                        locAlmoxarifado(intX).PerReposicao = rsDados.Fields("PerReposicao").Value

                        rsDados.MoveNext()
                    End While
                    rsDados.Close()
                    rsDados = Nothing
                    ' The upper bound equals the row count because element 0 holds no data.
                    trgAlmoxarifado.Rows = VB6ArrayMethods.UBound6(locAlmoxarifado, 1)
                    trgAlmoxarifado.Refresh(0)
                End If
            End If

            ' Runs whether or not store parameters exist, and reuses the code still in
            ' mskcdMaterial.
            CarregarParametrosControleEstoqueEmMeses()
            ' Locks the screen on this material; only Limpa enables the button and field again.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdMaterial.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            If rsDados IsNot Nothing Then rsDados.Close()
        End Try
    End Sub

    Sub mskcdMaterial_ButtonClick()
        Try
            ' Opens the shared lookup. The chosen code comes back through glbItemSelect, which
            ' stays empty if nothing was chosen.
            Call [AS].Comum.modXLIB.funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                ' The Tab moves focus out of the field, so mskcdMaterial_Leave validates the code
                ' and runs the query.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub sbbButtonBar_Limpa()
        Try
            Call InicializaObjetos()
            ' Puts focus back on the code field after everything is cleared.
            Call supVoltaCampo(mskcdMaterial)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub Form_Load()
        Try
            Call supCentralizaForm(MyBase.Form)
            Call supAtribuiPermissaoBotoes(MyBase.Form)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False

                ' Clearing here, on the first paint, instead of in Form_Load, happens once the
                ' form is shown.
                Call supLimpaForm(MyBase.Form)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#Region "Inicializa Objetos"

    ''' <summary>
    ''' Resets every label and checkbox to blank or 0. Each array is redimensioned to the single
    ''' unused element 0, and both grids go to zero rows.
    ''' </summary>
    Private Sub InicializaObjetos()
        On Error GoTo pro_Erro

        sbbButtonBar.Buttons("Consulta").Enabled = True
        mskcdMaterial.Enabled = True

        mskcdMaterial.Clear()
        lbldsMaterial.Caption = ""
        lbldaMaterial.Caption = ""
        lblperIPI.Caption = ""
        lbldsClassificacao.Caption = ""
        lbldsUnidadeMedida.Caption = ""
        lblcdLocalFisico.Caption = ""
        chkinControleVencimento.Value = 0
        chkinIncideIPI.Value = 0
        chkinControleLocalFisico.Value = 0
        chkinEstocavel.Value = 0
        chkBloqueio.Value = 0
        lbldsLocalFisico.Caption = ""
        ' The query code depends on this one-element state to line up array indexes with grid
        ' rows.
        ReDim locAlmoxarifado(0)
        ReDim glfControleEstoqueEmMeses(0)
        trgAlmoxarifado.Rows = 0
        trgAlmoxarifado.Refresh(0)
        trgParametrosConsumoMensal.Rows = 0
        trgParametrosConsumoMensal.Refresh(0)

        Exit Sub

pro_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

#End Region

    Sub mskcdMaterial_Leave()
        Try
            ' Both checks run before any database lookup. A failed or empty field ends here, and
            ' the first check's own handling is left as it is.
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            ' The lookup is limited to consumption materials, so an empty description covers both
            ' an unknown code and another material type.
            lbldsMaterial.Caption = [AS].Comum.modPROCURA.funProcuraDsProduto(mskcdMaterial.Text, modEnum.typTipoMaterial.eMaterialConsumo)

            If lbldsMaterial.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado ou não é material de consumo!", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' A second check on the material type; only type 1 goes on to the query.
            If [AS].Comum.modPROCURA.funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                Call supSMsgBox("Produto não é material de consumo.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            Call sbbButtonBar_Consulta()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Columns are 1-based: 1 store, 2 minimum, 3 average, 4 maximum, 5 replenishment percentage.
    ''' Row is used directly as the array index.
    ''' </summary>
    Public Sub trgAlmoxarifado_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAlmoxarifado.Fetch
        Try
            Select Case col

                Case 1
                    ' When the description lookup for code 0 returned nothing, the stored text is
                    ' exactly "0 - ". It then shows as "0 - Controle Geral"; any other store shows
                    ' as stored.
                    If locAlmoxarifado(Row).cdAlmoxarifado = "0 - " Then
                        Value = locAlmoxarifado(Row).cdAlmoxarifado & "Controle Geral"
                    Else
                        Value = locAlmoxarifado(Row).cdAlmoxarifado
                    End If
                Case 2
                    Value = locAlmoxarifado(Row).QtdeEstoqueMinimo
                Case 3
                    Value = locAlmoxarifado(Row).QtdeEstoqueMedio
                Case 4
                    Value = locAlmoxarifado(Row).QtdeEstoqueMaximo
                Case 5
                    Value = locAlmoxarifado(Row).PerReposicao
            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Columns: 1 store, 2 months for maximum stock, 3 months for minimum stock, 4 months used to
    ''' average consumption.
    ''' </summary>
    Public Sub trgParametrosConsumoMensal_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgParametrosConsumoMensal.Fetch
        Try
            Select Case Col
                Case 1
                    ' Val turns a non-numeric or empty code into 0, so such rows also show as
                    ' "Controle Geral". The description here is looked up each time a cell is
                    ' fetched, joined with a bare "-" separator.
                    If Val(glfControleEstoqueEmMeses(Row).cdAlmoxarifado) = 0 Then
                        Value = glfControleEstoqueEmMeses(Row).cdAlmoxarifado & "-Controle Geral"
                    Else
                        Value = glfControleEstoqueEmMeses(Row).cdAlmoxarifado & "-" & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(CShort(Val(glfControleEstoqueEmMeses(Row).cdAlmoxarifado)))
                    End If
                Case 2
                    Value = glfControleEstoqueEmMeses(Row).numeroMesesEstoqueMaximo
                Case 3
                    Value = glfControleEstoqueEmMeses(Row).numeroMesesEstoqueMinimo
                Case 4
                    Value = glfControleEstoqueEmMeses(Row).numeroMesesCalculoMediaConsumo
            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it only runs if called or bound elsewhere. The code goes through
    ''' CShort directly, without the Val step that Fetch uses.
    ''' </summary>
    Public Sub trgParametrosConsumoMensal_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)
        Value = [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(CShort(glfControleEstoqueEmMeses(Row).cdAlmoxarifado))
    End Sub

    ''' <summary>
    ''' Expects glfControleEstoqueEmMeses to have been reset to element 0 and mskcdMaterial to hold
    ''' a numeric code. Each row is written at the new upper bound after growing the array by one.
    ''' </summary>
    Private Sub CarregarParametrosControleEstoqueEmMeses()
        Dim rscontroleEstoqueEmMeses As DAORecordset

        [AS].Comum.clsSQL.Consulta("SELECT cdAlmoxarifado, " &
                                "numeroMesesEstoqueMaximo, " &
                                "numeroMesesEstoqueMinimo, " &
                                "numeroMesesCalculoMediaConsumo " &
                               "  FROM PARAMETROESTOQUEMESES " &
                               " WHERE cdMaterial = " & CInt(mskcdMaterial.Text), rscontroleEstoqueEmMeses, 0)

        While Not rscontroleEstoqueEmMeses.EOF
            ReDim Preserve glfControleEstoqueEmMeses(VB6ArrayMethods.UBound6(glfControleEstoqueEmMeses, 1) + 1)

            glfControleEstoqueEmMeses(VB6ArrayMethods.UBound6(glfControleEstoqueEmMeses, 1)).cdAlmoxarifado = rscontroleEstoqueEmMeses.Fields("cdAlmoxarifado").Value
            glfControleEstoqueEmMeses(VB6ArrayMethods.UBound6(glfControleEstoqueEmMeses, 1)).numeroMesesEstoqueMaximo = rscontroleEstoqueEmMeses.Fields("numeroMesesEstoqueMaximo").Value
            glfControleEstoqueEmMeses(VB6ArrayMethods.UBound6(glfControleEstoqueEmMeses, 1)).numeroMesesEstoqueMinimo = rscontroleEstoqueEmMeses.Fields("numeroMesesEstoqueMinimo").Value
            glfControleEstoqueEmMeses(VB6ArrayMethods.UBound6(glfControleEstoqueEmMeses, 1)).numeroMesesCalculoMediaConsumo = rscontroleEstoqueEmMeses.Fields("numeroMesesCalculoMediaConsumo").Value

            rscontroleEstoqueEmMeses.MoveNext()
        End While

        ' The grid row count comes from the recordset's RecordCount. It matches the filled indexes
        ' 1 to N only when the array started at element 0 alone.
        trgParametrosConsumoMensal.Rows = rscontroleEstoqueEmMeses.RecordCount
        rscontroleEstoqueEmMeses.Close()
    End Sub

    ''' <summary>
    ''' Hands the form to SUControlador, which exposes it as MyBase.Form for the centering,
    ''' permission and clearing calls.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)

    End Sub

End Class
