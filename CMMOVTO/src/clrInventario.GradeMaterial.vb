' Drives the movement part of an inventory form, where the entries of the locInventarioMaterial
' array are shown as rows in the trgInventarioMaterial grid and edited through the fields above
' it. The grid gets each cell's text from the Fetch handler. Double-click or Enter copies the
' chosen row into the edit fields and locks the key ones. Deleting a row undoes its operation
' directly in the array, adjusting quantities, and then sets the grid's row count from the array's
' upper bound, so array entries 1 through UBound are the grid rows. Tab clicks choose where focus
' lands, doing nothing while glfEncerrado is True, and two Leave handlers move focus onward.
Imports SULibrary.modSULIB
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Its Enabled state decides whether leaving the observation field sends focus to the material
    ''' field on tab 1.
    ''' </summary>
    Public WithEvents picMovimentacao As SUControls.ISUPictureBox


    ''' <summary>
    ''' Puts focus on the first usable field of the tab just selected; no field is focused while
    ''' glfEncerrado is True.
    ''' </summary>
    Public Sub SSTab_Click()
        On Error GoTo TrataErro

        Select Case SSTab.Tab
            Case 0 'Pasta de Forma de Calculo do Inventario
                If glfEncerrado = False Then
                    If mskcdAlmoxarifado.Enabled Then
                        ' On tab 0 the almoxarifado field gets focus while it is enabled,
                        ' otherwise the comissão field.
                        supVoltaCampo(mskcdAlmoxarifado)
                    Else
                        supVoltaCampo(mskComissao)
                    End If
                End If
            Case 1 'Pasta da Movimentação
                ' The grid is redrawn each time tab 1 is shown, and the screen is reset only when
                ' an almoxarifado is already filled in.
                trgInventarioMaterial.Refresh(0)
                If glfEncerrado = False Then
                    If supCampoPreenchido(mskcdAlmox) Then
                        subInicializaTela()
                    End If
                    If mskcdAlmox.Enabled = True Then
                        supVoltaCampo(mskcdAlmox)
                    Else
                        supVoltaCampo(mskcdMaterial)
                    End If
                End If
            Case 2
                If glfEncerrado = False Then
                    supVoltaCampo(mskdtFinal)
                End If
        End Select
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Loads the selected grid row into the edit fields so its operation can be changed. Row 0 or a
    ''' disabled Grava button ends it, and cmdLimpa_Click clears the fields first so nothing is left
    ''' from the previous row.
    ''' </summary>
    Public Sub trgInventarioMaterial_DblClick()
        On Error GoTo TrataErro

        If trgInventarioMaterial.RowIndex = 0 Then Exit Sub
        If Not sbbButtonBar.Buttons("Grava").Enabled Then Exit Sub

        cmdLimpa_Click()

        ' Rows with operation 4, a transfer, cannot be edited. Rows without an operation leave the
        ' operation quantity field empty.
        If locInventarioMaterial(trgInventarioMaterial.RowIndex).cdOperacao <> "" Then
            If Val(locInventarioMaterial(trgInventarioMaterial.RowIndex).cdOperacao) = 4 Then
                supSMsgBox("Não é possível a alteração de uma transferência!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            txtqtdeMaterialOperacao.Text = locInventarioMaterial(trgInventarioMaterial.RowIndex).qtdeOperacao
        End If
        mskcdAlmox.Text = locInventarioMaterial(trgInventarioMaterial.RowIndex).cdAlmoxarifado
        mskcdMaterial.Text = locInventarioMaterial(trgInventarioMaterial.RowIndex).cdMaterial
        mskcdMaterial.Description = locInventarioMaterial(trgInventarioMaterial.RowIndex).daMaterial
        mskcdLocalFisicoAtual.Text = locInventarioMaterial(trgInventarioMaterial.RowIndex).cdLocalFisico
        mskcdLocalFisicoAtual.Description = funProcuraDsLocalFisico(mskcdLocalFisicoAtual.Text)
        txtqtdeMaterialAtual.Text = Format6(locInventarioMaterial(trgInventarioMaterial.RowIndex).sldOriginal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Comercial), 0, 0)
        glbTotalMaterial = locInventarioMaterial(trgInventarioMaterial.RowIndex).sldOriginal
        txtvlCustoMedio.Text = Math.Round(CDec(locInventarioMaterial(trgInventarioMaterial.RowIndex).vlCustoMedio), 4)
        ' Operation codes start at 1 and the combo index at 0, so code 3 selects index 2. An empty
        ' code gives Val 0 and index -1, which means no selection.
        cboOperacao.ListIndex = Val(locInventarioMaterial(trgInventarioMaterial.RowIndex).cdOperacao) - 1

        ' The row's identity fields stay locked so that only the operation can be changed.
        mskcdAlmox.Enabled = False
        mskcdMaterial.Enabled = False
        mskcdLocalFisicoAtual.Enabled = False
        txtqtdeMaterialAtual.Enabled = False
        ' An operation that already has a quantity, or index 4 (operation code 5), is locked and
        ' can only be removed through cmdExcluiAcerto. Otherwise the combo is opened so an
        ' operation can be chosen.
        If Val(txtqtdeMaterialOperacao.Text) > 0 Or cboOperacao.ListIndex = 4 Then
            txtqtdeMaterialOperacao.Enabled = False
            cboOperacao.Enabled = False
            lblOperacao.Enabled = False
            cmdExcluiAcerto.Visible = True
            supVoltaCampo(trgInventarioMaterial)
        Else
            cboOperacao.Enabled = True
            lblOperacao.Enabled = True
            supVoltaCampo(cboOperacao)
        End If
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Supplies the text of one grid cell on demand from the array entry at Row. Columns 1 to 7
    ''' show the almoxarifado, material code, description, local físico, quantity, operation and
    ''' operation quantity; any other column leaves Value unchanged.
    ''' </summary>
    Public Sub trgInventarioMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgInventarioMaterial.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1 : Value = Format6((locInventarioMaterial(Row).cdAlmoxarifado), "#####", 0, 0) & " - " & funProcuraDsAlmoxarifado((locInventarioMaterial(Row).cdAlmoxarifado))
            Case 2 : Value = Format6((locInventarioMaterial(Row).cdMaterial), "0", 0, 0)
            Case 3 : Value = (locInventarioMaterial(Row).daMaterial)
            ' An empty local físico is shown blank, which also keeps CInt from being applied to an
            ' empty string.
            Case 4 : If locInventarioMaterial(Row).cdLocalFisico = "" Then Value = "" Else Value = Format6((locInventarioMaterial(Row).cdLocalFisico), "0", 0, 0) & " - " & funProcuraDsLocalFisico(CInt(locInventarioMaterial(Row).cdLocalFisico))
            ' When a row with an operation has a zero quantity, the Som02 mask text itself is
            ' shown instead of a formatted number.
            Case 5 : If TryParseDecimal(locInventarioMaterial(Row).qtdeMaterial) = 0 And Val(locInventarioMaterial(Row).cdOperacao) <> 0 Then Value = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Som02) Else Value = Format6((locInventarioMaterial(Row).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Som04), 0, 0)
            Case 6
                ' Codes 4 and 6 are transfers and are labelled with the target local físico or
                ' almoxarifado. A code-4 row without a target shows blank.
                Select Case Val(locInventarioMaterial(Row).cdOperacao)
                    Case 1 : Value = "Inclusão de Material"
                    Case 2 : Value = "Acerto - Acréscimo"
                    Case 3 : Value = "Acerto - Baixa"
                    Case 4 : If locInventarioMaterial(Row).cdLocalFisicoNovo = "" Then Value = "" Else Value = "Transf. P/ " & Format6((locInventarioMaterial(Row).cdLocalFisicoNovo), "0", 0, 0) & " - " & funProcuraDsLocalFisico(CInt(locInventarioMaterial(Row).cdLocalFisicoNovo))
                    Case 5 : Value = "Acerto Vencimento"
                    Case 6 : Value = "Transf. P/ " & Format6((locInventarioMaterial(Row).cdAlmoxarifadoNovo), "#####", 0, 0) & " - " & funProcuraDsAlmoxarifado((locInventarioMaterial(Row).cdAlmoxarifadoNovo))
                    Case Else : Value = ""
                End Select
            ' A zero operation quantity leaves the cell blank.
            Case 7 : If CDec(locInventarioMaterial(Row).qtdeOperacao) = 0 Then Value = "" Else Value = Format6((locInventarioMaterial(Row).qtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Som04), 0, 0)
        End Select
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Pressing Enter on the grid behaves like a double-click.
    ''' </summary>
    Public Sub trgInventarioMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = vbKeyReturn Then
                trgInventarioMaterial_DblClick()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the operation of one row directly in the array and refuses rows that have no
    ''' operation. After the case runs, the grid is redrawn and its last row selected.
    ''' </summary>
    Public Sub trgInventarioMaterial_RowDelete(ByVal Row As Integer)
        Try
            Dim locContador As Integer
            Dim glfLinhaTransf As Integer
            Dim glfContDelete As Integer

            If locInventarioMaterial(Row).cdOperacao = "" Then
                supSMsgBox("Deleção permitida somente para linhas de operações", vbExclamation)
                Exit Sub
            End If

            Select Case Val(locInventarioMaterial(Row).cdOperacao)
                Case 1
                    locInventarioMaterial(Row).cdMaterial = 0
                    locInventarioMaterial(Row).cdLocalFisico = ""
                    locInventarioMaterial(Row).qtdeMaterial = ""
                    locInventarioMaterial(Row).cdOperacao = ""
                    locInventarioMaterial(Row).cdLocalFisicoNovo = ""
                    locInventarioMaterial(Row).qtdeOperacao = "0"
                    locInventarioMaterial(Row).vlCustoMedio = ""

                    ' An included row is removed by shifting later entries up one place and
                    ' shrinking the array. For example, with upper bound 6 and Row 3, entries 4 to
                    ' 6 move to 3 to 5 and the bound becomes 5.
                    For locContador = Row To UBound6(locInventarioMaterial, 1) - 1
                        locInventarioMaterial(locContador) = locInventarioMaterial(locContador + 1)
                    Next locContador
                    ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) - 1)
                    trgInventarioMaterial.Rows = UBound6(locInventarioMaterial, 1)

                Case 2
                    ' Reverses an increase by subtracting the operation quantity, so 10 minus 4
                    ' leaves 6. A negative result is refused because later movements would lack
                    ' balance.
                    If Val(locInventarioMaterial(Row).qtdeMaterial) - Val(locInventarioMaterial(Row).qtdeOperacao) < 0 Then
                        supSMsgBox("Exclusão não Permitida pois não haveria saldo para as movimentações seguintes", vbExclamation)
                        Exit Sub
                    End If
                    locInventarioMaterial(Row).qtdeMaterial = Val(locInventarioMaterial(Row).qtdeMaterial) - Val(locInventarioMaterial(Row).qtdeOperacao)
                    locInventarioMaterial(Row).cdOperacao = ""
                    locInventarioMaterial(Row).qtdeOperacao = "0"
                    trgInventarioMaterial.Rows = UBound6(locInventarioMaterial, 1)

                Case 3
                    ' Reverses a write-off by adding the quantity back, with no balance check.
                    locInventarioMaterial(Row).qtdeMaterial = Val(locInventarioMaterial(Row).qtdeMaterial) + Val(locInventarioMaterial(Row).qtdeOperacao)
                    locInventarioMaterial(Row).cdOperacao = ""
                    locInventarioMaterial(Row).qtdeOperacao = "0"
                    trgInventarioMaterial.Rows = UBound6(locInventarioMaterial, 1)

                Case 4
                    ' Finds the destination row: same material, a local físico equal to this row's
                    ' target, and not itself a transfer. Each match is checked for enough
                    ' quantity, and with several matches the last one is used.
                    For locContador = 1 To UBound6(locInventarioMaterial, 1)
                        If locInventarioMaterial(Row).cdMaterial = locInventarioMaterial(locContador).cdMaterial And locInventarioMaterial(Row).cdLocalFisicoNovo = locInventarioMaterial(locContador).cdLocalFisico And Val(locInventarioMaterial(locContador).cdOperacao) <> 4 Then
                            glfLinhaTransf = locContador
                            If Val(locInventarioMaterial(Row).qtdeOperacao) > Val(locInventarioMaterial(locContador).qtdeMaterial) Then
                                supSMsgBox("Exclusão não Permitida pois não haveria saldo para as movimentações seguintes", vbExclamation)
                                Exit Sub
                            End If
                        End If
                    Next locContador
                    locInventarioMaterial(glfLinhaTransf).qtdeMaterial = Val(locInventarioMaterial(glfLinhaTransf).qtdeMaterial) - Val(locInventarioMaterial(Row).qtdeOperacao)
                    ' A destination left at zero or below that has no operation of its own is
                    ' blanked, and its cdMaterial of 0 marks it for removal below.
                    If Val(locInventarioMaterial(glfLinhaTransf).qtdeMaterial) <= 0 And Val(locInventarioMaterial(glfLinhaTransf).cdOperacao) = 0 Then
                        locInventarioMaterial(glfLinhaTransf).cdMaterial = 0
                        locInventarioMaterial(glfLinhaTransf).cdLocalFisico = ""
                        locInventarioMaterial(glfLinhaTransf).qtdeMaterial = ""
                        locInventarioMaterial(glfLinhaTransf).cdOperacao = ""
                        locInventarioMaterial(glfLinhaTransf).cdLocalFisicoNovo = ""
                        locInventarioMaterial(glfLinhaTransf).qtdeOperacao = "0"
                        locInventarioMaterial(glfLinhaTransf).vlCustoMedio = ""
                    End If
                    ' The transferred quantity goes back to every non-transfer row of the same
                    ' material at the origin local físico.
                    For locContador = 1 To UBound6(locInventarioMaterial, 1)
                        If locInventarioMaterial(Row).cdMaterial = locInventarioMaterial(locContador).cdMaterial And locInventarioMaterial(Row).cdLocalFisico = locInventarioMaterial(locContador).cdLocalFisico And Val(locInventarioMaterial(locContador).cdOperacao) <> 4 Then
                            locInventarioMaterial(locContador).qtdeMaterial = Val(locInventarioMaterial(locContador).qtdeMaterial) + Val(locInventarioMaterial(Row).qtdeOperacao)
                        End If
                    Next locContador
                    locInventarioMaterial(Row).cdMaterial = 0
                    locInventarioMaterial(Row).cdLocalFisico = ""
                    locInventarioMaterial(Row).qtdeMaterial = ""
                    locInventarioMaterial(Row).cdOperacao = ""
                    locInventarioMaterial(Row).cdLocalFisicoNovo = ""
                    locInventarioMaterial(Row).qtdeOperacao = "0"
                    locInventarioMaterial(Row).vlCustoMedio = ""

                    ' Compacts the array by removing each entry whose cdMaterial is 0. glfContador
                    ' stays put after a shift so the moved-in entry is checked too, and
                    ' glfContDelete shrinks the range. For example, upper bound 5 with entries 2
                    ' and 4 blanked ends with 3 entries and glfContDelete 2.
                    glfContDelete = 0
                    glfContador = 1
                    Do While glfContador <= UBound6(locInventarioMaterial, 1) - glfContDelete
                        If locInventarioMaterial(glfContador).cdMaterial = 0 Then
                            ' A blanked entry at the end of the remaining range only needs
                            ' counting, not shifting.
                            If glfContador = UBound6(locInventarioMaterial, 1) - glfContDelete Then
                                glfContDelete = glfContDelete + 1
                                glfContador = glfContador + 1
                            Else
                                For locContador = glfContador To UBound6(locInventarioMaterial, 1) - 1
                                    locInventarioMaterial(locContador) = locInventarioMaterial(locContador + 1)
                                Next locContador
                                glfContDelete = glfContDelete + 1
                            End If
                        Else
                            glfContador = glfContador + 1
                        End If
                    Loop
                    ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) - glfContDelete)
                    trgInventarioMaterial.Rows = UBound6(locInventarioMaterial, 1)
            End Select
            trgInventarioMaterial.Refresh(0)
            ' Selects the last grid row once the row count has been updated.
            trgInventarioMaterial.RowIndex = trgInventarioMaterial.Rows

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' After a valid observation, focus moves to the material field on tab 1 while the movement
    ''' panel is enabled, unless the user is going to mskdtFinal.
    ''' </summary>
    Public Sub TxTDsObservacao_Leave()
        Try
            If supValidaCampo(txtdsObservacao) = False Then Exit Sub
            If Form.ActiveControl6 Is mskdtFinal Then Exit Sub
            If picMovimentacao.Enabled = True Then
                supVoltaCampoComSSTab(SSTab, mskcdMaterial, 1)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only once an almoxarifado is filled in and the responsible name validates; it then
    ''' passes this field and tab 0 to supCampoPreenchidoTab.
    ''' </summary>
    Public Sub txtNmResponsavel_Leave()
        Try
            If supCampoPreenchido(mskcdAlmoxarifado) = False Then Exit Sub
            If supValidaCampo(txtnmResponsavel) = False Then Exit Sub
            supCampoPreenchidoTab(txtnmResponsavel, SSTab, 0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
