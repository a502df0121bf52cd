' Drives a screen that shows stock balances for one warehouse, first choosing a management unit
' whose permitted warehouses fill the combo. The user may then filter by a material code or a
' classification prefix before running the query. The query loads module-level arrays that the
' grids read through their Fetch events, by material and summed by classification. Moving to
' another material row refreshes the expiry detail grid and the physical-location grid for that
' material. Input fields stay locked after a query until the Limpa button re-initialises
' everything through InicializaCampos.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VBLibrary
Imports VBLibrary.Extensions
Imports VisualBasic6_Support
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports SUControls

''' <summary>
''' Every handler catches its own errors and shows them through supSMsgBox, so no exception leaves
''' the controller. Most queries read the selected warehouse from
''' cboAlmoxarifado.ItemData(ListIndex), so they assume a warehouse is selected.
''' </summary>
Public Class clrConsultaSaldoAlmoxarifado1
    Inherits SUControlador

    Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public WithEvents chkinSaldoZero As ISUCheckBox
    Public WithEvents cboAlmoxarifado As ISUComboBox
    Public WithEvents txtcdClassificacao As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents trgSaldoMaterial As ISUGrid
    Public WithEvents trgLocalFisico As ISUGrid
    Public WithEvents trgDetalhesMaterial As ISUGrid
    Public WithEvents trgSaldoClasse As ISUGrid

    ''' <summary>
    ''' Tab captions filled in Form_Load at indexes 1 to 4; element 0 is left unused.
    ''' </summary>
    Private locTabItens() As String

    ''' <summary>
    ''' Backing store for trgSaldoClasse, filled by subMontaTrueGridClasse and read in reverse order
    ''' by trgSaldoClasse_Fetch.
    ''' </summary>
    Private locClasseMaterial() As typClasseMaterial
    ''' <summary>
    ''' Backing store for trgSaldoMaterial; Fetch and DblClick index it directly by grid row, so
    ''' element 0 is never shown.
    ''' </summary>
    Private locSaldoMaterial() As typSaldoMaterial
    ''' <summary>
    ''' Backing store for trgLocalFisico, rebuilt by MontaLocalFisico on each material row change
    ''' and read in reverse order by its Fetch.
    ''' </summary>
    Private locLocalFisico() As typLocalFisicoMaterial
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents picConsulta As ISUSSTab
    Public WithEvents picMaterial As ISUPictureBox
    Public WithEvents picClassificacao As ISUPictureBox
    Public WithEvents picLocalFisico As ISUPictureBox
    Public WithEvents picVencimento As ISUPictureBox
    ''' <summary>
    ''' Set in Form_Load and cleared by the first Paint, so supLimpaForm runs only on the first
    ''' paint after loading.
    ''' </summary>
    Private locPrimeiraVez As Short
    Public WithEvents chkBloqueado As ISUCheckBox
    Public WithEvents lbldaMaterial As ISULabel
    Public WithEvents lbldsClassificacao As ISULabel
    Public WithEvents lbldsMaterial As ISULabel
    Public WithEvents lbldsMaterialLocalFisico As ISULabel
    Public WithEvents optOrdem0 As ISUOptionButton
    Public WithEvents optOrdem1 As ISUOptionButton


    ''' <summary>
    ''' The Consulta button is enabled only once a real warehouse entry is selected; a ListIndex of
    ''' -1 means none is.
    ''' </summary>
    Public Sub cboAlmoxarifado_Click()

        Try

            If cboAlmoxarifado.ListIndex <> -1 Then
                sbbButtonBar.Buttons.Item("Consulta").Enabled = True
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub cboAlmoxarifado_Leave()

        Try

            If Not supValidaCampo(cboAlmoxarifado) Then Exit Sub

            ' Leaving the combo with no selection sends focus back to it, so a query never runs
            ' without a warehouse.
            If cboAlmoxarifado.ListIndex = -1 Then
                supVoltaCampo(cboAlmoxarifado)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the management unit, then loads the warehouses the current user may access into
    ''' the combo. The field is disabled afterwards, so this runs once per cycle until
    ''' InicializaCampos clears the combo and enables the field again.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

Dim rs As DAORecordset


        Try

            If supValidaCampo(mskUnidadeGestora) Then
                If supNumericoPreenchido(mskUnidadeGestora, True) Then

                    ' A user without permission for the typed unit is sent back to the field, and
                    ' the combo stays disabled.
                    If mskUnidadeGestora.Text <> "" Then
                        If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                            supVoltaCampo(mskUnidadeGestora)
                            Exit Sub
                        End If
                        mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                    End If

                    ' Locking the unit here stops a second Leave from appending the same
                    ' warehouses to the combo again.
                    mskUnidadeGestora.Enabled = False

                    glbSQL = "SELECT * FROM Almoxarifado "
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado IN "
                    glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                    glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

                    ' A string comparison: codes sorting below "9990" (for example "0123") add a
                    ' unit filter, while "9990" and above list every permitted warehouse
                    ' regardless of unit.
                    If mskUnidadeGestora.Text < "9990" Then
                        glbSQL = glbSQL & " AND cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
                    End If

                    glbSQL = glbSQL & " ORDER BY dsAlmoxarifado"

                    If Not supCreateRecordset(glbSQL, rdOpenForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, rs) Then Exit Sub

                    Do Until rs.EOF
                        ' The visible text is "code-description"; ItemData keeps the numeric code
                        ' that every later query appends to its SQL.
                        cboAlmoxarifado.AddItem(rs("cdAlmoxarifado").Value & "-" & rs("dsAlmoxarifado").Value, -1)
                        cboAlmoxarifado.ItemData(cboAlmoxarifado.NewIndex) = rs("cdAlmoxarifado").Value
                        rs.MoveNext()
                    Loop

                    rs.Close()

                    ' No warehouse is preselected, so the user must pick one, which in turn
                    ' enables the Consulta button.
                    cboAlmoxarifado.ListIndex = -1
                    cboAlmoxarifado.Enabled = True
                    supVoltaCampo(cboAlmoxarifado)

                End If
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Shows only the panel that belongs to the chosen tab. Focus goes to the filter field while it
    ''' is still enabled (before a query) and otherwise to that tab's grid.
    ''' </summary>
    Public Sub picConsulta_Click()


        Select Case picConsulta.Tab
            Case 0
                picMaterial.Visible = True
                picClassificacao.Visible = False
                picLocalFisico.Visible = False
                picVencimento.Visible = False

                ' After a query the filter fields are disabled, so focus falls back to the result
                ' grid instead.
                If mskcdMaterial.Enabled Then
                    supVoltaCampo(mskcdMaterial)
                Else
                    supVoltaCampo(trgSaldoMaterial)
                End If

            Case 1
                picClassificacao.Visible = True
                picMaterial.Visible = False
                picLocalFisico.Visible = False
                picVencimento.Visible = False

                If txtcdClassificacao.Enabled Then
                    supVoltaCampo(txtcdClassificacao)
                Else
                    supVoltaCampo(trgSaldoClasse)
                End If

            Case 2
                picClassificacao.Visible = False
                picMaterial.Visible = False
                picLocalFisico.Visible = True
                picVencimento.Visible = False

                If trgLocalFisico.Enabled Then
                    supVoltaCampo(trgLocalFisico)
                End If

            Case 3
                picClassificacao.Visible = False
                picMaterial.Visible = False
                picLocalFisico.Visible = False
                picVencimento.Visible = True

                If trgDetalhesMaterial.Enabled Then
                    supVoltaCampo(trgDetalhesMaterial)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs the query for the selected warehouse and then locks the parameters, so the results stay
    ''' consistent with the inputs until Limpa is pressed.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim vlTipoConsulta As String = ""

        Try

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Material takes priority over classification; with neither filled, every material in
            ' the warehouse is queried.
            If mskcdMaterial.Text <> "" Then
                vlTipoConsulta = "MATERIAL"
            ElseIf txtcdClassificacao.Text <> "" Then
                vlTipoConsulta = "CLASSIFICACAO"
            Else
                vlTipoConsulta = "TODOS"
            End If

            ' The grids are enabled before loading because InicializaCampos leaves them disabled.
            trgSaldoMaterial.Enabled = True
            trgSaldoClasse.Enabled = True
            trgDetalhesMaterial.Enabled = True
            trgLocalFisico.Enabled = True

            ' ConsultaMaterial returns False when there is no data, when the recordset cannot be
            ' opened or when an error occurs; the form is then cleared and the classification
            ' query is skipped.
            If Not ConsultaMaterial(vlTipoConsulta) Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supLimpaForm(Form)
                Exit Sub
            End If

            ' Runs only after the material query returned rows, with the same query type, so both
            ' tabs reflect the same filter.
            ConsultaClassificacao(vlTipoConsulta)

            If picMaterial.Visible Then
                supVoltaCampo(trgSaldoMaterial)
            ElseIf picClassificacao.Visible Then
                supVoltaCampo(trgSaldoClasse)
            Else
                supVoltaCampo(trgDetalhesMaterial)
            End If

            ' Disabling the button and every filter forces a Limpa before the next query with
            ' different parameters.
            sbbButtonBar.Buttons.Item("Consulta").Enabled = False

            cboAlmoxarifado.Enabled = False
            optOrdem0.Enabled = False
            optOrdem1.Enabled = False

            mskcdMaterial.Enabled = False
            txtcdClassificacao.Enabled = False

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens a lookup via funConsultaTabela, which leaves the chosen code in glbItemSelect.
    ''' </summary>
    Public Sub txtcdClassificacao_ButtonClick()


        Try

            funConsultaTabela(4, "", False)

            If glbItemSelect <> vbNullString Then
                txtcdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasse)
                ' Resetting the shared global stops a later lookup from picking up this selection
                ' again.
                glbItemSelect = VB6VariantMethods.Null6
                ' Sending TAB moves focus on, so txtcdClassificacao_Leave validates the chosen
                ' code and fills its description.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Same pattern as the classification lookup, but the selected material code is used without a
    ''' mask.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()


        Try

            funConsultaTabela(12, "", False)

            If glbItemSelect <> vbNullString Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Returns to the material tab and resets every field, grid and array, then restarts the flow
    ''' at the management unit.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()


        Try

            picConsulta.Tab = 0
            picMaterial.Visible = True
            picClassificacao.Visible = False
            picVencimento.Visible = False

            InicializaCampos()
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the classification tab with quantities and values summed per classification for the
    ''' selected warehouse, using the same filter as the material tab.
    ''' </summary>
    Private Sub ConsultaClassificacao(ByVal parTipoConsulta As String)

Dim rs As DAORecordset


        On Error GoTo TrataErro

        ReDim locClasseMaterial(0)

        trgSaldoClasse.Rows = 0
        trgSaldoClasse.Refresh(0)

        glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.cdClasseReduzido,"
        glbSQL = glbSQL & " Classificacao.nrNivel, Classificacao.inNatureza,"
        glbSQL = glbSQL & " Produto.cdUnidadeMedida,"
        glbSQL = glbSQL & " SUM(Saldo.sldQuantidade) AS SaldoQtdade, SUM(Saldo.sldValor) AS SaldoValor"

        ' Platform 3 uses the (+) outer-join syntax in the WHERE clause; other platforms use ANSI
        ' LEFT JOINs. Both open the parenthesis that the inNatureza condition needs.
        If glbPlataforma = 3 Then

            glbSQL = glbSQL & " FROM  Classificacao, Produto, Saldo"
            glbSQL = glbSQL & " WHERE Classificacao.cdClasseReduzido=Produto.cdClasseReduzido(+)"
            glbSQL = glbSQL & " AND Produto.cdMaterial=Saldo.cdMaterial(+)"
            glbSQL = glbSQL & " AND (Classificacao.inNatureza = ""S"""

        Else
            glbSQL = glbSQL & " FROM (Classificacao LEFT JOIN Produto ON"
            glbSQL = glbSQL & " Classificacao.cdClasseReduzido = Produto.cdClasseReduzido)"
            glbSQL = glbSQL & " LEFT JOIN Saldo ON Produto.cdMaterial = Saldo.cdMaterial"
            glbSQL = glbSQL & " WHERE (Classificacao.inNatureza = ""S"""
        End If
        ' Rows with inNatureza "S" pass regardless of balance; "A" rows pass only when their
        ' product has a balance in this warehouse that meets the filters below. The parentheses
        ' opened here are closed by the "))" appended further down.
        glbSQL = glbSQL & " OR (Classificacao.inNatureza = ""A"""
        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"

        ' Warehouse, material, classification and zero-balance conditions all sit inside the "A"
        ' branch, so they never remove "S" rows.
        glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)

        If parTipoConsulta = "MATERIAL" Then
            glbSQL = glbSQL & " AND Saldo.cdMaterial = " & Val(mskcdMaterial.Text)
        ElseIf parTipoConsulta = "CLASSIFICACAO" Then
            ' Double quotes in the unmasked code are doubled to keep the literal intact, and "*"
            ' makes it a prefix match, so "12" matches every classification starting with "12".
            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & Replace(supTiraMascara(txtcdClassificacao.Text, glbErro), """", """""") & "*"""
        End If

        ' With the checkbox cleared, only balances with a positive quantity count toward the sums.
        If chkinSaldoZero.Value = 0 Then
            glbSQL = glbSQL & " AND Saldo.sldQuantidade > 0 "
        End If

        ' Closes both the inner "A" group and the outer group opened with the inNatureza "S" test.
        glbSQL = glbSQL & "))"

        glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, "
        glbSQL = glbSQL & " Classificacao.cdClasseReduzido, Classificacao.nrNivel, "
        glbSQL = glbSQL & " Classificacao.inNatureza, Produto.cdUnidadeMedida "
        ' Rows come in descending order, while trgSaldoClasse_Fetch reads the array from its end.
        glbSQL = glbSQL & " ORDER BY Classificacao.cdClassificacao DESC"

        If Not supCreateRecordset(glbSQL, rdOpenForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, rs) Then Exit Sub

        ' With no rows the whole form is cleared, even though the material tab already holds
        ' results.
        If rs.EOF = True Then
            rs.Close()
            supLimpaForm(Form)
            Exit Sub
        End If
        subMontaTrueGridClasse(rs, locClasseMaterial)
        'Atribuindo o array ao grid (interface visual)

        trgSaldoClasse.Rows = UBound(locClasseMaterial) + 1
        ' The grid row count is UBound + 1, one more than the material grid, because of how the
        ' classification Fetch maps rows to indexes.
        trgSaldoClasse.Refresh(0)

        If trgSaldoClasse.Rows > 0 Then
            trgSaldoClasse.RowIndex = 1
        End If

        rs.Close()

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Loads material balances for the selected warehouse into locSaldoMaterial and returns True
    ''' only when at least one row was loaded.
    ''' </summary>
    Private Function ConsultaMaterial(ByVal parTipoConsulta As String) As Boolean

Dim rs As DAORecordset


        Try

            ReDim locSaldoMaterial(0)
            trgSaldoMaterial.Rows = 0
            trgSaldoMaterial.Refresh(0)

            glbSQL = "SELECT Saldo.cdMaterial, Produto.daMaterial, "
            glbSQL = glbSQL & " Produto.cdUnidadeMedida, Saldo.sldQuantidade, "
            glbSQL = glbSQL & " Saldo.sldValor, Saldo.vlCustoMedio"

            ' Every branch ends its WHERE text with a trailing AND, so the optional zero-balance
            ' clause and the mandatory warehouse clause can be appended without checking what came
            ' before.
            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " FROM Saldo, Produto"
                glbSQL = glbSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND saldo.cdMaterial = " & Val(mskcdMaterial.Text) & " AND "
            ElseIf parTipoConsulta = "CLASSIFICACAO" Then
                glbSQL = glbSQL & " FROM Saldo, Produto, Classificacao"
                glbSQL = glbSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & Replace(supTiraMascara(txtcdClassificacao.Text, glbErro), """", """""")
                glbSQL = glbSQL & "*"" AND"
            Else
                glbSQL = glbSQL & " FROM Saldo, Produto"
                glbSQL = glbSQL & " WHERE Saldo.cdMaterial = Produto.cdMaterial AND"
            End If


            If chkinSaldoZero.Value = 0 Then
                'Se o usuário parametrizar não consultar o saldo em zeros
                glbSQL = glbSQL & " Saldo.sldQuantidade > 0 AND "
            End If

            ' The warehouse condition comes last and carries no trailing AND, which closes the
            ' chain started above.
            glbSQL = glbSQL & " Saldo.cdAlmoxarifado = "
            glbSQL = glbSQL & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)

            ' When blocking is not requested, products with inBloqueio 0 or NULL are kept, so a
            ' NULL flag counts as not blocked.
            If chkBloqueado.Value = 0 Then
                glbSQL = glbSQL & " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
            End If

            ' optOrdem0 sorts by material code, and otherwise rows are sorted by description.
            If optOrdem0.Value = True Then
                glbSQL = glbSQL & " ORDER BY Saldo.cdMaterial"
            Else
                glbSQL = glbSQL & " ORDER BY Produto.daMaterial"
            End If

            ' The function's default return value of False covers this exit and the empty-result
            ' exit below.
            If Not supCreateRecordset(glbSQL, rdOpenForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, rs) Then Exit Function

            ' Only this query warns about an empty result; the caller then clears the form.
            If rs.EOF = True Then
                supSMsgBox("Dentro dos parâmetros solicitados não há dados a serem consultados.", vbExclamation)
                rs.Close()
                Exit Function
            End If

            subMontaTrueGridMaterial(rs, locSaldoMaterial)

            ' Rows equals UBound because Fetch reads locSaldoMaterial(Row) directly; with UBound 3
            ' the grid has three rows that read elements 1 to 3.
            trgSaldoMaterial.Rows = UBound(locSaldoMaterial)
            trgSaldoMaterial.Refresh(0)

            If trgSaldoMaterial.Rows > 0 Then
                trgSaldoMaterial.RowIndex = 1
            End If

            rs.Close()

            ConsultaMaterial = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' Prepares the form: centres it, resets state through InicializaCampos, applies button
    ''' permissions and starts on the material tab with focus on the management unit.
    ''' </summary>
    Public Sub Form_Load()


        Try

            ' locPrimeiraVez is a Short, so True is stored as -1; the Paint handler only tests it
            ' for non-zero.
            locPrimeiraVez = True

            supCentralizaForm(Form)

            ReDim locSaldoMaterial(0)
            ReDim locClasseMaterial(0)
            ReDim locLocalFisico(0)

            InicializaCampos()

            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)

            ' Indexes 1 to 4 hold the four tab captions; the "&" marks each caption's access key.
            ReDim locTabItens(4)
            locTabItens(1) = "&Material"
            locTabItens(2) = "&Classificação"
            locTabItens(3) = "Local Fís&ico"
            locTabItens(4) = "&Validade"

            picConsulta.Tab = 0

            picMaterial.Visible = True
            picClassificacao.Visible = False
            picVencimento.Visible = False
            picLocalFisico.Visible = False

            ' Dou a permissão para usamr +,- decimals na GRID
            trgDetalhesMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(pcNumerico)

            ' The flow must start at the management unit, because the warehouse combo stays
            ' disabled until that field is validated.
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Returns every control to its pre-query state and empties the three arrays and their grids.
    ''' The combo is cleared and disabled, and the unit field is enabled, which restarts the
    ''' unit-then-warehouse sequence.
    ''' </summary>
    Private Sub InicializaCampos()


        On Error GoTo TrataErro

        optOrdem0.Value = True
        optOrdem1.Value = False
        chkinSaldoZero.Value = 0
        mskUnidadeGestora.Clear()
        mskcdMaterial.Clear()
        lbldaMaterial.Caption = ""
        txtcdClassificacao.Clear()
        lbldsClassificacao.Caption = ""
        chkBloqueado.Value = 0

        optOrdem0.Enabled = True
        optOrdem1.Enabled = True
        ' Disabled until mskUnidadeGestora_Leave loads the warehouses the user may access.
        cboAlmoxarifado.Enabled = False
        sbbButtonBar.Buttons.Item("Consulta").Enabled = False

        mskcdMaterial.Enabled = True
        txtcdClassificacao.Enabled = True

        chkinSaldoZero.Enabled = True

        ReDim locSaldoMaterial(0)

        trgSaldoMaterial.Rows = 0
        trgSaldoMaterial.Refresh(0)

        ReDim locClasseMaterial(0)

        trgSaldoClasse.Rows = 0
        trgSaldoClasse.Refresh(0)

        ReDim locLocalFisico(0)

        trgLocalFisico.Rows = 0
        trgLocalFisico.Refresh(0)

        trgDetalhesMaterial.RowIndex = 0
        trgDetalhesMaterial.Clear()
        trgDetalhesMaterial.Refresh(0)

        ' Grids stay disabled until sbbButtonBar_Consulta enables them, which also lets
        ' picConsulta_Click decide whether to focus a filter field or a grid.
        trgSaldoMaterial.Enabled = False
        trgSaldoClasse.Enabled = False
        trgDetalhesMaterial.Enabled = False
        trgLocalFisico.Enabled = False
        cboAlmoxarifado.Clear()

        mskUnidadeGestora.Enabled = True

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Fills the physical-location grid for one material in the selected warehouse, with quantities
    ''' and values summed per location.
    ''' </summary>
    Private Sub MontaLocalFisico(ByVal parcdMaterial As Integer)

Dim rs As DAORecordset


        On Error GoTo TrataErro

        ReDim locLocalFisico(0)

        trgLocalFisico.Rows = 0
        trgLocalFisico.Refresh(0)

        glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido,"
        glbSQL = glbSQL & " LocalFisico.nrNivel, LocalFisico.inNatureza,"
        glbSQL = glbSQL & " SUM(SaldoLocalFisico.sldQuantidade) AS SaldoQtdade,"
        glbSQL = glbSQL & " SUM(SaldoLocalFisico.sldValor) AS SaldoValor"

        ' Same join split as ConsultaClassificacao: the (+) syntax on platform 3 and a LEFT JOIN
        ' elsewhere, here with single-quoted literals.
        If glbPlataforma = 3 Then

            glbSQL = glbSQL & " FROM LocalFisico, SaldoLocalFisico"
            glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido(+)"
            glbSQL = glbSQL & " AND (LocalFisico.inNatureza = 'S'"

        Else
            glbSQL = glbSQL & " FROM LocalFisico LEFT JOIN SaldoLocalFisico ON"
            glbSQL = glbSQL & " SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido"
            glbSQL = glbSQL & " WHERE (LocalFisico.inNatureza = 'S'"
        End If


        ' Rows with inNatureza "S" are always listed; "A" rows need a balance row for this
        ' warehouse and material.
        glbSQL = glbSQL & " OR (LocalFisico.inNatureza = 'A'"
        glbSQL = glbSQL & " AND LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido"
        glbSQL = glbSQL & " AND SaldoLocalFisico.cdAlmoxarifado = " & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)
        glbSQL = glbSQL & " AND SaldoLocalFisico.cdMaterial = " & parcdMaterial & "))"

        glbSQL = glbSQL & " GROUP BY LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido,"
        glbSQL = glbSQL & " LocalFisico.nrNivel, LocalFisico.inNatureza"
        glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico DESC"

        If Not supCreateRecordset(glbSQL, rdOpenForwardOnly, glbDatabase, glbDataBaseODBC, TipoRecordset.DAO, glbPlataforma, rs) Then Exit Sub

        ' On an empty result the array keeps only element 0, and the grid is still sized from it
        ' below.
        If rs.EOF = False Then
            subMontaTGLocalFisico(rs, locLocalFisico)
        End If


        'Atribuindo o array ao grid (interface visual)

        trgLocalFisico.Rows = UBound(locLocalFisico) + 1

        trgLocalFisico.Refresh(0)

        If trgLocalFisico.Rows > 0 Then
            trgLocalFisico.RowIndex = 1
        End If

        rs.Close()

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Validates the material filter. It accepts either a code or a longer or non-numeric text that
    ''' funProcuraCdMaterialFabrica turns into a code, and it clears the classification filter,
    ''' because only one filter applies to a query.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()


        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdMaterial) Then Exit Sub

        ' An empty or zero code means no material filter; Tab then moves to the classification
        ' field on tab 1.
        If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
            If funPressionadoTab() Then
                supVoltaCampoComSSTab(picConsulta, txtcdClassificacao, 1)
            End If
            Exit Sub
        End If

        mskcdMaterial.Text = Trim(mskcdMaterial.Text)

        ' Text longer than six characters or not numeric is not a material code and is resolved
        ' through funProcuraCdMaterialFabrica instead.
        If Len(mskcdMaterial.Text) > 6 Or Not VB6Methods.IsNumeric6(mskcdMaterial.Text) Then

            ' glbSQL is reused here as a temporary string, which overwrites whatever SQL it held.
            glbSQL = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

            If glbSQL <> "" Then

                mskcdMaterial.Text = glbSQL

            Else

                supSMsgBox("Produto não cadastrado!", vbExclamation)

                supVoltaCampoComSSTab(picConsulta, mskcdMaterial, 0)
                Exit Sub

            End If

        End If

        ' An empty description means the code does not exist, for a typed code as well as one
        ' returned by the lookup above.
        lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

        If lbldaMaterial.Caption = "" Then

            supSMsgBox("Produto não cadastrado.", vbExclamation)
            supVoltaCampoComSSTab(picConsulta, mskcdMaterial, 0)
            Exit Sub

        End If

        ' Clearing the classification keeps the material filter as the only one; Consulta would
        ' prefer material anyway.
        txtcdClassificacao.Clear()
        lbldsClassificacao.Caption = ""

        supVoltaCampo(sbbButtonBar)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Grid row 1 reads the last array element: with UBound 5, Row 1 gives index 5 and Row 5 gives
    ''' index 1.
    ''' </summary>
    Public Sub trgLocalFisico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgLocalFisico.Fetch

        Try

            Select Case col
                Case 1
                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).LocalFisico

                Case 2
                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).sldQuantidade

                Case 3
                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).sldValor

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoClasse_CellChange()

        Try

            supTGCellChange(trgSaldoClasse)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Serves the classification grid cells from locClasseMaterial with the same reversed mapping,
    ''' UBound - Row + 1, which undoes the DESC order of its query.
    ''' </summary>
    Public Sub trgSaldoClasse_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoClasse.Fetch

        Try

            Select Case col

                Case 1
                    Value = locClasseMaterial(UBound(locClasseMaterial) - Row + 1).cdMaterial

                Case 2
                    Value = locClasseMaterial(UBound(locClasseMaterial) - Row + 1).Classificacao

                Case 3
                    Value = locClasseMaterial(UBound(locClasseMaterial) - Row + 1).dsUnidadeMedida

                Case 4
                    Value = locClasseMaterial(UBound(locClasseMaterial) - Row + 1).sldQuantidade

                Case 5
                    Value = locClasseMaterial(UBound(locClasseMaterial) - Row + 1).sldValor

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoClasse_Enter()

        Try

            supTGGotFocus(trgSaldoClasse)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoMaterial_CellChange()

        Try

            supTGCellChange(trgSaldoMaterial)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the material detail modal for the selected row with the selected warehouse code.
    ''' </summary>
    Public Sub trgSaldoMaterial_DblClick()


        Try

            ' An empty code means the row holds no material, so nothing opens.
            If locSaldoMaterial(trgSaldoMaterial.RowIndex).cdMaterial = "" Then
                Exit Sub
            End If

            ' CInt strips leading zeros before the code becomes a string again, so "000123" is
            ' passed as "123".
            subMaterialModal(CStr(CInt(locSaldoMaterial(trgSaldoMaterial.RowIndex).cdMaterial)), CStr(CInt(Val(cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)))))

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Column 1 is not served here; columns 2 to 7 map to the fields of the selected row's element.
    ''' </summary>
    Public Sub trgSaldoMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoMaterial.Fetch

        Try

            ' After ReDim (0) the array holds only the placeholder element, so no cell is filled.
            If UBound(locSaldoMaterial) = 0 Then Exit Sub

            Select Case col
                Case 2
                    Value = locSaldoMaterial(Row).cdMaterial

                Case 3
                    Value = locSaldoMaterial(Row).daMaterial

                Case 4
                    Value = locSaldoMaterial(Row).dsUnidadeMedida

                Case 5
                    Value = locSaldoMaterial(Row).sldQuantidade

                Case 6
                    Value = locSaldoMaterial(Row).sldValor

                Case 7
                    Value = locSaldoMaterial(Row).vlCustoMedio

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub trgSaldoMaterial_Enter()

        Try

            supTGGotFocus(trgSaldoMaterial)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Each time the selected material changes, this refreshes the expiry grid and the
    ''' physical-location grid from column 2 (code), column 3 (description) and column 4 (unit).
    ''' </summary>
    Public Sub trgSaldoMaterial_RowChange() Handles trgSaldoMaterial.RowChange


        On Error GoTo TrataErro

        ' With no material in the row, a query filtered on cdMaterial < 0 still refreshes the
        ' detail grid, so rows from the previous material are not left on screen.
        If trgSaldoMaterial.ColumnText(2) = "" Then
            lbldsMaterial.Caption = ""
            lbldsMaterialLocalFisico.Caption = ""
            glbSQL = "SELECT * FROM MaterialVencimento WHERE cdMaterial < 0"
        Else
            lbldsMaterial.Caption = trgSaldoMaterial.ColumnText(3) & "  -  " & "Unidade Medida: " & trgSaldoMaterial.ColumnText(4)
            lbldsMaterialLocalFisico.Caption = trgSaldoMaterial.ColumnText(3) & "  -  " & "Unidade Medida: " & trgSaldoMaterial.ColumnText(4)
            glbSQL = "SELECT * FROM MaterialVencimento"
            glbSQL = glbSQL & " WHERE cdMaterial = " & trgSaldoMaterial.ColumnText(2)
            glbSQL = glbSQL & " AND sldQuantidade <> 0"
            glbSQL = glbSQL & " AND cdAlmoxarifado =" & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)
        End If

        ' The expiry details bind to the grid straight from SQL through funDataGridRefresh, unlike
        ' the array-backed grids.
        funDataGridRefresh(glbSQL, glbDataBaseODBC, trgDetalhesMaterial)

        ' The code text from column 2 is converted to the Integer parameter implicitly, which
        ' Option Strict Off allows.
        If trgSaldoMaterial.ColumnText(2) <> "" Then
            MontaLocalFisico(trgSaldoMaterial.ColumnText(2))
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' The Delete key is swallowed and replaced by character 255, which reaches KeyPress and thus
    ''' supDigitaMascara, so deletions go through the same mask handling as typing.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = Keys.Delete Then
                KeyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub


    Public Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short)


        Try

            supDigitaMascara(txtcdClassificacao, KeyAscii, glbMascClasse)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the classification filter, completes its mask, checks that it exists and clears
    ''' the material filter.
    ''' </summary>
    Public Sub txtcdClassificacao_Leave()

        On Error GoTo TrataErro

        If Not supValidaCampo(txtcdClassificacao) Then Exit Sub

        ' When the field is empty, Tab moves on to the button bar and Shift+Tab returns to the
        ' material field on tab 0.
        If String.IsNullOrEmpty(txtcdClassificacao.Text) Then
            If funPressionadoTab() Then
                supVoltaCampo(sbbButtonBar)
            ElseIf funPressionadoShiftTab() Then
                supVoltaCampoComSSTab(picConsulta, mskcdMaterial, 0)
            End If
            Exit Sub
        End If

        ' Missing mask positions are filled with "0" before the unmasked code is used for the
        ' description lookup.
        txtcdClassificacao.Text = supCompletaMascara(txtcdClassificacao.Text, glbMascClasse, "0")
        lbldsClassificacao.Caption = funProcuradsClassificacao(supTiraMascara(txtcdClassificacao.Text, glbErro))

        If Trim(lbldsClassificacao.Caption) = "" Then
            supSMsgBox("Classificação não cadastrada.", vbExclamation)
            supVoltaCampoComSSTab(picConsulta, txtcdClassificacao, 1)
            Exit Sub
        End If

        ' Clearing the material filter is required, because a remaining material code would
        ' override the classification in sbbButtonBar_Consulta.
        mskcdMaterial.Clear()
        lbldaMaterial.Caption = ""

        supVoltaCampo(sbbButtonBar)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Clears the form on the first paint after load only; the static flag and locPrimeiraVez both
    ''' have to allow it.
    ''' </summary>
    Public Sub frmConsultaSaldoAlmoxarifado1_Paint()

        Static vlLimpou As Boolean

        Try

            'Apenas na primeira vez limpa o formulário
            If locPrimeiraVez AndAlso Not vlLimpou Then
                ' Both flags are set before supLimpaForm, so a repaint triggered during the
                ' clearing does not clear the form again.
                vlLimpou = True
                supLimpaForm(Form)
                locPrimeiraVez = False
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

End Class
