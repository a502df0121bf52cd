' Drives a lookup screen that lists locations and the exclusive materials tied to them, optionally
' filtered by one material code and by the current year. Form_Load and the first Form_Paint reset
' the screen. The material field's Leave handler validates the code and then locks the field.
' sbbButtonBar_Consulta builds and runs the SQL, loads the rows into the shared
' locMaterialExclusivo array and sizes the virtual grid. The grid's Fetch and DblClick handlers
' then read that array in reverse row order until Limpa resets everything.
Imports System.Text
Imports CM.Comum
Imports [AS].Comum.modExtension
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls.SUControls
Imports Microsoft.VisualBasic.CompilerServices
Imports SULibrary.modSUGRID
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modPROCURA
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Public Class clrConsultaMaterialExclusivo1
    Inherits SUControlador


#Region "Variables"

    ''' <summary>
    ''' First-paint flag: Form_Load sets it to True (-1 in a Short) and Form_Paint clears it after
    ''' resetting the form once.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Rows loaded by the last query; the grid reads element UBound minus row, so it must stay in
    ''' step with trgMaterialExclusivo.Rows.
    ''' </summary>
    Dim locMaterialExclusivo() As typMaterialExclusivo

#End Region

#Region "Eventos dos Objetos do Form"

    ''' <summary>
    ''' Runs the query, fills locMaterialExclusivo and shows it in the grid, then disables Consulta
    ''' until Limpa enables it again.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim lrecConsulta As DAORecordset
        Dim lstrCommand As New StringBuilder

        Try

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            trgMaterialExclusivo.Enabled = True

            lstrCommand.Clear()
            lstrCommand.AppendLine("SELECT Localizacao.cdLocalizacao")
            lstrCommand.AppendLine("     , Localizacao.cdLocalReduzido")
            lstrCommand.AppendLine("     , Localizacao.nrNivel")
            lstrCommand.AppendLine("     , Localizacao.inNatureza")
            lstrCommand.AppendLine("     , Produto.cdMaterial")
            lstrCommand.AppendLine("     , Produto.tpMaterial")
            lstrCommand.AppendLine("     , Produto.dsMaterial")
            lstrCommand.AppendLine("  FROM Localizacao")
            lstrCommand.AppendLine("  LEFT JOIN ProdutoOrgao")
            lstrCommand.AppendLine("    ON Localizacao.cdLocalReduzido = ProdutoOrgao.cdLocalReduzido")
            lstrCommand.AppendLine("  LEFT JOIN Produto")
            lstrCommand.AppendLine("    ON ProdutoOrgao.cdMaterial = Produto.cdMaterial")
            ' AND binds tighter than OR, so "S" locations are always returned, while "A" locations
            ' need a linked ProdutoOrgao row and, when a code was typed, that material.
            lstrCommand.AppendLine(" WHERE (Localizacao.inNatureza = ""S""")
            lstrCommand.AppendLine("        OR (Localizacao.inNatureza = ""A""")
            lstrCommand.AppendLine("            AND Localizacao.cdLocalReduzido = ProdutoOrgao.cdLocalReduzido)")
            ' The material filter is only added for a non-empty, non-zero code, and it sits inside
            ' the "A" branch of the outer parenthesis closed below.
            If mskcdMaterial.Text <> "" And Val(mskcdMaterial.Text) <> 0 Then
                lstrCommand.AppendLine("       AND ProdutoOrgao.cdMaterial = {0}", CLng(Val(mskcdMaterial.Text)))
            End If
            lstrCommand.AppendLine("       )")
            ' When the year flag is on, the year filter applies to every row.
            If (glbInControlaOrgaoAno) Then
                lstrCommand.AppendLine("   AND Localizacao.DtAno = {0}", glbdtAnoCorrente)
            End If
            ' Rows come in descending location order; the grid's reversed indexing then reads them
            ' from the end of the array.
            lstrCommand.AppendLine(" ORDER BY Localizacao.cdLocalizacao DESC")

            If Not supCreateRecordset(lstrCommand.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbSnapShot, glbPlataforma, lrecConsulta) Then Exit Sub

            If lrecConsulta.EOF Then
                Call supSMsgBox("Não há produtos exclusivos cadastrados.", vbExclamation)
                Call supLimpaForm(Me.Form)
            Else
                Call subMontaTrueGridOrgao(lrecConsulta, locMaterialExclusivo)
                ' The grid row count equals the array's upper bound, so element 0 is never
                ' displayed; for example, UBound 5 gives rows 0 to 4 reading elements 5 down to 1.
                trgMaterialExclusivo.Rows = UBound6(locMaterialExclusivo, 1)

                ' The recordset had rows but none reached the array, so this is handled like an
                ' empty result.
                If UBound6(locMaterialExclusivo, 1) = 0 Then
                    Call supSMsgBox("Não há produtos exclusivos cadastrados!", vbExclamation)
                    Call supLimpaForm(Me.Form)
                Else
                    trgMaterialExclusivo.Refresh(0)
                    If trgMaterialExclusivo.Rows > 0 Then
                        trgMaterialExclusivo.RowIndex = 1
                    End If
                    sbbButtonBar.Buttons.Item("Consulta").Enabled = False
                End If
            End If

            Screen6.MousePointer = MousePointerConstants.vbDefault

            'Libera os objetos da memória
            lrecConsulta.Close()
            lrecConsulta = Nothing


        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the lookup list; the chosen code comes back through the global glbItemSelect.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()
        Try

            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                ' The global is reset so a later lookup that is cancelled cannot reuse this value.
                glbItemSelect = Null6
                ' Tabbing out moves focus on, so the Leave handler validates the chosen code.
                SendKeys("{TAB}", False)
            End If


        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Resets fields, array and grid, then returns focus to the material code.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            Call subInicializaCampos()
            Call supVoltaCampo(mskcdMaterial)

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Clears the form on the first paint only, after Form_Load has finished.
    ''' </summary>
    Public Sub Form_Paint()
        Try

            If locPrimeiraVez Then
                locPrimeiraVez = 0
                Call supLimpaForm(Me.Form)
            End If

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub Form_Load()
        Try
            locPrimeiraVez = True
            Call supCentralizaForm(Me.Form)
            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call subInicializaCampos()

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Validates the material filter before a query: an empty or zero code means no filter, an
    ''' unknown code or a type other than 1 sends focus back, and a valid code locks the field.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()
        Try

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                ' The field is disabled even when empty, so the query runs unfiltered until Limpa
                ' enables it again.
                mskcdMaterial.Enabled = False
                Exit Sub
            Else
                lbldsMaterial.Caption = funProcuraDaProduto(CType(mskcdMaterial.Text, Integer), 1, 0)

                If lbldsMaterial.Caption = "" Then
                    Call supSMsgBox("Produto não cadastrado.", vbExclamation)
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Sub
                Else
                    If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                        Call supSMsgBox("Produto não é material de consumo.", vbExclamation)
                        Call supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    Else
                        mskcdMaterial.Enabled = False
                    End If
                End If

            End If

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' ReDim to a single element makes UBound 0, so the grid shows nothing and the reversed
    ''' indexing cannot go out of range. The grid stays disabled until a query runs.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try

            mskcdMaterial.Clear()
            lbldsMaterial.Caption = ""
            mskcdMaterial.Enabled = True

            sbbButtonBar.Buttons.Item("Consulta").Enabled = True

            ReDim locMaterialExclusivo(0)

            trgMaterialExclusivo.Rows = 0
            trgMaterialExclusivo.Refresh(0)

            trgMaterialExclusivo.Enabled = False
        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub trgMaterialExclusivo_CellChange()
        Try

            Call supTGCellChange(trgMaterialExclusivo)

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Maps the selected row to its array element the same way Fetch does and opens that material's
    ''' detail modal; rows without a material code are ignored.
    ''' </summary>
    Public Sub trgMaterialExclusivo_DblClick()
        Try

            If locMaterialExclusivo(UBound6(locMaterialExclusivo, 1) - trgMaterialExclusivo.RowIndex).cdMaterial = "" Then Exit Sub

            ' CInt then CStr normalises the stored code, so "00042" is passed as "42".
            Call subMaterialModal(CStr(CInt(locMaterialExclusivo(UBound6(locMaterialExclusivo, 1) - trgMaterialExclusivo.RowIndex).cdMaterial)), 0)

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Virtual grid callback: supplies text only for columns 2 and 3 from the reversed array index.
    ''' Other columns keep the Value they were passed.
    ''' </summary>
    Public Sub trgMaterialExclusivo_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterialExclusivo.Fetch
        Try

            Select Case col

                Case 2
                    Value = locMaterialExclusivo(UBound6(locMaterialExclusivo, 1) - Row).dsOrgao

                Case 3
                    Value = locMaterialExclusivo(UBound6(locMaterialExclusivo, 1) - Row).dsMaterial

            End Select

        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub trgMaterialExclusivo_Enter()
        Try
            Call supTGGotFocus(trgMaterialExclusivo)
        Catch Excecao As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Passes the form to the SUControlador base.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#Region "Controls Mapping"

    ''' <summary>
    ''' Control references used by the handlers above.
    ''' </summary>
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents trgMaterialExclusivo As SUControls.ISUGrid
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lbldsMaterial As SUControls.ISULabel

#End Region

End Class
