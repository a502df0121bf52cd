' Saída/Entrada de Materiais com Vencimento: the lots dialog that modCMVENLOC.funChamaJanelaVencimento
' opens (supInicializaFormModal(Of frmMaterialVencimento, clrMaterialVencimento)) for a material
' with expiry control but without physical locations; missing in the first commit. Written from
' that caller and from the lots-and-locations dialog beside it (clrLoteLocal), whose lots tab it
' is: the lots of the material (storeroom and material come in glbParametro, "alm@mat@..."), each
' with validity and quantity, must add up to the movement's quantity (QtdeMaterial); Grava hands
' them back in glbLoteMaterial.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary.VB6ArrayMethods

Public Class clrMaterialVencimento
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Filled from the caller's parameter in Form_Load and used in every lot query and in each
    ''' entry added to the list.
    ''' </summary>
    Dim loccdAlmoxarifado As Short
    Dim loccdMaterial As Integer
    Dim locPrimeiraVez As Boolean
    ''' <summary>
    ''' The working list of lots, 1-based: index 0 stays empty, so the upper bound equals the number
    ''' of lots and the grid row count.
    ''' </summary>
    Dim tabMaterial() As [AS].Comum.glbTabMaterial

    Public Property txtTipo As SUControls.ISUMask
    Public Property lblTipo As SUControls.ISULabel
    Public Property lbldtMovimento As SUControls.ISULabel
    Public Property lbldaMaterial As SUControls.ISULabel
    Public Property mskLote As SUControls.ISUMask
    Public Property mskdtValidade As SUControls.ISUMask
    Public Property txtqtdeMaterial As SUControls.ISUMask
    Public Property txtsldQuantidade As SUControls.ISUMask
    Public Property txtTotalMaterial As SUControls.ISUMask
    Public WithEvents trgMaterial As SUControls.ISUGrid
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    ''' <summary>
    ''' Must hold the movement's quantity before Form_Load runs, since it is copied into
    ''' txtTotalMaterial there and Grava checks the lot total against that field, not against this
    ''' property.
    ''' </summary>
    Public Property QtdeMaterial As Decimal
    Public Property InControlaVencimento As Boolean

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Sub Form_Load()
        Try
            txtsldQuantidade.Enabled = False
            txtTotalMaterial.Enabled = False
            txtTotalMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            ' The two supRetiraRetorno calls below read the storeroom first and then the material,
            ' so their order must match the parameter's. Outside the desktop, glbItemSelect is
            ' used as it already stands.
            If supAmbienteDesktop() Then glbItemSelect = glbParametro
            ' Val turns a non-numeric value into 0 before the narrowing conversion.
            loccdAlmoxarifado = CShort(Val(supRetiraRetorno()))
            loccdMaterial = CInt(Val(supRetiraRetorno()))
            txtTotalMaterial.Text = QtdeMaterial
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            supCentralizaForm(Me.Form)
            ' Set last, so only the first Paint after a successful load clears the form, and later
            ' repaints keep what was typed.
            locPrimeiraVez = True
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
        End Try
    End Sub

    Sub Form_Paint()
        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Me.Form)
        End If
    End Sub

    ''' <summary>Shows the lots chosen before for this material (glbLoteMaterial).</summary>
    Sub sbbButtonBar_Limpa()
        Try
            ' Rebuilds the list from glbLoteMaterial and skips entries whose lot is blank.
            ' Appending "" makes a Nothing lot count as blank.
            lbldaMaterial.Caption = "Almoxarifado No. " & loccdAlmoxarifado & "  -  Material: " & funProcuraDaProduto(loccdMaterial, 1)
            ReDim tabMaterial(0)
            For i As Integer = 1 To UBound6(glbLoteMaterial, 1)
                If Trim(glbLoteMaterial(i).lote & "") <> "" Then
                    ReDim Preserve tabMaterial(UBound6(tabMaterial, 1) + 1)
                    tabMaterial(UBound6(tabMaterial, 1)) = glbLoteMaterial(i)
                End If
            Next
            mskLote.Clear()
            mskdtValidade.Clear()
            txtqtdeMaterial.Clear()
            txtsldQuantidade.Clear()
            trgMaterial.Rows = UBound6(tabMaterial, 1)
            trgMaterial.Refresh(0)
            ' Save is enabled only when at least one lot was carried over.
            sbbButtonBar.Buttons("Grava").Enabled = UBound6(tabMaterial, 1) > 0
            supVoltaCampo(mskLote)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
        End Try
    End Sub

    Sub mskLote_ButtonClick()
        ' For an exit, only lots with a positive balance are offered. The list is ordered by
        ' validity and then lot, so the earliest-expiring lot comes first. The selected row is
        ' read back in column order: lot, validity, balance.
        glbSQL = "SELECT nrLote, dtValidade, sldQuantidade FROM MaterialVencimento WHERE cdMaterial = " & loccdMaterial & " AND cdAlmoxarifado = " & loccdAlmoxarifado &
                 If(txtTipo.Text = "SAIDA", " AND sldQuantidade > 0", "") & " ORDER BY dtValidade, nrLote"
        funConsultaTabela(999)
        If glbItemSelect <> "" Then
            mskLote.Text = supRetiraRetorno()
            mskdtValidade.Text = supRetiraRetorno()
            txtsldQuantidade.Text = supRetiraRetorno()
            supVoltaCampo(txtqtdeMaterial)
        End If
    End Sub

    ''' <summary>An existing lot brings its validity and balance; an exit needs one.</summary>
    Sub mskLote_Leave()
        Dim rs As VBLibrary.DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskLote) Then Exit Sub
            ' The lot is trimmed and upper-cased before the lookup. txtqtdeMaterial_Leave matches
            ' list entries by this exact text.
            mskLote.Text = UCase(Trim(mskLote.Text))
            If Not modSUSQL.supCreateRecordsetParametros("SELECT dtValidade, sldQuantidade FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLote = @p2",
                                                         rs, loccdAlmoxarifado, loccdMaterial, mskLote.Text) Then Exit Sub
            ' An unknown lot is refused for an exit and allowed as a new lot for an entry. In both
            ' cases the balance shown becomes 0.
            If rs.EOF Then
                If txtTipo.Text = "SAIDA" Then
                    supSMsgBox("Lote não cadastrado para este material.", VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(mskLote)
                End If
                txtsldQuantidade.Text = 0
            Else
                mskdtValidade.Text = VBLibrary.VB6Methods.Format6(rs("dtValidade").Value, "dd/mm/yyyy")
                txtsldQuantidade.Text = rs("sldQuantidade").Value
            End If
            rs.Close()
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
        End Try
    End Sub

    Sub mskdtValidade_Leave()
        If Not supValidaCampo(mskdtValidade) Then Exit Sub
        If Not IsDate(mskdtValidade.FormattedText) Then
            supSMsgBox("Data de validade inválida.", VBLibrary.Constants.vbExclamation)
            supVoltaCampo(mskdtValidade)
        End If
    End Sub

    ''' <summary>The lot typed enters the list (or replaces its quantity).</summary>
    Sub txtqtdeMaterial_Leave()
        Dim locQtde As Decimal
        Dim i As Integer
        Try
            If Not supValidaCampo(txtqtdeMaterial) Then Exit Sub
            ' A quantity is only taken once both a lot and a valid date are present. Otherwise the
            ' field is left as it is, with no message.
            If Trim(mskLote.Text) = "" OrElse Not IsDate(mskdtValidade.FormattedText) Then Exit Sub
            locQtde = TryParseDecimal(txtqtdeMaterial.Text)
            If locQtde <= 0 Then
                supSMsgBox("Quantidade deve ser maior que zero.", VBLibrary.Constants.vbExclamation)
                supVoltaCampo(txtqtdeMaterial)
                Exit Sub
            End If
            ' Only exits are limited by the lot balance, and taking exactly the balance is
            ' allowed.
            If txtTipo.Text = "SAIDA" AndAlso locQtde > TryParseDecimal(txtsldQuantidade.Text) Then
                supSMsgBox("Quantidade maior que o saldo do lote.", VBLibrary.Constants.vbExclamation)
                supVoltaCampo(txtqtdeMaterial)
                Exit Sub
            End If
            ' If no entry has this lot, the loop ends with i one past the upper bound. Example:
            ' with 3 lots and no match, i is 4 and the array grows to 4. If an entry matches, its
            ' date and quantity are replaced, not added to.
            For i = 1 To UBound6(tabMaterial, 1)
                If tabMaterial(i).lote = mskLote.Text Then Exit For
            Next
            If i > UBound6(tabMaterial, 1) Then ReDim Preserve tabMaterial(i)
            tabMaterial(i).cdAlmoxarifado = loccdAlmoxarifado
            tabMaterial(i).cdMaterial = loccdMaterial
            tabMaterial(i).lote = mskLote.Text
            tabMaterial(i).dtValidade = mskdtValidade.FormattedText
            tabMaterial(i).qtdeMaterial = CStr(locQtde)
            ' Keeps the balance shown when the lot was entered, for the grid's fourth column.
            tabMaterial(i).sldMaterial = CStr(TryParseDecimal(txtsldQuantidade.Text))
            trgMaterial.Rows = UBound6(tabMaterial, 1)
            trgMaterial.Refresh(0)
            mskLote.Clear()
            mskdtValidade.Clear()
            txtqtdeMaterial.Clear()
            txtsldQuantidade.Clear()
            sbbButtonBar.Buttons("Grava").Enabled = True
            supVoltaCampo(mskLote)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
        End Try
    End Sub

    Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        ' Grid rows map directly onto list indices, so rows outside 1 to the lot count return no
        ' value.
        If Row < 1 OrElse Row > UBound6(tabMaterial, 1) Then Exit Sub
        Select Case col
            Case 1 : Value = tabMaterial(Row).lote
            Case 2 : Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).dtValidade, "dd/mm/yyyy")
            Case 3 : Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
            Case 4 : Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).sldMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
        End Select
    End Sub

    ''' <summary>Enter brings the lot back to the fields; Delete takes it out of the list.</summary>
    Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Dim locLinha As Integer = trgMaterial.RowIndex
        If locLinha < 1 OrElse locLinha > UBound6(tabMaterial, 1) Then Exit Sub
        Select Case KeyCode
            Case VBLibrary.Constants.vbKeyReturn
                mskLote.Text = tabMaterial(locLinha).lote
                ' Leaving the quantity field afterwards finds the same lot and replaces its entry
                ' instead of adding a second one.
                mskdtValidade.Text = tabMaterial(locLinha).dtValidade
                txtqtdeMaterial.Text = tabMaterial(locLinha).qtdeMaterial
                txtsldQuantidade.Text = tabMaterial(locLinha).sldMaterial
                supVoltaCampo(txtqtdeMaterial)
            Case VBLibrary.Constants.vbKeyDelete
                ' Shifts every later lot down one place and drops the last slot. Example: deleting
                ' row 2 of 4 moves 3 to 2 and 4 to 3, leaving 3 lots.
                For i As Integer = locLinha To UBound6(tabMaterial, 1) - 1
                    tabMaterial(i) = tabMaterial(i + 1)
                Next
                ReDim Preserve tabMaterial(UBound6(tabMaterial, 1) - 1)
                trgMaterial.Rows = UBound6(tabMaterial, 1)
                trgMaterial.Refresh(0)
        End Select
    End Sub

    ''' <summary>The lots must add up to the movement's quantity; they go back in glbLoteMaterial.</summary>
    Sub sbbButtonBar_Grava()
        Dim locTotal As Decimal
        Try
            ' The lot quantities must add up exactly to the total. Example: lots of 4 and 6 pass
            ' against 10, while 4 and 5 are refused and nothing is saved.
            For i As Integer = 1 To UBound6(tabMaterial, 1)
                locTotal += TryParseDecimal(tabMaterial(i).qtdeMaterial)
            Next
            If locTotal <> TryParseDecimal(txtTotalMaterial.Text) Then
                supSMsgBox("Total de Produto digitado não confere com a entrada.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                supVoltaCampo(mskLote)
                Exit Sub
            End If
            ' glbLoteMaterial is rebuilt from scratch in the same layout Limpa reads, with index 0
            ' empty and the lots from 1 up.
            ReDim glbLoteMaterial(0)
            For i As Integer = 1 To UBound6(tabMaterial, 1)
                ReDim Preserve glbLoteMaterial(i)
                glbLoteMaterial(i) = tabMaterial(i)
            Next
            ' This flag is set only on a save that passed the total check. Save is disabled before
            ' the form closes.
            glbAlteraLote = True
            sbbButtonBar.Buttons("Grava").Enabled = False
            supFechaForm()
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
        End Try
    End Sub

End Class
