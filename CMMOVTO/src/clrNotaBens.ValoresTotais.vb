' Keeps a goods invoice's totals consistent with its item list, locMaterial, by recalculating them
' and checking the values the user types. subRecalculaTotalProduto derives the product total,
' discount base, IPI base and IPI value from the items, then calls subRecalculaTotalNota to
' rebuild the invoice total. Each Leave handler first turns a blank field into zero, then compares
' the entry with the same sums from the items and either returns focus to the field with a message
' or recalculates. Product and invoice totals may differ from the calculation by up to
' glbvlArredondamentoNota, and the accepted difference is kept in txtVlArredondamentoNota. The
' shared locDiferenca is reused as scratch space by several handlers, so its value only holds
' within one handler.
Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Linq

Imports SUCONTROLS
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLib

Partial Public Class clrNotaBens
    Inherits SUControlador

    Private locPedido As New List(Of clsPedido)
    ''' <summary>
    ''' Passed to modLIBEMP.subEmpDeletaMaterial when a deleted item carries an empenho number.
    ''' </summary>
    Private locEmpenhoMaterial As New List(Of clsEmpenhoMaterial)
#Region " Controles"

    ''' <summary>
    ''' Holds the accepted rounding difference; subRecalculaTotalNota clears it whenever the total
    ''' is rebuilt.
    ''' </summary>
    Public Property txtVlArredondamentoNota As ISUMask
#End Region

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Validates the IPI base only; it does not change the invoice total, so no recalculation
    ''' follows.
    ''' </summary>
    Public Sub txtvlBaseIPI_Leave()
        Try

            If Not supValidaCampo(txtvlBaseIPI) Then Exit Sub

            ' Val of an empty string gives 0, so a blank field becomes "0" and the numeric checks
            ' that follow do not reject it.
            If String.IsNullOrEmpty(txtvlBaseIPI.Text) Then
                txtvlBaseIPI.Text = Val(txtvlBaseIPI.Text)
            End If

            If Not supNumericoPreenchido(txtvlBaseIPI, True) Then Exit Sub

            locDiferenca = 0
            ' The IPI base is the value of each item whose IPI percentage is nonzero; items with
            ' an unparsable percentage count as zero and are left out.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
                    locDiferenca += CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)
                End If
            Next

            ' The sum is rounded to two decimals before comparing, so an exact match is required
            ' here with no rounding tolerance.
            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlBaseIPI.Text) Then
                supSMsgBox("Valor da base do IPI não confere com o calculado.", vbExclamation)
                supVoltaCampo(txtvlBaseIPI)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtvlDesconto_Leave()
        Try
            If Not supValidaCampo(txtvlDesconto) Then Exit Sub

            If String.IsNullOrEmpty(txtvlDesconto.Text) Then
                txtvlDesconto.Text = Val(txtvlDesconto.Text)
            End If

            If Not supNumericoPreenchido(txtvlDesconto, True) Then Exit Sub

            ' This checks against the product total first. The tighter limit, the discount base, is
            ' checked below and also applied in subRecalculaTotalProduto.
            If CDec(txtvlDesconto.Text) > CDec(txtvlTotalProduto.Text) Then
                supSMsgBox("O desconto não pode ser maior que o total de produtos.", vbExclamation)
                supVoltaCampo(txtvlDesconto)
                Exit Sub
            End If

            ' locDiferenca serves as a flag: 1 means no discountable item has been found yet. The
            ' search runs only for a positive discount, so a zero discount passes even when no
            ' item allows one.
            locDiferenca = 1
            If CDec(txtvlDesconto.Text) > 0 Then
                For locIndice = 1 To UBound6(locMaterial, 1)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = 0
                        Exit For
                    End If
                Next

                If locDiferenca > 0 Then
                    supSMsgBox("Não existe Produto com desconto.", vbExclamation)
                    supVoltaCampo(txtvlDesconto)
                    Exit Sub
                End If
            End If

            If CDec(txtvlDesconto.Text) > TryParseDecimal(txtvlBaseDesconto.Text, 0) Then
                supSMsgBox("O desconto não pode ser maior que a base do desconto.", vbExclamation)
                supVoltaCampo(txtvlDesconto)
                Exit Sub
            End If

            ' Only a discount that passed all three checks reaches the total.
            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Freight and other expenses are simply added to the total, so these handlers only check that
    ''' the value is numeric before recalculating.
    ''' </summary>
    Public Sub txtvlDespesa_Leave()
        Try
            If Not supValidaCampo(txtvlDespesa) Then Exit Sub

            If String.IsNullOrEmpty(txtvlDespesa.Text) Then
                txtvlDespesa.Text = Val(txtvlDespesa.Text)
            End If

            If Not supNumericoPreenchido(txtvlDespesa, True) Then Exit Sub

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtvlFrete_Leave()
        Try
            If Not supValidaCampo(txtvlFrete) Then Exit Sub

            If String.IsNullOrEmpty(txtvlFrete.Text) Then
                txtvlFrete.Text = Val(txtvlFrete.Text)
            End If

            If Not supNumericoPreenchido(txtvlFrete, True) Then Exit Sub

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtvlIPI_Leave()
        Try
            If Not supValidaCampo(txtvlIPI) Then Exit Sub

            If String.IsNullOrEmpty(txtvlIPI.Text) Then
                txtvlIPI.Text = Val(txtvlIPI.Text)
            End If

            If Not supNumericoPreenchido(txtvlIPI, True) Then Exit Sub

            locDiferenca = 0
            For locIndice = 1 To UBound6(locMaterial, 1)
                ' Each item contributes price × quantity × percentage / 100, for example 50 × 2 ×
                ' 10 / 100 = 10.
                locDiferenca += CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial) * TryParseDecimal(locMaterial(locIndice).perIPI, 0) / 100
            Next

            ' Rounding first to three decimals and then to two matches how
            ' subRecalculaTotalProduto fills this field, so a value produced there passes this
            ' check unchanged.
            If Format6(Format6(locDiferenca, "0.000", 0, 0), "0.00", 0, 0) <> CDec(txtvlIPI.Text) Then
                supSMsgBox("Valor do IPI não confere com os percentuais.", vbExclamation)
                supVoltaCampo(txtvlIPI)
                Exit Sub
            End If

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False unless the unit price holds a number; an exception is reported and also leaves
    ''' False.
    ''' </summary>
    Private Function ValidaVlPrecoUnitario() As Boolean
        ValidaVlPrecoUnitario = False
        Try
            If Not supNumericoPreenchido(txtvlPrecoUnitario, False) Then

                Exit Function
            End If

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub txtvlPrecoUnitario_Leave()
        Try
            If Not supValidaCampo(txtvlPrecoUnitario) Then
                Exit Sub
            End If

            If Not ValidaVlPrecoUnitario() Then
                Exit Sub
            End If

            ' Moves focus to the IPI percentage after a valid price, so the item is entered in a
            ' fixed order.
            supVoltaCampo(txtPerIPI)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub subRecalculaTotalNota()
        Try

            ' Invoice total = products − discount + IPI + freight + expenses, with blank or
            ' unparsable fields counted as zero; for example 100 − 5 + 10 + 3 + 2 gives 110.00.
            txtvlTotalNota.Text = TryParseDecimal(txtvlTotalProduto.Text, CDec(0)) - TryParseDecimal(txtvlDesconto.Text, CDec(0)) + TryParseDecimal(txtvlIPI.Text, CDec(0)) + TryParseDecimal(txtvlFrete.Text, CDec(0)) + TryParseDecimal(txtvlDespesa.Text, CDec(0))
            txtvlTotalNota.Text = Format6(txtvlTotalNota.Text, "0.00", 0, 0)

            ' A freshly computed total matches the calculation exactly, so any earlier rounding
            ' difference no longer applies.
            txtVlArredondamentoNota.Clear()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtvlTotalNota_Leave()
        Try
            If Not supValidaCampo(txtvlTotalNota) Then Exit Sub

            If Not supNumericoPreenchido(txtvlTotalNota, True) Then Exit Sub

            Dim vlTotalProdutosCalculado As Decimal = 0
            For locIndice = 1 To UBound6(locMaterial, 1)
                vlTotalProdutosCalculado += CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)
            Next

            locDiferenca = 0
            ' Blank component fields are set to zero here because the CDec calls below would fail
            ' on empty text.
            If String.IsNullOrEmpty(txtvlDesconto.Text) Then
                txtvlDesconto.Text = Val(txtvlDesconto.Text)
            End If
            If String.IsNullOrEmpty(txtvlIPI.Text) Then
                txtvlIPI.Text = Val(txtvlIPI.Text)
            End If
            If String.IsNullOrEmpty(txtvlFrete.Text) Then
                txtvlFrete.Text = Val(txtvlFrete.Text)
            End If
            If String.IsNullOrEmpty(txtvlDespesa.Text) Then
                txtvlDespesa.Text = Val(txtvlDespesa.Text)
            End If
            locDiferenca = CDec(txtvlTotalProduto.Text) - CDec(txtvlDesconto.Text) + CDec(txtvlIPI.Text) + CDec(txtvlFrete.Text) + CDec(txtvlDespesa.Text)
            ' Equal values need no adjustment and leave the rounding field as it is.
            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlTotalNota.Text) Then
                ' Differences within the tolerance are accepted. With a computed 110.00, an
                ' entered 110.02 and a tolerance of 0.05, the entry is kept and 0.02 is recorded;
                ' 110.10 would be rejected.
                If Abs6(CDec(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00", 0, 0)) > CDec(glbvlArredondamentoNota) Then
                    supSMsgBox("Valor total da nota não confere.", vbExclamation)
                    supVoltaCampo(txtvlTotalNota)
                    Exit Sub
                End If

                txtVlArredondamentoNota.Clear()

                txtVlArredondamentoNota.Text = Format6((CDec(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00", 0, 0)), "0.00", 0, 0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds every derived total from the item list; called after items change, for example from
    ''' trgMaterial_RowDelete.
    ''' </summary>
    Public Sub subRecalculaTotalProduto()
        Try
            Dim vlTotalProduto As Decimal = 0
            Dim vlTotalDesconto As Decimal = 0
            Dim vlTotalIPI As Decimal = 0
            Dim vlPercentualIPI As Decimal = 0

            For indice As Int16 = 1 To UBound6(locMaterial, 1)
                vlTotalProduto += TryParseDecimal(locMaterial(indice).vlPrecoUnitario, CDec(0)) * TryParseDecimal(locMaterial(indice).qtdeMaterial, 0)

                ' Only items marked "S" form the discount base.
                If locMaterial(indice).inDesconto.Value = "S" Then
                    vlTotalDesconto += TryParseDecimal(locMaterial(indice).vlPrecoUnitario, CDec(0)) * TryParseDecimal(locMaterial(indice).qtdeMaterial, 0)
                End If

                If TryParseDecimal(locMaterial(indice).perIPI, 0) <> 0 Then
                    vlTotalIPI += TryParseDecimal(locMaterial(indice).vlPrecoUnitario, CDec(0)) * TryParseDecimal(locMaterial(indice).qtdeMaterial, 0)
                End If

                ' Summed without rounding per item; the total is rounded once when written to
                ' txtvlIPI.
                vlPercentualIPI += ((TryParseDecimal(locMaterial(indice).vlPrecoUnitario, CDec(0)) * TryParseDecimal(locMaterial(indice).qtdeMaterial, 0)) * TryParseDecimal(locMaterial(indice).perIPI, 0)) / 100

            Next

            txtvlTotalProduto.Text = Format6(vlTotalProduto, "0.00", 0, 0)
            txtvlBaseDesconto.Text = Format6(vlTotalDesconto, "0.00", 0, 0)


            ' Caps an existing discount at the new base. With items 10 × 2 marked "S" and 4 × 5
            ' unmarked, the base is 20.00, so a discount of 25 becomes 20.00.
            If TryParseDecimal(txtvlDesconto.Text, 0) > TryParseDecimal(txtvlBaseDesconto.Text, 0) Then
                txtvlDesconto.Text = txtvlBaseDesconto.Text
            End If

            txtvlBaseIPI.Text = Format6(vlTotalIPI, "0.00", 0, 0)
            txtvlIPI.Text = Format6(Format6(vlPercentualIPI, "0.000", 0, 0), "0.00", 0, 0)

            ' Runs last so that the invoice total uses the product, discount and IPI values just
            ' written.
            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtvlTotalProduto_Leave()
        Try
            If Not supValidaCampo(txtvlTotalProduto) Then Exit Sub

            If Not supNumericoPreenchido(txtvlTotalProduto, True) Then Exit Sub

            locDiferenca = 0
            For locIndice = 1 To UBound6(locMaterial, 1)
                locDiferenca += CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)
            Next

            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlTotalProduto.Text) Then
                If Abs6(CDec(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00", 0, 0)) > CDec(glbvlArredondamentoNota) Then
                    supSMsgBox("Preço total do produto não confere com o calculado.", vbExclamation)
                    supVoltaCampo(txtvlTotalProduto)
                    Exit Sub
                End If

                ' The total must be recalculated before the difference is stored, because
                ' subRecalculaTotalNota clears txtVlArredondamentoNota; in the other order the
                ' recorded difference would be lost.
                subRecalculaTotalNota()
                ' Here the recorded difference is between the entered and calculated product
                ' totals; for example 80.03 against 80.00 records 0.03.
                txtVlArredondamentoNota.Text = Format6(CDec(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00", 0, 0), "0.00", 0, 0)

            Else
                subRecalculaTotalNota()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a row exists for this warehouse, supplier, series and note number; a
    ''' failure to open the query or an exception returns False.
    ''' </summary>
    Private Function funExisteNotaFiscalBensUGTCE(parcdAlmoxarifado As Int16, parcdFornecedor As Int32,
                                              parNrSerie As String, parNrNota As String) As Boolean

        Dim sql As String = ""
        Dim rst As VBLibrary.DAORecordset = Nothing
        funExisteNotaFiscalBensUGTCE = False


        Try
            sql = sql & "   SELECT 1 FROM NotaFiscalBens_UG_TCE  "
            sql = sql & "   WHERE "
            sql = sql & "         cdAlmoxarifado = " & parcdAlmoxarifado & " "
            sql = sql & "     AND cdFornecedor = " & parcdFornecedor
            ' The note number goes in as a long integer via Val, so non-numeric text becomes 0 and
            ' no quotes are needed.
            sql = sql & "     AND nrNota = " & CLng(Val(parNrNota))
            ' Apostrophes in the series are doubled so the text stays inside the SQL string
            ' literal.
            sql = sql & "     AND nrSerie = '" & Replace(parNrSerie, "'", "''") & "'"

            If Not supCreateRecordset(sql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbRsForwardOnly, glbPlataforma, rst) Then
                funExisteNotaFiscalBensUGTCE = False
                Exit Try
            End If

            funExisteNotaFiscalBensUGTCE = Not rst.EOF

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Runs on every path, including the early Exit Try, so an opened recordset is always
            ' closed.
            If rst IsNot Nothing Then rst.Close()
        End Try

    End Function

    ''' <summary>
    ''' Works on the grid's current RowIndex. The item arrays are used from index 1 to their upper
    ''' bound.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(Row As Integer)
        ' A material code already in locMaterialDeletado skips both the new entry and the empenho
        ' release, so each code is recorded and released only once.
        If UBound6(locMaterialDeletado, 1) > 0 Then
            For locIndice = 1 To UBound6(locMaterialDeletado, 1)
                If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                    GoTo deletaMat
                End If
            Next
        End If

        RedimPreserve6(locMaterialDeletado, 0, UBound6(locMaterialDeletado, 1) + 1)
        locMaterialDeletado(UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial

        ' Only items that came with an empenho number have an empenho entry to remove from
        ' locEmpenhoMaterial.
        If locMaterial(trgMaterial.RowIndex).nrEmpenho <> "" Then
            modLIBEMP.subEmpDeletaMaterial(locMaterial(trgMaterial.RowIndex).cdMaterial, locEmpenhoMaterial)
        End If

deletaMat:
        ' Shifts the later items down one place by cloning; deleting row 2 of 3 copies item 3 into
        ' slot 2, and the resize below then drops the last slot.
        For locIndice = trgMaterial.RowIndex To UBound6(locMaterial, 1) - 1
            locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
        Next

        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) - 1)
        trgMaterial.Rows = UBound6(locMaterial, 1)
        trgMaterial.Refresh(0)
        subRecalculaTotalProduto()
        ' Selects the new last row and clears the entry fields so no values from the deleted item
        ' remain.
        trgMaterial.RowIndex = UBound6(locMaterial, 1)
        txtnrEmpenho.Clear()
        mskcdMaterial.Clear()
        mskcdMaterial.Description = ""
        txtqtdeMaterial.Clear()
        txtvlPrecoUnitario.Clear()

        ' When the list is empty, focus returns to the material code on tab 1 so entry can start
        ' again.
        If UBound6(locMaterial, 1) = 0 Then
            supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
        End If

    End Sub

    Public Sub cmdCadFornecedor_Click()

        Try

            ' Adds a backslash to the application path only when it lacks one, then starts
            ' CADASTRO.EXE with the supplier screen argument built from the system identifier.
            supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CADASTRO.EXE", "CM - Cadastros - " & modRotinas.glbGenericas.NomeCliente, "@" & modRotinas.glbGenericas.CodigoIdentificadorSistema & "@CadastroFornecedor")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' locPrimeiraVez starts at -1, so the button bar is cleared on the first paint only; after
    ''' that the flag stays 0.
    ''' </summary>
    Public Sub Form_Paint()
        If locPrimeiraVez = -1 Then
            locPrimeiraVez = 0
            sbbButtonBar_Limpa()
        End If
    End Sub

End Class
