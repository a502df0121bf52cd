' Event handlers for a stock balance adjustment ("Acerto de saldo") screen: they validate the
' reason, the movement date and the material, then load the material's balance. Leaving the
' material field requires a filled reason. It then rejects a date earlier than the material's
' latest adjustment (operations 8 and 9) and recalculates the material's movements. It then loads
' average cost and quantity, either as of the movement date or current, and fills the grid. The
' handlers share glbSQL, which holds both queries and message text, and glbItemSelect, which the
' lookups fill.
Imports [AS].Comum
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modRECALC
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Partial Public Class clrAcertoVenc
    Inherits SUControlador

    ''' <summary>
    ''' Shows the average cost with four decimals; later code parses this caption back with CDec to
    ''' decide whether the adjustment may proceed.
    ''' </summary>
    Public WithEvents lblCustoMedio As ISULabel

    ''' <summary>
    ''' Displays the glfControle value returned by funIdentificaMaterial for the chosen material.
    ''' </summary>
    Public WithEvents lblGLFControle As ISULabel

    ''' <summary>
    ''' Runs the whole load sequence: date check, recalculation, movement check, cost and quantity
    ''' lookup, then grid. Any failure either clears the form or returns focus to the material
    ''' field.
    ''' </summary>
    Sub mskCdMaterial_Leave()

        Dim rstMaterial, rstAlmoxarifado As DAORecordset

        Try

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub
            ' The material cannot be loaded before a reason is chosen; without one, leaving the
            ' field does nothing.
            If Not supCampoPreenchido(mskcdMotivo) Then Exit Sub

            mskcdMaterial.Description = funProcuradsMaterial(CInt(mskcdMaterial.Text))

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            glfControle = funIdentificaMaterial(CInt(mskcdMaterial.Text))

            lblGLFControle.Caption = CStr(glfControle)

            'não será permitido realizar insert com data de movimento anterior aos acertos já feitos
            glbSQL = "SELECT TOP 1 M1.DTMOVIMENTO, M1.NRDOCUMENTO FROM MOVIMENTO AS M1"
            ' Val turns empty or non-numeric warehouse text into 0, while CInt on bad material
            ' text throws and lands in the Catch block.
            glbSQL &= " WHERE M1.CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
            glbSQL &= " AND M1.CDMATERIAL = " & CInt(mskcdMaterial.Text)
            glbSQL &= " AND M1.CDOPERACAO IN (8, 9)"
            glbSQL &= " AND M1.DTMOVIMENTO = "
            glbSQL &= "     (SELECT MAX(M2.DTMOVIMENTO) FROM MOVIMENTO AS M2"
            glbSQL &= "     WHERE M2.CDALMOXARIFADO = M1.CDALMOXARIFADO"
            glbSQL &= "     AND M2.CDMATERIAL = M1.CDMATERIAL"
            glbSQL &= "     AND M2.NRLANCAMENTO = M1.NRLANCAMENTO"
            glbSQL &= "     AND M2.DTMOVIMENTO = M1.DTMOVIMENTO"
            glbSQL &= "     AND M2.NRDOCUMENTO = M1.NRDOCUMENTO)"
            ' TOP 1 with descending date order picks the most recent adjustment row for this
            ' warehouse and material.
            glbSQL &= " ORDER BY DTMOVIMENTO DESC"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpDAO, glbPlataforma, rstMaterial) Then Exit Sub
            With rstMaterial
                If Not .EOF Then
                    ' The comparison is strict. If the last adjustment is dated 10/05, a movement
                    ' dated 09/05 is rejected, while 10/05 or later passes.
                    If CDate6(mskdtMovimento.Text) < CDate6(rstMaterial("dtMovimento").Value) Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        ' glbSQL is reused here as the message buffer; the next query assignment
                        ' overwrites it.
                        glbSQL = "Não é possível realizar o Acerto de Saldo nesta data." & vbCr
                        glbSQL &= "Existe um Acerto de Saldo para este material gravado com o número " & rstMaterial("nrDocumento").Value
                        glbSQL &= " no dia " & rstMaterial("dtMovimento").Value & "." & vbCr
                        glbSQL &= "Para realizar a gravação de um Acerto de Saldo com data anterior ao acima informado, "
                        glbSQL &= "será necessário realizar a exclusão do Acerto " & rstMaterial("nrDocumento").Value & "."
                        supSMsgBox(glbSQL, vbExclamation)
                        .Close()
                        ' Rejection clears the whole form rather than only the date, so the user
                        ' starts over.
                        supLimpaForm(Form)
                        Exit Sub
                    End If
                End If
                .Close()
            End With

            ' The recalculation start is the warehouse's dtBloqueio when one is set (COALESCE
            ' turns NULL into 0). Otherwise it is the earliest dtMovimento for that
            ' warehouse.
            glbSQL = "select top 1 M.cdAlmoxarifado, " &
                     "(CASE COALESCE(a.dtbloqueio,0) WHEN 0 THEN m.dtMovimento " &
                     " ELSE a.dtBloqueio END) as dtRecalculo "
            glbSQL = glbSQL & " from Movimento M"
            glbSQL = glbSQL & " inner join Almoxarifado A on (A.cdAlmoxarifado = M.cdAlmoxarifado)"
            ' Ordering by dtMovimento makes the first row the warehouse's earliest movement. That
            ' row supplies the start date when dtBloqueio is null.
            glbSQL = glbSQL & " where M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " order by M.dtMovimento"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpDAO, glbPlataforma, rstAlmoxarifado) Then
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            With rstAlmoxarifado
                ' The recalculation runs only when the warehouse has at least one movement; with
                ' none, the later movement check reports the absence.
                If Not .EOF Then
                    If Not funRecalculaMovimento(CShort(mskcdAlmoxarifado.Text),
                    CInt(mskcdMaterial.Text),
                    CDate6(rstAlmoxarifado("dtRecalculo").Value),
                    locMensagem, False, "Acerto de saldo") Then
                        ' The recalculation may fail without a message, so the box is shown only
                        ' when text came back.
                        If locMensagem <> "" Then supSMsgBox(locMensagem, vbExclamation)
                        .Close()
                        supLimpaForm(Form)
                        Exit Sub
                    End If
                End If
                .Close()
            End With

            ' Lets pending UI messages run after the potentially long recalculation before the
            ' next query.
            DoEvents6()

            ' Only existence matters here: any row proves the material has moved in this
            ' warehouse.
            glbSQL = "select cdMaterial from Movimento"
            glbSQL &= " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
            glbSQL &= " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpDAO, glbPlataforma, rstMaterial) Then
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            With rstMaterial

                If .EOF Then
                    .Close()
                    supSMsgBox("Este material não possui movimentação para este almoxarifado.", vbExclamation)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                ' A further check on the material; on failure the pointer is reset and focus
                ' returns to the field.
                If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
                    .Close()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                ' glbDtAnterior selects balances as of the typed movement date instead of the
                ' current balance.
                If glbDtAnterior Then

                    lblCustoMedio.Caption = Format6(funProcuravlCustoMedioSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text),
                    CDate6(mskdtMovimento.FormattedText), 0), "0.0000", 0, 0)

                    glfCustoMedio = funConverteDecimal(funProcuravlCustoMedioSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text),
                    CDate6(mskdtMovimento.FormattedText), 0))

                    msksldQuantidade.Text = Format6(funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text),
                    CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmMaterial), 0, 0)

                Else

                    lblCustoMedio.Caption = Format6(funProcuravlCustoMedioSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)), "0.0000", 0, 0)
                    glfCustoMedio = funConverteDecimal(funProcuravlCustoMedioSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)))

                    msksldQuantidade.Text = Format6(funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)),
                    glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmMaterial), 0, 0)
                End If

                ' The caption is the four-decimal rounded text, so a cost of 0.00004 shows
                ' "0.0000" and also blocks the adjustment.
                If CDec(lblCustoMedio.Caption) = 0 Then
                    mskAlterarSaldo.Enabled = False
                    trgMaterial.Editable = False
                    .Close()
                    supSMsgBox("O material não possui custo médio, sendo assim, não é possível a gravação do acerto de inventário!", vbExclamation)
                    supLimpaForm(Form)
                    Exit Sub
                End If

                subCarregaGrid()

                ' Locking the material keeps the loaded grid and balance tied to the code that
                ' produced them.
                mskcdMaterial.Enabled = False

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                .Close()

            End With

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Opens lookup 3; an empty glbItemSelect means nothing was picked. Otherwise the code is
    ''' placed in the field, and TAB moves focus so the Leave validation runs.
    ''' </summary>
    Sub mskcdMotivo_ButtonClick()
        Try
            funConsultaTabela(3, "", False)
            If glbItemSelect = "" Then Exit Sub
            mskcdMotivo.Text = glbItemSelect
            modRotinas.SendKeys("{TAB}", False)
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    Sub MskcdMotivo_Leave()

        Try

            If Not supValidaCampo(mskcdMotivo) Then Exit Sub

            ' Normalises the typed text through Val, so "07" becomes "7" before the lookup.
            mskcdMotivo.Text = Val(mskcdMotivo.Text)

            If Not supNumericoPreenchido(mskcdMotivo, True) Then Exit Sub

            mskcdMotivo.Description = funProcuraDsMotivo(CInt(mskcdMotivo.Text))

            ' An empty description from funProcuraDsMotivo means the code is not registered.
            If mskcdMotivo.Description = "" Then
                supSMsgBox("Motivo não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMotivo)
                Exit Sub
            End If

            ' Once valid, the reason is frozen, which keeps it filled for the material check.
            mskcdMotivo.Enabled = False

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            If Not supValidaData(mskdtMovimento, VB6SpecialMethods.ByVal6(Of DBNull)(VB6VariantMethods.Null6)) Then Exit Sub

            ' The date is checked against the warehouse; a refusal returns focus to the date
            ' field.
            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(mskdtMovimento)
                Exit Sub
            End If

            ' Disabling the field after validation stops the date from changing after the material
            ' balance is loaded for it.
            mskdtMovimento.Enabled = False

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    Sub msknrAcerto_ButtonClick()
        Try
            ' The adjustment filter (operations 8 or 9 in the current warehouse) is left in the
            ' shared glbSQL right before lookup 21 is opened.
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND (cdOperacao = 8 or cdOperacao = 9)"


            funConsultaTabela(21, "", False)

            If glbItemSelect = "" Then Exit Sub

            ' The selected document number is written into the field, and TAB moves focus on.
            msknrAcerto.Text = glbItemSelect
            modRotinas.SendKeys("{TAB}", False)

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

End Class
