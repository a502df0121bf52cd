' Lists the stock balance of materials in each warehouse the logged-in user may access, optionally
' for a single material code, in a virtual grid. sbbButtonBar_Consulta runs the query and fills
' locMaterialAlmoxarifado with one row per material and warehouse, followed by a "Total do
' Material" row for each material. The grid holds no data of its own: its Fetch and FetchToolTip
' events read each cell from that array by row index. The array and the enabled state of the
' controls are reset by subInicializaCampos, which runs on load, on the first paint and on Limpa.
' A finished query locks the inputs until Limpa runs again.
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUGRID
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Public Class clrConsultaMaterialAlmoxarifado
    Inherits SUControlador


#Region " Declarações do tipo Control no momento permitidos "

    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents trgMaterialAlmoxarifado As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldaMaterial As ISULabel

#End Region

    ''' <summary>
    ''' Backing store for the grid, used from index 1 upward with slot 0 left empty, so grid row N
    ''' maps straight to element N. Besides detail rows it holds subtotal rows and blank separator
    ''' rows, both with an empty cdMaterial.
    ''' </summary>
    Private locMaterialAlmoxarifado() As typMaterialAlmoxarifado

    ''' <summary>
    ''' Guards Form_Paint so the initial clear runs only on the first paint, not on every repaint.
    ''' </summary>
    Private locFormPintado As Boolean

    Public Sub New(ByVal parForm As ISUForm)

        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The rows must arrive sorted by material, because the loop detects a new group by comparing
    ''' each row's material with the previous one. For example, material 10 in warehouses 1 and 2
    ''' plus material 20 in warehouse 1 produce array rows 1 and 2 for material 10, row 3 as its
    ''' total, row 4 blank, row 5 for material 20 and row 6 as its total.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()
        On Error GoTo Erro_Consulta

        Dim rstMaterialAlmoxarifado As DAORecordset
        Dim locContador As Integer
        Dim intCdMaterialAnt As Integer
        Dim cdAlmoxarifadoAnt As String = ""
        Dim sldQuantidadeTOT As Decimal
        Dim sldValorTOT As Decimal

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        trgMaterialAlmoxarifado.Enabled = True
        '
        '  Monta o SQL para pesquisar as Quantidades doS materiaiS
        '
        glbSQL = "SELECT Saldo.cdMaterial, Saldo.cdAlmoxarifado, Saldo.sldQuantidade, Saldo.sldValor, "
        glbSQL &= " Saldo.vlCustoMedio, dsAlmoxarifado, daMaterial, sgUnidadeMedida, "
        ' Left-pads the management unit code to four digits, so 12 is shown as 0012.
        glbSQL &= " RIGHT('0000' + CAST(Almoxarifado.cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora, UnidadeGestora.dsUnidadeGestora "
        glbSQL &= " FROM Saldo, Produto, Almoxarifado, UnidadeMedida, UnidadeGestora "
        glbSQL &= " WHERE Saldo.cdMaterial = Produto.cdMaterial"
        glbSQL &= " AND Saldo.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
        glbSQL &= " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
        glbSQL &= " AND Almoxarifado.cdUnidadeGestora = UnidadeGestora.cdUnidadeGestora"
        ' Restricts the result to warehouses granted to the current user in PermissaoAlmoxarifado.
        glbSQL &= " AND Saldo.cdAlmoxarifado IN"
        glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL &= " WHERE cdUsuario = " & glbCdUsuario & ")"
        If mskcdMaterial.Text <> "" Then
            ' CInt makes sure only a number is concatenated into the SQL; non-numeric text raises
            ' an error, which goes to Erro_Consulta.
            glbSQL &= " AND Saldo.cdMaterial = " & CInt(mskcdMaterial.Text)
        End If

        ' The correlated subquery keeps only the most recent validity record of each management
        ' unit, so a unit with several validity dates does not duplicate the balance rows.
        glbSQL &= " AND UnidadeGestora.dtVigencia = (SELECT MAX(u.dtvigencia)"
        glbSQL &= "     FROM UNIDADEGESTORA u"
        glbSQL &= "     WHERE u.cdUnidadeGestora = UnidadeGestora.cdUnidadeGestora)"

        glbSQL &= " ORDER BY Saldo.cdMaterial, Saldo.cdALmoxarifado"

        ' Cria um recordset
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpStaticForwardOnly, glbPlataforma, rstMaterialAlmoxarifado) Then Exit Sub

        If rstMaterialAlmoxarifado.EOF Then
            rstMaterialAlmoxarifado.Close()
            supSMsgBox("Não há saldo para os produtos selecionados!", vbExclamation)
            supLimpaForm(Form)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        Else
            locContador = 0
            ' "S" marks that no group has been started yet, so the first row only seeds the totals
            ' instead of closing a previous group.
            cdAlmoxarifadoAnt = "S"

            While Not rstMaterialAlmoxarifado.EOF
                ' Same material as the previous row: add this warehouse's balance to the running
                ' totals.
                If rstMaterialAlmoxarifado.Item("cdMaterial").Value = intCdMaterialAnt Then
                    sldQuantidadeTOT += rstMaterialAlmoxarifado.Item("sldQuantidade").Value
                    sldValorTOT += rstMaterialAlmoxarifado.Item("sldValor").Value
                Else
                    If cdAlmoxarifadoAnt = "S" Then
                        ' The first group's quantity total starts from the row value, passed
                        ' through the quantity mask and converted back to Decimal.
                        sldQuantidadeTOT = VB6Methods.Format6(rstMaterialAlmoxarifado.Item("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                        sldValorTOT = rstMaterialAlmoxarifado.Item("sldValor").Value
                        cdAlmoxarifadoAnt = "N"
                    Else
                        ' Material changed: write the subtotal row for the group that just ended,
                        ' using the totals gathered so far.
                        locContador += 1
                        ReDim Preserve locMaterialAlmoxarifado(VB6ArrayMethods.UBound6(locMaterialAlmoxarifado, 1) + 1)
                        locMaterialAlmoxarifado(locContador).cdMaterial = ""
                        locMaterialAlmoxarifado(locContador).dsMaterial = "Total do Material"
                        locMaterialAlmoxarifado(locContador).dsUnidadeMedida = ""
                        locMaterialAlmoxarifado(locContador).cdUnidadeGestora = ""
                        locMaterialAlmoxarifado(locContador).dsUnidadeGestora = ""
                        locMaterialAlmoxarifado(locContador).dsAlmoxarifado = ""
                        locMaterialAlmoxarifado(locContador).sldQuantidade = VB6Methods.Format6(sldQuantidadeTOT, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                        locMaterialAlmoxarifado(locContador).sldValor = VB6Methods.Format6(sldValorTOT, "#,##0.00", 0, 0)
                        locMaterialAlmoxarifado(locContador).vlCustoMedio = ""

                        ' This slot is grown but never filled, which leaves an empty row between a
                        ' subtotal and the next material's first row.
                        locContador += 1
                        ReDim Preserve locMaterialAlmoxarifado(VB6ArrayMethods.UBound6(locMaterialAlmoxarifado, 1) + 1)
                        ' Restart the totals from the first row of the new material.
                        sldQuantidadeTOT = rstMaterialAlmoxarifado.Item("sldQuantidade").Value
                        sldValorTOT = rstMaterialAlmoxarifado.Item("sldValor").Value
                    End If

                    intCdMaterialAnt = rstMaterialAlmoxarifado.Item("cdMaterial").Value
                End If

                locContador += 1
                ReDim Preserve locMaterialAlmoxarifado(VB6ArrayMethods.UBound6(locMaterialAlmoxarifado, 1) + 1)
                locMaterialAlmoxarifado(locContador).cdMaterial = rstMaterialAlmoxarifado.Item("cdMaterial").Value
                locMaterialAlmoxarifado(locContador).dsMaterial = rstMaterialAlmoxarifado.Item("daMaterial").Value
                locMaterialAlmoxarifado(locContador).dsUnidadeMedida = rstMaterialAlmoxarifado.Item("sgUnidadeMedida").Value
                locMaterialAlmoxarifado(locContador).cdUnidadeGestora = rstMaterialAlmoxarifado.Item("cdUnidadeGestora").Value
                locMaterialAlmoxarifado(locContador).dsUnidadeGestora = rstMaterialAlmoxarifado.Item("dsUnidadeGestora").Value
                ' Stores the warehouse as "code - description"; trgMaterialAlmoxarifado_DblClick
                ' recovers the code by cutting this text at the first hyphen.
                locMaterialAlmoxarifado(locContador).dsAlmoxarifado = VB6Methods.Str6(rstMaterialAlmoxarifado.Item("cdAlmoxarifado").Value) & " - " & rstMaterialAlmoxarifado.Item("dsAlmoxarifado").Value
                locMaterialAlmoxarifado(locContador).sldQuantidade = VB6Methods.Format6(rstMaterialAlmoxarifado.Item("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                locMaterialAlmoxarifado(locContador).sldValor = VB6Methods.Format6(rstMaterialAlmoxarifado.Item("sldValor").Value, "#,##0.00", 0, 0)
                locMaterialAlmoxarifado(locContador).vlCustoMedio = VB6Methods.Format6(rstMaterialAlmoxarifado.Item("vlCustoMedio").Value, "#,##0.0000", 0, 0)

                rstMaterialAlmoxarifado.MoveNext()
            End While

            ' Closes the last group, which the loop never reaches because no later material change
            ' follows it. cdMaterial stays unset, so a double click on this row does nothing.
            locContador += 1
            ReDim Preserve locMaterialAlmoxarifado(VB6ArrayMethods.UBound6(locMaterialAlmoxarifado, 1) + 1)
            locMaterialAlmoxarifado(locContador).dsMaterial = "Total do Material"
            locMaterialAlmoxarifado(locContador).dsUnidadeMedida = ""
            locMaterialAlmoxarifado(locContador).cdUnidadeGestora = ""
            locMaterialAlmoxarifado(locContador).dsUnidadeGestora = ""
            locMaterialAlmoxarifado(locContador).dsAlmoxarifado = ""
            locMaterialAlmoxarifado(locContador).sldQuantidade = VB6Methods.Format6(sldQuantidadeTOT, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
            locMaterialAlmoxarifado(locContador).sldValor = VB6Methods.Format6(sldValorTOT, "#,##0.00", 0, 0)

            ' With slot 0 unused, the upper bound equals the number of data rows (6 in the example
            ' above).
            trgMaterialAlmoxarifado.Rows = VB6ArrayMethods.UBound6(locMaterialAlmoxarifado, 1)
            trgMaterialAlmoxarifado.Refresh(False)
            '
            '  mostra pr padrão o primeiro bem
            '
            If trgMaterialAlmoxarifado.Rows > 0 Then
                trgMaterialAlmoxarifado.RowIndex = 1
            End If
            ' Locks the query inputs so a second query can't append to the same array; Limpa
            ' unlocks them.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdMaterial.Enabled = False
            lbldaMaterial.Enabled = False
        End If
        '
        '  Final da Rotina
        '
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        rstMaterialAlmoxarifado.Close()
        '
        '   Instruções para tratar os erros
        '
        Exit Sub

' Resets the cursor and closes the recordset if it was opened, so a failure doesn't leave the
' hourglass showing or the cursor open.
Erro_Consulta:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If Not rstMaterialAlmoxarifado Is Nothing Then rstMaterialAlmoxarifado.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub


    ''' <summary>
    ''' The lookup passes its choice back through glbItemSelect. It is cleared after use so a later
    ''' cancelled lookup can't reuse the old value. The TAB keystroke moves focus off the field,
    ''' which triggers the validation in mskcdMaterial_Leave.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()
        Try
            '
            '    Mostra as opções de troca de Materiais
            '
            Call funConsultaTabela(12, "", False)
            If glbItemSelect <> "" Then

                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            '
            ' Limpa os campos de 'lettura' deo programa
            '
            subInicializaCampos()
            '
            ' Inicia a digitação de dados na tela
            '
            supVoltaCampo(mskcdMaterial)


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            supCentralizaForm(Form)
            supTornaLabelTransparente(Form)
            supAtribuiPermissaoBotoes(Form)
            subInicializaCampos()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the form on the first paint, rather than in Form_Load, also places the cursor in
    ''' the material field once the form is visible.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If locFormPintado Then Exit Sub
            locFormPintado = True
            sbbButtonBar_Limpa()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty or zero code is accepted without a lookup, and the query then covers every
    ''' material. A filled code must exist and be of material type 1 before the field is locked. On
    ''' failure, focus returns to the field.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()
        Try
            '
            ' Primeiro, valida o código do Material
            '
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            '
            ' Verifica se o campo foi preenchido
            '
            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then Exit Sub
            '
            ' Busca a Denominação
            '
            lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
            '
            ' Apresenta a Denominação do Material
            '
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            '
            ' Verifica se é um produto do tipo material de consumo
            '
            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            '
            ' Desabilita o campo
            '
            mskcdMaterial.Enabled = False
            lbldaMaterial.Enabled = False
            '
            ' Final da Rotina
            '
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub subInicializaCampos()

        Try
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""

            ' Resets the array to a single unused slot 0, so the next query appends from index 1.
            ReDim locMaterialAlmoxarifado(0)
            trgMaterialAlmoxarifado.Rows = 0
            trgMaterialAlmoxarifado.Refresh(False)
            trgMaterialAlmoxarifado.Enabled = False
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            lbldaMaterial.Enabled = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgMaterialAlmoxarifado_CellChange()
        Try
            Call supTGCellChange(trgMaterialAlmoxarifado)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Subtotal and blank rows have an empty cdMaterial and are ignored. For a detail row, the
    ''' warehouse code is the text before the first hyphen of dsAlmoxarifado, converted with Val
    ''' (for example "5 - Central" gives 5). The material and warehouse codes are then passed to
    ''' subMaterialModal.
    ''' </summary>
    Public Sub trgMaterialAlmoxarifado_DblClick()
        Dim locCdAlmoxarifado As String = ""
        Try
            If locMaterialAlmoxarifado(trgMaterialAlmoxarifado.RowIndex).cdMaterial = "" Then Exit Sub
            locCdAlmoxarifado = Mid(locMaterialAlmoxarifado(trgMaterialAlmoxarifado.RowIndex).dsAlmoxarifado, 1, InStr(1, locMaterialAlmoxarifado(trgMaterialAlmoxarifado.RowIndex).dsAlmoxarifado, "-") - 1)
            subMaterialModal(CInt(locMaterialAlmoxarifado(trgMaterialAlmoxarifado.RowIndex).cdMaterial), CInt(Val(locCdAlmoxarifado)))
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies each visible cell on demand from the array row with the same index. Any column not
    ''' listed here leaves Value unchanged.
    ''' </summary>
    Public Sub trgMaterialAlmoxarifado_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterialAlmoxarifado.Fetch
        Try
            Select Case col
                Case 2
                    Value = locMaterialAlmoxarifado(Row).dsMaterial
                Case 3
                    Value = locMaterialAlmoxarifado(Row).dsUnidadeMedida
                Case 4
                    Value = locMaterialAlmoxarifado(Row).cdUnidadeGestora
                Case 5
                    Value = locMaterialAlmoxarifado(Row).dsAlmoxarifado
                Case 6
                    Value = locMaterialAlmoxarifado(Row).sldQuantidade
                Case 7
                    Value = locMaterialAlmoxarifado(Row).sldValor
                Case 8
                    Value = locMaterialAlmoxarifado(Row).vlCustoMedio
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only the management unit column shows a tooltip, and it gives the unit's description behind
    ''' the padded code shown in the cell.
    ''' </summary>
    Public Sub trgMaterialAlmoxarifado_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)

        Try

            Select Case col
                Case 4
                    Value = locMaterialAlmoxarifado(Row).dsUnidadeGestora
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgMaterialAlmoxarifado_Enter()
        Try
            Call supTGGotFocus(trgMaterialAlmoxarifado)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
