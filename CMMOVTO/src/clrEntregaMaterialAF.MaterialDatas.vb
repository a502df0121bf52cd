' Handles the leave, enter and key events of a material-delivery form, checking each field in turn
' and filling the dependent fields from the database. Leaving the material code reads the open
' snpxRef recordset to work out the quantity still to deliver. It then loads stock balance,
' average cost and the fuel tank, and caches physical-location balances in locMaterialLocalFisico.
' The tank, emission and movement date checks each return a Boolean to their leave handler, which
' locks the field on success. The material grid is virtual: its Fetch event reads cells from the
' 1-based locMaterial array, which the double-click and Return key copy back into the entry
' fields.
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports CM.Comum
Imports [AS].Comum


Partial Public Class clrEntregaMaterialAF
    Inherits SUControlador

#Region "Controls"

#End Region

    Public Sub [mskCdMaterial_Leave]()
        Try
            ' Moving focus into the material grid skips all validation, so the user can pick a row
            ' without the still-empty code being rejected first.
            If Form.ActiveControl6 Is trgMaterial Then
                Exit Sub
            End If

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            ' An empty code is only accepted once at least one material is listed; the dependent
            ' fields are then cleared and focus moves to the button bar instead of continuing.
            ' VB's And is not short-circuit, so both sides are always evaluated.
            If String.IsNullOrEmpty(mskcdMaterial.Text) And UBound6(locMaterial, 1) > 0 Then
                lbldaMaterial.Caption = ""
                txtqtdeEntregar.Clear()
                mskCdTanqueCombustivel.Clear()
                lblDsTanqueCombustivel.Caption = ""
                txtqtdeFornecida.Clear()
                txtsldQuantidade.Clear()
                txtvlCustoMedio.Clear()
                Call supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If Not ValidaCdMaterial() Then Exit Sub

            ' Reset first so a previous material's fuel flag never carries over; it only becomes
            ' -1 when the integration flag is on, the product is released and its type is 2.
            locCombustivel = 0
            If glbParInIntegradoAF <> 0 Then '20/05/2009 - LUCRO AF
                glbSQL = "SELECT Produto.cdMaterial, Produto.inLiberaAF, TipoMaterial.inControleIndividual, TipoMaterial.cdTpMaterial "
                glbSQL = glbSQL & " FROM Produto, TipoMaterial"
                glbSQL = glbSQL & " WHERE Produto.cdtpMaterialAF = TipoMaterial.CdTpMaterial"
                glbSQL = glbSQL & " AND Produto.cdMaterial=" & CInt(mskcdMaterial.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.snpBD, glbPlataforma, snpAlimentaAF) Then Exit Sub
                If Not snpAlimentaAF.EOF Then
                    ' Individual control is recorded whenever the product row exists, even if the
                    ' product is not released.
                    glfControleIndividual = (funControleIndividual(mskcdMaterial.Text, 0) <> 0)
                    If CBool(snpAlimentaAF("InLiberaAF").Value) Then 'LIBERADO PARA ABASTECIMENTO NO AF
                        If snpAlimentaAF("CdTpMaterial").Value = 2 Then 'COMBUSTIVEL
                            mskCdTanqueCombustivel.Enabled = True
                            locCombustivel = -1 'DEFINE QUE É COMBUSTIVEL
                        Else
                            mskCdTanqueCombustivel.Enabled = False 'SE FOR COMBUSTIVEL, TANQUE FICA HABILITADO
                            locCombustivel = 0
                        End If
                    End If
                End If '07/02/2019 - LUCRO AF
                snpAlimentaAF.Close()
            End If

            ' snpxRef is read here but not opened, so it must already be on the requisition line
            ' for this material. When requested equals supplied, the quantities come from the
            ' matching locMaterial entry. Otherwise the remainder is delivered: requested 10 and
            ' supplied 4 give 6 to deliver and 10 as locqtdeRequisitado.
            If snpxRef("Requisitado").Value = snpxRef("Fornecido").Value Then
                For locIndice = 1 To UBound6(locMaterial, 1)
                    If CInt(locMaterial(locIndice).cdMaterial) = CDbl(mskcdMaterial.Text) Then
                        locqtdeEntregar = locMaterial(locIndice).qtdeFornecida
                        locqtdeRequisitado = locMaterial(locIndice).qtdeFornecida
                        txtqtdeEntregar.Text = locqtdeEntregar
                        mskCdTanqueCombustivel.Text = locMaterial(locIndice).cdTanqueCombustivel
                        lblDsTanqueCombustivel.Caption = funProcuraTanqueCombustivel(mskCdTanqueCombustivel.Text, locCapacidadeTanque, locSaldoTanque, locMaterialTanque)
                        ' The tank comes from the existing entry, so the field is locked even if
                        ' the fuel check above enabled it.
                        mskCdTanqueCombustivel.Enabled = False
                        Exit For
                    End If
                Next
            Else
                locqtdeEntregar = snpxRef("Requisitado").Value - snpxRef("Fornecido").Value
                locqtdeRequisitado = snpxRef("Requisitado").Value
                txtqtdeEntregar.Text = locqtdeEntregar
                ' The tank comes from the requisition line and is locked, overriding any enabling
                ' done by the fuel check.
                mskCdTanqueCombustivel.Text = snpxRef("CdTqCombustivel").Value
                lblDsTanqueCombustivel.Caption = funProcuraTanqueCombustivel(mskCdTanqueCombustivel.Text, locCapacidadeTanque, locSaldoTanque, locMaterialTanque)
                mskCdTanqueCombustivel.Enabled = False
            End If
            ' Every read of snpxRef must happen before it is closed below.
            locqtdeFornecido = snpxRef("Fornecido").Value
            ' With glbDtAnterior set, balance and average cost are taken as of the movement date;
            ' otherwise the current values are used. Cost is always shown with four decimals,
            ' quantity with the material quantity mask.
            If glbDtAnterior <> 0 Then '20/08/2004
                txtvlCustoMedio.Text = Format6(funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CDate6(mskdtMovimento.FormattedText), 0), "0.0000", 0, 0)
                txtsldQuantidade.Text = Format6(funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0)
            Else
                txtvlCustoMedio.Text = Format6(funProcuravlCustoMedioSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text), "0.0000", 0, 0)
                txtsldQuantidade.Text = Format6(funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0)
            End If
            snpxRef.Close()
            ' The whole cache is scanned without early exit; a material already cached is not
            ' queried again, so leaving the field twice does not duplicate its locations.
            Dim fAchou As Boolean = False
            If UBound6(locMaterialLocalFisico, 1) > 0 Then
                For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                    If CDbl(mskcdMaterial.Text) = locMaterialLocalFisico(locIndice).cdMaterial Then
                        fAchou = True
                    End If
                Next
            End If

            If Not fAchou Then
                glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.snpBD, glbPlataforma, snpSaldoLocalFisico) Then Exit Sub

                While Not snpSaldoLocalFisico.EOF

                    ' The array grows by one per database row, so entries stay 1-based as the scan
                    ' above expects.
                    ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)

                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                    ' Both the new quantity and the previous quantity start at a formatted zero,
                    ' since nothing has been assigned to this location yet.
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0)
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0)

                    snpSaldoLocalFisico.MoveNext()
                End While
            End If

            ' Focus goes to the supplied-quantity field only after every lookup succeeded; any
            ' earlier Exit Sub leaves focus where validation put it.
            Call supVoltaCampo(txtqtdeFornecida)

        Catch Exc As Exception
            ' Errors are translated from the VB Err object and shown as a critical message, so the
            ' handler never rethrows.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function [ValidaCdTanqueCombustivel]() As Boolean
        ValidaCdTanqueCombustivel = False
        Try
            ' An empty tank code fails without a lookup.
            If Not supCampoPreenchido(mskCdTanqueCombustivel) Then Exit Function
            ' Besides the description, the lookup is given locCapacidadeTanque, locSaldoTanque and
            ' locMaterialTanque; an empty description is treated as an unregistered tank.
            lblDsTanqueCombustivel.Caption = funProcuraTanqueCombustivel(mskCdTanqueCombustivel.Text, locCapacidadeTanque, locSaldoTanque, locMaterialTanque)
            If String.IsNullOrWhiteSpace(lblDsTanqueCombustivel.Caption) Then
                supSMsgBox(String.Format("Tanque de Combustível não cadastrado no {0}.", "GOVBR AF"), vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskCdTanqueCombustivel)
                Exit Function
            End If
            ' A tank is only accepted when its material equals the code in the material field.
            If locMaterialTanque <> mskcdMaterial.Text Then
                supSMsgBox(String.Format("Combustível não está neste Tanque no {0}.", "GOVBR AF"), vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskCdTanqueCombustivel)
                Exit Function
            End If
            ValidaCdTanqueCombustivel = True
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub [mskCdTanqueCombustivel_Leave]()
        Try
            If Not supValidaCampo(mskCdTanqueCombustivel) Then Exit Sub
            ' The Boolean result is not used further; the validator already shows the message and
            ' returns focus.
            If Not ValidaCdTanqueCombustivel() Then Exit Sub
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub [mskdtEmissao_Enter]()
        Try

            ' An empty emission date defaults to the movement date when the field is entered.
            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaDtEmissao() As Boolean
        ValidaDtEmissao = False
        Try
            If Not supValidaData(mskdtEmissao, locData) Then Exit Function

            ' DateDiff counts days from emission to movement, so a negative result means emission
            ' is later: emission on the 10th and movement on the 8th give -2 and are rejected.
            If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskdtEmissao)
                Exit Function
            End If

            ' Here the count runs from emission to requisition, so a positive result means
            ' emission is earlier than the requisition. Together the two checks keep requisition
            ' <= emission <= movement.
            If DateDiff6("d", mskdtEmissao.FormattedText, mskdtRequisicao.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                supSMsgBox("Data de Emissão não pode ser menor que a data da Requisição.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskdtEmissao)
                Exit Function
            End If
            ValidaDtEmissao = True
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub [mskdtEmissao_Leave]()
        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub
            ' The emission date is only checked once warehouse, requisition number, receipt number
            ' and both reference dates are present and valid.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
            If Not supCampoPreenchido(txtnrRequisicao) Then Exit Sub
            If Not supCampoPreenchido(txtnrRecibo) Then Exit Sub
            If Not supValidaData(mskdtMovimento, locData) Then Exit Sub
            If Not supValidaData(mskdtRequisicao, locData) Then Exit Sub
            If Not ValidaDtEmissao() Then Exit Sub
            ' Disabling the field locks the accepted date against further edits.
            mskdtEmissao.Enabled = False
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function [ValidaDtMovimento]() As Boolean
        ValidaDtMovimento = False
        Try
            If Not supValidaData(mskdtMovimento, locData) Then Exit Function
            ' A date rejected by funDataMaior fails without refocusing here.
            If funDataMaior(mskdtMovimento) Then Exit Function
            ' The warehouse-specific check refocuses the movement date when it refuses the date.
            If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText)) Then
                Call supVoltaCampo(mskdtMovimento)
                Exit Function
            End If
            ValidaDtMovimento = True
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub [mskdtMovimento_Leave]()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub
            If Not ValidaDtMovimento() Then Exit Sub
            ' The movement date is locked after it passes, as with the emission date.
            mskdtMovimento.Enabled = False
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgMaterial_DblClick()
        Try
            ' Row 0 and an empty list are ignored because locMaterial is used from index 1.
            If trgMaterial.RowIndex = 0 Then Exit Sub
            If UBound6(locMaterial, 1) = 0 Then Exit Sub
            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
            txtqtdeFornecida.Text = locMaterial(trgMaterial.RowIndex).qtdeFornecida
            mskCdTanqueCombustivel.Text = locMaterial(trgMaterial.RowIndex).cdTanqueCombustivel

            supVoltaCampo(mskcdMaterial)
            ' The Tab keystroke moves focus off the material field, so its leave handling runs
            ' with the copied values.
            modRotinas.SendKeys("{TAB}", False)

        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The grid asks for each cell by row and column; values come straight from locMaterial, so Row
    ''' must be a valid index into it.
    ''' </summary>
    Public Sub [trgMaterial_Fetch](ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col
                Case 1
                    ' The "0" format shows the code without decimals.
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = Format6(locMaterial(Row).qtdeFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.TrgMask), 0, 0)
                Case 4
                    Value = locMaterial(Row).cdTanqueCombustivel
                Case 5
                    ' Column 5 summarises the two control flags; both set gives the combined
                    ' label, neither gives "Nenhum".
                    If locMaterial(Row).inControleLocalFisico And locMaterial(Row).inControleVencimento Then
                        Value = "Venc./Local"
                    ElseIf locMaterial(Row).inControleLocalFisico Then
                        Value = "Local Físico"
                    ElseIf locMaterial(Row).inControleVencimento Then
                        Value = "Vencimento"
                    Else
                        Value = "Nenhum"
                    End If
            End Select

        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = Keys.Delete And UBound6(locMaterial, 1) > 0 Then
            ElseIf KeyCode = Keys.Return Then
                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
                txtqtdeFornecida.Text = locMaterial(trgMaterial.RowIndex).qtdeFornecida

                supVoltaCampo(mskcdMaterial)
            End If

        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub [txtnrRecibo_Enter]()
        Try
            ' A receipt number is proposed only when the field is empty and a movement date
            ' exists, so one typed by the user is kept.
            If String.IsNullOrEmpty(txtnrRecibo.Text) And Not String.IsNullOrEmpty(mskdtMovimento.FormattedText) Then
                txtnrRecibo.Text = funProximoRecibo(mskcdAlmoxarifado.Text, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))
                ' When glbinReciboGeral is 0, numbering is per year and the year is appended:
                ' number 125 becomes "125/" followed by the four-digit year of the movement date.
                If glbinReciboGeral = 0 Then txtnrRecibo.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If
        Catch Exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
