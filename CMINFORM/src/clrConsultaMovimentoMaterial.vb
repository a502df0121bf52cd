Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary


Public Class clrConsultaMovimentoMaterial
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Handed to supValidaData together with mskdtInicio before every query; both queries use it as
    ''' the lower dtMovimento bound.
    ''' </summary>
    Private locdtInicio As String = ""
    ''' <summary>
    ''' Same role as locdtInicio for mskdtFim; used as the upper dtMovimento bound.
    ''' </summary>
    Private locdtFim As String = ""
    ''' <summary>
    ''' Rows of the last subConsulta, replaced by a new container on every run and set to Nothing by
    ''' subInicializaCampos and Form_Unload; Fetch, FetchToolTip and DblClick all move its Index to
    ''' the grid row before reading fields.
    ''' </summary>
    Private glfMovimentos As New SULibrary.clsContainer
    ''' <summary>
    ''' Written when column 7 of a row is fetched and read by column 9, which fetches column 7 of
    ''' its own row first.
    ''' </summary>
    Private locQuantidade As Decimal
    ''' <summary>
    ''' Backing field of GlbControle; Form_Load resets it to False.
    ''' </summary>
    Private glfControle As Boolean

    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents cboAlmoxarifado As SUControls.ISUComboBox
    Public WithEvents mskdtFim As SUControls.ISUMask
    ''' <summary>
    ''' The grid holds no rows itself: subConsulta sets Rows to the container count and each cell
    ''' text comes from trgMovimento_Fetch.
    ''' </summary>
    Public WithEvents trgMovimento As SUControls.ISUGrid
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents fraConsulta As SUControls.ISUFrame

    ''' <summary>
    ''' The form is passed to the SUControlador base, which supplies Me.Form used by the centring,
    ''' permission and clearing helpers.
    ''' </summary>
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Property GlbControle As Boolean
        Get
            Return glfControle
        End Get
        Set(value As Boolean)
            glfControle = value
        End Set
    End Property

    ''' <summary>
    ''' ListIndex -1 (no selection, e.g. while the list is cleared) is ignored. The requery only
    ''' happens once a successful Consulta has disabled its button; before that, a new selection
    ''' just becomes the filter for the next Consulta.
    ''' </summary>
    Sub cboAlmoxarifado_Click()
        On Error GoTo L0
        If (cboAlmoxarifado.ListIndex = -1) Then
            Exit Sub
        End If
        If Not (sbbButtonBar.Buttons("Consulta").Enabled) Then Call subConsulta()
        Exit Sub
L0:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
    ''' <summary>
    ''' Cancel is left unchanged, so closing goes ahead; only the loaded rows are released.
    ''' </summary>
    Sub Form_Unload(ByRef Cancel As Short)
        glfMovimentos = Nothing
    End Sub
    ''' <summary>
    ''' Runs a cheap grouped query with the same filters first. GROUP BY cdAlmoxarifado returns at
    ''' most one row per warehouse, so EOF means nothing matches and the form is cleared instead of
    ''' loading an empty grid.
    ''' </summary>
    Sub sbbButtonBar_Consulta()
        Dim rec As DAORecordset
        Try
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub
            ' funComparaData returning True stops the query; it is also checked when leaving the
            ' end date field.
            If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            ' Cleared so no quantity from an earlier result leaks into column 9.
            locQuantidade = 0
            trgMovimento.Enabled = True
            ' Warehouse codes of zero or below never match, here or in subConsulta.
            glbSQL = "SELECT 1 FROM Movimento WHERE cdAlmoxarifado > 0 "
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            ' Restricts to warehouses listed for the current user in PermissaoAlmoxarifado.
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            If mskcdMaterial.Text <> "" Then
                ' Val reads the leading number of the text, e.g. "123abc" gives 123, and CLng
                ' turns it into a whole code.
                glbSQL = glbSQL & " AND cdMaterial = " & CLng(Val(mskcdMaterial.Text))
            End If
            If mskdtInicio.Text <> "" Then
                ' Dates are rewritten month first inside # delimiters, while the mask shows them
                ' day first (DD/MM/YYYY).
                glbSQL = glbSQL & " AND dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If cboAlmoxarifado.ListIndex > -1 Then
                If cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex) > -1 Then
                    glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO = " & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)
                End If
            End If
            ' Operation code 14 is excluded here and in subConsulta, so both queries agree on what
            ' exists.
            glbSQL = glbSQL & " AND cdOperacao <> 14"
            ' Only materials whose product has TPMATERIAL = 1 and a matching unit of measure
            ' count, mirroring the INNER JOINs in subConsulta.
            glbSQL = glbSQL & " AND cdMaterial IN (SELECT PRODUTO.CDMATERIAL FROM PRODUTO INNER JOIN UNIDADEMEDIDA ON UNIDADEMEDIDA.CDUNIDADEMEDIDA = PRODUTO.CDUNIDADEMEDIDA WHERE PRODUTO.TPMATERIAL = 1)"
            glbSQL = glbSQL & " GROUP BY cdAlmoxarifado"

            ' A failed recordset creation leaves silently; the Finally block still restores the
            ' mouse pointer.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, trOpenStatic, glbPlataforma, rec) Then Exit Sub
            If rec.EOF Then
                supSMsgBox("Não há movimentações para esta seleção no período!", vbExclamation)
                rec.Close()
                Call supLimpaForm(Me.Form)
            Else
                rec.Close()
                ' Disabling the button and the filter fields locks the shown result; only
                ' subInicializaCampos re-enables them. The warehouse combo stays enabled, and
                ' cboAlmoxarifado_Click uses the disabled button as its cue to requery.
                Call subConsulta()
                sbbButtonBar.Buttons("Consulta").Enabled = False
                mskcdMaterial.Enabled = False
                mskdtInicio.Enabled = False
                mskdtFim.Enabled = False
            End If
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Runs on every exit path, including the early Exit Sub statements above.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub
    ''' <summary>
    ''' The lookup returns its choice through the global glbItemSelect. That value is reset after
    ''' being read so a later lookup cannot reuse it. The TAB moves focus off the field, so its
    ''' Leave handler validates the chosen code.
    ''' </summary>
    Sub mskcdMaterial_ButtonClick()
        Dim fcl As New [AS].Comum.clsMaterial
        Try
            Call fcl.ConsultaF2()
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                Call modRotinas.SendKeys("{TAB}", False)
            End If
            fcl = Nothing
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Unlocks and resets the filters and grid, then puts focus back on the material code.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        Try
            Call subInicializaCampos()
            Call supVoltaCampo(mskcdMaterial)
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Sub Form_Load()
        Try

            With mskdtInicio
                .DataType = SUControls.SUMaskDataType.DT_DATE_SEPARATOR
                .Mask = "DD/MM/YYYY"
            End With
            With mskdtFim
                .DataType = SUControls.SUMaskDataType.DT_DATE_SEPARATOR
                .Mask = "DD/MM/YYYY"
            End With

            Call supCentralizaForm(Me.Form)
            glfControle = False
            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            ' Columns 7 and 11 show quantities with the same mask Fetch uses to format them.
            trgMovimento.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            trgMovimento.Column(11).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            Call subInicializaCampos()
            Call supCentralizaForm(Me.Form)
            Call subCarregaComboAlmoxarifado()
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text or a code whose Val is 0 is skipped without a message.
    ''' </summary>
    Sub mskcdMaterial_Leave()
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                Exit Sub
            End If
            ' An empty description means the code was not found under the lookup's criteria, and
            ' focus is sent back. A found code locks the field until Limpa.
            mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
            If mskcdMaterial.Description = "" Then
                Call supSMsgBox("Produto não cadastrado ou não é Material de Consumo", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
            Else
                mskcdMaterial.Enabled = False
            End If
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Each check stops the next one on failure; the start/end order is only compared here and in
    ''' Consulta, never on leaving the start field.
    ''' </summary>
    Sub mskdtFim_Leave()
        Try
            If Not supValidaCampo(mskdtFim) Then Exit Sub
            If Not supValidaData(mskdtFim, locdtFim) Then Exit Sub
            If funComparaData(mskdtInicio, mskdtFim) Then Exit Sub
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Only the start date itself is checked; its order against the end date is checked on leaving
    ''' mskdtFim and in Consulta.
    ''' </summary>
    Sub mskdtInicio_Leave()
        Try
            If Not supValidaCampo(mskdtInicio) Then Exit Sub
            If Not supValidaData(mskdtInicio, locdtInicio) Then Exit Sub
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Drops loaded rows and sets Rows to 0 so the grid asks Fetch for nothing. Dates are filled
    ''' only when empty, so a period already typed survives Limpa.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            mskcdMaterial.Clear()
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            If glfMovimentos IsNot Nothing Then
                glfMovimentos = Nothing
            End If
            trgMovimento.RowIndex = 0
            trgMovimento.Clear()
            trgMovimento.Rows = 0
            trgMovimento.Refresh(0)
            If String.IsNullOrEmpty(mskdtInicio.Text) Then mskdtInicio.Text = "01/" + VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            ' The end defaults to one month after the start, minus one day. Starting on the first
            ' of a 30-day month, adding a month gives the first of the next month, and the day
            ' taken off gives the 30th.
            If String.IsNullOrEmpty(mskdtFim.Text) Then mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText)))
            trgMovimento.Enabled = False
            cboAlmoxarifado.ListIndex = cboAlmoxarifado.ListCount - 1
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Sub trgMovimento_DblClick()
        Try
            ' A row index beyond the count leaves the container where it was; the EOF test below
            ' stops when there is no current row.
            If trgMovimento.RowIndex <= glfMovimentos.Count Then
                glfMovimentos.Index = trgMovimento.RowIndex
            End If
            If glfMovimentos.EOF Then Exit Sub
            If Me.trgMovimento.ColumnIndex = 5 Then
                Call modCMLIB.subMaterialModal(glfMovimentos.FieldByName("cdMaterial").AsInteger, CInt(Val(cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex))))
            ElseIf trgMovimento.ColumnIndex = 4 Then
                ' Column 4 opens the supplier for operations 4 and 7 and the requisitioner for 1,
                ' 2 and 3. The requisitioner also gets the year of the movement date; other
                ' operations do nothing.
                If (glfMovimentos.FieldByName("cdOperacao").AsInteger = 4) Or (glfMovimentos.FieldByName("cdOperacao").AsInteger = 7) Then
                    Call modCMLIB.subFornecedorModal(glfMovimentos.FieldByName("cdFornecedor").AsInteger)
                ElseIf (glfMovimentos.FieldByName("cdOperacao").AsInteger = 1) Or (glfMovimentos.FieldByName("cdOperacao").AsInteger = 2) Or (glfMovimentos.FieldByName("cdOperacao").AsInteger = 3) Then
                    Call subRequisitanteModal(glfMovimentos.FieldByName("cdOrgaoReduzido").AsInteger, Year(glfMovimentos.FieldByName("dtMovimento").AsDate))
                End If
            End If
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Called once per visible cell. Setting Index to Row first makes every FieldByName below read
    ''' that row; the container position is shared with FetchToolTip and DblClick.
    ''' </summary>
    Sub trgMovimento_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMovimento.Fetch
        On Error GoTo L0
        glfMovimentos.Index = Row
        Select Case col
            Case 1
                Value = glfMovimentos.FieldByName("dtMovimento").AsDate

            Case 2
                Value = funProcuradsOperacao(glfMovimentos.FieldByName("cdOperacao").AsInteger, glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency, glfMovimentos.FieldByName("InDoacao").AsInteger)

            Case 3
                ' Column 3 picks the document number by operation. Operation 7 pads nrDocumento to
                ' 15 characters and appends nrSerie padded or cut to 5. For example, "123" becomes
                ' "123" followed by 12 spaces and then a 5-character series, 20 characters in all.
                If glfMovimentos.FieldByName("cdOperacao").AsInteger = 7 Then
                    Value = glfMovimentos.FieldByName("nrDocumento").AsString & Space(15 - VB6Methods.Len6(glfMovimentos.FieldByName("nrDocumento").AsString)) & _
                    Left(glfMovimentos.FieldByName("nrSerie").AsString & Space(5), 5)
                ElseIf glfMovimentos.FieldByName("cdOperacao").AsInteger = 15 Then
                    Value = glfMovimentos.FieldByName("nrBaixaInservivel").AsString
                ElseIf glfMovimentos.FieldByName("cdOperacao").AsInteger = 0 Then
                    Value = glfMovimentos.FieldByName("nrDocumento").AsString
                ElseIf (glfMovimentos.FieldByName("nrRecibo").AsString <> " ") Then
                    ' Rows whose operation description trims to "Requisição" show nrDocumento even
                    ' when a receipt number exists.
                    If (Trim(funProcuradsOperacao(glfMovimentos.FieldByName("cdOperacao").AsInteger, glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency, 0)) = "Requisição") Then
                        Value = glfMovimentos.FieldByName("nrDocumento").AsString
                    Else
                        Value = glfMovimentos.FieldByName("nrRecibo").AsString
                    End If
                ElseIf (glfMovimentos.FieldByName("nrRequisicao").AsString <> " ") Then
                    Value = glfMovimentos.FieldByName("nrRequisicao").AsString
                Else
                    Value = glfMovimentos.FieldByName("nrDocumento").AsString
                End If

            Case 4
                Select Case glfMovimentos.FieldByName("cdOperacao").AsInteger
                    ' The counterpart gets a kind prefix, (R), (F) or (A), followed by its code
                    ' and name. The code-and-name part is cut to 28 characters, so the cell text
                    ' is at most 32; the tooltip shows it uncut.
                    Case Enum_TipoOperacao.Requisicao, Enum_TipoOperacao.RequisicaoImediato, Enum_TipoOperacao.DevolucaoRequisicao
                        Value = "(R) " + Left(CStr(glfMovimentos.FieldByName("cdOrgaoReduzido").AsInteger) + " - " + glfMovimentos.FieldByName("DSLOCALIZACAO").AsString, 28)
                    Case Enum_TipoOperacao.DevolucaoNota, Enum_TipoOperacao.NotaFiscal
                        Value = "(F) " + Left(CStr(glfMovimentos.FieldByName("cdFornecedor").AsInteger) + " - " + glfMovimentos.FieldByName("NMFANTASIA").AsString, 28)
                    Case Enum_TipoOperacao.TransferenciaSaida
                        Value = "(A) " + Left(CStr(glfMovimentos.FieldByName("cdAlmoxarifadoDestino").AsInteger) + " - " + glfMovimentos.FieldByName("DSALMOXARIFADODESTINO").AsString, 28)
                    Case Enum_TipoOperacao.TransferenciaEntrada
                        Value = "(A) " + Left(CStr(glfMovimentos.FieldByName("cdAlmoxarifadoOrigem").AsInteger) + " - " + glfMovimentos.FieldByName("DSALMOXARIFADOORIGEM").AsString, 28)
                    Case Else
                        Value = ""
                End Select

            Case 5
                Value = glfMovimentos.FieldByName("DAMATERIAL").AsString

            Case 6
                Value = glfMovimentos.FieldByName("SGUNIDADEMEDIDA").AsString
            Case 7
                ' The quantity field depends on the operation. A requisition shows the requested
                ' quantity unless it is zero, and then the supplied quantity. An operation not
                ' listed leaves Value as the grid passed it.
                Select Case glfMovimentos.FieldByName("cdOperacao").AsInteger
                    Case Enum_TipoOperacao.Implantacao
                        Value = VB6Methods.Format6(glfMovimentos.FieldByName("sldQuantidade").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                    Case Enum_TipoOperacao.Requisicao, Enum_TipoOperacao.RequisicaoImediato
                        If (glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency <> 0) Then
                            Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                        Else
                            Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeFornecida").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                        End If
                    Case Enum_TipoOperacao.DevolucaoRequisicao, Enum_TipoOperacao.DevolucaoNota, Enum_TipoOperacao.InventarioSaida
                        Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeDevolvida").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                    Case Enum_TipoOperacao.TransferenciaSaida, Enum_TipoOperacao.TransferenciaEntrada
                        Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeTransferida").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                    Case Enum_TipoOperacao.NotaFiscal, Enum_TipoOperacao.InventarioEntrada
                        Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeComprada").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                    Case Enum_TipoOperacao.BaixaInservivel
                        Value = VB6Methods.Format6(glfMovimentos.FieldByName("qtdeDevolvida").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)
                End Select
                ' Kept for column 9's cost calculation; an empty cell counts as 0.
                locQuantidade = If(Value <> "", CDec(Value), 0)
            Case 8
                ' Columns 8 to 10 stay blank when glbinRequisicaoPendente is -1 (True) and the row
                ' is operation 1 with a nonzero requested quantity.
                If glbinRequisicaoPendente = -1 And glfMovimentos.FieldByName("cdOperacao").AsInteger = 1 And glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency <> 0 Then
                    Value = ""
                Else
                    Value = funProcuraEntradaSaida(glfMovimentos.FieldByName("cdOperacao").AsInteger)
                End If
            Case 9
                If glbinRequisicaoPendente = -1 And glfMovimentos.FieldByName("cdOperacao").AsInteger = 1 And glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency <> 0 Then
                    Value = ""
                Else
                    ' Total cost is the column 7 quantity times the unit cost, e.g. 2.5 × 4.00 =
                    ' 10.00. The quantity of this row is fetched first.
                    Dim locTexto As String = ""
                    ' Variables are needed because col and Value are ByRef. The nested call sets
                    ' Index to the same Row again, so vlCustoItem below still reads this row.
                    Dim locColuna As Short = 7
                    locQuantidade = 0
                    Call trgMovimento_Fetch(Row, locColuna, locTexto)
                    Value = CStr(locQuantidade * glfMovimentos.FieldByName("vlCustoItem").AsCurrency)
                End If
            Case 10
                If glbinRequisicaoPendente = -1 And glfMovimentos.FieldByName("cdOperacao").AsInteger = 1 And glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency <> 0 Then
                    Value = ""
                Else
                    ' Unit cost converted with CStr, without the quantity mask.
                    Value = CStr(glfMovimentos.FieldByName("vlCustoItem").AsCurrency)
                End If
            Case 11
                ' Column 11 is the stored balance after this movement, formatted like column 7.
                Value = VB6Methods.Format6(glfMovimentos.FieldByName("sldQuantidade").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)

        End Select
        Exit Sub
L0:
        ' Any error in a cell shows a message; the cell keeps whatever Value held at that point.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
    ''' <summary>
    ''' Repeats the column 3 to 5 choices of trgMovimento_Fetch, except that column 4 is not cut to
    ''' 28 characters, so the full name is visible. Other columns leave Value unchanged.
    ''' </summary>
    Sub trgMovimento_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            glfMovimentos.Index = Row
            Select Case col
                Case 3
                    If glfMovimentos.FieldByName("cdOperacao").AsInteger = 7 Then
                        Value = glfMovimentos.FieldByName("nrDocumento").AsString & Space(15 - VB6Methods.Len6(glfMovimentos.FieldByName("nrDocumento").AsString)) & _
                            Left(glfMovimentos.FieldByName("nrSerie").AsString & Space(5), 5)
                    ElseIf glfMovimentos.FieldByName("cdOperacao").AsInteger = 15 Then
                        Value = glfMovimentos.FieldByName("nrBaixaInservivel").AsString
                    ElseIf glfMovimentos.FieldByName("cdOperacao").AsInteger = 0 Then
                        Value = glfMovimentos.FieldByName("nrDocumento").AsString
                    ElseIf glfMovimentos.FieldByName("nrRecibo").AsString <> " " Then
                        If (Trim(funProcuradsOperacao(glfMovimentos.FieldByName("cdOperacao").AsInteger, glfMovimentos.FieldByName("qtdeRequisitada").AsCurrency, 0)) = "Requisição") Then
                            Value = glfMovimentos.FieldByName("nrDocumento").AsString
                        Else
                            Value = glfMovimentos.FieldByName("nrRecibo").AsString
                        End If
                    ElseIf (glfMovimentos.FieldByName("nrRequisicao").AsString <> " ") Then
                        Value = glfMovimentos.FieldByName("nrRequisicao").AsString
                    Else
                        Value = glfMovimentos.FieldByName("nrDocumento").AsString
                    End If
                Case 4
                    Select Case glfMovimentos.FieldByName("cdOperacao").AsInteger
                        Case Enum_TipoOperacao.Requisicao, Enum_TipoOperacao.RequisicaoImediato, Enum_TipoOperacao.DevolucaoRequisicao
                            Value = "(R) " + CStr(glfMovimentos.FieldByName("cdOrgaoReduzido").AsInteger) + " - " + glfMovimentos.FieldByName("DSLOCALIZACAO").AsString
                        Case Enum_TipoOperacao.DevolucaoNota, Enum_TipoOperacao.NotaFiscal
                            Value = "(F) " + CStr(glfMovimentos.FieldByName("cdFornecedor").AsInteger) + " - " + glfMovimentos.FieldByName("NMFANTASIA").AsString
                        Case Enum_TipoOperacao.TransferenciaSaida
                            Value = "(A) " + CStr(glfMovimentos.FieldByName("cdAlmoxarifadoDestino").AsInteger) + " - " + glfMovimentos.FieldByName("DSALMOXARIFADODESTINO").AsString
                        Case Enum_TipoOperacao.TransferenciaEntrada
                            Value = "(A) " + CStr(glfMovimentos.FieldByName("cdAlmoxarifadoOrigem").AsInteger) + " - " + glfMovimentos.FieldByName("DSALMOXARIFADOORIGEM").AsString
                        Case Else
                            Value = ""
                    End Select
                Case 5
                    Value = glfMovimentos.FieldByName("DAMATERIAL").AsString
            End Select
        Catch vErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub subCarregaComboAlmoxarifado()
        Dim RecAlmoxarifado As DAORecordset
        Dim locIndice As Short

        For locIndice = 0 To cboAlmoxarifado.ListIndex - 1
            cboAlmoxarifado.RemoveItem(locIndice)
        Next
        cboAlmoxarifado.Clear()
        If Not supCreateRecordset("SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado" _
                            & " WHERE cdUsuario = " & glbCdUsuario, 0, glbDatabase, glbDataBaseODBC, trOpenStatic, glbPlataforma, RecAlmoxarifado) Then
            Exit Sub
        End If

        Try
            Do Until RecAlmoxarifado.EOF
                cboAlmoxarifado.AddItem(VB6Methods.Str6(RecAlmoxarifado("cdAlmoxarifado").Value) & " - " & funProcuraDsAlmoxarifado(RecAlmoxarifado("cdAlmoxarifado").Value), -1)
                cboAlmoxarifado.ItemData(cboAlmoxarifado.NewIndex) = RecAlmoxarifado("cdAlmoxarifado").Value
                RecAlmoxarifado.MoveNext()
            Loop
        Finally
            ' Closing in Finally runs even if a description lookup throws partway through the
            ' list.
            RecAlmoxarifado.Close()
        End Try
        ' Appended last and selected; its ItemData -1 is what both queries read as no
        ' single-warehouse filter.
        cboAlmoxarifado.AddItem("Todos", -1)
        cboAlmoxarifado.ItemData(cboAlmoxarifado.NewIndex) = -1
        cboAlmoxarifado.ListIndex = cboAlmoxarifado.ListCount - 1

        RecAlmoxarifado = Nothing
    End Sub
    ''' <summary>
    ''' Builds a fresh container on every run and clears the grid before loading, so no old row is
    ''' fetched during the load. The LEFT JOINs keep movements with no note, supplier, location or
    ''' transfer warehouse, whose names then come back null. The INNER JOINs drop products without
    ''' TPMATERIAL = 1 or without a unit of measure.
    ''' </summary>
    Private Sub subConsulta()
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glfMovimentos = New SULibrary.clsContainer

        trgMovimento.RowIndex = 0
        trgMovimento.Clear()
        trgMovimento.Refresh(0)

        glbSQL = "SELECT MOVIMENTO.DTMOVIMENTO, MOVIMENTO.NRLANCAMENTO, MOVIMENTO.CDOPERACAO, MOVIMENTO.CDALMOXARIFADO, MOVIMENTO.CDMATERIAL, MOVIMENTO.NRDOCUMENTO, "
        ' The two cost columns are returned as MONEY through CONVERT.
        glbSQL = glbSQL & " MOVIMENTO.CDFORNECEDOR, CONVERT(MONEY,MOVIMENTO.VLCUSTOMEDIO) AS VLCUSTOMEDIO, MOVIMENTO.ININCIDEIPI, MOVIMENTO.PERIPI, "
        glbSQL = glbSQL & " CONVERT(MONEY, MOVIMENTO.VLCUSTOITEM) AS VLCUSTOITEM, MOVIMENTO.CDMOTIVO, MOVIMENTO.QTDEREQUISITADA, MOVIMENTO.QTDEFORNECIDA, "
        glbSQL = glbSQL & " MOVIMENTO.QTDEDEVOLVIDA, MOVIMENTO.QTDETRANSFERIDA, MOVIMENTO.QTDECOMPRADA, MOVIMENTO.VLFORNECIDO, MOVIMENTO.SLDQUANTIDADE, MOVIMENTO.SLDVALOR, "
        glbSQL = glbSQL & " MOVIMENTO.VLPRECOUNITARIO, MOVIMENTO.NRNOTA, MOVIMENTO.NRSERIE, MOVIMENTO.NRREQUISICAO, MOVIMENTO.NRRECIBO, MOVIMENTO.DTEMISSAO, MOVIMENTO.CDORGAOREDUZIDO, "
        glbSQL = glbSQL & " MOVIMENTO.CDALMOXARIFADOORIGEM, MOVIMENTO.CDALMOXARIFADODESTINO, MOVIMENTO.ININCIDEDESCONTO, MOVIMENTO.INAPLICACAOIMEDIATA, "
        glbSQL = glbSQL & " MOVIMENTO.QTDEENTRADA, MOVIMENTO.QTDESAIDA, MOVIMENTO.CDTQCOMBUSTIVEL, MOVIMENTO.NRBAIXAINSERVIVEL, NOTAFISCAL.INDOACAO, FORNECEDOR.NMFANTASIA, "
        glbSQL = glbSQL & " LOCALIZACAO.DSLOCALIZACAO ,ALMOXARIFADO_DESTINO.DSALMOXARIFADO DSALMOXARIFADODESTINO, ALMOXARIFADO_ORIGEM.DSALMOXARIFADO DSALMOXARIFADOORIGEM, "
        glbSQL = glbSQL & " PRODUTO.DAMATERIAL, UNIDADEMEDIDA.SGUNIDADEMEDIDA FROM MOVIMENTO  "
        glbSQL = glbSQL & " LEFT JOIN NOTAFISCAL ON NOTAFISCAL.NRNOTA = MOVIMENTO.NRNOTA"
        glbSQL = glbSQL & "       AND NOTAFISCAL.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADO"
        glbSQL = glbSQL & "       AND NOTAFISCAL.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR"
        glbSQL = glbSQL & "       AND NOTAFISCAL.NRSERIE = MOVIMENTO.NRSERIE"
        glbSQL = glbSQL & " LEFT JOIN FORNECEDOR ON FORNECEDOR.CDFORNECEDOR = MOVIMENTO.CDFORNECEDOR"
        glbSQL = glbSQL & " LEFT JOIN LOCALIZACAO ON LOCALIZACAO.CDLOCALREDUZIDO = MOVIMENTO.CDORGAOREDUZIDO"
        ' When this flag is set, a location also has to match the year of the movement date.
        If glbInControlaOrgaoAno Then
            glbSQL = glbSQL & "    AND LOCALIZACAO.DTANO =  YEAR(MOVIMENTO.DTMOVIMENTO)"
        End If
        glbSQL = glbSQL & " LEFT JOIN ALMOXARIFADO AS ALMOXARIFADO_DESTINO ON ALMOXARIFADO_DESTINO.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADODESTINO"
        glbSQL = glbSQL & " LEFT JOIN ALMOXARIFADO AS ALMOXARIFADO_ORIGEM ON ALMOXARIFADO_ORIGEM.CDALMOXARIFADO = MOVIMENTO.CDALMOXARIFADOORIGEM"
        glbSQL = glbSQL & " INNER JOIN PRODUTO ON PRODUTO.CDMATERIAL = MOVIMENTO.CDMATERIAL AND PRODUTO.TPMATERIAL = 1"
        glbSQL = glbSQL & " INNER JOIN UNIDADEMEDIDA ON UNIDADEMEDIDA.CDUNIDADEMEDIDA = PRODUTO.CDUNIDADEMEDIDA "
        glbSQL = glbSQL & " WHERE MOVIMENTO.CDALMOXARIFADO > 0 "
        If cboAlmoxarifado.ListIndex > -1 Then
            If cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex) > -1 Then
                glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO = " & cboAlmoxarifado.ItemData(cboAlmoxarifado.ListIndex)
            End If
        End If
        glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO IN"
        glbSQL = glbSQL & " (SELECT CDALMOXARIFADO FROM PERMISSAOALMOXARIFADO"
        glbSQL = glbSQL & " WHERE CDUSUARIO = " & glbCdUsuario & " ) "
        If (mskcdMaterial.Text <> "") Then
            glbSQL = glbSQL & " AND MOVIMENTO.CDMATERIAL = " & CLng(Val(mskcdMaterial.Text))
        End If
        If (mskdtInicio.Text <> "") Then
            glbSQL = glbSQL & " AND MOVIMENTO.DTMOVIMENTO >= " & fugAjustaCampoSQL(locdtInicio, enuContainerDataType.Data, False)
        End If
        If (mskdtFim.Text <> "") Then
            glbSQL = glbSQL & " AND MOVIMENTO.DTMOVIMENTO <= " & fugAjustaCampoSQL(locdtFim, enuContainerDataType.Data, False)
        End If
        glbSQL = glbSQL & " AND MOVIMENTO.CDOPERACAO <> 14"
        ' Rows come grouped by warehouse, then material, in date and entry-number order within
        ' each group, so each row's balance follows the previous one.
        glbSQL = glbSQL & " ORDER BY MOVIMENTO.CDALMOXARIFADO "
        glbSQL = glbSQL & " , MOVIMENTO.CDMATERIAL "
        glbSQL = glbSQL & " , MOVIMENTO.DTMOVIMENTO "
        glbSQL = glbSQL & " , MOVIMENTO.nrlancamento "
        glbSQL = glbSQL & " , MOVIMENTO.NRDOCUMENTO"

        ' Dates here go through fugAjustaCampoSQL, unlike the # literals of the existence query.
        glfMovimentos.LoadFromSQL(glbSQL, Nothing, 0, False)
        ' Setting Rows to the loaded count and refreshing makes the grid start calling
        ' trgMovimento_Fetch.
        trgMovimento.Rows = (glfMovimentos.Count)
        trgMovimento.Refresh(0)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

End Class
