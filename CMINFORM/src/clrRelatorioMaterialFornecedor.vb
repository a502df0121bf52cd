' Prints a report of materials grouped by supplier from a form's filters. sbbButtonBar_Imprime
' checks the supplier range and product-type boxes, then builds one grouped query over
' MaterialFornecedor, Fornecedor, Produto and MOVIMENTO. It passes the open recordset to one of
' two builders, chosen by chkTotal, and the builder closes it. The detail builder prints one line
' per supplier and material using per-row lookup functions. The totals builder runs a second
' MOVIMENTO query per row and prints every movement, with product, supplier and grand totals.
' Lookup buttons pass picked codes through the shared glbItemSelect, and subInicializaCampos sets
' the defaults on load and after each print.
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports Torravo.CM.modRotinas
Imports VBLibrary
Imports VBLibrary.VB6FixedStringMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Methods
Imports SULibrary
Imports SULibrary.modSUPRINT
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VisualBasic6_Support


''' <summary>
''' Form controller; the control properties are the form's widgets, and the event-named public
''' methods are its handlers.
''' </summary>
Public Class clrRelatorioMaterialFornecedor
    Inherits SULibrary.SUControlador

    Public Property chkTotal As SUControls.ISUCheckBox
    Public Property mskcdProduto As SUControls.ISUMask
    Public Property mskdtInicial As SUControls.ISUMask
    Public Property mskDtFinal As SUControls.ISUMask
    Public Property mskcdFornecedorFinal As SUControls.ISUMask
    Public Property mskcdFornecedorInicial As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property chkTipoProduto1 As SUControls.ISUCheckBox
    Public Property chkTipoProduto0 As SUControls.ISUCheckBox
    Public Property chkTipoProduto2 As SUControls.ISUCheckBox
    Public Property optFornecedorNumerico As SUControls.ISUOptionButton
    Public Property optMaterialNumerico As SUControls.ISUOptionButton
    Public Property optFornecedorAlfabetico As SUControls.ISUOptionButton
    Public Property optMaterialAlfabetico As SUControls.ISUOptionButton

    ''' <summary>
    ''' locCabecalho is rebuilt on every print as the report header; the two date strings are passed
    ''' to supValidaData by the date Leave handlers.
    ''' </summary>
    Private locCabecalho As String = "",
            locdtFinal As String = "",
            locdtInicial As String = "",
            locPrimeiraVez As Boolean

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The product and date filters are editable only in totals mode. Imprime applies them only
    ''' while mskcdProduto is enabled, so in detail mode they are ignored even if filled.
    ''' </summary>
    Public Sub chkTotal_Click()
        If chkTotal.Value = 1 Then
            mskcdProduto.Enabled = True
            mskdtInicial.Enabled = True
            mskDtFinal.Enabled = True
        Else
            mskcdProduto.Enabled = False
            mskdtInicial.Enabled = False
            mskDtFinal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picks the final supplier from the lookup table and copies the chosen code into the field.
    ''' </summary>
    Public Sub mskcdFornecedorFinal_ButtonClick()
        Try

            funConsultaTabela(1, "", False)

            ' glbItemSelect is shared by every lookup, so it is reset right after use. Without
            ' that, a later lookup that is cancelled would still see the previous pick.
            If glbItemSelect <> "" Then
                mskcdFornecedorFinal.Text = glbItemSelect
                glbItemSelect = Null6
                ' Moves focus onward as if the user had tabbed out of the field.
                SendKeys("{TAB}", False)
            End If

        Catch exc As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the final-supplier lookup, but it fills the initial supplier field.
    ''' </summary>
    Public Sub mskcdFornecedorInicial_ButtonClick()
        Try

            funConsultaTabela(1, "", False)

            If glbItemSelect <> "" Then
                mskcdFornecedorInicial.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub


    ''' <summary>
    ''' Product lookup. glbSQL is given the Produto query before funConsultaTabela is called with
    ''' lookup code 12.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()
        Try

            glbSQL = "Select * FROM Produto"
            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Checks the filters, builds and runs the main query, writes the header, then dispatches to a
    ''' builder and clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim lnpmaterialFornecedor As DAORecordset, strTipo As String = ""

        Try
            ' The range check runs only when a final code exists. Val of an empty initial code is
            ' 0, so it passes. Example: initial 15 and final 8 stops here, since 15 > 8.
            If mskcdFornecedorFinal.Text <> "" And Val(mskcdFornecedorInicial.Text) > Val(mskcdFornecedorFinal.Text) Then
                supSMsgBox("O fornecedor final deve ser maior que o inicial!", vbExclamation)
                supVoltaCampo(mskcdFornecedorFinal)
                Exit Sub
            End If

            ' At least one type box must be ticked. This guarantees strTipo below is never empty,
            ' so the "AND ()" clause cannot be produced.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                supSMsgBox("Tipo de Produto não informado !", vbExclamation)
                supVoltaCampo(chkTipoProduto0)
                Exit Sub
            End If


            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The joins use the WHERE clause over four tables. Since MOVIMENTO is joined in, a
            ' supplier/material pair appears only if it has movements.
            glbSQL = "SELECT MaterialFornecedor.*, Produto.tpMaterial"
            glbSQL = glbSQL & " FROM MaterialFornecedor, Fornecedor, Produto, MOVIMENTO"
            glbSQL = glbSQL & " WHERE MaterialFornecedor.cdFornecedor = Fornecedor.cdFornecedor"
            glbSQL = glbSQL & " AND MaterialFornecedor.cdMaterial = Produto.cdMaterial"
            ' Supplier codes must be positive. Both builders rely on this because they use 0 as
            ' their "no supplier yet" start value, so the first row always opens a new supplier
            ' group.
            glbSQL = glbSQL & " AND MaterialFornecedor.cdFornecedor > 0"
            glbSQL = glbSQL & " AND PRODUTO.cdMaterial = MOVIMENTO.cdMaterial"
            glbSQL = glbSQL & " AND MaterialFornecedor.cdFornecedor = MOVIMENTO.cdFornecedor"
            glbSQL = glbSQL & " AND MaterialFornecedor.cdMaterial = MOVIMENTO.cdMaterial"
            glbSQL = glbSQL & " AND FORNECEDOR.cdFornecedor = MOVIMENTO.cdFornecedor"
            ' Empty range ends add no bound, so leaving both blank lists every supplier.
            If mskcdFornecedorInicial.Text <> "" Then
                glbSQL = glbSQL & " AND MaterialFornecedor.cdFornecedor >= " & Val(mskcdFornecedorInicial.Text)
            End If
            If mskcdFornecedorFinal.Text <> "" Then
                glbSQL = glbSQL & " AND MaterialFornecedor.cdFornecedor <= " & Val(mskcdFornecedorFinal.Text)
            End If

            ' Product and date filters follow the enabled state set by chkTotal_Click, not just
            ' whether the fields have text.
            If mskcdProduto.Enabled Then
                If mskcdProduto.Text <> "" Then
                    glbSQL = glbSQL & " AND Produto.cdMaterial=" & Val(mskcdProduto.Text)
                End If
                ' Here the date bounds apply only when both dates are filled. The totals builder,
                ' by contrast, applies each date on its own.
                If mskdtInicial.Text <> "" And mskDtFinal.Text <> "" Then
                    ' Dates are written month-first between # signs, the date literal form used
                    ' throughout this query text.
                    glbSQL = glbSQL & " AND MOVIMENTO.DTMOVIMENTO >=#" & Format6(mskdtInicial.FormattedText, "mm/dd/yyyy") & "#"
                    glbSQL = glbSQL & " AND MOVIMENTO.DTMOVIMENTO <=#" & Format6(mskDtFinal.FormattedText, "mm/dd/yyyy") & "#"

                End If
            End If
            ' Each ticked box adds one tpMaterial test joined by OR: box 0 maps to 1, box 1 to 2,
            ' box 2 to 3. Ticking boxes 0 and 2 gives " tpMaterial = 1  OR  tpMaterial = 3 ".
            strTipo = ""

            If chkTipoProduto0.Value = 1 Then
                If strTipo <> "" Then
                    strTipo = strTipo & " OR "
                End If

                strTipo = strTipo & " tpMaterial = 1 "

            End If

            If chkTipoProduto1.Value = 1 Then
                If strTipo <> "" Then
                    strTipo = strTipo & " OR "
                End If

                strTipo = strTipo & " tpMaterial = 2 "

            End If

            If chkTipoProduto2.Value = 1 Then
                If strTipo <> "" Then
                    strTipo = strTipo & " OR "
                End If

                strTipo = strTipo & " tpMaterial = 3 "

            End If

            ' The parentheses keep the OR terms from escaping the AND conditions above.
            glbSQL = glbSQL & " AND (" & strTipo & ")"

            ' GROUP BY folds the many MOVIMENTO rows of a supplier/material pair into one row.
            ' ORDER BY is left ending in a comma and is completed by the material-order option
            ' below.
            If optFornecedorNumerico.Value Then
                glbSQL = glbSQL & " GROUP BY MaterialFornecedor.cdFornecedor, MaterialFornecedor.cdMaterial, Produto.tpMaterial, Produto.DaMaterial"
                glbSQL = glbSQL & " ORDER BY Produto.tpMaterial, MaterialFornecedor.cdFornecedor, "
                'Ordem Alfabética
            Else
                glbSQL = glbSQL & " GROUP BY MaterialFornecedor.cdFornecedor, MaterialFornecedor.cdMaterial, Produto.tpMaterial, Fornecedor.nmFantasia, Produto.DaMaterial"
                glbSQL = glbSQL & " ORDER BY Produto.tpMaterial, Fornecedor.nmFantasia, "
            End If

            ' Example: numeric supplier with alphabetic material gives "ORDER BY
            ' Produto.tpMaterial, MaterialFornecedor.cdFornecedor, Produto.daMaterial". Type
            ' always sorts first, so one supplier can show up once under each type.
            If optMaterialNumerico.Value Then
                glbSQL = glbSQL & "MaterialFornecedor.cdMaterial "
                'Ordem Alfabética
            Else
                glbSQL = glbSQL & "Produto.daMaterial "
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpDynaset, glbPlataforma, lnpmaterialFornecedor) Then Exit Sub

            '-- se não tem dados para listar
            If lnpmaterialFornecedor.EOF Then
                ' With no rows, the recordset is closed, the pointer is restored and the form is
                ' cleared before leaving.
                supSMsgBox("Não existem dados para imprimir !", vbExclamation)
                lnpmaterialFornecedor.Close()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supLimpaForm(Form)
                Exit Sub
            End If

            ' The header is built from segments wrapped in "<@" and "@>": client name,
            ' material-order label, then the supplier range or a blank segment.
            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
            If optMaterialNumerico.Value Then
                locCabecalho = locCabecalho & "<@Númerica@>"
            Else
                locCabecalho = locCabecalho & "<@Alfabética@>"
            End If

            If String.IsNullOrEmpty(mskcdFornecedorInicial.Text) And String.IsNullOrEmpty(mskcdFornecedorFinal.Text) Then
                locCabecalho = locCabecalho & "<@ @>"
            Else
                ' In "0000;;####" the third section formats zero. An empty final code, which Val
                ' turns into 0, therefore prints blank. Example: initial 3 and no final gives
                ' "0003 a ".
                locCabecalho = locCabecalho & "<@ Intervalo de Fornecedores: " & Format6(Val(mskcdFornecedorInicial.Text), "0000") & " a " & Format6(Val(mskcdFornecedorFinal.Text), "0000;;####") & "@>"
            End If

            ' The pointer is set to normal while the report is initialized, then back to hourglass
            ' while the body is built. If initialization fails, the recordset is closed here,
            ' since no builder will receive it.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            If Not supInicializaRelatorio(30, locCabecalho, Nothing) Then
                lnpmaterialFornecedor.Close()
                Exit Sub
            End If
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The builder called owns the recordset from here on and closes it, on success and in
            ' its error handler.
            If chkTotal.Value = 1 Then
                subMontaRelatorioFornecedorTotais(lnpmaterialFornecedor)
            Else
                subMontaRelatorioFornecedorMaterial(lnpmaterialFornecedor)
            End If
            supFinalizaRelatorio(Nothing)

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' After a successful print the form goes back to its defaults through
            ' sbbButtonBar_Limpa.
            sbbButtonBar_Limpa()
        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Restores the defaults and puts focus on the first type box.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            subInicializaCampos()
            supVoltaCampo(chkTipoProduto0)

        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form's look and button permissions before setting the field defaults.
    ''' </summary>
    Public Sub Form_Load()
        Try

            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)
            supAtribuiPermissaoBotoes(Form)

            subInicializaCampos()


        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' supLimpaForm runs on every repaint of the form.
    ''' </summary>
    Public Sub Form_Paint()
        supLimpaForm(Form)
    End Sub

    ''' <summary>
    ''' Validates the final supplier, shows its fantasy name as the field description, and rejects a
    ''' final code lower than the initial one.
    ''' </summary>
    Public Sub mskcdFornecedorFinal_Leave()

        Try

            If Not supValidaCampo(mskcdFornecedorFinal) Then
                Exit Sub
            End If

            ' A blank final code means no upper bound, so the name lookup and range check are
            ' skipped.
            If String.IsNullOrEmpty(mskcdFornecedorFinal.Text) Then Exit Sub

            mskcdFornecedorFinal.Description = funProcuraNmFornecedor(mskcdFornecedorFinal.Text)

            ' Val turns an empty initial code into 0, so with no initial code any positive final
            ' code passes.
            If Val(mskcdFornecedorInicial.Text) > Val(mskcdFornecedorFinal.Text) Then
                supSMsgBox("O fornecedor final deve ser maior que o fornecedor inicial!", vbExclamation)
                supVoltaCampo(mskcdFornecedorFinal)
                Exit Sub
            End If
        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the initial supplier and shows its name. The range is checked only when leaving
    ''' the final field or when printing.
    ''' </summary>
    Public Sub mskcdFornecedorInicial_Leave()

        Try

            If Not supValidaCampo(mskcdFornecedorInicial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdFornecedorInicial.Text) Then Exit Sub

            mskcdFornecedorInicial.Description = funProcuraNmFornecedor(mskcdFornecedorInicial.Text)
        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the product code and fills its description; a blank code skips the lookup.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Try

            If Not supValidaCampo(mskcdProduto) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdProduto.Text) Then Exit Sub
            mskcdProduto.Description = funProcuraDsProduto(mskcdProduto.Text, 0)
        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Validates the final date and requires it not to fall before the initial date.
    ''' </summary>
    Public Sub mskdtFinal_Leave()

        Try
            If Not supValidaCampo(mskDtFinal) Then Exit Sub
            If supValidaData(mskDtFinal, locdtFinal) Then
                ' AndAlso keeps CDate6 from being applied to an empty initial date. Equal dates
                ' are accepted because the test is strictly less-than.
                If mskdtInicial.Text <> "" AndAlso CDate6(mskDtFinal.FormattedText) < CDate6(mskdtInicial.FormattedText) Then
                    supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)
                    supVoltaCampo(mskDtFinal)
                End If
            End If


        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Only validates the initial date; ordering against the final date is checked when the final
    ''' field is left.
    ''' </summary>
    Public Sub mskdtInicial_Leave()

        Try
            If Not supValidaCampo(mskdtInicial) Then Exit Sub
            supValidaData(mskdtInicial, locdtInicial)

        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Defaults: only type box 0 ticked, numeric ordering for both supplier and material, filters
    ''' cleared, and chkTotal set to 1, which selects the totals builder.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try

            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            mskcdFornecedorInicial.Clear()
            mskcdFornecedorFinal.Clear()

            ' Both Value and Checked are set on each option button; Imprime reads Value.
            optFornecedorNumerico.Value = True
            optFornecedorNumerico.Checked = True
            optFornecedorAlfabetico.Value = False
            optFornecedorAlfabetico.Checked = False

            optMaterialNumerico.Value = True
            optMaterialNumerico.Checked = True
            optMaterialAlfabetico.Value = False
            optMaterialAlfabetico.Checked = False

            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            mskcdProduto.Clear()
            mskDtFinal.Clear()
            mskdtInicial.Clear()
            chkTotal.Value = 1

        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Detail builder: one heading per supplier, then one line per material, filled by lookup
    ''' functions keyed by supplier and material codes. It prints the number of supplier headings at
    ''' the end and closes the recordset it was given.
    ''' </summary>
    Public Sub subMontaRelatorioFornecedorMaterial(ByVal snpParametro As DAORecordset)
        Dim intFornecedor As Integer
        Dim locLinha As String
        Dim locCliente As String
        Dim locMaterial As VB6FixedString
        Dim locNotaEntrada As VB6FixedString
        Dim locDtUltCompra As VB6FixedString
        Dim locQtdeComprada As String
        Dim locValorComprado As String
        Dim locCustoMedio As String
        Dim locTotalFornecedor As VB6FixedString
        Dim locCont As Double

        On Error GoTo ErrorHandler

        locCliente = ""
        locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"
        ' Fixed-length strings pad or cut their text to the given width, here 39, 15, 10 and 40.
        ' This keeps the columns under the header line aligned.
        locMaterial = New VB6FixedString(39)
        locNotaEntrada = New VB6FixedString(15)
        locDtUltCompra = New VB6FixedString(10)
        locQtdeComprada = ""
        locValorComprado = ""
        locCustoMedio = ""
        locTotalFornecedor = New VB6FixedString(40)
        locCont = 0

        ' intFornecedor starts at 0, and the query allows only positive supplier codes, so the
        ' first row always prints a heading.
        snpParametro.MoveFirst()

        Do While Not snpParametro.EOF
            If glbRelatorioCancelado Then Exit Do

            ' A heading is printed when the supplier code changes from the previous row. Because
            ' the rows sort by type first, a supplier listed under two types gets two headings and
            ' is counted twice.
            If snpParametro("cdFornecedor").Value <> intFornecedor Then
                locCont = locCont + 1
                locTotalFornecedor.Value = "Fornecedor: " & snpParametro("cdFornecedor").Value & " - " & funProcuranmFantasia(snpParametro("cdFornecedor").Value)
                locCliente = Space(2) & locTotalFornecedor.Value
                locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"

                ' glbSaltouPagina is checked before printing, and the column header is repeated on
                ' a new page.
                If glbSaltouPagina Then
                    supImprimeLinha(locLinha, "<N>")
                End If
                supImprimeLinha("", "")
                supImprimeLinha(locCliente, "")
                supImprimeLinha("", "")
                intFornecedor = snpParametro("cdFornecedor").Value
            End If

            ' The material code is right-aligned in 6 characters. Example: code 42 becomes "
            ' 42", followed by " - " and the product description.
            locMaterial.Value = Right(Space(6) & Format6(snpParametro("cdMaterial").Value, "0"), 6) & " - " & funProcuraDaProduto(snpParametro("cdMaterial").Value, snpParametro("tpMaterial").Value, 0)
            locNotaEntrada.Value = funProcuraNotaUltimaCompra(snpParametro("cdFornecedor").Value, snpParametro("cdMaterial").Value)
            locDtUltCompra.Value = funProcuraUltimaCompra(snpParametro("cdFornecedor").Value, snpParametro("cdMaterial").Value)
            locQtdeComprada = Format6(funProcuraQtdeUltimaCompra(snpParametro("cdFornecedor").Value, snpParametro("cdMaterial").Value), glbMascaraQtdeMaterial.Mascara)
            locValorComprado = Format6(funProcuraValorUltimaCompra(snpParametro("cdFornecedor").Value, snpParametro("cdMaterial").Value), "#,##0.00")
            locCustoMedio = Format6(funProcuraCustoUltimaCompra(snpParametro("cdFornecedor").Value, snpParametro("cdMaterial").Value), "#,##0.0000")

            ' Codes 1 and 2 have their own labels; any other value gets the third label. The
            ' labels are padded to 19 characters so the material column starts at the same place.
            locCliente = If(snpParametro("tpMaterial").Value = 1, "Material de Consumo", If(snpParametro("tpMaterial").Value = 2, "Bens Patrimoniais  ", "Obras e Serviços   "))
            locCliente = locCliente & Space(2) & locMaterial.Value
            locCliente = locCliente & Space(2) & locNotaEntrada.Value
            locCliente = locCliente & Space(3) & locDtUltCompra.Value
            ' Numeric columns are right-aligned by padding with spaces up to a fixed width.
            ' Example: "1,234.50" has 8 characters, so 7 spaces go before it in the 15-wide
            ' column. A longer value makes the count negative, which Space rejects, and control
            ' goes to ErrorHandler.
            locCliente = locCliente & Space(15 - Len(locQtdeComprada)) & locQtdeComprada
            locCliente = locCliente & Space(15 - Len(locValorComprado)) & locValorComprado
            locCliente = locCliente & Space(13 - Len(locCustoMedio)) & locCustoMedio

            locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"

            If glbSaltouPagina Then
                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha("", "")
            End If
            supImprimeLinha(locCliente, "")

            snpParametro.MoveNext()
        Loop
        ' Cancelling with glbRelatorioCancelado leaves the loop early, but these closing lines
        ' still print.
        supImprimeLinha("", "")
        supImprimeLinha(" Total de fornecedores listados: " & locCont, "<N>")

        snpParametro.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Closes the caller's recordset before reporting the error, so it is not left open.
ErrorHandler:
        snpParametro.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Totals builder: for each grouped supplier/material row it queries that pair's movements and
    ''' prints one line per movement. It adds a product total after each row, a supplier total when
    ''' the supplier changes and a grand total at the end.
    ''' </summary>
    Public Sub subMontaRelatorioFornecedorTotais(ByVal snpParametro As DAORecordset)
        Dim locRecordset As DAORecordset
        Dim locTotalGeral As Decimal
        Dim locTotalFornecedor As Decimal
        Dim locTotalProduto As Decimal
        Dim locLinha As String
        Dim locCliente As String
        Dim locControleProduto As Integer
        Dim locMaterial As VB6FixedString
        Dim locNotaEntrada As VB6FixedString
        Dim locDtUltCompra As VB6FixedString
        Dim locQtdeComprada As String
        Dim locValorComprado As String
        Dim locCustoMedio As String
        Dim locTotalFornecedorX As VB6FixedString
        Dim locCont As Double
        Dim locCodigoFornecedor As Integer
        Dim lnpProduto As Short
        Dim lnpFornecedor As Short
        Dim lnsFornecedor As String

        On Error GoTo ErrorHandler

        locCliente = ""
        locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"
        ' locCodigoFornecedor stays 0 until the first movement is printed. After that it holds the
        ' supplier of the last printed movement, so it changes only for rows that have movements.
        locCodigoFornecedor = 0
        locMaterial = New VB6FixedString(39)
        locNotaEntrada = New VB6FixedString(15)
        locDtUltCompra = New VB6FixedString(10)
        locQtdeComprada = ""
        locValorComprado = ""
        locCustoMedio = ""
        locTotalFornecedorX = New VB6FixedString(40)
        locCont = 0
        lnpProduto = 0
        lnpFornecedor = 0
        lnsFornecedor = ""

        snpParametro.MoveFirst()

        Do While Not snpParametro.EOF

            If glbRelatorioCancelado Then Exit Do

            ' The supplier heading is prepared here but printed only inside the movement loop. A
            ' supplier whose materials have no movements in range gets no heading and is not
            ' counted.
            If snpParametro("cdFornecedor").Value <> locCodigoFornecedor Then
                locTotalFornecedorX.Value = "Fornecedor: " & snpParametro("cdFornecedor").Value & " - " & funProcuranmFantasia(snpParametro("cdFornecedor").Value)
                locCliente = Space(2) & locTotalFornecedorX.Value
                locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"

                If glbSaltouPagina Then
                    supImprimeLinha(locLinha, "<N>")
                End If

            End If

            ' locControleProduto is reset for each grouped row, so the first movement of a
            ' material always shows its type and material columns.
            locControleProduto = 0
            glbSQL = "Select cdMaterial,cdFornecedor,dtMovimento, qtdeComprada, nrDocumento, "
            glbSQL = glbSQL & " vlCustoItem,nrSerie, vlPrecoUnitario,"
            glbSQL = glbSQL & " (qtdeComprada*vlPrecoUnitario)as Total"
            glbSQL = glbSQL & " From Movimento"
            glbSQL = glbSQL & " Where cdMaterial=" & snpParametro("cdMaterial").Value

            'IMPRIMIR SÓ AS ENTRADAS DE NOTA FISCAL, COMPRA DIRETA E AJUSTE
            glbSQL = glbSQL & " And cdOperacao IN (7, 12, 13)"
            ' Operation codes 7, 12 and 13 are kept, and rows are newest first.
            glbSQL = glbSQL & " AND cdFornecedor =" & snpParametro("cdFornecedor").Value

            ' Each date bound applies on its own here. Example: with only an initial date, the
            ' main query has no date filter but this query still starts from that date.
            If Not String.IsNullOrEmpty(mskdtInicial.Text) Then
                glbSQL = glbSQL & " And dtmovimento>=#" & Format6(mskdtInicial.FormattedText, "mm/dd/yyyy") & "#"
            End If
            If Not String.IsNullOrEmpty(mskDtFinal.Text) Then
                glbSQL = glbSQL & " And dtmovimento<=#" & Format6(mskDtFinal.FormattedText, "mm/dd/yyyy") & "#"
            End If

            glbSQL = glbSQL & " ORDER BY dtMovimento DESC"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpDynaset, glbPlataforma, locRecordset) Then Exit Sub

            ' The recordset is opened here per grouped row and closed after its loop.
            Do While Not locRecordset.EOF

                ' Only the first supplier's heading is printed here. Later headings are printed in
                ' the supplier-change branch below.
                If locCodigoFornecedor = 0 Then
                    supImprimeLinha("", "")
                    supImprimeLinha(locCliente, "")
                    supImprimeLinha("", "")
                    locCont = locCont + 1
                End If

                ' Marks that this row had at least one movement, so its product total is printed
                ' after the loop.
                lnpProduto = -1
                locMaterial.Value = Format6(locRecordset("cdMaterial").Value, "000000") & " - " & funProcuraDaProduto(snpParametro("cdMaterial").Value, snpParametro("tpMaterial").Value, 0)
                locNotaEntrada.Value = locRecordset("nrDocumento").Value
                locDtUltCompra.Value = Format6(locRecordset("dtMovimento").Value, "dd/mm/yyyy")
                locQtdeComprada = Format6(locRecordset("qtdeComprada").Value, glbMascaraQtdeMaterial.Mascara)
                locValorComprado = Format6(locRecordset("vlPrecoUnitario").Value, "#,##0.00")
                locCustoMedio = Format6(locRecordset("vlCustoItem").Value, "#,##0.00")

                ' On a supplier change, the pending total of the previous supplier is printed
                ' first. Its amount is then added to the grand total and the supplier total is
                ' reset.
                If snpParametro("cdFornecedor").Value <> locCodigoFornecedor Then

                    ' lnsFornecedor is still empty before the first supplier, so nothing is
                    ' printed then.
                    If Len(Trim(lnsFornecedor)) > 0 Then
                        lnpFornecedor = -1
                        supImprimeLinha(lnsFornecedor, "")
                    End If

                    locTotalGeral = locTotalGeral + locTotalFornecedor
                    locTotalFornecedor = 0

                    ' For the first supplier the heading was already printed above, so it is not
                    ' repeated here.
                    If Len(Trim(locCliente)) > 0 AndAlso locCodigoFornecedor <> 0 Then
                        supImprimeLinha("", "")
                        supImprimeLinha(locCliente, "")
                        supImprimeLinha("", "")
                        locCont = locCont + 1
                    Else
                        ' 60 spaces equals the 19-character type label plus 2 spaces plus the
                        ' 39-character material field, which leaves those columns blank.
                        locCliente = Space(60)
                    End If

                    ' On the first movement of the row, the blank columns are replaced with the
                    ' type label and material.
                    If locControleProduto <> locRecordset("cdMaterial").Value Then
                        locCliente = If(snpParametro("tpMaterial").Value = 1, "Material de Consumo", If(snpParametro("tpMaterial").Value = 2, "Bens Patrimoniais  ", "Obras e Serviços   "))
                        locCliente = locCliente & Space(2) & locMaterial.Value

                    End If

                Else

                    ' Later movements of the same supplier start blank, so the type and material
                    ' columns appear only on the first line of each material.
                    locCliente = Space(60)

                    If locControleProduto <> locRecordset("cdMaterial").Value Then
                        locCliente = If(snpParametro("tpMaterial").Value = 1, "Material de Consumo", If(snpParametro("tpMaterial").Value = 2, "Bens Patrimoniais  ", "Obras e Serviços   "))
                        locCliente = locCliente & Space(2) & locMaterial.Value
                    End If

                End If

                ' The column spacing (1, 2, 16, 15, 13) differs from the detail builder's and
                ' follows this layout of the header line.
                locControleProduto = locRecordset("cdMaterial").Value
                locCliente = locCliente & Space(1) & locNotaEntrada.Value
                locCliente = locCliente & Space(2) & locDtUltCompra.Value
                locCliente = locCliente & Space(16 - Len(locQtdeComprada)) & locQtdeComprada
                locCliente = locCliente & Space(15 - Len(locValorComprado)) & locValorComprado
                locCliente = locCliente & Space(13 - Len(locCustoMedio)) & locCustoMedio

                locLinha = "TIPO PRODUTO         MATERIAL                                 NOTA/SERIE      ÚLTIMA COMPRA    QUANTIDADE          VALOR    CUSTO MÉDIO"

                If glbSaltouPagina Then
                    supImprimeLinha(locLinha, "<N>")
                    supImprimeLinha("", "")
                End If
                supImprimeLinha(locCliente, "")

                ' The Total column is quantity times unit price. Example: 3 at 10.00 plus 2 at
                ' 12.50 gives a product total of 55.00.
                locTotalProduto = locTotalProduto + locRecordset("Total").Value
                locRecordset.MoveNext()
                ' Set after printing, so the next movement of the same supplier takes the
                ' no-change branch.
                locCodigoFornecedor = snpParametro("cdFornecedor").Value

            Loop
            locRecordset.Close()

            ' The product total is printed only if the row had movements, then added to the
            ' supplier total and reset.
            If lnpProduto <> 0 Then
                locCliente = Space(2) & "Total por Produto: " & Format6(locTotalProduto, "#,##0.00")
                supImprimeLinha(locCliente, "")
                locTotalFornecedor = locTotalFornecedor + locTotalProduto
                locTotalProduto = 0
                lnpProduto = 0
            End If

            ' Rebuilt after every grouped row with the running supplier total. It is printed at
            ' the next supplier change or after the loop.
            lnsFornecedor = Space(2) & "Total por Fornecedor: " & Format6(locTotalFornecedor, "#,##0.00")

            snpParametro.MoveNext()

        Loop
        ' The last supplier's total has no later supplier change to add it, so it is added to the
        ' grand total here.
        locTotalGeral = locTotalGeral + locTotalFornecedor
        supImprimeLinha(lnsFornecedor, "")
        supImprimeLinha("", "")
        supImprimeLinha(" Total Geral: " & Format6(locTotalGeral, "#,##0.00"), "<N>")
        supImprimeLinha(" Total de Fornecedores Listados: " & locCont, "<N>")

        ' This routine closes the recordset it received; the caller does not close it again.
        snpParametro.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Closes the caller's recordset before showing the translated error.
ErrorHandler:
        snpParametro.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

        Resume
    End Sub


End Class
