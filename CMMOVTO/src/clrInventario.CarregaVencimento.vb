' Inventory screen logic that loads, saves and resets the material, lot and location data behind
' an inventory entry. subCarregaVencimento first snapshots locMaterialVencimento and locLoteLocal.
' It then moves the material's lots at the current location into glbLoteMaterial and opens the
' expiry window for the chosen operation. It appends the resulting lots back, and restores both
' snapshots if any step fails. subGravaSaldoZero inserts zero balance rows for a material and
' location, then books a zero-balance movement, returning -1 on success and 0 otherwise. Data
' reaches the called helpers through shared globals such as glbSQL, glbParametro, glbLoteMaterial
' and glbInControleVenc.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrInventario
    Inherits SUControlador

    '****************************************************************************************
    'SUB PRIVADA...: subCarregaVencimento
    'OBJETIVO......: Carrega vencimento/local
    'ENTRADAS......:
    'SAIDAS........:
    'OBSERVACOES...:
    '****************************************************************************************
    Private Sub subCarregaVencimento()
        On Error GoTo L0

        Dim rs As DAORecordset
        Dim vldQtd As Decimal, vlsQtd As Decimal
        ' Both arrays are cloned before anything changes them, so Desfaz can put them back exactly
        ' as they were.
        Dim loMaterialVencimentoAnterior As Array = VB6Support.CloneArray6(locMaterialVencimento)
        Dim loLoteLocalAnterior As Array = VB6Support.CloneArray6(locLoteLocal)

        glbInInventario = True

        ' This call with 1 pairs with the call with 0 after the window. A False result from either
        ' one undoes all changes through Desfaz.
        If Not funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then
            GoTo Desfaz
        End If

        ' ReDim to 0 leaves slot 0 unused, so every lot collected below lands at index 1 or
        ' higher, matching the 1-based loops here.
        ReDim glbLoteMaterial(0)

        locIndice = 1
        ' The scan starts at 1 because slot 0 is not used. It copies each lot whose material and
        ' location both match the screen fields.
        Do While locIndice <= VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
            If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text And locMaterialVencimento(locIndice).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).cdLocalFisico = mskcdLocalFisicoAtual.Text
                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtFabricacao = locMaterialVencimento(locIndice).dtFabricacao
                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial

                ' Matched rows are blanked in place instead of removed, so this loop skips them
                ' next time. The array only grows, and the lots come back as new entries through
                ' the append loop at the end, or as they were at Desfaz when a step fails.
                locMaterialVencimento(locIndice).cdMaterial = 0
                locMaterialVencimento(locIndice).cdLocalFisico = 0
                locMaterialVencimento(locIndice).lote = ""
                locMaterialVencimento(locIndice).dtValidade = ""
                locMaterialVencimento(locIndice).dtFabricacao = ""
                locMaterialVencimento(locIndice).qtdeMaterial = ""
            End If

            locIndice = locIndice + 1
        Loop

        ' The parameter joins almoxarifado and material with "@" and adds five zero fields. For
        ' example, almoxarifado 1 and material 250 give "1@250@0@0@0@0@0".
        glbParametro = mskcdAlmox.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
        glbdtMovimento = Nothing
        ' The operation code is the combo index plus one. Index 2 gives 3 (SAIDA window), index 4
        ' gives 5 (ALTERAMATERIAL), and any other value, including 0 when nothing is selected,
        ' opens the ENTRADA window.
        loccdOperacao = cboOperacao.ListIndex + 1
        If mskcdMaterial.Text <> "" Then
            If loccdOperacao = 3 Then
                glbInControleVenc = 0
                If Not funChamaJanelaVencimento("INVENTARIO ALMOXARIFADO", "SAIDA", mskdtInicio.FormattedText, txtqtdeMaterialOperacao.Text, funProcurainLocalFisico(mskcdMaterial.Text), False) Then
                    GoTo Desfaz
                End If
            ElseIf loccdOperacao = 5 Then
                ' For operation 5, glbLoteMaterial is rebuilt from every MaterialVencimento lot of
                ' the material in this almoxarifado, with no filter on location, and each lot is
                ' tagged with the current location.
                glbSQL = "SELECT * FROM MaterialVencimento WHERE cdAlmoxarifado = " & Val(mskcdAlmox.Text)
                glbSQL = glbSQL & " AND cdMaterial = " & Val(mskcdMaterial.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TRDynaset, glbPlataforma, rs) Then GoTo Desfaz
                ' When the query returns no rows, glbLoteMaterial keeps the lots gathered from
                ' locMaterialVencimento above.
                If Not rs.EOF Then
                    ReDim glbLoteMaterial(0)
                    vldQtd = 0
                    Do While Not rs.EOF
                        ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).cdLocalFisico = mskcdLocalFisicoAtual.Text
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).lote = rs!nrLote.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtValidade = rs!dtValidade.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtFabricacao = rs!DATA_FABRICACAO.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).qtdeMaterial = rs!sldQuantidade.Value

                        ' vldQtd sums the stored balance over all lots that were read.
                        vldQtd = vldQtd + rs!sldQuantidade.Value
                        rs.MoveNext()
                    Loop
                End If

                rs.Close()
                rs = Nothing

                ' This second query reads the lots already recorded for this inventory. It LEFT
                ' JOINs MaterialVencimento to get DATA_FABRICACAO, matching on almoxarifado, lot,
                ' expiry date and material.
                glbSQL = "SELECT MVI.*, MV.DATA_FABRICACAO FROM MOVIMENTOVENCIMENTOINVENTARIO MVI"
                glbSQL = glbSQL & " LEFT JOIN MATERIALVENCIMENTO MV ON MV.CDALMOXARIFADO = MVI.CDALMOXARIFADO "
                glbSQL = glbSQL & "     AND MV.NRLOTE = MVI.NRLOTE "
                glbSQL = glbSQL & "     AND MV.DTVALIDADE = MVI.DTVALIDADE "
                glbSQL = glbSQL & "     AND MV.CDMATERIAL = MVI.CDMATERIAL "

                glbSQL = glbSQL & " WHERE MVI.CDALMOXARIFADO = " & Val(mskcdAlmox.Text)
                glbSQL = glbSQL & "     AND MVI.CDMATERIAL = " & Val(mskcdMaterial.Text)
                glbSQL = glbSQL & "     AND MVI.CDINVENTARIO = " & Val(mskcdInventario.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TRDynaset, glbPlataforma, rs) Then GoTo Desfaz

                ' If this inventory has recorded lots, they replace the list built from the first
                ' query. Otherwise that list is passed to the window unchanged.
                If Not rs.EOF Then
                    ReDim glbLoteMaterial(0)
                    vlsQtd = 0
                    Do While Not rs.EOF
                        ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).cdLocalFisico = mskcdLocalFisicoAtual.Text
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).lote = rs!nrLote.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtValidade = rs!dtValidade.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtFabricacao = rs!DATA_FABRICACAO.Value
                        glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).qtdeMaterial = rs!sldQuantidade.Value

                        vlsQtd = vlsQtd + rs!sldQuantidade.Value
                        rs.MoveNext()
                    Loop
                End If

                rs.Close()
                rs = Nothing

                ' glbParametro is rebuilt in the same format before the ALTERAMATERIAL window
                ' opens.
                glbParametro = mskcdAlmox.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                glbInControleVenc = 0
                If Not funChamaJanelaVencimento("INVENTARIO ALMOXARIFADO", "ALTERAMATERIAL" _
                        , mskdtInicio.FormattedText _
                        , txtqtdeMaterialOperacao.Text _
                        , funProcurainLocalFisico(mskcdMaterial.Text) _
                        , False) Then
                    GoTo Desfaz
                End If

            Else
                glbInControleVenc = 0
                If Not funChamaJanelaVencimento("INVENTARIO ALMOXARIFADO", "ENTRADA", mskdtInicio.FormattedText, txtqtdeMaterialOperacao.Text, funProcurainLocalFisico(mskcdMaterial.Text), False) Then
                    GoTo Desfaz
                End If
            End If
        End If

        If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then
            GoTo Desfaz
        End If


        locIndice = 1
        ' Every entry glbLoteMaterial holds after the window call is appended to the end of
        ' locMaterialVencimento, stamped with the screen's almoxarifado, material and current
        ' location.
        Do While locIndice <= VB6ArrayMethods.UBound6(glbLoteMaterial, 1)
            Dim x As Long
            ' Each pass grows the array by one slot past its current upper bound, so new lots
            ' never overwrite the blanked entries left by the earlier scan.
            x = VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1
            ReDim Preserve locMaterialVencimento(x)
            locMaterialVencimento(x).cdAlmoxarifado = mskcdAlmox.Text
            locMaterialVencimento(x).cdMaterial = mskcdMaterial.Text
            locMaterialVencimento(x).cdLocalFisico = mskcdLocalFisicoAtual.Text
            locMaterialVencimento(x).lote = glbLoteMaterial(locIndice).lote
            locMaterialVencimento(x).dtValidade = glbLoteMaterial(locIndice).dtValidade
            locMaterialVencimento(x).dtFabricacao = glbLoteMaterial(locIndice).dtFabricacao
            locMaterialVencimento(x).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
            locIndice = locIndice + 1
        Loop

        Exit Sub

Desfaz:
        ' A refused or failed step gives back the lots and locations taken out above.
        locMaterialVencimento = loMaterialVencimentoAnterior
        locLoteLocal = loLoteLocalAnterior
        Exit Sub

' Any runtime error closes a still-open recordset, shows the translated message, then resumes at
' Desfaz so the snapshots are restored.
L0:
        If rs IsNot Nothing Then rs.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Resume Desfaz
    End Sub

    '****************************************************************************************
    'SUB PRIVADA...: subGravaSaldoZero
    'OBJETIVO......: gravacao da tabela saldoLocalFisico e movimentacao
    'ENTRADAS......:
    'SAIDAS........:
    'OBSERVACOES...:
    '****************************************************************************************
    Private Function subGravaSaldoZero(pcdAlmoxarifado As Int16, pcdMaterial As Int32, pcdLocalFisico As Int16) As Int16
        On Error GoTo L1
        On Error GoTo L0

        Dim vlMes As Int32, vlMesAno As Int32

        ' The function returns 0 unless it reaches the end, so any early exit reports failure to
        ' the caller.
        subGravaSaldoZero = 0

        ' The first insert creates the current balance row for the almoxarifado, material and
        ' reduced location, with quantity and value both zero.
        glbSQL = "INSERT INTO SaldoLocalFisico ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisico
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, _
                                  0, _
                                  glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.TRNoSelect, _
                                  glbPlataforma) Then
            Exit Function
        End If

        ' Both lines take the final date minus one month and cut its text form by position: month
        ' from characters 4 to 5, year from 7 to 10. This relies on a dd/mm/yyyy layout.
        vlMes = Mid((VB6VariantMethods.DateAdd6("m", -1, mskdtFinal.FormattedText)), 4, 2)
        ' vlMes is an integer, so a leading zero is lost before joining. Month 11 gives 11
        ' followed by the year, and month 2 gives 2 followed by the year.
        vlMesAno = vlMes & Mid((VB6VariantMethods.DateAdd6("m", -1, mskdtFinal.FormattedText)), 7, 4)

        ' The second insert adds the matching monthly balance row, keyed by the month-year value,
        ' again with zero quantity and value.
        glbSQL = "INSERT INTO SaldoLocalFisicoMensal ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "MesAnoSaldo, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisico
        glbSQL = glbSQL & ", " & vlMesAno
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, _
                                  0, _
                                  glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.TRNoSelect, _
                                  glbPlataforma) Then
            Exit Function
        End If

        ' After both inserts, the zero-balance movement is booked on the final date. If that
        ' fails, supRollback runs and the function returns 0.
        If Not funImplantaMovtoSaldoZero(pcdAlmoxarifado, pcdMaterial, VB6Methods.CDate6(mskdtFinal.FormattedText), False, 0) Then
            supRollback()
            Exit Function
        End If

        subGravaSaldoZero = -1

        Exit Function
L0:
        ' A result of 1 from supVerificaErro retries the failing statement, and 2 clears the form.
        ' Any other result leaves with the return value at 0.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Function
            Case Else
                Exit Function
        End Select

        Exit Function

L1:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Function

    '****************************************************************************************
    ' SUB.....: subInicializaTela
    ' OBJETIVO.: INICIALIZAR/LIMPAR TELA
    'ENTRADAS: ---
    'SAIDAS: ---
    '****************************************************************************************
    Private Sub subInicializaTela()

        On Error GoTo L0

        mskcdMaterial.Clear()
        mskcdLocalFisicoAtual.Clear()
        mskcdLocalFisicoNovo.Clear()
        txtqtdeMaterialAtual.Text = 0
        txtqtdeMaterialOperacao.Text = 0
        txtvlCustoMedio.Text = 0
        cboOperacao.ListIndex = -1

        ' An empty main almoxarifado field counts as 0. Any non-zero code there locks mskcdAlmox
        ' with its current value; otherwise the field is cleared and left editable.
        If (If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) <> 0) Then
            mskcdAlmox.Enabled = False
        Else
            mskcdAlmox.Clear()
            mskcdAlmox.Enabled = True
        End If

        mskcdMaterial.Enabled = True
        mskcdLocalFisicoAtual.Enabled = True
        mskcdLocalFisicoNovo.Enabled = True
        txtqtdeMaterialAtual.Enabled = True
        txtqtdeMaterialOperacao.Enabled = True
        ' Average cost stays read-only, and the adjustment and transfer panels are hidden until an
        ' operation is chosen again.
        txtvlCustoMedio.Enabled = False
        cboOperacao.Enabled = True
        picAcerto.Visible = False
        picTransferencia.Visible = False
        picTransferenciaAlmox.Visible = False

        ' The grid is resized and repositioned only when trgInventarioMaterial is an SUGrid.
        subFazSeForTipo(Of SUGrid)(trgInventarioMaterial, Sub(x)
                                                              x.Top = 1785
                                                              x.Height = 3480
                                                          End Sub)

        Exit Sub
L0:

        ' Errors during reset only show the translated message; the fields already changed keep
        ' their new values.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub
        Resume
    End Sub

End Class
