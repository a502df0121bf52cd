' Controller logic for entering the items of a donation note: field-leave handlers validate the
' material code, emission and movement dates, note number and receipt number, and grid handlers
' move items between the input fields and the grid. Items live in the 1-based array locMaterial,
' and trgMaterial reads it through trgMaterial_Fetch, so grid row N is always locMaterial(N).
' Leaving the material code also appends that material's per-location balances to
' locMaterialLocalFisico. locIncluiMaterialFornecedor carries the supplier-material decision from
' one item to the next. Each handler catches any exception and shows a translated error, and each
' Valida function then returns False.
Option Strict Off
Option Explicit On

Imports CM.Comum
Imports [AS].Comum
Imports SUControls
Imports SULibrary
Imports VBLibrary

Partial Public Class clrDoacao
    Inherits SUControlador

    ''' <summary>
    ''' Passed as the second argument to every supValidaData call here; nothing in this file reads
    ''' it directly.
    ''' </summary>
    Private locData As Object

    ''' <summary>
    ''' Runs checks in order and stops at the first failure: grid focus, field validation, blank
    ''' code, code lookup. It then fills the item fields, checks the supplier once per note, and
    ''' finally loads location balances.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try

            ' When focus has moved into the grid, the grid's DblClick or KeyDown handler fills the
            ' fields instead, so validating here would act on a code that is about to be replaced.
            If Form.ActiveControl6 Is trgMaterial Then
                Exit Sub
            End If

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            ' On desktop, leaving the code blank passes focus to the button bar instead of
            ' reporting an empty required code.
            If supAmbienteDesktop() AndAlso String.IsNullOrEmpty(mskcdMaterial.Text) Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If Not ValidaCdMaterial() Then
                Exit Sub
            End If

            ' The fields are cleared first so values from the previous material never remain when
            ' the new one is only partly found.
            If Not snpMaterial.EOF Then

                mskcdMaterial.Description = ""
                txtsgUnidade.Clear()
                txtqtdeMaterial.Clear()
                txtvlCustoUnitario.Clear()
                txtvlCustoMedio.Clear()

                ' Index 0 is skipped because items start at 1. When the code is already on the
                ' note, its stored values are shown and its grid row selected. For example, a
                ' match at locMaterial(3) sets RowIndex to 3. The Exit Sub then skips the supplier
                ' check and the location loading, since both already ran for that item.
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)

                    'Verifica se o Material informado já existe nos Materiais da Nota
                    If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                        mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
                        txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
                        txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                        txtvlCustoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                        txtvlCustoMedio.Text = locMaterial(locIndice).vlCustoMedio
                        trgMaterial.RowIndex = locIndice
                        Exit Sub
                    End If
                Next locIndice

                'Procura por Descrição e Unidade do Material
                mskcdMaterial.Description = snpMaterial("daMaterial").Value
                ' For a new item, both cost fields start from the same average balance cost at the
                ' warehouse and movement date, formatted to four decimals.
                txtsgUnidade.Text = funProcuraSgUnidadeMedidaMaterial(mskcdMaterial.Text)
                txtvlCustoMedio.Text = VB6Methods.Format6(funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, 0), "0.0000", 0, 0)
                txtvlCustoUnitario.Text = VB6Methods.Format6(funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, 0), "0.0000", 0, 0)

                ' A value of 0 means the supplier question has not yet been settled for this note.
                ' Once it is -1, every later material skips this block.
                If locIncluiMaterialFornecedor = 0 Then

                    'Verifica se o Fornecedor está cadastrado para fornecer o Material digitado
                    glbSQL = "Select cdMaterial FROM MaterialFornecedor WHERE cdFornecedor = " & Val(mskcdFornecedor.Text)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.CONCUR_READ_ONLY, glbPlataforma, snpxRef) Then
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If

                    Dim locMaterialHabilitado As Boolean = False
                    ' A supplier with no linked materials at all counts as enabled, and the flag
                    ' is set so the query is not repeated for the rest of the note.
                    If snpxRef.EOF Then
                        locMaterialHabilitado = True
                        locIncluiMaterialFornecedor = -1
                    End If

                    ' Scans every linked material without stopping early; a single match is enough
                    ' to enable the item.
                    While Not snpxRef.EOF
                        If snpxRef("cdMaterial").Value = CInt(mskcdMaterial.Text) Then
                            locMaterialHabilitado = True
                        End If
                        snpxRef.MoveNext()
                    End While
                    snpxRef.Close()

                    'Pergunta para incluir Material para o Fornecedor
                    If Not locMaterialHabilitado Then
                        ' Answering Yes sets the flag for the whole note, so later unlinked
                        ' materials are accepted without asking again. Any other answer returns
                        ' focus to the code and skips the location loading.
                        Select Case supFMsgBox("Fornecedor não está habilitado a fornecer este material." & vbCr & vbCr & "Habilitar os materiais desta Nota?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, 0)
                            Case MsgBoxResult.Yes
                                locIncluiMaterialFornecedor = -1
                            Case Else
                                supVoltaCampo(mskcdMaterial)
                                Exit Sub
                        End Select
                    End If

                End If
            End If

            ' Reached for a valid code even when snpMaterial is at EOF. It loads every
            ' physical-location balance for this warehouse and material.
            glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND cdMaterial = " & Val(mskcdMaterial.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.CONCUR_READ_ONLY, glbPlataforma, snpSaldoLocalFisico) Then
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            While Not snpSaldoLocalFisico.EOF

                Dim locExiste = False
                ' A location counts as already loaded only when warehouse, material and reduced
                ' location code all match. This keeps repeated visits to the same code from adding
                ' duplicate rows.
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
                    If Val(locMaterialLocalFisico(locIndice).cdAlmoxarifado) = CDbl(mskcdAlmoxarifado.Text) And Val(locMaterialLocalFisico(locIndice).cdMaterial) = CDbl(mskcdMaterial.Text) And Val(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido) = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value Then
                        locExiste = True
                    End If
                Next locIndice

                If Not locExiste Then

                    ' Grows the array by one and fills the new last slot. The stored balance goes
                    ' to sldQuantidade, and both the entered and previous quantities start as zero
                    ' in the input-field quantity mask.
                    ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.CampoEntrada), 0, 0)
                    locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.CampoEntrada), 0, 0)

                End If

                snpSaldoLocalFisico.MoveNext()

            End While

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Suggests the movement date as the emission date, but only when the emission date is still
    ''' empty.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()

        Try

            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' DateDiff in days from emission to movement is negative only when the emission date falls
    ''' after the movement date. For example, emission on the 10th and movement on the 8th gives -2
    ''' and is rejected, while the same day gives 0 and passes.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean
        Dim functionReturnValue = False
        Try

            If Not supValidaData(mskdtEmissao, locData) Then
                Exit Function
            End If

            If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a data de movimento!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                supVoltaCampo(mskdtEmissao)
                Exit Function
            End If

            functionReturnValue = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
        Return functionReturnValue
    End Function

    ''' <summary>
    ''' The movement date is validated before ValidaDtEmissao because the comparison reads
    ''' mskdtMovimento.FormattedText.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()
        Try

            If Not supValidaCampo(mskdtEmissao) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtMovimento, locData) Then
                Exit Sub
            End If

            If Not ValidaDtEmissao() Then
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Three checks in order: date format, then funDataMaior (a True result fails validation), then
    ''' the warehouse-specific check in funVerificaDtMovimento. Only the last one returns focus to
    ''' the field here.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        Dim functionReturnValue = False
        Try

            If Not supValidaData(mskdtMovimento, locData) Then
                Exit Function
            End If

            If funDataMaior(mskdtMovimento) Then
                Exit Function
            End If

            If Not modCMLIB.funVerificaDtMovimento(mskcdAlmoxarifado.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(mskdtMovimento)
                Exit Function
            End If

            functionReturnValue = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
        Return functionReturnValue
    End Function


    ''' <summary>
    ''' Once valid, the movement date is disabled so it stays fixed while the emission check and the
    ''' average-cost lookups use it.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()
        Try

            If Not supValidaCampo(mskdtMovimento) Then
                Exit Sub
            End If

            If Not ValidaDtMovimento() Then
                Exit Sub
            End If

            mskdtMovimento.Enabled = False

            'Verifica se o NBC esta liberado no ano da data do movimento
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(VB6Methods.CDate6(mskdtMovimento.FormattedText)))

            ' Outside the desktop environment, an empty emission date is filled here with the
            ' movement date.
            If Not supAmbienteDesktop() AndAlso String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The note number only has to be filled in; no format or uniqueness check is made here.
    ''' </summary>
    Private Function ValidaNrNota() As Boolean
        Dim functionReturnValue = False
        Try

            If Not supCampoPreenchido(msknrNota) Then
                Exit Function
            End If

            functionReturnValue = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
        Return functionReturnValue
    End Function

    Public Sub msknrNota_Leave()
        Try

            If Not supValidaCampo(msknrNota) Then
                Exit Sub
            End If

            If Not ValidaNrNota() Then
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only the "Estorna" event is routed; any other event name is ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Select Case parEvento
            Case "Estorna"
                cmdEstorno_Click()
        End Select
    End Sub

    ''' <summary>
    ''' Row 0 is ignored. Otherwise the item's stored values are copied into the fields, focus goes
    ''' back to the code, and the TAB leaves that field, so mskCdMaterial_Leave runs for the loaded
    ''' code and finds it among the note's items.
    ''' </summary>
    Public Sub trgMaterial_DblClick()
        Try

            If trgMaterial.RowIndex = 0 Then
                Exit Sub
            End If

            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
            txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade
            txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
            txtvlCustoUnitario.Text = locMaterial(trgMaterial.RowIndex).vlPrecoUnitario
            txtvlCustoMedio.Text = locMaterial(trgMaterial.RowIndex).vlCustoMedio
            supVoltaCampo(mskcdMaterial)
            modRotinas.SendKeys("{TAB}", False)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when excluirLinha is set, and uses trgMaterial.RowIndex rather than the Row
    ''' argument. The note value first drops by that item's price times quantity, e.g. 2.50 × 4 =
    ''' 10.00. Later items then shift down one slot as clones and the array shrinks by one. With 4
    ''' items, deleting row 2 moves items 3 and 4 into slots 2 and 3, sets Rows to 3 and selects row
    ''' 3.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try

            If excluirLinha Then

                txtVlNota.Text = VB6Methods.Format6(CDec(txtVlNota.Text) - (CDec(locMaterial(trgMaterial.RowIndex).vlPrecoUnitario) * CDec(locMaterial(trgMaterial.RowIndex).qtdeMaterial)), "#,##0.00", 0, 0)

                For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
                Next locIndice

                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)

                trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
                trgMaterial.RowIndex = trgMaterial.Rows

                mskcdMaterial.Clear()
                txtsgUnidade.Clear()
                txtqtdeMaterial.Clear()
                txtvlCustoUnitario.Clear()
                txtvlCustoMedio.Clear()

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the text for grid columns 1 to 6 straight from locMaterial(Row). Column 6 is
    ''' computed as price times quantity, so 2.5 × 4 shows "10.00". Any other column leaves Value
    ''' unchanged.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try

            Select Case col
                Case 1
                    Value = VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = VB6Methods.Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.GradeBonus), 0, 0)
                Case 5
                    Value = VB6Methods.Format6(locMaterial(Row).vlPrecoUnitario, "0.0000", 0, 0)
                Case 6
                    Value = VB6Methods.Format6((CDec(locMaterial(Row).vlPrecoUnitario) * CDec(locMaterial(Row).qtdeMaterial)), "#,##0.00", 0, 0)
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only Enter reacts. It copies the selected item into the fields like DblClick does, but sends
    ''' focus to the note number and sends no TAB, so the material leave handler does not run.
    ''' </summary>
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

            If KeyCode <> vbKeyReturn Then
                Exit Sub
            Else
                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
                txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade
                txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                txtvlCustoMedio.Text = locMaterial(trgMaterial.RowIndex).vlCustoMedio
                txtvlCustoUnitario.Text = locMaterial(trgMaterial.RowIndex).vlPrecoUnitario
                supVoltaCampo(msknrNota)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' A blank receipt number is accepted. A filled one must first pass the numbering-year format
    ''' check for glbinReciboGeral, and then no Recibo row may exist with the same warehouse and
    ''' number.
    ''' </summary>
    Private Function ValidaNrRecibo() As Boolean
        Dim functionReturnValue = False

        Dim snpReciboConsulta As DAORecordset

        Dim locSQL As New Text.StringBuilder

        Try

            If Not String.IsNullOrWhiteSpace(txtnrRecibo.Text) Then

                If Not funConsisteCampoNumeracaoAno(txtnrRecibo.Text, glbinReciboGeral) Then
                    supVoltaCampo(txtnrRecibo)
                    Exit Function
                End If

                locSQL.Clear()
                locSQL.AppendLine("SELECT *")
                locSQL.AppendLine("  FROM Recibo")
                locSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
                locSQL.AppendLine("   AND nrRecibo = {0}", fugAjustaCampoSQL(txtnrRecibo.Text, enuContainerDataType.Char, False))

                If Not supCreateRecordset(locSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.CONCUR_READ_ONLY, glbPlataforma, snpReciboConsulta) Then
                    supVoltaCampo(txtnrRecibo)
                    Exit Function
                End If

                'Documento já foi usado?
                If Not snpReciboConsulta.EOF Then
                    snpReciboConsulta.Close()
                    supSMsgBox("Recibo de Entrega já cadastrado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    supVoltaCampo(txtnrRecibo)
                    Exit Function

                End If
                snpReciboConsulta.Close()

            End If

            functionReturnValue = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
        Return functionReturnValue
    End Function

    Public Sub txtnrRecibo_Leave()
        Try

            If Not supValidaCampo(txtnrRecibo) Then
                Exit Sub
            End If

            If Not ValidaNrRecibo() Then
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only this warehouse's requisitions with idOrigem 0, using the query placed in glbSQL.
    ''' A non-empty glbItemSelect afterwards is copied into the field, and a TAB moves on from it.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()
        Try
            'Seleciona Requisição
            glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND idOrigem = 0"

            funConsultaTabela(20, "", False)

            If CBool(glbItemSelect <> "") Then
                txtnrRequisicao.Text = CStr(glbItemSelect)
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so the value returned by funInibeCaracter replaces the typed key for the
    ''' caller.
    ''' </summary>
    Public Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short)
        Try

            KeyAscii = funInibeCaracter(KeyAscii)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
