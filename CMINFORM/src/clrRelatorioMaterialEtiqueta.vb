' Controls a screen that prints material labels from one of two sources: the items of a supplier
' invoice (locNota = -1) or the materials with stock movements in the register (locNota = 0).
' lblChamada_Change picks the source by combining the ParametroEtiqueta setting for the configured
' label with the caption of lblChamada, then shows the matching frame. The Leave and F7 handlers
' check the filter fields and lock each one once it is accepted. sbbButtonBar_Consulta then
' queries Movimento and fills locMaterialEtiqueta, which the grid reads through trgMaterial_Fetch
' and updates through trgMaterial_CellValidate. sbbButtonBar_Imprime checks the same fields again,
' loads the label format and prints. glbSQL and glbItemSelect are globals shared by every query
' and lookup here.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrRelatorioMaterialEtiqueta
    Inherits SUControlador

    'DECLARACOES DA IMPRESSAO
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Holds one entry per grid row. Element 0 is always kept empty, so grid row N is array index N
    ''' and UBound equals the row count: three materials give an array of 0..3 and trgMaterial.Rows
    ''' = 3.
    ''' </summary>
    Private locMaterialEtiqueta() As typMaterialEtiqueta
    ''' <summary>
    ''' Closed in Form_Unload when it has been assigned.
    ''' </summary>
    Private snpMaterial As DAORecordset
    Private locXLinha As Short
    Private locLinhaAux As String = ""
    Private locConteudoCampo As String = ""
    Private locXOcorrencia As Short
    Private locLinha(,) As String
    Private locnrLinha As Short
    Private locInicioCampo As Short
    Private locnrLinhaEtiqueta As Short
    Private locnrColunaEtiqueta As Short
    Private locnrOcorrenciaEtiqueta As Short
    Private locnrLinhaEntreEtiqueta As Short
    Private locnrColunaEntreEtiqueta As Short
    Private locNrVezes As Short
    ''' <summary>
    ''' funConteudoCampo reads dsIdentificacaoCampo of the entry at index x to decide which column
    ''' of snpSelecao supplies a label field.
    ''' </summary>
    Private TabPosicaoCampo() As glbPosicaoCampo
    ''' <summary>
    ''' Set only in lblChamada_Change: -1 selects the invoice path and 0 selects the register path,
    ''' in every handler that branches on it.
    ''' </summary>
    Private locNota As Short
    Private x As Short
    ''' <summary>
    ''' Set by mskcdClasseReduzido_Leave to the full classification code. sbbButtonBar_Consulta uses
    ''' it as a LIKE prefix when locLike is True.
    ''' </summary>
    Private locClassificacao As String = ""
    ''' <summary>
    ''' True when the chosen classification has inNatureza "S". The register query then matches
    ''' every classification code that starts with locClassificacao, not only the exact reduced
    ''' code.
    ''' </summary>
    Private locLike As Boolean
    Private locnrEtiquetaVertical As Short
    ''' <summary>
    ''' Read field by field in funConteudoCampo. Once it is past its last record, every data field
    ''' comes back as a blank space.
    ''' </summary>
    Private snpSelecao As DAORecordset
    Private locTpImpressora As Short
    Private locTipoImpressao As Short
    Private locNrVias As Short
    ''' <summary>
    ''' Opened over CampoEtiqueta by subMoveParametrosBoletimForm and closed at its end. Form_Unload
    ''' closes it again if it is still assigned.
    ''' </summary>
    Private snpCampoBoletim As DAORecordset
    ''' <summary>
    ''' Gets one slot per CampoEtiqueta row, in recordset order, starting at index 0.
    ''' </summary>
    Private tabSelecao() As glbAlteracaoProgramada
    'DECLARACOES DA CONSULTA E VALIDACAO
    Private locMensagem As String = ""
    ''' <summary>
    ''' Backing fields for the control properties at the end of the class. Fields without a suffix
    ''' serve the invoice path; the warehouse and unit fields ending in 2 serve the register path.
    ''' </summary>
    Private _mskcdAlmoxarifado As ISUMask
    Private _mskcdFornecedor As ISUMask
    Private _mskNrNota As ISUMask
    Private _mskNrSerie As ISUMask
    Private _mskcdAlmoxarifado2 As ISUMask
    Private _mskUnidadeGestora As ISUMask
    Private _mskUnidadeGestora2 As ISUMask
    Private _mskcdClasseReduzido As ISUMask
    Private _mskcdMaterial As SUControls.ISUMask
    Private _mskQtdEtiqueta As SUControls.ISUMask
    Private _sbbButtonBar As SUControls.ISUButtonBar
    Private _trgMaterial As SUControls.ISUGrid
    Private _chkBloqueado As SUControls.ISUCheckBox
    Private _optCodigo As SUControls.ISUOptionButton
    Private _optDescricao As SUControls.ISUOptionButton
    Private _mskLinhaInicio As ISUMask
    Private _mskColunaInicio As ISUMask
    Private _lblChamada As ISULabel
    Private _fraNotaFiscal As SUControls.ISUFrame
    Private _fraCadastro As SUControls.ISUFrame
    Private _Frame2 As SUControls.ISUFrame
    Private _Frame1 As SUControls.ISUFrame
    Private _fraGrid As SUControls.ISUFrame
    Private _lbldsAlmoxarifado2 As SUControls.ISULabel
    Private _lbldsClassificacao As SUControls.ISULabel
    Private _lbldaMaterial As SUControls.ISULabel
    ''' <summary>
    ''' Stores ParametroEtiqueta.inNotaFiscal as read by lblChamada_Change. Only -1 and 0 are acted
    ''' on.
    ''' </summary>
    Private _gbfInNotaFiscal As Integer


    '*************************************************************
    'IMPRESSAO DE CODIGO DE BARRA
    '************************************************************
    Private Sub ImprimeCodigoBarraEtiqueta(PosX As Double, PosY As Double, PTamFonte As Double, pNumero As String)

        'define codigo de barra para impressao
        Dim locModoImpressao As Int16
        ' Saved printer settings. They are put back at the end, so the caller's font, scale and
        ' cursor are the same after the barcode is printed.
        Dim locFonteImpressao As String = ""
        Dim locPadraoImpressao As Int16
        Dim locPosicaoX As Double
        Dim locPosicaoY As Double
        Dim locTamanho As Double

        ' Any failure shows the translated error and leaves the printer with whatever settings
        ' were applied up to that point.
        On Error GoTo ImprimeCodigoBarraEtiqueta_Err

        'adaptado ao novo componente SUPRINT
        locModoImpressao = Impressora.ScaleMode
        ' Records the caller's scale mode, font and cursor before anything changes.
        locFonteImpressao = Impressora.FontName
        locPadraoImpressao = Impressora.FontSize
        locPosicaoX = Impressora.CurrentX
        locPosicaoY = Impressora.CurrentY

        ' PosX and PosY count character cells. Each is multiplied by the width of "H" or the
        ' height of "R" in scale mode 6, so PosX 10 with an "H" 2.5 units wide places the cursor
        ' at 25 units.
        Impressora.ScaleMode = 6
        locTamanho = Impressora.TextWidth("H")
        Impressora.CurrentX = PosX * locTamanho
        locTamanho = Impressora.TextHeight("R")
        Impressora.CurrentY = PosY * locTamanho
        Impressora.FontName = "CódigoBarras"
        Impressora.FontSize = PTamFonte
        Impressora.ScaleMode = locModoImpressao
        Impressora.FontName = locFonteImpressao
        Impressora.FontSize = locPadraoImpressao
        Impressora.CurrentX = locPosicaoX
        Impressora.CurrentY = locPosicaoY
        ' Scale mode 6 is applied again so the second positioning pass measures cells the same way
        ' as the first.
        Impressora.ScaleMode = 6

        ' The cell size is measured while the caller's font is still active, before the barcode
        ' font is set. The offsets therefore follow the caller's text metrics, not those of the
        ' barcode font.
        locTamanho = Impressora.TextWidth("H")
        Impressora.CurrentX = PosX * locTamanho
        locTamanho = Impressora.TextHeight("R")
        Impressora.CurrentY = PosY * locTamanho

        ' The barcode font and size must be set after positioning, because changing the font
        ' earlier would change the measured cell size.
        Impressora.FontName = "CódigoBarras"
        Impressora.FontSize = PTamFonte
        ' supRetornaStringCodigoBarras turns pNumero into the text that is printed in the barcode
        ' font.
        Impressora.Imprime(supRetornaStringCodigoBarras(pNumero), True)
        'restaura modo impressao
        Impressora.ScaleMode = locModoImpressao

        'restaura 
        Impressora.FontName = locFonteImpressao
        ' Restoring the font, size and cursor lets text printed after the barcode continue where
        ' the caller left off.
        Impressora.FontSize = locPadraoImpressao
        Impressora.CurrentX = locPosicaoX
        Impressora.CurrentY = locPosicaoY

        Exit Sub

ImprimeCodigoBarraEtiqueta_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    '************************************************************
    'CONSULTAS DA TELA POR F7
    '************************************************************
    'CONSULTA MATERIAL

#Region "SQL das Consultas"
    ''' <summary>
    ''' Builds the detail query for one entry of locMaterialEtiqueta, selected by
    ''' parContadorMaterial (1-based, because element 0 is empty). The result is stored in glbSQL
    ''' and also returned. The invoice path joins that item's movement with warehouse, supplier,
    ''' product and unit. The register path groups the material's movements per warehouse and takes
    ''' the earliest movement date.
    ''' </summary>
    Public Function funMontaSQLCadastro(parContadorMaterial As Integer) As String
        ' On error a message is shown and the function returns without a value.
        On Error GoTo Err_funMontaSQLCadastro

        If locNota <> 0 Then
            glbSQL = "SELECT Movimento.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, "
            glbSQL = glbSQL & " Fornecedor.cdFornecedor, Fornecedor.nmFornecedor, Fornecedor.nmFantasia, "
            glbSQL = glbSQL & " Movimento.nrNota, Movimento.nrSerie, Movimento.dtEmissao, "
            ' The description is cut to its first 500 characters under the alias dsMaterial.
            glbSQL = glbSQL & " Movimento.cdMaterial, Produto.dsMaterial, Produto.daMaterial, MID(Produto.dsMaterial, 1, 500) AS dsMaterial,"
            glbSQL = glbSQL & " UnidadeMedida.dsUnidadeMedida, UnidadeMedida.sgUnidadeMedida, "
            glbSQL = glbSQL & " Movimento.vlCustoItem, Movimento.qtdeComprada, "
            ' The line total is unit cost times quantity bought: 2.50 × 4 gives 10.00.
            glbSQL = glbSQL & " (Movimento.vlCustoItem * Movimento.qtdeComprada) as vlTotalMaterial "
            glbSQL = glbSQL & " FROM Movimento, Almoxarifado, Fornecedor, Produto, UnidadeMedida"
            glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            glbSQL = glbSQL & " AND Movimento.cdFornecedor = Fornecedor.cdFornecedor"
            glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
            ' Uses the same warehouse, supplier, invoice and series fields that
            ' sbbButtonBar_Consulta used to fill the array, so the item is looked up in the same
            ' invoice.
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & mskcdFornecedor.Text
            ' Single quotes are doubled for the SQL literal: a number typed as 12'A is sent as
            ' '12''A'.
            glbSQL = glbSQL & " AND Movimento.nrNota = '" & Replace(mskNrNota.Text, "'", "''") & "' "
            ' An empty series is compared as a single space, which is the value mskNrSerie_Leave
            ' writes into an empty series field.
            glbSQL = glbSQL & " AND Movimento.nrSerie = '" & If(String.IsNullOrEmpty(mskNrSerie.Text), " ", Replace(mskNrSerie.Text, "'", "''")) & "' "
            ' Only movements with operation code 7 count as invoice items. The item list in
            ' sbbButtonBar_Consulta uses the same filter.
            glbSQL = glbSQL & " AND Movimento.cdOperacao = 7"
            ' The material code comes from the array, not from the screen, so each call describes
            ' one grid row.
            glbSQL = glbSQL & " AND Movimento.cdMaterial = " & locMaterialEtiqueta(parContadorMaterial).cdMaterial
        Else
            ' Register path: one row per warehouse, material and classification, with the first
            ' movement date of that group.
            glbSQL = "SELECT Movimento.cdAlmoxarifado, Movimento.cdMaterial,"
            glbSQL = glbSQL & " Min(Movimento.dtMovimento) AS DataMovimento,"
            glbSQL = glbSQL & " Produto.daMaterial, MID(Produto.dsMaterial, 1, 500) AS dsMaterial,"
            glbSQL = glbSQL & " Almoxarifado.dsAlmoxarifado, UnidadeMedida.dsUnidadeMedida, UnidadeMedida.sgUnidadeMedida"
            glbSQL = glbSQL & " FROM Movimento, Produto, Classificacao, Almoxarifado, UnidadeMedida"
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
            glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            ' Restricts warehouses to those the current user has in PermissaoAlmoxarifado.
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & "   ( SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & "        WHERE cdUsuario = " & glbCdUsuario & " ) "

            ' An empty register warehouse leaves every permitted warehouse in the result.
            If Not (mskcdAlmoxarifado2.Text = "") Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado2.Text
            End If

            glbSQL = glbSQL & " AND Movimento.cdMaterial = " & locMaterialEtiqueta(parContadorMaterial).cdMaterial
            ' Every non-aggregated column, including the cut description, appears in GROUP BY so
            ' that Min(dtMovimento) can be used alongside them.
            glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Movimento.cdMaterial, Classificacao.cdClassificacao, Produto.daMaterial, Almoxarifado.dsAlmoxarifado, UnidadeMedida.dsUnidadeMedida, UnidadeMedida.sgUnidadeMedida, MID(Produto.dsMaterial, 1, 500)"
        End If

        Return glbSQL

Err_funMontaSQLCadastro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function
        Resume

    End Function

#End Region

    ''' <summary>
    ''' F7 lookup for the invoice warehouse. The trimmed invoice unit code goes into glbCondicaoSQL
    ''' for funConsultaTabela lookup 16. A chosen code is copied into the field, and a TAB moves
    ''' focus on so that mskcdAlmoxarifado_Leave checks it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        On Error GoTo mskcdAlmoxarifado_ButtonClick_Err

        glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

        Call funConsultaTabela(16, "", False)
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = glbItemSelect
            ' glbItemSelect is cleared so the next lookup does not see this selection.
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskcdAlmoxarifado_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
    End Sub
    'criei este evento porque neste form existem 2 Almoxarifados personalizado por unidade gestora. Assim
    'foi preciso diferenciar as consultas por F7.
    Public Sub mskcdAlmoxarifado2_ButtonClick()
        On Error GoTo mskcdAlmoxarifado2_ButtonClick_Err

        ' Same lookup as for the invoice warehouse, filtered instead by the register unit field,
        ' because each mode has its own unit and warehouse pair.
        glbCondicaoSQL = Trim(mskUnidadeGestora2.Text)

        Call funConsultaTabela(16, "", False)
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado2.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskcdAlmoxarifado2_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
    End Sub

    ''' <summary>
    ''' F7 lookup 6 for the classification. The TAB that follows triggers mskcdClasseReduzido_Leave,
    ''' which fills the description and sets locLike.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()

        On Error GoTo mskcdClasseReduzido_ButtonClick_Err

        Call funConsultaTabela(6, "", False)

        If glbItemSelect <> "" Then
            Me.mskcdClasseReduzido.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskcdClasseReduzido_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    ''' <summary>
    ''' F7 lookup 1 for the supplier. The TAB that follows triggers mskcdFornecedor_Leave, which
    ''' resolves the supplier name and locks the field.
    ''' </summary>
    Public Sub mskcdFornecedor_ButtonClick()
        On Error GoTo mskcdFornecedor_ButtonClick_Err

        Call funConsultaTabela(1, "", False)       ' Chama procedimento de consulta
        If glbItemSelect <> "" Then
            Me.mskcdFornecedor.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)   ' Comando para execução de teclas
        End If
        Exit Sub

mskcdFornecedor_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    ''' <summary>
    ''' F7 lookup 12 for the material. The TAB that follows triggers mskCdMaterial_Leave, which
    ''' fills the description label and locks chkBloqueado.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        On Error GoTo mskCdMaterial_ButtonClick_Err

        Call funConsultaTabela(12, "", False)
        If glbItemSelect <> "" Then
            Me.mskcdMaterial.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskCdMaterial_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds in glbSQL the invoice list used by lookup 32. It is limited to the user's permitted
    ''' warehouses and narrowed by warehouse and supplier when those fields are filled.
    ''' </summary>
    Public Sub mskNrNota_ButtonClick()
        On Error GoTo txtCdNotaFiscal_ButtonClick_Err
        ' Consulta por código de Nota Fiscal.
        glbSQL = "SELECT * FROM NotaFiscal "
        glbSQL = glbSQL & " WHERE NotaFiscal.cdAlmoxarifado IN"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        End If
        If mskcdFornecedor.Text <> "" Then
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
        End If

        ' Lookup 32 reads the NotaFiscal query left in glbSQL.
        Call funConsultaTabela(32, "", False)

        ' Focus returns to the invoice field before the fields are filled, so the TABs below start
        ' from there.
        Call supVoltaCampo(mskNrNota)
        If glbItemSelect <> "" Then
            ' supRetiraRetorno is called four times, in the order warehouse, supplier, number and
            ' series. One choice therefore fills all four invoice fields, and this order must
            ' match what the lookup returns.
            mskcdAlmoxarifado.Text = supRetiraRetorno()
            mskcdFornecedor.Text = supRetiraRetorno()
            mskNrNota.Text = supRetiraRetorno()
            mskNrSerie.Text = supRetiraRetorno()
            glbItemSelect = VB6VariantMethods.Null6
            ' Two TABs move focus on from the invoice field, so the Leave checks of the fields
            ' passed through run on the new values.
            SendKeys("{TAB}", False)
            SendKeys("{TAB}", False)
        End If
        Exit Sub

txtCdNotaFiscal_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    '************************************************************
    'CONSISTENCIAS DA TELA VIA LOSTFOCUS
    'CONSISTENCIA DOS CAMPOS DE SELECAO
    '************************************************************
    Public Sub mskNrNota_Leave()
        On Error GoTo mskNrNota_Leave_Err

        ' A value rejected by supValidaCampo stops here, before any lookup.
        If supValidaCampo(mskNrNota) = False Then
            Exit Sub
        End If
        'Se o nome do almoxarifado não estiver preenchido, sair.
        If supCampoPreenchido(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If
        If supCampoPreenchido(mskcdFornecedor) = False Then
            Exit Sub
        End If
        If supCampoPreenchido(mskNrNota) = False Then
            Exit Sub
        End If

        ' The lookup runs only when funPressionadoTab returns True. Failing that, no "Nota não
        ' cadastrada" check is made on leaving.
        If funPressionadoTab() Then
            ' If no invoice matches, a warning is shown and focus returns to the number field.
            If Not funProcuraNrNota(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, mskNrNota.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(mskNrNota)
            End If
        End If

        Exit Sub

mskNrNota_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same invoice lookup as mskNrNota_ButtonClick. It also filters by the invoice number when one
    ''' is typed.
    ''' </summary>
    Public Sub mskNrSerie_ButtonClick()
        ' Consulta por série de Nota Fiscal (zF5).
        On Error GoTo mskNrSerie_ButtonClick_Err

        glbSQL = "SELECT * FROM NotaFiscal "

        glbSQL = glbSQL & " WHERE NotaFiscal.cdAlmoxarifado IN"
        glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
        If mskcdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        End If

        If mskcdFornecedor.Text <> "" Then
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
        End If

        If mskNrNota.Text <> "" Then
            ' Here the number is quoted with double quotes, doubling any inner ones: 12"3 is sent
            ' as "12""3".
            glbSQL = glbSQL & " AND nrNota = " & Chr(34) & Replace(mskNrNota.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        Call funConsultaTabela(32, "", False)

        Call supVoltaCampo(mskNrNota)
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = supRetiraRetorno()
            mskcdFornecedor.Text = supRetiraRetorno()
            mskNrNota.Text = supRetiraRetorno()
            mskNrSerie.Text = supRetiraRetorno()
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskNrSerie_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskNrSerie_Leave()
        On Error GoTo mskNrSerie_Leave_Err

        'Se o nome do almoxarifado não estiver preenchido, sair.
        If supCampoPreenchido(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If
        If supCampoPreenchido(mskcdFornecedor) = False Then
            Exit Sub
        End If
        If supCampoPreenchido(mskNrNota) = False Then
            Exit Sub
        End If
        ' An empty series becomes a single space, the value stored for invoices without a series.
        ' The existence check and both Movimento queries then compare equal values.
        If String.IsNullOrEmpty(mskNrSerie.Text) Then
            mskNrSerie.Text = " "
        End If


        ' Warehouse, supplier, number and series are checked together. A miss sends focus back to
        ' the series field.
        If funPressionadoTab() Then
            If Not funProcuraNrNotaSerie(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, mskNrNota.Text, mskNrSerie.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(mskNrSerie)
            End If
        End If
        Exit Sub

mskNrSerie_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    Public Sub mskQtdEtiqueta_Leave()
        On Error GoTo mskQtdEtiqueta_Leave_Err

        ' Only a value accepted by supValidaCampo goes on to the filled check.
        If supValidaCampo(mskQtdEtiqueta) = False Then
            Exit Sub
        End If

        ' The result is not used here. sbbButtonBar_Consulta checks the field again before copying
        ' it into every row.
        Call supCampoPreenchido(mskQtdEtiqueta)

        Exit Sub

mskQtdEtiqueta_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()
        'Acréscimo da opção Torravo(9990...) na Unidade Gestora

        On Error GoTo mskUnidadeGestora_ButtonClick_Err

        ' The extra OR clause makes lookup 78 also list unit codes above 9990. The queries treat
        ' those codes as having no warehouse restriction.
        glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
        Call funConsultaTabela(78, "", False)

        ' A selected unit goes into the field and a TAB triggers mskUnidadeGestora_Leave.
        If Not IsNull(glbItemSelect) Then
            mskUnidadeGestora.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
        End If
        Exit Sub

mskUnidadeGestora_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo mskUnidadeGestora_Leave_Err

        If supValidaCampo(mskUnidadeGestora) = False Then
            Exit Sub
        End If
        ' An empty unit skips the permission check. sbbButtonBar_Consulta then applies no unit
        ' filter.
        If Not Me.mskUnidadeGestora.Text = "" Then
            ' fugValidaPermissaoUG must accept the user for this unit. On refusal focus returns to
            ' the field and it stays enabled.
            If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' The unit name is shown as the field's Description.
            Me.mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
        End If

        ' The field is disabled after it is left, whether filled or not. Only subInicializaCampos
        ' enables it again.
        Me.mskUnidadeGestora.Enabled = False

        Exit Sub

mskUnidadeGestora_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    'criei este evento porque neste form existem 2 Unidades Gestoras Personalizadas. Assim, foi
    'necessário diferenciar as consultas por F7
    Public Sub mskUnidadeGestora2_ButtonClick()
        On Error GoTo mskUnidadeGestora2_ButtonClick_Err

        ' glbCondicaoSQL is not set here, so lookup 78 runs with whatever condition it already
        ' holds.
        Call funConsultaTabela(78, "", False)
        If Not IsNull(glbItemSelect) Then
            mskUnidadeGestora2.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
        End If

        Exit Sub

mskUnidadeGestora2_ButtonClick_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    'criei este evento porque neste form existem 2 Unidades Gestoras Personalizadas. Assim, foi
    'necessário diferenciar as consistências dos campos de entrada
    Public Sub mskUnidadeGestora2_Leave()
        On Error GoTo mskUnidadeGestora2_Leave_Err

        ' Same checks as the invoice unit, applied to the register unit field.
        If supValidaCampo(mskUnidadeGestora2) = False Then
            Exit Sub
        End If
        If Not Me.mskUnidadeGestora2.Text = "" Then
            If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora2.Text), True) = False Then
                Call supVoltaCampo(mskUnidadeGestora2)
                Exit Sub
            End If

            Me.mskUnidadeGestora2.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora2.Text)
        End If

        ' Disabled once left; sbbButtonBar_Limpa is the way to change it again.
        Me.mskUnidadeGestora2.Enabled = False

        Exit Sub

mskUnidadeGestora2_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    '************************************************************
    'EVENTOS SB BUTTON BAR
    'EVENTO DA CONSULTA
    '************************************************************
    Public Sub sbbButtonBar_Consulta()
        ' Inclusão da consulta a Notas Fiscais.

        Dim snaSelecao As DAORecordset

        ' Errors in either path show the translated message and leave the grid as it was.
        On Error GoTo sbbButtonBar_Consulta_Err

        'Caso a informação tenha vindo da Nota Fiscal
        If locNota <> 0 Then
            'se o almoxarifado não estiver preenchido, sair.
            If supCampoPreenchido(mskcdAlmoxarifado) = False Then
                ' Each of warehouse, supplier and invoice number must be filled before the item
                ' query runs.
                Exit Sub
            End If
            If supCampoPreenchido(mskcdFornecedor) = False Then
                Exit Sub
            End If
            If supCampoPreenchido(mskNrNota) = False Then
                Exit Sub
            End If
            ' The grid is enabled before the query so the items can be edited as soon as they are
            ' loaded.
            trgMaterial.Enabled = True
            ' The array is reset to its single empty slot, so the first item lands at index 1.
            ReDim locMaterialEtiqueta(0)
            ' Invoice path: one row per movement of operation code 7 in the chosen invoice,
            ' limited to the user's permitted warehouses.
            glbSQL = "SELECT Movimento.cdMaterial, Produto.dsMaterial, Movimento.qtdeComprada "
            glbSQL = glbSQL & " FROM Movimento, Produto"
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND Movimento.nrNota = '" & Replace(mskNrNota.Text, "'", "''") & "' "
            ' The series follows the same single-space rule as mskNrSerie_Leave.
            glbSQL = glbSQL & " AND Movimento.nrSerie = '" & If(String.IsNullOrEmpty(mskNrSerie.Text), " ", Replace(mskNrSerie.Text, "'", "''")) & "' "
            glbSQL = glbSQL & " AND Movimento.cdOperacao = 7"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"

            ' An empty unit or a code of 9990 and above adds no filter. A lower code keeps only
            ' warehouses linked to it in UNIDADEGESTORAxALMOXARIFADO: unit 120 adds the subquery,
            ' unit 9995 does not.
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & mskUnidadeGestora.Text & ")"
            End If
            ' With the checkbox clear, blocked products are left out. A null inBloqueio counts as
            ' not blocked.
            If chkBloqueado.Value = 0 Then
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If

            'cria o recordset.
            If Not supCreateRecordset(glbSQL, 0, _
                                  GlbDatabase, _
                                  glbDataBaseODBC, dbOpenDynaset, glbPlataforma, snaSelecao) Then
                ' If the recordset cannot be created, the handler exits with the grid already
                ' enabled and emptied.
                Exit Sub
            End If

            ' When nothing matches, the whole form is cleared, not just the grid.
            If snaSelecao.EOF Then
                supSMsgBox("Produto da Nota não encontrado!", vbExclamation + vbOKOnly)
                snaSelecao.Close()
                Call supLimpaForm(Form)
                Exit Sub
            End If

            ' Each item starts with its quantity bought as its copy count: 24 units bought gives
            ' 24 copies, which the user can change in column 3.
            Do While Not snaSelecao.EOF
                ReDim Preserve locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1) + 1)
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).cdMaterial = snaSelecao("cdMaterial").Value
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).dsMaterial = snaSelecao("dsMaterial").Value
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).qtdeCopias = snaSelecao("qtdeComprada").Value
                snaSelecao.MoveNext()

            Loop
            snaSelecao.Close()
            ' Rows equals UBound, the number of items read, because index 0 is not shown.
            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)
            trgMaterial.RowIndex = 1
            trgMaterial.Refresh(0)
            'Download: Desabilita campos
            mskcdAlmoxarifado.Enabled = False
            mskcdFornecedor.Enabled = False
            mskNrNota.Enabled = False
            mskNrSerie.Enabled = False
        Else
            'Cadastro
            'se o almoxarifado não estiver preenchido, sair.
            If supCampoPreenchido(mskcdAlmoxarifado2) = False Then
                ' The register path needs a warehouse and a copy count; the other filters are
                ' optional.
                Exit Sub
            End If

            If supCampoPreenchido(Me.mskQtdEtiqueta) = False Then
                Exit Sub
            End If

            ' Same reset to one empty slot as in the invoice path.
            ReDim locMaterialEtiqueta(0)

            ' Register path: one row per warehouse, material and classification that has
            ' movements, with its first movement date.
            glbSQL = "SELECT Movimento.cdAlmoxarifado, Movimento.cdMaterial,"
            glbSQL = glbSQL & " Min(Movimento.dtMovimento) AS DataMovimento,"
            glbSQL = glbSQL & " Produto.daMaterial, Almoxarifado.dsAlmoxarifado"
            glbSQL = glbSQL & " FROM Movimento, Produto, Classificacao, Almoxarifado"
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & "   ( SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & "        WHERE cdUsuario = " & glbCdUsuario & " ) "

            ' With no warehouse, every permitted warehouse is searched.
            If Not (mskcdAlmoxarifado2.Text = "") Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado2.Text
            End If

            ' Without locLike the reduced code must match exactly. With locLike every
            ' classification whose code starts with locClassificacao matches, using the *
            ' wildcard.
            If Not (mskcdClasseReduzido.Text = "") Then
                If Not locLike Then
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & mskcdClasseReduzido.Text
                Else
                    glbSQL = glbSQL & " AND cdClassificacao LIKE " & "'" & locClassificacao & "*'"
                End If
            End If

            ' A given material narrows the result to that product alone.
            If Not (mskcdMaterial.Text = "") Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & mskcdMaterial.Text
            End If

            ' Same unit rule as the invoice path: below 9990 limits warehouses to the unit,
            ' anything else adds nothing.
            If Not (mskUnidadeGestora2.Text = "") AndAlso Val(mskUnidadeGestora2.Text) < 9990 Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & mskUnidadeGestora2.Text & ")"
            End If

            ' Same blocked-product rule as the invoice path. mskCdMaterial_Leave sets the
            ' checkbox, so a chosen material is found even if blocked.
            If chkBloqueado.Value = 0 Then
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If

            ' The grouping keeps one row per warehouse, material and classification, so the same
            ' material can show once for each warehouse it moved in.
            glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Movimento.cdMaterial, Classificacao.cdClassificacao, Produto.daMaterial, Almoxarifado.dsAlmoxarifado"
            ' Order follows the option buttons: by material code, or by the daMaterial
            ' description.
            If optCodigo.Value = True Then
                glbSQL = glbSQL & " ORDER BY Movimento.cdMaterial"
            Else
                glbSQL = glbSQL & " ORDER BY daMaterial"
            End If

            ' This path runs the query through supConsultaSQL on the ODBC connection, not through
            ' supCreateRecordset.
            If supConsultaSQL(glbSQL, 0, _
                              glbDataBaseODBC, snaSelecao) = False Then
                Exit Sub
            End If
            'Trecho criado para tratar o RecordCount com valor zero.
            If snaSelecao.EOF = True Then
                ' An empty result warns and clears the form, as in the invoice path.
                supSMsgBox("Dentro dos parâmetros não existem materiais com movimento!", vbExclamation + vbOKOnly)
                snaSelecao.Close()
                Call supLimpaForm(Form)
                Exit Sub
            End If

            Do While Not snaSelecao.EOF
                ReDim Preserve locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1) + 1)
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).cdMaterial = snaSelecao("cdMaterial").Value
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).dsMaterial = snaSelecao("daMaterial").Value
                ' Every material gets the same count from mskQtdEtiqueta: 2 in that field gives 2
                ' copies per row, and each can then be changed in the grid.
                locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)).qtdeCopias = Me.mskQtdEtiqueta.Text
                snaSelecao.MoveNext()
            Loop

            ' Row count comes from UBound, as in the invoice path.
            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)
            trgMaterial.RowIndex = 1
            trgMaterial.Refresh(0)
            'Download: Habilita campos
            trgMaterial.Enabled = True
            snaSelecao.Close()

        End If
        'Download: Habilita Botao
        sbbButtonBar.Buttons("Imprime").Enabled = True
        ' The print button is enabled in both paths only after a successful query.
        Exit Sub

sbbButtonBar_Consulta_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume

    End Sub
    '************************************************************
    'EVENTOS SB BUTTON BAR
    'EVENTO DA IMPRESSAO
    '************************************************************
    Public Sub sbbButtonBar_Imprime()
        ' Print checks run again here, because the fields may have changed since the query.
        On Error GoTo sbbButtonBar_Imprime_Err

        ' Loop index for the copy-count scan. It ends past UBound when no item has copies.
        Dim locItens As Short
        ' Invoice path: the invoice must exist and at least one item must have a copy count other
        ' than zero.
        If locNota <> 0 Then

            If supCampoPreenchido(mskcdAlmoxarifado) = False Then
                Exit Sub
            End If
            If supCampoPreenchido(mskcdFornecedor) = False Then
                Exit Sub
            End If
            If supCampoPreenchido(mskNrNota) = False Then
                Exit Sub
            End If
            ' Same single-space series rule as mskNrSerie_Leave.
            If String.IsNullOrEmpty(Me.mskNrSerie.Text) Then
                mskNrSerie.Text = " "
            End If

            ' Checks again, just before printing, that the invoice exists.
            If Not funProcuraNrNotaSerie(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, mskNrNota.Text, mskNrSerie.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(mskNrSerie)
                Exit Sub
            End If

            ' A UBound of 0 means only the empty slot is present, so there is nothing to print.
            If VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1) = 0 Then
                supSMsgBox("Não existem materiais nesta nota para impressão!", vbExclamation + vbOKOnly)
                Exit Sub
            End If

            ' Stops at the first entry with a non-zero count. If none is found, locItens ends at
            ' UBound + 1: with items 1..3 all at zero, it ends at 4.
            For locItens = VB6ArrayMethods.LBound6(locMaterialEtiqueta, 1) To VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)
                If Val(locMaterialEtiqueta(locItens).qtdeCopias) <> 0 Then
                    Exit For
                End If
            Next

            If locItens > VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1) Then
                supSMsgBox("Informe a quantidade de cópias para os materiais", vbExclamation + vbOKOnly)
                Exit Sub
            End If

        Else
            ' Register path only needs its warehouse.
            If supCampoPreenchido(mskcdAlmoxarifado2) = False Then
                Exit Sub
            End If
        End If

        'Carrega as definições de formato de impressão do relatório selecionado
        If Not funCarregaRelatorio(glbcdEtiquetaMaterial) Then

            ' If the label format cannot be loaded, the form is cleared and nothing is printed.
            Call supLimpaForm(Form)
            Exit Sub

        End If

        ' Printing runs only after every check above has passed and the format is loaded.
        ImprimeEtiqueta()
        Exit Sub

sbbButtonBar_Imprime_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume

    End Sub
    '************************************************************
    'SUB-ROTINAS COMUNS A VARIOS TRECHOS DE CODIGO
    'SUB-ROTINA PARA MOVIMENTAR PARAMETROS PARA O ARRAY GLOBAL
    '************************************************************
    Private Sub subMoveParametrosBoletimForm()

        ' Errors are routed through supVerificaErro, which can retry the failing statement.
        On Error GoTo subMoveParametrosBoletimForm_Err

        ' Collects the names of the null columns in one CampoEtiqueta row.
        Dim locMensagemErro As String = ""

        ' Starts at -1 so the first ReDim Preserve creates index 0.
        Dim locCont As Short 'Contador para montagem da array(tabSelecao)

        ' Reads every label field definition, without any filter.
        glbSQL = "Select * from CampoEtiqueta"

        If Not supCreateRecordset(glbSQL, 0, _
                              GlbDatabase, _
                              glbDataBaseODBC, dbOpenDynaset, glbPlataforma, snpCampoBoletim) Then
            Exit Sub
        End If
        ' Each CampoEtiqueta row gets its own tabSelecao slot at the same position.
        locCont = -1
        Do While Not snpCampoBoletim.EOF
            ' Reset for each row, so a message names only the current row's missing values.
            locMensagemErro = ""
            locCont = locCont + 1
            ' The slot is grown even when the row is rejected below, so a rejected row leaves an
            ' empty entry at its index.
            ReDim Preserve tabSelecao(locCont)

            ' Each null column adds ", name": missing tpCampo and vlTamanhoCampo produce ", Tipo
            ' de campo, Tamanho do campo".
            If IsNull(snpCampoBoletim("dsLabelTela")) Then
                locMensagemErro = locMensagemErro & ", Label tela"
            End If

            If IsNull(snpCampoBoletim("dsLabelRelatorio")) Then
                locMensagemErro = locMensagemErro & ", Label relatório"
            End If

            If IsNull(snpCampoBoletim("tpCampo")) Then
                locMensagemErro = locMensagemErro & ", Tipo de campo"
            End If

            If IsNull(snpCampoBoletim("vlTamanhoCampo")) Then
                locMensagemErro = locMensagemErro & ", Tamanho do campo"
            End If

            If IsNull(snpCampoBoletim("vlDecimaisCampo")) Then
                locMensagemErro = locMensagemErro & ", Quantidade de decimais"
            End If

            If IsNull(snpCampoBoletim("idConsistencia")) Then
                locMensagemErro = locMensagemErro & ", Consistência de campo"
            End If

            ' A row with any null column is only reported, by its nrCampoBoletim. None of its
            ' values are copied.
            If locMensagemErro <> "" Then
                supSMsgBox("Parâmetro(s) do campo " & snpCampoBoletim("nrCampoBoletim").Value & " com valores inválidos em: " & locMensagemErro, vbExclamation + vbOKOnly)
            Else
                tabSelecao(locCont).nrCampoBoletim = snpCampoBoletim("nrCampoBoletim").Value
                tabSelecao(locCont).dsLabelTela = snpCampoBoletim("dsLabelTela").Value
                tabSelecao(locCont).tpCampo = snpCampoBoletim("tpCampo").Value
                tabSelecao(locCont).vlTamanhoCampo = snpCampoBoletim("vlTamanhoCampo").Value
                tabSelecao(locCont).vlDecimaisCampo = snpCampoBoletim("vlDecimaisCampo").Value
                tabSelecao(locCont).idConsistencia = snpCampoBoletim("idConsistencia").Value
                tabSelecao(locCont).dsConteudo = ""

                ' Numeric fields get a zero template with a comma and as many decimal zeros as
                ' vlDecimaisCampo: 2 gives "0,00". A count above 4 keeps the empty content.
                If snpCampoBoletim("tpCampo").Value = "N" Then

                    Select Case snpCampoBoletim("vlDecimaisCampo").Value
                        Case 0
                            tabSelecao(locCont).dsConteudo = 0
                        Case 1
                            tabSelecao(locCont).dsConteudo = "0,0"
                        Case 2
                            tabSelecao(locCont).dsConteudo = "0,00"
                        Case 3
                            tabSelecao(locCont).dsConteudo = "0,000"
                        Case 4
                            tabSelecao(locCont).dsConteudo = "0,0000"
                    End Select
                End If
                ' A missing identification is stored as a single space. funConteudoCampo prints
                ' that as a blank field.
                tabSelecao(locCont).dsIdentificacaoCampo = If(IsNull(snpCampoBoletim("dsIdentificacaoCampo")), " ", snpCampoBoletim("dsIdentificacaoCampo").Value)
            End If

            snpCampoBoletim.MoveNext()
        Loop

        snpCampoBoletim.Close()

        Exit Sub

subMoveParametrosBoletimForm_Err:
        ' supVerificaErro result 1 retries the failing statement with Resume; 2 clears the form;
        ' any other value just leaves the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Form)
        End Select
        Exit Sub

    End Sub
    '************************************************************
    'EVENTOS SB BUTTON BAR
    'EVENTO DE LIMPEZA DE TELA
    '************************************************************
    Public Sub sbbButtonBar_Limpa()
        ' Errors show the translated message and leave the form partly reset.
        On Error GoTo sbbButtonBar_Limpa_Err

        ' subInicializaCampos enables Imprime, and it is disabled again below, so after a clear
        ' printing waits for a new query.
        Call subInicializaCampos()
        'Caso a informação tenha vinda da Nota Fiscal
        If locNota <> 0 Then
            ' Right after subInicializaCampos these fields are enabled, so focus goes back to the
            ' unit field of the active path.
            If mskcdAlmoxarifado.Enabled = True Then
                supVoltaCampo(mskUnidadeGestora)
            End If
        Else
            If mskcdAlmoxarifado2.Enabled = True Then
                supVoltaCampo(mskUnidadeGestora2)
            End If
        End If
        'Download: Desativa Botao
        sbbButtonBar.Buttons("Imprime").Enabled = False

        ' The print button ends disabled until the next sbbButtonBar_Consulta.
        Exit Sub

sbbButtonBar_Limpa_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume

    End Sub

    '*************************************************************
    'SUB GERAL DE EXCLUSÃO DE LINHAS
    '************************************************************
    Private Sub ExcluiLinha()
        ' Walks from the row after the selected one to the last row.
        Dim iCont As Short

        'rotina destinada a reorganizar o vetor conteudo de forma a ele não ter linhas inválidas, ou seja, em branco.
        'Conservar sempre uma linha em branco para permitir nova entrada de dados.

        On Error GoTo ExcluiLinha_Err

        ' Shifts every later entry down one place over the selected row: with rows 1..4 and row 2
        ' selected, 3 moves to 2 and 4 to 3. The array then shrinks to UBound 3.
        For iCont = trgMaterial.RowIndex + 1 To VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)

            locMaterialEtiqueta(iCont - 1) = locMaterialEtiqueta(iCont)

        Next iCont

        ' Dropping the last slot removes the duplicate that the shift leaves at the end.
        ReDim Preserve locMaterialEtiqueta(VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1) - 1)
        ' The grid row count follows the new UBound, so the grid never shows the empty index 0.
        trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterialEtiqueta, 1)
        trgMaterial.Refresh(0)
        Exit Sub

ExcluiLinha_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    '************************************************************
    'EVENTOS DO FORM
    '************************************************************
    Public Sub Form_Load()
        ' Load errors show the translated message; the form stays open.
        On Error GoTo Form_Load_Err

        'todo formulário onde há controles sobre outros não transparentes deve ser assim tratado
        locPrimeiraVez = -1

        ' Transparent labels, centring and button permissions are set before the mode is chosen.
        supTornaLabelTransparente(Form)

        supCentralizaForm(Form)

        supAtribuiPermissaoBotoes(Form)

        'plataforma: Desktop -> o código abaixo será usado para apresentar as opções de Relatórios e Etiquetas;
        '            Web     -> o código acima será utilizado para a escolha da Etiqueta. A apresentação será feita via WEB.
        If Not supAmbienteDesktop() Then
            ' Outside the desktop, the label source is chosen at load. On the desktop this call is
            ' not made here.
            lblChamada_Change()
        End If

        Exit Sub

Form_Load_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub


    Public Sub Form_Paint()
        On Error GoTo Form_Paint_Err
        ' -1 counts as True, so this block runs on the first paint only and then turns the flag
        ' off.
        If locPrimeiraVez Then
            locPrimeiraVez = False

            ' The first paint clears the form and sets its help.
            supLimpaForm(Form)
            Call funMudaHelp(Form)
        End If

        Exit Sub

Form_Paint_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub


    Public Sub Form_Unload(ByRef Cancel As Short)
        On Error GoTo Form_Unload_Error


        'fecha os recordset abertos
        If snpMaterial IsNot Nothing Then snpMaterial.Close()
        ' Each recordset is closed only when assigned, so unloading works before any query has
        ' run.
        If snpSelecao IsNot Nothing Then snpSelecao.Close()
        If snpCampoBoletim IsNot Nothing Then snpCampoBoletim.Close()


        Exit Sub

Form_Unload_Error:
        ' Unload errors go to supTrataErro rather than a message box.
        supTrataErro(Err, Nothing)
        Exit Sub

    End Sub
    '*************************************************************
    'CARREGA CONTEUDO DE CAMPO NO VETOR
    '************************************************************
    Private Function funConteudoCampo() As String
        ' Procedimento para pegar o conteúdo do campo que está da posição corrente
        ' até o seu tamanho

        On Error GoTo funConteudoCampo_Err

        'PEGA CONTEUDO DO CAMPO
        If TabPosicaoCampo(x).dsIdentificacaoCampo = "NomeCliente" Then
            ' The identification "NomeCliente" always prints the client name from glbGenericas,
            ' even when snpSelecao has no current record.
            funConteudoCampo = glbGenericas.NomeCliente
            Exit Function
        End If

        ' A single-space identification, as written for CampoEtiqueta rows without one, prints a
        ' blank.
        If TabPosicaoCampo(x).dsIdentificacaoCampo = " " Then
            funConteudoCampo = " "
            Exit Function
        End If

        ' Once snpSelecao is past its end, every data field prints as a space.
        If snpSelecao.EOF = True Then
            funConteudoCampo = " "
            Exit Function
        End If

        ' The identification is used as a column name of snpSelecao, and a null column prints 0.
        ' The caller must set x to the field's index before calling.
        funConteudoCampo = If(IsNull(snpSelecao(TabPosicaoCampo(x).dsIdentificacaoCampo)), 0, snpSelecao(TabPosicaoCampo(x).dsIdentificacaoCampo).Value)

        Exit Function

' On error the message is shown and the function returns Nothing.
funConteudoCampo_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function
        Resume

    End Function

    '**************************************************************************************
    ' Rotinas para a Tela
    '**************************************************************************************
    'Objetivo da subrotina: Esta subrotina será executada somente na rotina de impressão da etiqueta a partir da nota fiscal,
    'pois o usuário poderá optar pela impressão a partir da nota fiscal ou pelo cadastro de materiais. Entende-se que se a
    'rotina possuir os parâmetros para etiqueta a partir da nota fiscal, ele deve selecionar os itens da nota para imprimir
    'as etiquetas. Para a etiqueta a partir do cadastro de materiais, será utilizado o rotina antiga de impressão das
    'etiquetas
    Public Sub lblChamada_Change()

        ' Holds the ParametroEtiqueta row of the label configured in ParametrosGerais.
        Dim snaNotaFiscal As DAORecordset

        On Error GoTo lblChamada_Change_Err

        ' Finds the label report named by the 'cdEtiquetaMaterial' key. Its value is turned into a
        ' number, with an empty value read as 0: a value of '15' matches cdRelatorio 15.
        glbSQL = "SELECT ParametroEtiqueta.inNotaFiscal"
        glbSQL = glbSQL & " FROM ParametrosGerais, ParametroEtiqueta"
        glbSQL = glbSQL & " WHERE ParametrosGerais.dsChave = 'cdEtiquetaMaterial'"
        glbSQL = glbSQL & " AND Val(IIF(ParametrosGerais.dsValor = '',0,ParametrosGerais.dsValor)) = ParametroEtiqueta.cdRelatorio"

        'cria o recordset.
        If Not supCreateRecordset(glbSQL, 0, _
                              GlbDatabase, _
                              glbDataBaseODBC, dbOpenDynaset, glbPlataforma, snaNotaFiscal) Then
            ' If the recordset cannot be created, focus moves to the classification field and the
            ' mode is left unchanged.
            Call supVoltaCampo(mskcdClasseReduzido)
            Exit Sub
        End If

        ' Defaults to the register path until a matching row says otherwise.
        locNota = 0

        If snaNotaFiscal.EOF Then
            ' No matching row: a warning is shown, and glbSQL is set to "Fechar" as a marker for
            ' the caller.
            supSMsgBox("Parâmetros Gerais do Sistema ainda não foram definidos.", vbExclamation + vbOKOnly)
            glbSQL = "Fechar"
            snaNotaFiscal.Close()
            Exit Sub
        End If

        ' inNotaFiscal decides the path; the caption of lblChamada only decides whether a warning
        ' is shown.
        gbfInNotaFiscal = snaNotaFiscal("inNotaFiscal").Value

        ' Four cases: parameter -1 always selects invoices, and 0 selects the register. When the
        ' caption asks for the other source, a warning explains the parameter's choice. Any other
        ' combination leaves the frames as they were, with locNota 0.
        If gbfInNotaFiscal = -1 And lblChamada.Caption = "NotaFiscal" Then
            locNota = -1
            Me.Form.Text = "Etiquetas para Materiais a partir de Notas Fiscais"
            fraNotaFiscal.Enabled = True
            fraNotaFiscal.Visible = True
            fraCadastro.Enabled = False
            fraCadastro.Visible = False

        ElseIf gbfInNotaFiscal = -1 And lblChamada.Caption = "Cadastro" Then
            ' Caption "Cadastro" but the parameter says invoices: the invoice frame is shown
            ' anyway, after the warning.
            locNota = -1
            supSMsgBox("Atenção! A etiqueta Padrão, definida nos Parâmetros Gerais, tem como origem os dados a partir de Notas Fiscais.", vbExclamation + vbOKOnly)
            fraNotaFiscal.Enabled = True
            fraNotaFiscal.Visible = True
            fraCadastro.Enabled = False
            fraCadastro.Visible = False
            Me.Form.Text = "Etiquetas para Materiais a partir de Notas Fiscais"

        ElseIf gbfInNotaFiscal = 0 And lblChamada.Caption = "Cadastro" Then
            ' Register path: only here and in the case below is fraGrid enabled.
            locNota = 0
            Me.Form.Text = "Etiquetas para Materiais a partir do Cadastro"
            fraCadastro.Enabled = True
            fraCadastro.Visible = True
            fraNotaFiscal.Enabled = False
            fraNotaFiscal.Visible = False
            fraGrid.Enabled = True

        ElseIf gbfInNotaFiscal = 0 And lblChamada.Caption = "NotaFiscal" Then
            ' Caption "NotaFiscal" but the parameter says register: the register frame is shown
            ' anyway, after the warning.
            locNota = 0
            supSMsgBox("Atenção! A etiqueta Padrão, definida nos Parâmetros Gerais, tem como origem os dados a partir do Cadastro dos Materiais.", vbExclamation + vbOKOnly)
            fraCadastro.Enabled = True
            fraCadastro.Visible = True
            fraNotaFiscal.Enabled = False
            fraNotaFiscal.Visible = False
            Me.Form.Text = "Etiquetas para Materiais a partir do Cadastro"
            fraGrid.Enabled = True

        End If

        ' The recordset is closed and glbSQL set to "Abrir" as a marker before the form is reset
        ' for the chosen path.
        snaNotaFiscal.Close()

        glbSQL = "Abrir"

        ' sbbButtonBar_Limpa clears every field and puts focus on the unit field of the chosen
        ' path.
        Call sbbButtonBar_Limpa()
        Exit Sub

lblChamada_Change_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume

    End Sub

    '************************************************************
    '       CONSISTENCIAS DA TELA VIA LOSTFOCUS
    '       CONSISTENCIA DOS CAMPOS DE SELECAO
    '************************************************************
    Public Sub mskcdAlmoxarifado_Leave()

        ' Any error shows a message and leaves the field enabled.
        On Error GoTo mskcdAlmoxarifado_Leave_Err


        ' Format, required-value and empty checks run in that order before any lookup.
        If supValidaCampo(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskcdAlmoxarifado) = False Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            'não necessita de verificação posterior.
            Exit Sub
        End If

        ' Cleared so a message from fugValidaAlmoxarifadoPorUGInformada is not mixed with an
        ' earlier one.
        locMensagem = ""

        ' With a unit below 9990, the warehouse must belong to that unit, and the rejection text
        ' comes back in locMensagem. Otherwise only its existence is checked, through an empty
        ' description.
        If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
            If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                supSMsgBox(locMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' In this branch the unit check already confirmed the warehouse, so the description is
            ' filled without an empty check.
            Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
        Else

            Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)


            ' An empty description means the code is not registered.
            If Me.mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If

        'Aqui testamos se este Almoxarifado é acessível àquele Usuário
        If Not funPermissaoAlmoxarifado(Me.mskcdAlmoxarifado.Text) Then
            ' The user must also have permission for the warehouse, checked after its existence.
            supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If


        ' Warehouse and unit are locked together, so a later unit change cannot leave a warehouse
        ' outside it.
        Me.mskcdAlmoxarifado.Enabled = False
        Me.mskUnidadeGestora.Enabled = False

        Exit Sub

mskcdAlmoxarifado_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same checks as mskcdAlmoxarifado_Leave for the register path. The name is shown in
    ''' lbldsAlmoxarifado2 instead of the field's Description.
    ''' </summary>
    Public Sub mskcdAlmoxarifado2_Leave()

        On Error GoTo mskcdAlmoxarifado2_Leave_Err


        If supValidaCampo(mskcdAlmoxarifado2) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskcdAlmoxarifado2) = False Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(mskcdAlmoxarifado2.Text) Then
            'não necessita de verificação posterior.
            Exit Sub
        End If

        locMensagem = ""

        ' Same unit rule as the invoice warehouse, using the register unit field.
        If mskUnidadeGestora2.Text <> "" And Val(mskUnidadeGestora2.Text) < 9990 Then
            If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado2.Text, mskUnidadeGestora2.Text, locMensagem) Then
                supSMsgBox(locMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado2)
                Exit Sub
            End If

            Me.lbldsAlmoxarifado2.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado2.Text)
        Else

            Me.lbldsAlmoxarifado2.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado2.Text)

            If Me.lbldsAlmoxarifado2.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado2)
                Exit Sub
            End If
        End If

        'Aqui testamos se este Almoxarifado é acessível àquele Usuário
        If Not funPermissaoAlmoxarifado(Me.mskcdAlmoxarifado2.Text) Then
            supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdAlmoxarifado2)
            Exit Sub
        End If

        ' Locks warehouse, its label and the register unit until sbbButtonBar_Limpa.
        Me.mskcdAlmoxarifado2.Enabled = False
        Me.lbldsAlmoxarifado2.Enabled = False
        Me.mskUnidadeGestora2.Enabled = False

        Exit Sub

mskcdAlmoxarifado2_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskcdClasseReduzido_Enter()
        On Error GoTo mskcdClasseReduzido_Enter_Err

        ' Clears the description on entry, so a stale name is not shown while the code is being
        ' edited.
        Me.lbldsClassificacao.Caption = ""

        Exit Sub

mskcdClasseReduzido_Enter_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskcdClasseReduzido_Leave()
        Dim snaClassificacao As DAORecordset

        On Error GoTo mskcdClasseReduzido_Leave_Err

        If supValidaCampo(mskcdClasseReduzido) = False Then
            Exit Sub
        End If

        ' An empty classification shows "Todas" and adds no filter in sbbButtonBar_Consulta.
        If String.IsNullOrEmpty(Me.mskcdClasseReduzido.Text) Then
            lbldsClassificacao.Caption = "Todas"
            Exit Sub
        End If

        If supCampoPreenchido(Me.mskcdClasseReduzido) = False Then
            Exit Sub
        End If

        ' Reset before the lookup, so a rejected code does not keep the previous prefix mode.
        locLike = False

        glbSQL = "SELECT * FROM Classificacao "

        glbSQL = glbSQL & " WHERE cdClasseReduzido = " & mskcdClasseReduzido.Text

        'cria o recordset.
        If Not supCreateRecordset(glbSQL, 0, _
                              GlbDatabase, _
                              glbDataBaseODBC, dbOpenDynaset, glbPlataforma, snaClassificacao) Then
            Call supVoltaCampo(mskcdClasseReduzido)
            Exit Sub
        End If

        ' No row for the reduced code: a warning is shown and focus returns to the field.
        If snaClassificacao.RecordCount = 0 Then
            supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
            snaClassificacao.Close()
            supVoltaCampo(mskcdClasseReduzido)
            Exit Sub
        End If

        Me.lbldsClassificacao.Caption = snaClassificacao("dsClassificacao").Value
        ' The full code is kept for the LIKE prefix, because the reduced code cannot express a
        ' class and its sub-codes.
        locClassificacao = snaClassificacao("cdClassificacao").Value

        ' inNatureza "S" turns on prefix matching in the register query.
        If snaClassificacao("inNatureza").Value = "S" Then
            locLike = True
        End If

        snaClassificacao.Close()

        Exit Sub

mskcdClasseReduzido_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskcdFornecedor_Leave()
        On Error GoTo mskcdFornecedor_Leave_Err

        If supValidaCampo(mskcdFornecedor) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskcdFornecedor) = False Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.mskcdFornecedor.Text) Then
            'não necessita de verificação posterior.
            Exit Sub
        End If

        ' An empty name from funProcuraNmFornecedor means the supplier does not exist.
        Me.mskcdFornecedor.Description = funProcuraNmFornecedor(mskcdFornecedor.Text)
        If Me.mskcdFornecedor.Description = "" Then
            supSMsgBox("Fornecedor não cadastrado !", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdFornecedor)
            Exit Sub
        End If

        ' Locked once accepted; sbbButtonBar_Limpa enables it again.
        Me.mskcdFornecedor.Enabled = False

        Exit Sub

mskcdFornecedor_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub mskCdMaterial_Leave()
        On Error GoTo mskCdMaterial_Leave_Err

        If supValidaCampo(Me.mskcdMaterial) = False Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(Me.mskcdMaterial.Text) Then
            Me.lbldaMaterial.Caption = "Todos"
            Exit Sub
        End If

        ' An empty description from funProcuraDaProduto means the product is not registered.
        Me.lbldaMaterial.Caption = funProcuraDaProduto(Me.mskcdMaterial.Text, 1, 0)
        If Me.lbldaMaterial.Caption = "" Then
            supSMsgBox("Produto não cadastrado !", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        ' Choosing a material ticks and locks chkBloqueado, so the query keeps it even if it is
        ' blocked.
        Me.chkBloqueado.Value = 1
        Me.chkBloqueado.Enabled = False

        Exit Sub

mskCdMaterial_Leave_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    Private Sub subInicializaCampos()
        On Error GoTo subInicializaCampos_Err

        ' Clears the fields of both paths, whichever is shown.
        Me.mskcdAlmoxarifado.Clear()
        Me.mskcdAlmoxarifado2.Clear()
        Me.lbldsAlmoxarifado2.Caption = ""
        Me.mskQtdEtiqueta.Clear()
        Me.mskcdClasseReduzido.Clear()
        Me.mskcdMaterial.Clear()
        Me.lbldsClassificacao.Caption = ""
        Me.lbldaMaterial.Caption = ""
        Me.mskcdFornecedor.Clear()
        Me.mskNrNota.Clear()
        Me.mskNrSerie.Clear()
        Me.chkBloqueado.Value = 0
        Me.chkBloqueado.Enabled = True

        ' Resets the array to its empty slot and the grid to zero rows. The grid stays disabled
        ' until a query fills it.
        ReDim locMaterialEtiqueta(0)
        trgMaterial.Rows = 0
        trgMaterial.Refresh(0)

        trgMaterial.Enabled = False

        ' Re-enables every field that a Leave handler or the invoice query had locked.
        Me.mskcdAlmoxarifado.Enabled = True
        Me.mskcdAlmoxarifado2.Enabled = True
        Me.lbldsAlmoxarifado2.Enabled = True

        Me.mskUnidadeGestora.Clear()
        Me.mskUnidadeGestora.Enabled = True
        Me.mskUnidadeGestora2.Clear()
        Me.mskUnidadeGestora2.Enabled = True

        Me.mskcdFornecedor.Enabled = True
        Me.mskNrNota.Enabled = True
        Me.mskNrSerie.Enabled = True
        ' Enabled here, but sbbButtonBar_Limpa disables it again right after.
        sbbButtonBar.Buttons("Imprime").Enabled = True

        Exit Sub

subInicializaCampos_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    '************************************************************
    'EVENTOS DA GRID
    '************************************************************
    'pressionar enter na GRID
    Public Sub trgMaterial_CellChange()
        On Error GoTo trgMaterial_CellChange_Err

        ' supTGCellChange handles Enter inside the grid.
        supTGCellChange(Me.trgMaterial)

        Exit Sub

trgMaterial_CellChange_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub
    'Pressionar em qualquer célula da Grid

    Public Sub trgMaterial_ColumnChange()
        On Error GoTo trgMaterial_ColumnChange_Err

        ' Any column change is forced back to column 3, the copy count, the only editable value.
        If trgMaterial.ColumnIndex <> 3 Then trgMaterial.ColumnIndex = 3

        Exit Sub

trgMaterial_ColumnChange_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String)
        On Error GoTo trgMaterial_Fetch_Err


        ' Row is used directly as the array index, matching the empty index 0. Column 1 is the
        ' code, 2 the description, and 3 the copy count with two decimals.
        Select Case col

            Case 1
                Value = locMaterialEtiqueta(Row).cdMaterial
            Case 2
                Value = locMaterialEtiqueta(Row).dsMaterial
            Case 3
                Value = VB6Methods.Format6(locMaterialEtiqueta(Row).qtdeCopias, "0.00", 0, 0)
        End Select

        Exit Sub

trgMaterial_Fetch_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub trgMaterial_Enter()
        'Abre a GRID de multiplas linhas.
        'Está sub-rotina faz com que a barra de status mostre um "e comercial" indicando
        'que a Grid está aberta.
        On Error GoTo trgMaterial_Enter_Err

        ' supTGGotFocus marks the grid as open in the status bar.
        supTGGotFocus(trgMaterial)

        Exit Sub

trgMaterial_Enter_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    Public Sub trgMaterial_RowInsert(ByVal Row As Integer)

        ' Inserting rows is not allowed: focus moves to the button bar and no entry is added.
        Call supVoltaCampo(sbbButtonBar)

    End Sub

    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        'cada vez que uma delete for chamada, o último valor substituirá o valor desejado para ser apagado. Isto é inconveniente
        'pois permite que o último ocupante do vetor possa ser alterado e nunca venha a ser gravado, pois ele substituiu
        'conteudor desejado para ser apagado. Para resolver este problema, colocamos uma linha em branco no final do vetor.
        'Ele será apagado pois é um duplicado do último, resolvendo o problema.
        'portando, se a quantidade de linhas for total não deixar linha em branco, podemos dar um delete.
        If trgMaterial.Rows > 1 Then
            ' Deletes only while more than one row remains, so the grid always keeps at least one
            ' material.
            Call ExcluiLinha()
        End If

    End Sub


    Public Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean)
        On Error GoTo trgMaterial_CellValidate_Err

        ' Only column 3 is checked; an empty value is accepted without change.
        If col = 3 Then
            If Value <> "" Then

                ' A negative count is refused: the cell is cancelled and the cursor goes to its
                ' start. A non-numeric value raises an error that the handler below reports.
                If CInt(Value) < 0 Then
                    supSMsgBox("Quantidade de cópias não pode ser negativa !", vbExclamation + vbOKOnly)
                    SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub
                End If

                ' The typed text is stored before it is reformatted, so sbbButtonBar_Imprime sees
                ' the value the user entered.
                locMaterialEtiqueta(Row).qtdeCopias = Value

                ' Shows the count as a whole number with thousands grouping.
                Value = VB6Methods.Str6(VB6Methods.Format6(locMaterialEtiqueta(Row).qtdeCopias, "#,##0", 0, 0))


            End If
        End If

        Exit Sub

trgMaterial_CellValidate_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub

    End Sub

    ''' <summary>
    ''' The form interface is passed to SUControlador.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' Each control property below stores and returns its backing field unchanged. The handlers
    ''' reach every control only through these properties.
    ''' </summary>
    Public Property mskcdAlmoxarifado As ISUMask
        Get
            Return _mskcdAlmoxarifado
        End Get
        Set(value As ISUMask)
            _mskcdAlmoxarifado = value
        End Set
    End Property

    Public Property mskcdFornecedor As ISUMask
        Get
            Return _mskcdFornecedor
        End Get
        Set(value As ISUMask)
            _mskcdFornecedor = value
        End Set
    End Property

    Public Property mskNrNota As ISUMask
        Get
            Return _mskNrNota
        End Get
        Set(value As ISUMask)
            _mskNrNota = value
        End Set
    End Property

    Public Property mskNrSerie As ISUMask
        Get
            Return _mskNrSerie
        End Get
        Set(value As ISUMask)
            _mskNrSerie = value
        End Set
    End Property

    Public Property mskcdAlmoxarifado2 As ISUMask
        Get
            Return _mskcdAlmoxarifado2
        End Get
        Set(value As ISUMask)
            _mskcdAlmoxarifado2 = value
        End Set
    End Property

    Public Property mskUnidadeGestora As ISUMask
        Get
            Return _mskUnidadeGestora
        End Get
        Set(value As ISUMask)
            _mskUnidadeGestora = value
        End Set
    End Property

    Public Property mskUnidadeGestora2 As ISUMask
        Get
            Return _mskUnidadeGestora2
        End Get
        Set(value As ISUMask)
            _mskUnidadeGestora2 = value
        End Set
    End Property

    Public Property mskcdClasseReduzido As ISUMask
        Get
            Return _mskcdClasseReduzido
        End Get
        Set(value As ISUMask)
            _mskcdClasseReduzido = value
        End Set
    End Property

    Public Property mskcdMaterial As SUControls.ISUMask
        Get
            Return _mskcdMaterial
        End Get
        Set(value As SUControls.ISUMask)
            _mskcdMaterial = value
        End Set
    End Property

    Public Property mskQtdEtiqueta As SUControls.ISUMask
        Get
            Return _mskQtdEtiqueta
        End Get
        Set(value As SUControls.ISUMask)
            _mskQtdEtiqueta = value
        End Set
    End Property

    Public Property sbbButtonBar As SUControls.ISUButtonBar
        Get
            Return _sbbButtonBar
        End Get
        Set(value As SUControls.ISUButtonBar)
            _sbbButtonBar = value
        End Set
    End Property

    Public Property trgMaterial As SUControls.ISUGrid
        Get
            Return _trgMaterial
        End Get
        Set(value As SUControls.ISUGrid)
            _trgMaterial = value
        End Set
    End Property

    Public Property chkBloqueado As SUControls.ISUCheckBox
        Get
            Return _chkBloqueado
        End Get
        Set(value As SUControls.ISUCheckBox)
            _chkBloqueado = value
        End Set
    End Property

    Public Property optCodigo As SUControls.ISUOptionButton
        Get
            Return _optCodigo
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optCodigo = value
        End Set
    End Property

    Public Property optDescricao As SUControls.ISUOptionButton
        Get
            Return _optDescricao
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optDescricao = value
        End Set
    End Property

    Public Property mskLinhaInicio As ISUMask
        Get
            Return _mskLinhaInicio
        End Get
        Set(value As ISUMask)
            _mskLinhaInicio = value
        End Set
    End Property

    Public Property mskColunaInicio As ISUMask
        Get
            Return _mskColunaInicio
        End Get
        Set(value As ISUMask)
            _mskColunaInicio = value
        End Set
    End Property

    ''' <summary>
    ''' Its Caption, "NotaFiscal" or "Cadastro", is read by lblChamada_Change together with the
    ''' ParametroEtiqueta setting.
    ''' </summary>
    Public Property lblChamada As ISULabel
        Get
            Return _lblChamada
        End Get
        Set(value As ISULabel)
            _lblChamada = value
        End Set
    End Property

    Public Property fraNotaFiscal As ISUFrame
        Get
            Return _fraNotaFiscal
        End Get
        Set(value As ISUFrame)
            _fraNotaFiscal = value
        End Set
    End Property

    Public Property fraCadastro As ISUFrame
        Get
            Return _fraCadastro
        End Get
        Set(value As ISUFrame)
            _fraCadastro = value
        End Set
    End Property

    Public Property Frame2 As ISUFrame
        Get
            Return _Frame2
        End Get
        Set(value As ISUFrame)
            _Frame2 = value
        End Set
    End Property

    Public Property Frame1 As ISUFrame
        Get
            Return _Frame1
        End Get
        Set(value As ISUFrame)
            _Frame1 = value
        End Set
    End Property

    Public Property fraGrid As ISUFrame
        Get
            Return _fraGrid
        End Get
        Set(value As ISUFrame)
            _fraGrid = value
        End Set
    End Property

    Public Property lbldsAlmoxarifado2 As ISULabel
        Get
            Return _lbldsAlmoxarifado2
        End Get
        Set(value As ISULabel)
            _lbldsAlmoxarifado2 = value
        End Set
    End Property

    Public Property lbldsClassificacao As ISULabel
        Get
            Return _lbldsClassificacao
        End Get
        Set(value As ISULabel)
            _lbldsClassificacao = value
        End Set
    End Property

    Public Property lbldaMaterial As ISULabel
        Get
            Return _lbldaMaterial
        End Get
        Set(value As ISULabel)
            _lbldaMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inNotaFiscal value read in lblChamada_Change; only -1 and 0 select a path.
    ''' </summary>
    Public Property gbfInNotaFiscal As Integer
        Get
            Return _gbfInNotaFiscal
        End Get
        Set(value As Integer)
            _gbfInNotaFiscal = value
        End Set
    End Property
End Class
