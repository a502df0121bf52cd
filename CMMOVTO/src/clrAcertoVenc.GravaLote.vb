' Records lot and expiry adjustments for one material in one warehouse. funGravaLote inserts
' MOVIMENTOVENCIMENTO rows and saves each lot's expiry record through clsMaterialVencimento.
' funGravaLoteLocal inserts MOVIMENTOLOTELOCAL rows per lot and physical location. Both functions
' walk locLoteLocal from index 1, read the warehouse, material and movement date from the three
' mask controls, and build their SQL in the shared glbSQL string. Both return 0 on any failure and
' -1 on success, so callers can test the result as a Boolean.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports SULibrary
Imports VBLibrary
Imports [AS].Comum.modDEFGER
Imports CM.Comum.modDEFCM
Imports SULibrary.modSULIB
Imports SULibrary.modSUATR
Imports SULibrary.modSUSQL
Imports [AS].Comum.modDEFSUS
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SUControls
Imports VBLibrary.modVBFunc
Imports VBLibrary.modVBDB
Imports SULibrary.modSUSTR



Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' The Text of these masks is converted with CShort or CInt on each SQL build, so a non-numeric
    ''' value raises an error that reaches the function's error handler.
    ''' </summary>
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskdtMovimento As SUControls.ISUMask

	''' <summary>
	''' glfControle selects how rows are written; any value other than 5 or 7 writes nothing and
	''' still returns -1.
	''' </summary>
	Private Function funGravaLote(ByVal parNrLancamento As Integer) As Short
		
		' Any runtime error, including a failed CShort, CInt or CDate6 conversion, jumps to the
		' handler and leaves the result at 0.
		On Error GoTo funGravaLote_Error
		
		Dim X As Short
        Dim intI As Short
		Dim sldNovoLote As Decimal
		Dim sldAtualLote As Decimal
		Dim rs As VBLibrary.DAORecordset
		Dim intTpOperacao As Short
		Dim dblIncrementoDecremento As Decimal
		
        Dim objMaterialVencimento As New [AS].Comum.clsMaterialVencimento

        ' The result stays 0 until the end, so every early Exit Function reports failure.
        funGravaLote = 0

        Select Case glfControle

            ' In mode 5 a row is written only when the typed quantity differs from the current
            ' balance; for example, typed 10 with balance 10 writes nothing for that entry.
            Case 5
                For intI = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)
                    If CDec(locLoteLocal(intI).qtdeDigitada) <> CDec(locLoteLocal(intI).sldAtual) Then
                        glbSQL = "INSERT INTO MOVIMENTOVENCIMENTO ("
                        glbSQL = glbSQL & "cdOperacao, dtMovimento, qtdeMovimentada, cdAlmoxarifado, cdMaterial, nrLote, dtValidade, nrLancamento, sldQuantidade)"
                        glbSQL = glbSQL & " VALUES ( "
                        ' The operation code comes from a substring match on tpOperacao: 99 for
                        ' "Baixar" and 98 for "Acrescentar".
                        If InStr(1, locLoteLocal(intI).tpOperacao, "Baixar") <> 0 Then
                            glbSQL = glbSQL & "99"
                        ElseIf InStr(1, locLoteLocal(intI).tpOperacao, "Acrescentar") <> 0 Then
                            glbSQL = glbSQL & "98"
                        End If
                        ' The date is written as month/day/year inside # delimiters, the
                        ' Access/Jet date literal form.
                        glbSQL = glbSQL & ", #" & VB6Methods.Format6(VB6Methods.CDate6(mskdtMovimento.FormattedText), "mm/dd/yyyy", 0, 0) & "#"
                        ' The quantity is formatted with the material quantity mask and then
                        ' passed through supConverteNumeroFormatoAmericano before it goes into the
                        ' SQL text.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locLoteLocal(intI).qtdeMovimentada, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        glbSQL = glbSQL & ", " & CStr(CShort(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & ", " & CStr(CInt(mskcdMaterial.Text))
                        ' Single quotes are doubled so that the lot number stays inside the string
                        ' literal.
                        glbSQL = glbSQL & ", '" & Replace(locLoteLocal(intI).lote, "'", "''") & "'"
                        'n esta gravando o lote complementar quando efetua o acerto do vcto
                        glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(mskcdMaterial.Text, locLoteLocal(intI).lote, VB6Methods.CDate6(locLoteLocal(intI).dtValidade), False)
                        glbSQL = glbSQL & ", " & CStr(parNrLancamento)
                        ' sldQuantidade receives the typed quantity, which is the lot's resulting
                        ' balance.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locLoteLocal(intI).qtdeDigitada, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        glbSQL = glbSQL & ")"

                        ' If the insert fails, the function exits with 0; rows inserted in earlier
                        ' iterations are not undone here.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpSOMENTELEITURA, glbPlataforma) Then Exit Function

                        Dim dblQtd As Double = 0
                        ' For entries whose tpOperacao contains "Antigo", the expiry record gets
                        ' the moved quantity; all other entries get the typed quantity.
                        If InStr(1, locLoteLocal(intI).tpOperacao, "Antigo") <> 0 Then
                            dblQtd = VB6Methods.Format6(locLoteLocal(intI).qtdeMovimentada, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        Else
                            dblQtd = VB6Methods.Format6(locLoteLocal(intI).qtdeDigitada, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        End If

                        ' Inicializa is keyed by warehouse, material and lot; a False result
                        ' aborts with 0 before any field is assigned.
                        If Not objMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), locLoteLocal(intI).lote) Then Exit Function

                        objMaterialVencimento.dtValidade = VB6Methods.CDate6(locLoteLocal(intI).dtValidade)
                        ' The manufacturing date is assigned only when the entry's text parses as
                        ' a date; otherwise the record keeps whatever Inicializa left there.
                        If IsDate(locLoteLocal(intI).dtFabricacao) Then objMaterialVencimento.DATA_FABRICACAO = VB6Methods.CDate6(locLoteLocal(intI).dtFabricacao)

                        objMaterialVencimento.sldQuantidade = CType(dblQtd, Decimal)

                        If objMaterialVencimento.Grava = False Then Exit Function
                    End If
                Next intI

            ' In mode 7 a lot is written only when no MOVIMENTOVENCIMENTO row exists yet for this
            ' launch number. Repeated entries of the same lot therefore produce a single insert,
            ' because the first pass creates the row that later passes find.
            Case 7
                For intI = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)
                    sldNovoLote = 0

                    glbSQL = "SELECT nrLote FROM MOVIMENTOVENCIMENTO"
                    glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CStr(CShort(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND CDMATERIAL = " & CStr(CInt(mskcdMaterial.Text))
                    glbSQL = glbSQL & " AND NRLANCAMENTO = " & CStr(parNrLancamento)
                    glbSQL = glbSQL & " AND NRLOTE = '" & Replace(locLoteLocal(intI).lote, "'", "''") & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpLEITURA, glbPlataforma, rs) Then Exit Function
                    Dim blnLoteNovo As Boolean = rs.EOF
                    rs.Close()
                    If blnLoteNovo Then

                        ' Typed quantities are summed across every entry with the same lot; for
                        ' example, two entries for one lot with 3 and 4 give a new balance of 7.
                        For X = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)
                            If locLoteLocal(intI).lote = locLoteLocal(X).lote Then
                                sldNovoLote = sldNovoLote + CDec(locLoteLocal(X).qtdeDigitada)
                            End If
                        Next X

                        sldAtualLote = funProcuraSaldoVencimento(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locLoteLocal(intI).lote, locLoteLocal(intI).dtValidade)

                        ' With a current balance of 10 and a new balance of 7, the code is 99 and
                        ' the quantity is 3. With 5 and 7, the code is 98 and the quantity is 2.
                        ' Equal balances skip the lot.
                        If sldAtualLote < sldNovoLote Then
                            intTpOperacao = 98
                        ElseIf sldAtualLote > sldNovoLote Then
                            intTpOperacao = 99
                        Else
                            ' The jump bypasses both the insert and the expiry-record update.
                            GoTo Continua
                        End If

                        dblIncrementoDecremento = sldNovoLote - sldAtualLote

                        ' The sign is dropped because the direction is already carried by the
                        ' operation code.
                        If dblIncrementoDecremento < 0 Then dblIncrementoDecremento = dblIncrementoDecremento * -1


                        glbSQL = "INSERT INTO MOVIMENTOVENCIMENTO ("
                        glbSQL = glbSQL & "cdOperacao, dtMovimento, qtdeMovimentada, cdAlmoxarifado, cdMaterial, nrLote, dtValidade, nrLancamento, sldQuantidade)"
                        glbSQL = glbSQL & " VALUES ( "
                        glbSQL = glbSQL & CStr(intTpOperacao)
                        glbSQL = glbSQL & ", #" & VB6Methods.Format6(VB6Methods.CDate6(mskdtMovimento.FormattedText), "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(dblIncrementoDecremento, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        glbSQL = glbSQL & ", " & CStr(CShort(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & ", " & CStr(CInt(mskcdMaterial.Text))
                        glbSQL = glbSQL & ", '" & Replace(locLoteLocal(intI).lote, "'", "''") & "'"
                        'n esta gravando o lote complementar quando efetua o acerto do vcto
                        glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(mskcdMaterial.Text, locLoteLocal(intI).lote, VB6Methods.CDate6(locLoteLocal(intI).dtValidade), False)

                        glbSQL = glbSQL & ", " & CStr(parNrLancamento)
                        ' sldQuantidade stores the summed new balance, not the difference.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldNovoLote, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        glbSQL = glbSQL & ")"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpSOMENTELEITURA, glbPlataforma) Then Exit Function

                        If Not objMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), locLoteLocal(intI).lote) Then Exit Function

                        objMaterialVencimento.dtValidade = VB6Methods.CDate6(locLoteLocal(intI).dtValidade)
                        If IsDate(locLoteLocal(intI).dtFabricacao) Then objMaterialVencimento.DATA_FABRICACAO = VB6Methods.CDate6(locLoteLocal(intI).dtFabricacao)

                        ' The expiry record receives the summed balance across all entries of this
                        ' lot.
                        objMaterialVencimento.sldQuantidade = sldNovoLote
                        If objMaterialVencimento.Grava = False Then Exit Function

Continua:
                    End If
                Next

        End Select

		' -1 is reached only when every insert and every Grava call in the selected mode
		' succeeded.
		funGravaLote = -1
		
		Exit Function
		
funGravaLote_Error: 
		
		' The error is translated into a message shown to the user; the function then exits with
		' 0.
		supSMsgBox(supRetornaErroTraduzido(Err, True), CLng(vbCritical))
		Exit Function
		Resume
		
	End Function
	
	''' <summary>
	''' For each entry, the code sums the quantities already recorded for the lot and inserts the
	''' difference, so the new total equals the typed quantity. For example, 8 already recorded with
	''' 5 typed inserts -3.
	''' </summary>
	Private Function funGravaLoteLocal(ByVal parNrLancamento As Integer) As Short
		
		On Error GoTo funGravaLoteLocal_Error
		
		Dim rs As VBLibrary.DAORecordset
		Dim qtdeNovoLoteLocal As Decimal
		Dim X As Short
		
		funGravaLoteLocal = 0

        For X = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)

            glbSQL = "SELECT CDALMOXARIFADO, CDMATERIAL, NRLOTE, SUM(QTDEMOVIMENTADA) as QtdeLOTE  "
            glbSQL = glbSQL & " FROM MOVIMENTOLOTELOCAL"

            glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CStr(CShort(mskcdAlmoxarifado.Text))
            glbSQL = glbSQL & " AND CDMATERIAL = " & CStr(CInt(mskcdMaterial.Text))
            glbSQL = glbSQL & " AND NRLOTE ='" & Replace(locLoteLocal(X).lote, "'", "''") & "'"
            ' The location filter applies only when the entry has a location; otherwise the sum
            ' covers every location of the lot.
            If locLoteLocal(X).cdLocalFisico <> "" Then
                glbSQL = glbSQL & " AND CDLOCALFISICOREDUZIDO = '" & Replace(locLoteLocal(X).cdLocalFisico, "'", "''") & "'"
            End If
            glbSQL = glbSQL & " GROUP BY CDALMOXARIFADO, CDMATERIAL,NRLOTE"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpLEITURA, glbPlataforma, rs) Then Exit Function

            ' With no existing rows for the lot, the moved quantity is inserted instead of a
            ' difference.
            If Not rs.EOF Then
                qtdeNovoLoteLocal = CDec(locLoteLocal(X).qtdeDigitada) - CDec(rs("QtdeLOTE").Value)
            Else
                qtdeNovoLoteLocal = locLoteLocal(X).qtdeMovimentada
            End If

            rs.Close()

            glbSQL = "INSERT INTO MOVIMENTOLOTELOCAL (CDALMOXARIFADO, CDMATERIAL, NRLANCAMENTO, CDLOCALFISICOREDUZIDO, NRLOTE, DTVALIDADE, QTDEMOVIMENTADA)"
            glbSQL = glbSQL & " VALUES (" & CStr(CShort(mskcdAlmoxarifado.Text))
            glbSQL = glbSQL & ", " & CStr(CInt(mskcdMaterial.Text))
            glbSQL = glbSQL & ", " & CStr(parNrLancamento)

            ' In mode 5 the location comes from funProcuraLocalFisicoMaterial and is written
            ' unquoted; other modes use the entry's own location as a quoted string.
            If glfControle <> 5 Then
                glbSQL = glbSQL & ", '" & Replace(locLoteLocal(X).cdLocalFisico, "'", "''") & "'"
            Else
                glbSQL = glbSQL & ", " & CStr(funProcuraLocalFisicoMaterial(CInt(mskcdMaterial.Text)))
            End If

            glbSQL = glbSQL & ", '" & Replace(locLoteLocal(X).lote, "'", "''") & "'"
            glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(mskcdMaterial.Text, locLoteLocal(X).lote, VB6Methods.CDate6(locLoteLocal(X).dtValidade), False)

            If qtdeNovoLoteLocal < 0 Then
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(qtdeNovoLoteLocal, glbMascaraQtdeMaterial.Mascara, 0, 0))
            Else
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(qtdeNovoLoteLocal, glbMascaraQtdeMaterial.Mascara, 0, 0))
            End If

            glbSQL = glbSQL & ")"
            ' A failed insert exits with 0; rows inserted for earlier entries remain.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpSOMENTELEITURA, glbPlataforma) Then Exit Function

        Next

		' -1 means every entry's select and insert succeeded.
		funGravaLoteLocal = -1
		
		Exit Function
		
funGravaLoteLocal_Error: 
		
		supSMsgBox(supRetornaErroTraduzido(Err, True), CLng(vbCritical))
		Exit Function
		Resume
		
    End Function

End Class
