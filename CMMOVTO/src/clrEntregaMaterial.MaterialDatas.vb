' Validates the material being delivered against a requisition and handles the form's date fields
' and material grid. Leaving mskcdMaterial runs ValidaCdMaterial. It resolves the typed code and
' checks that the material exists. It then computes the quantity still to deliver from Movimento,
' fills in average cost and balance, and caches per-location balances in locMaterialLocalFisico.
' The date Leave handlers chain their checks and disable each field once it is accepted, so dates
' are entered in a fixed order. The grid events read locMaterial by row number starting at 1.
' Every routine traps errors with On Error and shows the translated message; the Boolean
' validators then return False.
Imports [AS].Comum
Imports CM.Comum
Imports System.Text
Imports VBLibrary
Imports SULibrary

Partial Public Class clrEntregaMaterial
   Inherits SULibrary.SUControlador

    Private Function ValidaCdMaterial() As Boolean
        Dim locSql As New StringBuilder()

      ' Set first so that every Exit Function below and the LocalErr path return False; only the
      ' end of the routine sets True.
      ValidaCdMaterial = False

      On Error GoTo LocalErr

      If supCampoPreenchido(mskcdMaterial) Then
            ' Codes longer than six characters or not numeric go to
            ' modVinculaMaterialFabricante.funProcuraCdMaterialFabrica. For example "1234567" or
            ' "AB12" is replaced by the code it returns, and a blank result rejects the entry.
            If Len(mskcdMaterial.Text) > 6 Or Not IsNumeric(mskcdMaterial.Text) Then
                Dim locNewCodigo As String = modVinculaMaterialFabricante.funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

                If Not String.IsNullOrWhiteSpace(locNewCodigo) Then
                    mskcdMaterial.Text = locNewCodigo
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If
            ' From here the text must be numeric, because CInt is applied to it repeatedly; a
            ' conversion failure jumps to LocalErr and the function returns False.
            lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1)
         If lbldaMaterial.Caption = "" Then
            supSMsgBox("Material não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdMaterial)
            Exit Function
         End If
         ' This routine shows no message when funVerificaMaterial fails; it only puts focus back
         ' on the material field.
         If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
            supVoltaCampo(mskcdMaterial)
            Exit Function
         End If
         lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(mskcdMaterial.Text))
         ' When locAplicacao is True, the requisition query and the cost and balance fields are
         ' skipped entirely, and only the location cache below is filled.
         If Not locAplicacao Then

                locSql.Clear()
                locSql.AppendLine("SELECT SUM(Movimento.qtdeFornecida) AS Fornecido")
                locSql.AppendLine("     , SUM(Movimento.qtdeRequisitada) AS Requisitado")
                locSql.AppendLine("  FROM Movimento")
                ' Sums the supplied and requested quantities for operation codes 1 and 2, for this
                ' warehouse, material and requisition number, giving one row per material.
                locSql.AppendLine(" WHERE (cdOperacao = 1 Or cdOperacao = 2)")
                locSql.AppendLine("   And cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.enuContainerDataType_Numeric))
                locSql.AppendLine("   And cdMaterial = {0}", mskcdMaterial.Text)
                locSql.AppendLine("   And nrDocumento= {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.enuContainerDataType_Numeric))
                locSql.AppendLine(" GROUP BY cdMaterial")
                If Not supCreateRecordset(locSql.ToString(), Nothing, glbDatabase, glbDataBaseODBC, enuRecordsetType.enuRecordsetType_ForwardOnly, glbPlataforma, snpxRef) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If
            ' No row means the material does not appear on this requisition.
            If snpxRef.EOF Then
               supSMsgBox("Material não cadastrado na requisição.", vbExclamation)
               supVoltaCampo(mskcdMaterial)
               Exit Function
            End If
            ' If the requisition is fully supplied, both quantities are taken from qtdeFornecida
            ' of the matching locMaterial entry, and they stay unchanged if no entry matches.
            ' Otherwise the quantity to deliver is the remainder: requested 10 and supplied 4
            ' gives 6 to deliver, with locqtdeRequisitado set to 10.
            If snpxRef("Requisitado").Value = snpxRef("Fornecido").Value Then
               ' Starts at 1 because entry 0 of locMaterial is never used for items.
               For locIndice = 1 To UBound(locMaterial)
                  If CInt(locMaterial(locIndice).cdMaterial) = CDbl(mskcdMaterial.Text) Then
                     locqtdeEntregar = locMaterial(locIndice).qtdeFornecida
                     locqtdeRequisitado = locMaterial(locIndice).qtdeFornecida
                     txtqtdeEntregar.Text = CStr(locqtdeEntregar)
                     Exit For
                  End If
               Next locIndice
            Else
               locqtdeEntregar = snpxRef("Requisitado").Value - snpxRef("Fornecido").Value
               locqtdeRequisitado = snpxRef("Requisitado").Value
               txtqtdeEntregar.Text = CStr(locqtdeEntregar)
            End If
            locqtdeFornecido = snpxRef("Fornecido").Value
            ' glbDtAnterior selects the balance and average cost as of the movement date instead
            ' of the current ones. Cost is shown with four decimals and quantity with the
            ' configured quantity mask.
            If glbDtAnterior Then
               txtvlCustoMedio.Text = Format(funProcuravlCustoMedioSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), CDate(mskdtMovimento.FormattedText)), "0.0000")
               txtsldQuantidade.Text = Format(funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), CDate(mskdtMovimento.FormattedText)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara_Quantidade))
            Else
               txtvlCustoMedio.Text = Format(funProcuravlCustoMedioSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)), "0.0000")
               txtsldQuantidade.Text = Format(funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara_Quantidade))
            End If
            snpxRef.Close()

         End If
         ' locMaterialLocalFisico caches location balances per material, and entry 0 is unused.
         ' The query below runs only the first time a material is validated, so revisiting the
         ' field adds no duplicate rows.
         Dim loMaterialLocalFisico As Boolean = False
         If UBound(locMaterialLocalFisico) > 0 Then
            For locIndice = 1 To UBound(locMaterialLocalFisico)
               If CDbl(mskcdMaterial.Text) = locMaterialLocalFisico(locIndice).cdMaterial Then
                  loMaterialLocalFisico = True
               End If
            Next
         End If
         If loMaterialLocalFisico = False Then
            locSql.Clear()
            If glbDtAnterior Then
               ' For this warehouse and material, takes the latest entry dated on or before the
               ' movement date, ordered by date and entry number. The row is kept only if its
               ' balance is positive and the material's earliest movement is no later than that
               ' date.
               locSql.AppendLine("SELECT M1.cdLocalFisicoReduzido")
               locSql.AppendLine("     , M1.sldQuantidade")
               locSql.AppendLine("  FROM MovimentoLocalFisico M1")
               locSql.AppendLine(" WHERE M1.cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.enuContainerDataType_Numeric))
               locSql.AppendLine("   And M1.cdMaterial = {0}", mskcdMaterial.Text)
               locSql.AppendLine("   And (SELECT TOP 1 dtmovimento")
               locSql.AppendLine("          FROM MOVIMENTOLOCALFISICO M2")
               locSql.AppendLine("         WHERE M1.cdAlmoxarifado = M2.cdAlmoxarifado")
               locSql.AppendLine("           And M1.cdmaterial = M2.cdmaterial")
               locSql.AppendLine("         ORDER BY M2.dtmovimento")
               locSql.AppendLine("              , M2.nrLancamento) <= {0}", fugAjustaCampoSQL(mskdtMovimento.FormattedText, enuContainerDataType.enuContainerDataType_DateTime))
               locSql.AppendLine("   And M1.nrlancamento = (SELECT TOP 1 (M3.nrlancamento)")
               locSql.AppendLine("                            FROM MOVIMENTOLOCALFISICO M3")
               locSql.AppendLine("                           WHERE M3.cdAlmoxarifado = M1.cdAlmoxarifado")
               locSql.AppendLine("                             And M3.cdmaterial = M1.cdmaterial")
               locSql.AppendLine("                             And M3.dtmovimento <= {0}", fugAjustaCampoSQL(mskdtMovimento.FormattedText, enuContainerDataType.enuContainerDataType_DateTime))
               locSql.AppendLine("                           ORDER BY M3.dtmovimento DESC")
               locSql.AppendLine("                                  , M3.nrlancamento DESC)")
               locSql.AppendLine("   And M1.sldquantidade > 0")
               locSql.AppendLine(" ORDER BY M1.dtMovimento DESC")
            Else
               ' Current balances per location; the loop below needs the columns
               ' cdLocalFisicoReduzido and sldQuantidade from this table.
               locSql.AppendLine("Select *")
               locSql.AppendLine("  FROM SaldoLocalFisico")
               locSql.AppendLine(" WHERE cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.enuContainerDataType_Numeric))
               locSql.AppendLine("   And cdMaterial = {0}", mskcdMaterial.Text)
            End If

            If Not supCreateRecordset(locSql.ToString(), Nothing, glbDatabase, glbDataBaseODBC, enuRecordsetType.enuRecordsetType_ForwardOnly, glbPlataforma, snpSaldoLocalFisico) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If
            'Tratamento da Movimentação de Material
            Do While Not snpSaldoLocalFisico.EOF
               ' Each row grows the array by one, and ReDim Preserve keeps the earlier entries.
               ' Both quantity fields start as a zero formatted with the quantity mask, and the
               ' location description is looked up for each row.
               ReDim Preserve locMaterialLocalFisico(0 To UBound(locMaterialLocalFisico) + 1)
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = CInt(mskcdMaterial.Text)
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(CInt(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value))
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = Format(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara_Quantidade))
               locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = Format(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara_Quantidade))
               snpSaldoLocalFisico.MoveNext()
            Loop
            snpSaldoLocalFisico.Close()
         End If

      End If

      ' Also reached when the material field is empty, so an empty field counts as valid here.
      ValidaCdMaterial = True

      Exit Function

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Function

   ''' <summary>
   ''' Validation is skipped when focus moves into trgMaterial; the grid's DblClick and KeyDown
   ''' handlers then fill the field themselves.
   ''' </summary>
   Public Sub mskCdMaterial_Leave()
      On Error GoTo LocalErr

      If Me.Form.ActiveControl Is trgMaterial Then
         Exit Sub
      End If
      If Not supValidaCampo(mskcdMaterial) Then
         Exit Sub
      End If

      ' An empty code while items are loaded clears the detail fields and sends focus to the
      ' button bar. With no items loaded, ValidaCdMaterial is still called.
      If String.IsNullOrEmpty(mskcdMaterial.Text) And UBound(locMaterial) > 0 Then
         lbldaMaterial.Caption = ""
         lblDsUnidade.Caption = ""
         txtqtdeEntregar.Text = 0
         txtqtdeFornecida.Clear()
         txtsldQuantidade.Clear()
         txtvlCustoMedio.Clear()
         supVoltaCampo(sbbButtonBar)
         Exit Sub
      End If

      ' The result is discarded, because ValidaCdMaterial already shows messages and returns focus
      ' on failure.
      ValidaCdMaterial()

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   ''' <summary>
   ''' Defaults an empty emission date to the movement date when the field is entered.
   ''' </summary>
   Public Sub mskdtEmissao_Enter()

      On Error GoTo LocalErr

      If String.IsNullOrEmpty(mskdtEmissao.Text) Then
         mskdtEmissao.Text = mskdtMovimento.Text
      End If

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   ''' <summary>
   ''' Requires requisition date ≤ emission date ≤ movement date. With a requisition on the 10th and
   ''' movement on the 15th, an emission on the 16th gives DateDiff −1 and is rejected, and one on
   ''' the 9th gives +1 and is rejected.
   ''' </summary>
   Private Function ValidaDtEmissao() As Boolean

      ValidaDtEmissao = False

      On Error GoTo LocalErr

      If Not supValidaData(mskdtEmissao) Then Exit Function
      If Not supValidaData(mskdtRequisicao) Then Exit Function
      If (DateDiff("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText) < 0) Then
         supSMsgBox("Data de Emissão não pode ser maior que a Data de Movimento.", vbExclamation)
         supVoltaCampo(mskdtEmissao)
         Exit Function
      End If
      If (DateDiff("d", mskdtEmissao.FormattedText, mskdtRequisicao.FormattedText) > 0) Then
         supSMsgBox("Data de Emissão não pode ser menor que a Data da Requisição.", vbExclamation)
         supVoltaCampo(mskdtEmissao)
         Exit Function
      End If

      ValidaDtEmissao = True

      Exit Function

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Function

   Public Sub mskdtEmissao_Leave()

      On Error GoTo LocalErr

      ' Emission is checked only after warehouse, requisition and a valid movement date exist.
      ' Once accepted, the field is disabled and cannot be edited again.
      If Not supValidaCampo(mskdtEmissao) Then Exit Sub
      If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
      If Not supCampoPreenchido(txtnrRequisicao) Then Exit Sub
      If Not supValidaData(mskdtMovimento) Then Exit Sub
      If Not ValidaDtEmissao() Then Exit Sub
      mskdtEmissao.Enabled = False

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   ''' <summary>
   ''' A date is rejected when funDataMaior reports it or when funVerificaDtMovimento refuses it for
   ''' the warehouse. Only the latter returns focus here.
   ''' </summary>
   Public Function ValidaDtMovimento() As Boolean

      ValidaDtMovimento = False

      On Error GoTo LocalErr

      If Not supValidaData(mskdtMovimento) Then Exit Function
      If funDataMaior(mskdtMovimento) Then Exit Function

      If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate(mskdtMovimento.FormattedText)) Then
         supVoltaCampo(mskdtMovimento)
         Exit Function
      End If

      ValidaDtMovimento = True

      Exit Function

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Function

   Public Sub mskdtMovimento_Leave()

      On Error GoTo LocalErr

      If Not supValidaCampo(mskdtMovimento) Then Exit Sub
      If Not ValidaDtMovimento() Then Exit Sub
      ' Locking the movement date and only then enabling the receipt number enforces the order in
      ' which the header is filled in.
      mskdtMovimento.Enabled = False
      txtnrRecibo.Enabled = True

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   Public Sub trgMaterial_DblClick()

      On Error GoTo LocalErr

      ' Row 0 and an empty item list are ignored, because locMaterial items start at index 1.
      If trgMaterial.RowIndex = 0 Then Exit Sub
      If UBound(locMaterial) = 0 Then Exit Sub
      mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
      lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
      lblDsUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
        txtqtdeFornecida.Text = Format6(locMaterial(trgMaterial.RowIndex).qtdeFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara_Entrada))

        ' The remaining balance for this material on the requisition decides below whether the
        ' cancel-balance option can be offered. The checkbox starts checked if the item already
        ' has a cancelled quantity.
        Dim locSaldoQuantidade As Decimal = (New clsMovimento).RetornaSaldoQuantidadeEntregaPorMaterialPorRequisicao(mskcdAlmoxarifado.Text, locMaterial(trgMaterial.RowIndex).cdMaterial, txtnrRequisicao.Text)

        chkZerarSaldoRemanescente.Value = If(locMaterial(trgMaterial.RowIndex).qtdeCancelada > 0, 1, 0)

        ' condicao que verifica se o usuário logado possui permissao para visualizacao dos campos "Cancelar Saldo Pendente Requisição"'
        If Convert.ToDecimal(txtqtdeFornecida.Text) < locSaldoQuantidade And glfPossuiPermissaoCancelarSaldoPendente Then
            ' Shown only when the supplied quantity is below the remaining balance, for example 3
            ' against 5, and the user has the permission. ocxButtonInfo mirrors the checkbox in
            ' both branches.
            chkZerarSaldoRemanescente.Visible = True
            ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
        Else
            chkZerarSaldoRemanescente.Visible = False
            ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
        End If

        ' Focus returns to the material field only while Grava is enabled. The TAB sent next moves
        ' on from whichever control has focus; from the material field, that runs
        ' mskCdMaterial_Leave and validates the code.
        If sbbButtonBar.Buttons("Grava").Enabled Then supVoltaCampo(mskcdMaterial)
        SendKeys("{TAB}")
      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   ''' <summary>
   ''' Supplies cell text on demand, with Row used directly as the locMaterial index. Column 5
   ''' summarises the two control flags, and columns outside 1 to 6 leave Value unchanged.
   ''' </summary>
   Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

      On Error GoTo LocalErr

      Select Case col
         Case 1
            Value = Format6(locMaterial(Row).cdMaterial, "0")
         Case 2
            Value = locMaterial(Row).nmMaterial
         Case 3
            Value = locMaterial(Row).NmUnidade
         Case 4
            Value = Format6(locMaterial(Row).qtdeFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara_TotalReal))
         Case 5
            If locMaterial(Row).inControleLocalFisico And locMaterial(Row).inControleVencimento Then
                        Value = "Venc./Local"
                    ElseIf locMaterial(Row).inControleLocalFisico Then
                        Value = "Local Físico"
                    ElseIf locMaterial(Row).inControleVencimento Then
                        Value = "Vencimento"
                    Else
                        Value = "Nenhum"
                    End If
         Case 6 ' Requisição qtdeCancelada
            Value = Format6(locMaterial(Row).qtdeCancelada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara_TotalReal))
      End Select

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

   ''' <summary>
   ''' Delete is swallowed while items exist. Enter copies the selected row into the fields without
   ''' DblClick's balance check or checkbox logic.
   ''' </summary>
   Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

      On Error GoTo LocalErr

      If KeyCode = vbKeyDelete And UBound(locMaterial) > 0 Then Exit Sub

      If KeyCode = vbKeyReturn Then
        mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
        lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
        lblDsUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
        ' Assigned unformatted, unlike DblClick, which applies the entry mask.
        txtqtdeFornecida.Text = locMaterial(trgMaterial.RowIndex).qtdeFornecida

         supVoltaCampo(mskcdMaterial)
      End If

      Exit Sub

LocalErr:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub
End Class
