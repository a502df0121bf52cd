' Drives a report form that prints purchase price history grouped by material, reading Movimento
' rows joined to Produto, Fornecedor and UnidadeMedida and filtered by material, supplier, date
' range, product type and blocked status. Form_Load and sbbButtonBar_Limpa reset the filters
' through subInicializaCampos. The Leave handlers check each field as focus leaves it, and the
' ButtonClick handlers open lookups whose choice comes back in glbItemSelect. sbbButtonBar_Imprime
' builds its SQL in the shared glbSQL, reads the rows into snpMovimento and prints them line by
' line with the sup report routines. The three product-type checkboxes map in order to tpMaterial
' 1, 2 and 3.
Imports SULibrary
Imports [AS].Comum
Imports VBLibrary

Public Class clrRelatorioHistoricoPreco
    Inherits SULibrary.SUControlador

    Public Property mskcdMaterial As SUControls.ISUMask
    Public Property mskcdFornecedor As SUControls.ISUMask
    Public Property mskdtInicial As SUControls.ISUMask
    Public Property mskdtFinal As SUControls.ISUMask
    Public Property optMaterialNumerico As SUControls.ISUOptionButton
    Public Property optMaterialAlfabetico As SUControls.ISUOptionButton
    Public Property optFornecedorAlfabetico As SUControls.ISUOptionButton
    Public Property optFornecedorNumerico As SUControls.ISUOptionButton
    Public Property chkTipoProduto1 As SUControls.ISUCheckBox
    Public Property chkTipoProduto0 As SUControls.ISUCheckBox
    Public Property chkTipoProduto2 As SUControls.ISUCheckBox
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property chkBloqueado As SUControls.ISUCheckBox

    ''' <summary>
    ''' Report rows, opened in sbbButtonBar_Imprime and closed either at its Final_Geral label or in
    ''' Form_Unload.
    ''' </summary>
    Private snpMovimento As VBLibrary.DAORecordset
    ''' <summary>
    ''' Declared Short but used as a flag: Form_Load sets it to True (-1) and the first Form_Paint
    ''' clears it, so supLimpaForm runs once per load.
    ''' </summary>
    Private locPrimeiraVez As Short

    ''' <summary>
    ''' Date variables handed to supValidaData by the date checks; sbbButtonBar_Imprime puts these,
    ''' not the raw mask text, into the SQL filter and the report title.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""

    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    '-----------------------------------------------------
    Public Sub mskcdFornecedor_ButtonClick()

        Try

            ' Opens lookup 1 with an empty argument; the chosen code, if any, comes back in
            ' glbItemSelect.
            funConsultaTabela(1, "", False)

            If glbItemSelect <> "" Then
                Me.mskcdFornecedor.Text = glbItemSelect
                ' Cleared after copying so a later lookup cannot put a stale pick into a field;
                ' the TAB then moves focus past the field.
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub mskcdMaterial_ButtonClick()


        Dim strTpMaterial As String = ""
        Try
            ' With no type checked, the WHERE clause below would hold empty parentheses, so the
            ' first type is turned on instead.
            If _
                Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                    Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                    Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
                Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked
                Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked
                Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked
            End If

            ' The nested iif labels each row by type: 1 is Material de Consumo, 2 is Bens
            ' Patrimoniais and any other value is Obras e Serviços.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL &= " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL &= " 'Obras e Serviços')) as Tipo, "
            glbSQL &= " cdMaterial, daMaterial FROM Produto "
            glbSQL &= " WHERE ("

            ' Builds an OR list from the checked boxes; for example, boxes 0 and 2 checked give
            ' "tpMaterial = 1 OR tpMaterial = 3" inside the parentheses.
            strTpMaterial = ""

            If Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked Then
                If strTpMaterial <> "" Then
                    strTpMaterial &= " OR "
                End If
                strTpMaterial &= " tpMaterial = 1 "
            End If
            If Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbChecked Then
                If strTpMaterial <> "" Then
                    strTpMaterial &= " OR "
                End If
                strTpMaterial &= " tpMaterial = 2 "
            End If
            If Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbChecked Then
                If strTpMaterial <> "" Then
                    strTpMaterial &= " OR "
                End If
                strTpMaterial &= " tpMaterial = 3 "
            End If

            glbSQL &= strTpMaterial & ")"
            glbSQL &= " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            ' Lookup 44 is opened after glbSQL has been set to the product query above; the pick
            ' is handled the same way as in the supplier lookup.
            funConsultaTabela(44, "", False)

            If glbItemSelect <> "" Then
                Me.mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub sbbButtonBar_Imprime()
        ' Errors jump to Trata_Erro, which shows the message and resumes at Final_Geral, so the
        ' recordset is closed and the form reset after a failure.
        On Error GoTo Trata_Erro

        Dim strTpMaterial As String = ""
        Dim I As Integer
        Dim strLinha1 As String = ""
        Dim intSaltou As Short
        Dim dblTotMat As Double
        Dim strLinha As String
        Dim blnRelatorioAberto As Boolean = False

        ' Dates are checked only when at least one is filled. With both blank, no date filter is
        ' added and the title shows whatever locdtInicial and locdtFinal already hold.
        If Me.mskdtInicial.Text <> "" Or Me.mskdtFinal.Text <> "" Then

            If Not supValidaData(Me.mskdtInicial, locdtInicial) Then
                Exit Sub
            End If

            If Not supValidaData(Me.mskdtFinal, locdtFinal) Then
                Exit Sub
            End If

            ' DateDiff6 returns the second date minus the first in days, so a positive value means
            ' the initial date falls after the final one. For example, an initial day 10 and a
            ' final day 1 of the same month give 9, and the print is refused.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", Me.mskdtFinal.FormattedText, Me.mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                supSMsgBox("Data inicial maior que a final !", MB_ICONEXCLAMATION)
                supVoltaCampo(Me.mskdtFinal)
                Exit Sub
            End If
        End If

        ' Same guard as in the material lookup: at least one type must be checked, or the type
        ' filter built below would be empty.
        If _
            Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
            Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked
            Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked
            Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Each row carries the quantity bought, the unit cost and their product as vlTotal, along
        ' with the names needed for the group headers.
        glbSQL = "SELECT Movimento.cdAlmoxarifado, Movimento.cdMaterial, Produto.tpMaterial, Produto.daMaterial, "
        glbSQL = glbSQL & " Produto.cdUnidadeMedida, UnidadeMedida.sgUnidadeMedida, "
        glbSQL = glbSQL & " Movimento.cdFornecedor, Fornecedor.nmFantasia, "
        glbSQL = glbSQL & " Movimento.nrDocumento, Movimento.nrSerie, Movimento.dtMovimento, "
        glbSQL = glbSQL & " Movimento.qtdeComprada, Movimento.vlCustoItem, "
        glbSQL = glbSQL & " (Movimento.qtdeComprada * Movimento.vlCustoItem) as vlTotal "
        glbSQL = glbSQL & " FROM (((Movimento "
        glbSQL = glbSQL & " INNER JOIN Produto ON Produto.cdMaterial = Movimento.cdMaterial)"
        glbSQL = glbSQL & " INNER JOIN Fornecedor ON Fornecedor.cdFornecedor = Movimento.cdFornecedor)"
        glbSQL = glbSQL & " INNER JOIN UnidadeMedida ON Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida)"
        glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (7, 12, 13) "
        ' Keeps movements from warehouses listed for the current user in PermissaoAlmoxarifado,
        ' plus any movement whose cdAlmoxarifado is 0.
        glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
        glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(CInt(glbCdUsuario)) & ")"
        glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0) "

        If Me.mskcdMaterial.Text <> "" AndAlso Val(Me.mskcdMaterial.Text) <> 0 Then
            glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CStr(CInt(Me.mskcdMaterial.Text))
        End If

        If Me.mskcdFornecedor.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & CStr(CInt(Me.mskcdFornecedor.Text))
        End If

        If Me.mskdtInicial.Text <> "" Then
            ' Jet date literals between # signs are read month first, so the stored date is
            ' reformatted as mm/dd/yyyy whatever the mask shows.
            glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VBLibrary.VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
        End If

        If Me.mskdtFinal.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VBLibrary.VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
        End If

        ' With the box unchecked, blocked products are left out, and a NULL inBloqueio counts as
        ' not blocked.
        If Me.chkBloqueado.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
            glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        strTpMaterial = ""

        If Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked Then
            If strTpMaterial <> "" Then
                strTpMaterial = strTpMaterial & " OR "
            End If
            strTpMaterial = strTpMaterial & " Produto.tpMaterial = 1 "
        End If
        If Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbChecked Then
            If strTpMaterial <> "" Then
                strTpMaterial = strTpMaterial & " OR "
            End If
            strTpMaterial = strTpMaterial & " Produto.tpMaterial = 2 "
        End If
        If Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbChecked Then
            If strTpMaterial <> "" Then
                strTpMaterial = strTpMaterial & " OR "
            End If
            strTpMaterial = strTpMaterial & " Produto.tpMaterial = 3 "
        End If
        glbSQL = glbSQL & " AND (" & strTpMaterial & ")"

        ' Both material orderings end in cdMaterial after the type and any name, so each
        ' material's rows come out together; the grouping loop below relies on this.
        glbSQL = glbSQL & " ORDER BY  "
        If Me.optMaterialNumerico.Value Then
            glbSQL = glbSQL & " Produto.tpMaterial, Movimento.cdMaterial, "
        Else
            glbSQL = glbSQL & " Produto.tpMaterial, Produto.daMaterial, Movimento.cdMaterial, "
        End If

        glbSQL = glbSQL & " Movimento.dtMovimento, "

        If Me.optFornecedorNumerico.Value Then
            glbSQL = glbSQL & " Fornecedor.cdFornecedor, "
        Else
            glbSQL = glbSQL & " Fornecedor.nmFantasia, "
        End If

        glbSQL = glbSQL & " Movimento.nrDocumento "

        ' This exit and the date-check exits above skip Final_Geral, so the filters stay on screen
        ' and are not reset.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpSomenteLeitura, _
             glbPlataforma, snpMovimento) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        If snpMovimento.EOF Then
            supSMsgBox("Não existem dados a imprimir !", MB_ICONEXCLAMATION)
            GoTo Final_Geral
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The title joins the client name and the period held in locdtInicial and locdtFinal; a
        ' failed start goes to Final_Geral without opening the report.
        If Not supInicializaRelatorio(35, "<@" & glbGenericas.NomeCliente & "@> <@Período: " & locdtInicial & " até " & locdtFinal & "@>", Nothing) Then
            GoTo Final_Geral
        End If

        ' Marks the report as open so Final_Geral finalizes it if an error occurs while printing.
        blnRelatorioAberto = True
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        I = -1
        intSaltou = -1
        dblTotMat = 0

        Do While Not snpMovimento.EOF

            If glbRelatorioCancelado Then
                Exit Do
            End If

            ' Sends a form feed (character 12) when fewer than two lines remain, so a row is not
            ' split from the page it belongs to.
            If glbLinhasRestantes < 2 Then
                strLinha = VBLibrary.VB6VariantMethods.Chr6(CShort(12))
                supImprimeLinha(strLinha, "")
            End If

            ' Counted only when the material changes. Because rows are grouped, this gives the
            ' number of distinct materials; for example, rows for materials 5, 5, 8 give a total
            ' of 2.
            If I <> snpMovimento("cdMaterial").Value Then
                dblTotMat = dblTotMat + 1
            End If

            ' A new group header is printed when the material changes, after glbSaltouPagina is
            ' set, or on the first row.
            If glbSaltouPagina = True Or intSaltou = True Or I <> snpMovimento("cdMaterial").Value Then

                ' Column headings are repeated only at the top of a page or on the first row, not
                ' for every material.
                If glbSaltouPagina Or intSaltou Then
                    strLinha1 = Space(150)

                    supMontaLinha(strLinha1, "DATA", 10, "E", 8)
                    supMontaLinha(strLinha1, "FORNECEDOR", 30, "E", 17)
                    supMontaLinha(strLinha1, "N.COMPRA          SERIE", 23, "E", 50)
                    supMontaLinha(strLinha1, "QTDE. COMPRADA", 20, "D", 75)
                    supMontaLinha(strLinha1, "PREÇO UNITARIO", 20, "D", 95)
                    supMontaLinha(strLinha1, "VALOR TOTAL", 20, "D", 115)
                    supImprimeLinha(strLinha1, "<N>")
                End If

                strLinha = ""
                supImprimeLinha(strLinha, "")

                strLinha1 = Space(150)

                Dim miscTpMaterial As String

                If snpMovimento("tpMaterial").Value = 1 Then
                    miscTpMaterial = "Material de Consumo"
                ElseIf snpMovimento("tpMaterial").Value = 2 Then
                    miscTpMaterial = "Bens Patrimoniais"
                Else
                    miscTpMaterial = "Obras e Serviços"
                End If

                supMontaLinha(strLinha1, miscTpMaterial, 19, "E", 6)

                ' The code is zero-padded to six digits and the description cut to 51 characters;
                ' for example, material 42 shows as "000042 - " followed by its description.
                supMontaLinha(strLinha1, VBLibrary.VB6Methods.Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0) & " - " & Left(snpMovimento("daMaterial").Value, 51), 60, "E", 27)
                supMontaLinha(strLinha1, "Unidade de Medida: " & snpMovimento("sgUnidadeMedida").Value, 25, "E", 91)

                supImprimeLinha(strLinha1, "<N>")

                ' Saving the current code here ends the group header; later rows with the same
                ' code print only detail lines.
                I = snpMovimento("cdMaterial").Value

            End If

            strLinha1 = Space(150)

            ' Each detail field starts at the same position as its heading (17, 50, 75, 95, 115),
            ' so the columns line up under it.
            supMontaLinha(strLinha1, snpMovimento("dtMovimento").Value, 10, "E", 5)
            supMontaLinha(strLinha1, Left(snpMovimento("nmFantasia").Value, 30), 30, "E", 17)
            supMontaLinha(strLinha1, snpMovimento("nrDocumento").Value, 15, "E", 50)
            supMontaLinha(strLinha1, snpMovimento("nrSerie").Value, 5, "D", 68)

            supMontaLinha(strLinha1, VBLibrary.VB6Methods.Format6(snpMovimento("qtdeComprada").Value, _
                                        glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0), 20, "D", 75)

            ' Unit price and total are shown with four decimals, while the quantity uses the mask
            ' that glbMascaraQtdeMaterial supplies for formatting.
            supMontaLinha(strLinha1, VBLibrary.VB6Methods.Format6(snpMovimento("vlCustoItem").Value, "#,##0.0000", 0, 0), 20, "D", 95)
            supMontaLinha(strLinha1, VBLibrary.VB6Methods.Format6(snpMovimento("vlTotal").Value, "#,##0.0000", 0, 0), 20, "D", 115)

            supImprimeLinha(strLinha1, "")

            ' After the first detail row, column headings reappear only when glbSaltouPagina is
            ' set.
            intSaltou = 0
            snpMovimento.MoveNext()

        Loop

        strLinha = ""
        supImprimeLinha(strLinha, "")
        ' dblTotMat counts materials, not movement rows.
        strLinha = " Total de produtos listados: " & dblTotMat
        supImprimeLinha(strLinha, "<N>")

        ' Cleared before finalizing so Final_Geral does not finalize the same report a second
        ' time.
        blnRelatorioAberto = False
        supFinalizaRelatorio(Nothing)

' Reached after printing, when there is no data, when the report fails to start, or after an
' error. Resume Next lets the rest of the cleanup run even if Close fails.
Final_Geral:
        On Error Resume Next

        If blnRelatorioAberto Then supFinalizaRelatorio(Nothing)

        ' Runs under Resume Next, so cleanup continues even if the recordset was never opened.
        snpMovimento.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Each pass through Final_Geral, including after a successful print, ends by resetting the
        ' filters to their defaults.
        sbbButtonBar_Limpa()

        Exit Sub

Trata_Erro:
        ' Resume leaves error mode, so the On Error Resume Next at Final_Geral takes effect for
        ' the cleanup.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Resume Final_Geral

    End Sub

    '-----------------------------------------------------
    Public Sub sbbButtonBar_Limpa()

        Try

            ' Restores the default filters, then returns focus to the material field.
            subInicializaCampos()
            supVoltaCampo(Me.mskcdMaterial)

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub Form_Load()

        Try
            ' Marks the first paint so Form_Paint can clear the form once after the layout steps
            ' below.
            locPrimeiraVez = True

            supTornaLabelTransparente(Me.Form)
            funMudaHelp(Me.Form)

            supCentralizaForm(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)

            subInicializaCampos()

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub Form_Paint()

        Try

            ' Only the first paint after Form_Load clears the form; repaints leave the entered
            ' values alone.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '-----------------------------------------------------
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            ' The recordset is only assigned by sbbButtonBar_Imprime, so it may still be Nothing
            ' if nothing was printed.
            If Not snpMovimento Is Nothing Then
                snpMovimento.Close()
            End If

        Catch objError As System.Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub mskcdFornecedor_Leave()

        Try

            ' Stops when supValidaCampo rejects the field, and a blank supplier means no supplier
            ' filter.
            If Not supValidaCampo(Me.mskcdFornecedor) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.mskcdFornecedor.Text) Then
                Exit Sub
            End If

            ' A blank name from funProcuraNmFornecedor means the code is not on file, and focus
            ' goes back to the field.
            Me.mskcdFornecedor.Description = funProcuraNmFornecedor(CInt(Me.mskcdFornecedor.Text))
            If Me.mskcdFornecedor.Description = "" Then
                supSMsgBox("Fornecedor não cadastrado !", MB_ICONEXCLAMATION)
                supVoltaCampo(Me.mskcdFornecedor)
                Exit Sub
            End If

            ' A valid supplier locks the field; only subInicializaCampos enables it again.
            Me.mskcdFornecedor.Enabled = False

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub mskCdMaterial_Leave()
        Dim tpMaterial As Short

        Try

            If Not supValidaCampo(Me.mskcdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.mskcdMaterial.Text) Or Val(Me.mskcdMaterial.Text) = 0 Then
                Me.mskcdMaterial.Description = "Todos"

            Else

                ' Checkbox 0 stands for tpMaterial 1, checkbox 1 for 2 and checkbox 2 for 3; the
                ' typed product's type, looked up below, must have its box checked.
                If _
                    Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                        Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked And
                        Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
                    Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked
                    Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked
                    Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked
                End If

                'BUSCA O TIPO DO A PARTIR DO codigo DO PRODUTO
                tpMaterial = funProcuraTpMaterial(Me.mskcdMaterial.Text)

                'Verifica se o produto digitado refere-se ao tipo selecionado
                If tpMaterial = 1 And Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
                    supSMsgBox("Produto não é do tipo selecionado!", MB_ICONEXCLAMATION)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Sub
                End If
                If tpMaterial = 2 And Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
                    supSMsgBox("Produto não é do tipo selecionado!", MB_ICONEXCLAMATION)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Sub
                End If
                If tpMaterial = 3 And Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
                    supSMsgBox("Produto não é do tipo selecionado!", MB_ICONEXCLAMATION)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Sub
                End If

                ' The description lookup is given the type found above; a blank result means the
                ' product is not on file.
                Me.mskcdMaterial.Description = funProcuraDaProduto(CInt(Me.mskcdMaterial.Text), tpMaterial, 0)
                If Me.mskcdMaterial.Description = "" Then
                    supSMsgBox("Produto não cadastrado.", MB_ICONEXCLAMATION)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Sub
                End If

                ' Checking the box removes the blocked-product filter in sbbButtonBar_Imprime, so
                ' the chosen product is listed even if blocked. It stays locked until
                ' subInicializaCampos.
                Me.chkBloqueado.Value = VBRUN.CheckBoxConstants.vbChecked
                Me.chkBloqueado.Enabled = False
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub
    '-----------------------------------------------------
    Public Sub mskdtFinal_Leave()

        Try

            If Not supValidaCampo(Me.mskdtFinal) Then
                Exit Sub
            End If

            ' The order check needs both dates, so it is skipped while the initial date is blank.
            If String.IsNullOrEmpty(Me.mskdtInicial.Text) Then
                Exit Sub
            End If

            If Not supValidaData(Me.mskdtFinal, locdtFinal) Then
                Exit Sub
            End If

            ' Same rule as in sbbButtonBar_Imprime: a positive difference means the initial date
            ' is after the final one.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", Me.mskdtFinal.FormattedText, Me.mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                supSMsgBox("Data inicial maior que a final !", MB_ICONEXCLAMATION)
                supVoltaCampo(Me.mskdtFinal)
                Exit Sub
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Public Sub mskdtInicial_Leave()
        Try

            If Not supValidaCampo(Me.mskdtInicial) Then
                Exit Sub
            End If

            ' A blank initial date is allowed; the order against the final date is checked when
            ' leaving the final field and again at print time.
            If String.IsNullOrEmpty(Me.mskdtInicial.Text) Then
                Exit Sub
            End If

            If Not supValidaData(Me.mskdtInicial, locdtInicial) Then
                Exit Sub
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------
    Private Function Parametros_Cab() As String
        Try

            ' Builds the title fragment in glbSQL, so calling this overwrites any query that
            ' sbbButtonBar_Imprime has placed there. On error it returns Nothing.
            glbSQL = "<@" & glbGenericas.NomeCliente & "@> "

            Return glbSQL

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
        Return Nothing
    End Function
    '-----------------------------------------------------
    Private Sub subInicializaCampos()

        Try
            ' Also used by sbbButtonBar_Limpa after each print, so every default set here applies
            ' again after each report.
            Me.mskcdMaterial.Clear()
            Me.mskcdFornecedor.Clear()

            ' Both Value and Checked are set on each option button to select numeric ordering for
            ' material and supplier.
            Me.optMaterialNumerico.Value = True
            Me.optMaterialNumerico.Checked = True
            Me.optMaterialAlfabetico.Value = False
            Me.optMaterialAlfabetico.Checked = False

            Me.optFornecedorNumerico.Value = True
            Me.optFornecedorNumerico.Checked = True
            Me.optFornecedorAlfabetico.Value = False
            Me.optFornecedorAlfabetico.Checked = False

            Me.chkTipoProduto0.Value = VBRUN.CheckBoxConstants.vbChecked
            Me.chkTipoProduto1.Value = VBRUN.CheckBoxConstants.vbUnchecked
            Me.chkTipoProduto2.Value = VBRUN.CheckBoxConstants.vbUnchecked

            Me.mskcdFornecedor.Enabled = True
            Me.mskcdMaterial.Enabled = True
            Me.mskdtInicial.Enabled = True
            Me.mskdtFinal.Enabled = True
            Me.chkTipoProduto0.Enabled = True
            Me.chkTipoProduto1.Enabled = True
            Me.chkTipoProduto2.Enabled = True

            Me.chkBloqueado.Value = VBRUN.CheckBoxConstants.vbUnchecked
            Me.chkBloqueado.Enabled = True

            ' A blank initial date defaults to day 01 of the current month and year.
            If String.IsNullOrEmpty(Me.mskdtInicial.Text) Then
                Me.mskdtInicial.Text = "01/" & VBLibrary.VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

            ' Adding one month to the initial date and subtracting one day gives the last day of
            ' that month when the initial date is the 1st: 28 or 29 for February, 31 for January.
            If String.IsNullOrEmpty(Me.mskdtFinal.Text) Then
                Me.mskdtFinal.Text = VBLibrary.VB6VariantMethods.DateAdd6("d", -1, VBLibrary.VB6VariantMethods.DateAdd6("m", 1, Me.mskdtInicial.FormattedText))
            End If

        Catch objError As System.Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    '-----------------------------------------------------

End Class
