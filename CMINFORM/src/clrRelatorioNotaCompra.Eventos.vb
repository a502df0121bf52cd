' The field handlers of clrRelatorioNotaCompra (Relatório de Notas de Compra) that
' frmRelatorioNotaCompra calls and the first commit lacks, with subInicializaCampos and
' chkTipoProdutoClick, which its own code calls. Written after the same fields of
' clrConsultaNotaCompra (Consulta de Notas de Compra), the screen this report filters like.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Partial Class clrRelatorioNotaCompra

    ''' <summary>Number of the lookup of the categories (Categoria) in funConsultaTabela.</summary>
    Private Const CONSULTA_CATEGORIA As Integer = 66
    ''' <summary>
    ''' CONSULTA_NOTA and CONSULTA_SERIE tell ConsultaNota which button opened the lookup. Only
    ''' CONSULTA_SERIE changes the query, by adding the typed note number as a filter.
    ''' </summary>
    Private Const CONSULTA_NOTA As Short = 1
    Private Const CONSULTA_SERIE As Short = 2

    ''' <summary>
    ''' Each step runs in order inside one Try: the form is centred, its labels are made
    ''' transparent, button permissions are applied, and then the fields are reset. Any exception
    ''' goes to supSMsgBox as vbCritical, with the text that supRetornaErroTraduzido builds from
    ''' Err. Every handler below follows this same error pattern.
    ''' </summary>
    Public Sub Form_Load()
        Try
            supCentralizaForm(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            subInicializaCampos()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>The fields are set up in Form_Load; a repaint keeps what the user typed.</summary>
    Public Sub Form_Paint()
    End Sub

    ''' <summary>
    ''' Resets every field to its starting state and then hands chkTipoProduto0 to supVoltaCampo.
    ''' That is the same call the Leave handlers use to send the user back to a rejected field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            subInicializaCampos()
            supVoltaCampo(chkTipoProduto0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The NF-e key belongs to notes of consumption material and permanent goods (boxes 0 and 1),
    ''' the NFS-e number to works and services (box 2): unchecking a box clears and disables its
    ''' field.
    ''' </summary>
    Private Sub chkTipoProdutoClick(ByVal parIndice As Short)
        ' The enabled state of each number field depends only on the box that raised the click.
        ' Boxes 0 and 1 both drive mskNrNFe, and box 2 drives mskNrNFSe.
        Select Case parIndice
            Case 0, 1
                ' The inline If picks the control of the clicked box, so one test serves both
                ' indexes. A Value of 1 means checked.
                If If(parIndice = 0, chkTipoProduto0, chkTipoProduto1).Value = 1 Then
                    mskNrNFe.Enabled = True
                Else
                    mskNrNFe.Clear()
                    mskNrNFe.Enabled = False
                End If
            Case 2
                ' Enabled is tested before anything changes. So unchecking box 2 clears the NFS-e
                ' field only if that field was still enabled.
                If chkTipoProduto2.Value = 1 Then
                    If Not mskNrNFSe.Enabled Then mskNrNFSe.Enabled = True
                ElseIf mskNrNFSe.Enabled Then
                    mskNrNFSe.Clear()
                    mskNrNFSe.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Restores the defaults for the screen. Only the consumption-material box is checked, so the
    ''' NF-e field is enabled and the NFS-e field is disabled, the same state chkTipoProdutoClick
    ''' gives for those boxes. Form_Load, sbbButtonBar_Limpa and a successful print all call it.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            ' These enabled states match the checkboxes set just above, so the number fields start
            ' out consistent with the boxes.
            mskNrNFe.Clear()
            mskNrNFe.Enabled = True
            mskNrNFSe.Clear()
            mskNrNFSe.Enabled = False

            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Clear()
            mskcdFornecedor.Clear()
            mskcdCategoria.Clear()
            txtnrEmpenho.Clear()
            txtnrNota.Clear()
            txtnrSerie.Clear()
            mskdtInicial.Clear()
            mskdtFinal.Clear()
            ' locdtInicial and locdtFinal hold the dates that supValidaData produced, and the
            ' print passes them on. Clearing them here stops an earlier date from reaching the
            ' next report when the date fields are left blank.
            locdtInicial = ""
            locdtFinal = ""

            ' The Leave handlers lock each field once its value is accepted. This block unlocks
            ' them again, so clearing the screen is how an accepted filter gets changed.
            mskUnidadeGestora.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            mskcdFornecedor.Enabled = True
            mskcdCategoria.Enabled = True
            txtnrEmpenho.Enabled = True
            txtnrNota.Enabled = True
            txtnrSerie.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True

            ' The default report options are note option 0, issue date, numeric warehouse order,
            ' alphabetical supplier order, and optDescricaoMaterial1. With optDescricaoMaterial1
            ' set, the print sends locImprimeDescricaoLonga = False. Printing the NF-e/NFS-e
            ' numbers starts off.
            optNota0.Value = True
            optdtEmissao.Value = True
            optAlmoxarifadoNumerico.Value = True
            optFornecedorAlfabetico.Value = True
            optDescricaoMaterial1.Value = True
            chkImprimeNrNFeNFSe.Value = 0

            sbbButtonBar.Buttons("Imprime").Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The lookup gets both the unit field and the warehouse field.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        subConsultaUnidadeGestora(mskUnidadeGestora, mskcdAlmoxarifado)
    End Sub

    ''' <summary>The unit is optional here; once accepted (permission checked) it is locked.</summary>
    Public Sub mskUnidadeGestora_Leave()
        Try
            ' A failed generic validation stops the handler before any lookup. A blank unit is
            ' accepted, and the field stays editable.
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub
            If String.IsNullOrEmpty(Trim(mskUnidadeGestora.Text)) Then Exit Sub
            ' The unit is checked against glbCdUsuario. When it is refused, focus goes back to the
            ' field and the field stays unlocked, so the user can change it.
            If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If
            ' The description is filled and the field is locked only after the permission check
            ' passes.
            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            mskUnidadeGestora.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' The warehouses listed are those of the unit, when one is given.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            ' funConsultaTabela reads glbCondicaoSQL, set just above. It leaves the chosen code in
            ' glbItemSelect, and an empty glbItemSelect means nothing was picked.
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' glbItemSelect is reset after its value is copied, so a later lookup cannot reuse
                ' this pick. The TAB moves focus off the field so that its Leave handler validates
                ' the choice.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            ' A blank warehouse is accepted without checks.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

            ' The warehouse is matched to the unit only when a unit is given. locMensagem is
            ' emptied first, and fugValidaAlmoxarifadoPorUGInformada fills it with the text shown
            ' on rejection.
            If Trim(mskUnidadeGestora.Text) <> "" Then
                locMensagem = ""
                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' The warehouse permission is checked whether or not a unit was given.
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            mskcdAlmoxarifado.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdFornecedor_ButtonClick()
        Try
            funConsultaTabela(1, "", False)
            If glbItemSelect <> "" Then
                mskcdFornecedor.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdFornecedor_Leave()
        Dim locRs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskcdFornecedor) Then Exit Sub
            ' A code whose Val is 0 counts as no supplier, and no query runs. For example, "0" or
            ' "abc" both give Val 0, so the text is left as typed and the field stays editable.
            If String.IsNullOrEmpty(mskcdFornecedor.Text) OrElse Val(mskcdFornecedor.Text) = 0 Then Exit Sub

            ' The code goes in as a query parameter after CInt(Val(...)). If the recordset cannot
            ' be created, the handler simply exits.
            If Not supCreateRecordsetParametros("SELECT nmFantasia FROM Fornecedor WHERE cdFornecedor = @p0", locRs, CInt(Val(mskcdFornecedor.Text))) Then Exit Sub
            ' When no row is found, the recordset is closed before the message, and focus goes
            ' back to the field.
            If locRs.EOF Then
                locRs.Close()
                supSMsgBox("Fornecedor não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdFornecedor)
                Exit Sub
            End If
            ' Appending "" makes the field value a string before it is stored as the description.
            ' The field is locked only once a row was found.
            mskcdFornecedor.Description = locRs("nmFantasia").Value & ""
            locRs.Close()
            mskcdFornecedor.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdCategoria_ButtonClick()
        Try
            ' This follows the same lookup pattern as the warehouse: glbItemSelect is copied, then
            ' reset, and TAB moves on to the Leave check.
            funConsultaTabela(CONSULTA_CATEGORIA, "", False)
            If glbItemSelect <> "" Then
                mskcdCategoria.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdCategoria_Leave()
        Dim locRs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskcdCategoria) Then Exit Sub
            ' This works like the supplier check: a code with Val 0 skips the lookup, a missing
            ' row is rejected, and a row that is found locks the field.
            If String.IsNullOrEmpty(mskcdCategoria.Text) OrElse Val(mskcdCategoria.Text) = 0 Then Exit Sub

            If Not supCreateRecordsetParametros("SELECT dsCategoria FROM Categoria WHERE cdCategoria = @p0", locRs, CInt(Val(mskcdCategoria.Text))) Then Exit Sub
            If locRs.EOF Then
                locRs.Close()
                supSMsgBox("Categoria não cadastrada.", vbExclamation)
                supVoltaCampo(mskcdCategoria)
                Exit Sub
            End If
            mskcdCategoria.Description = locRs("dsCategoria").Value & ""
            locRs.Close()
            mskcdCategoria.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtInicial_Leave()
        Try
            ' supValidaData receives locdtInicial, which is the value the print later sends. The
            ' result of the check is not used here.
            If supValidaCampo(mskdtInicial) Then supValidaData(mskdtInicial, locdtInicial)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtFinal_Leave()
        Try
            ' AndAlso makes the dates get compared only when the final date has been validated.
            ' The print validates both dates again and checks their order with DateDiff6 before it
            ' runs.
            If supValidaCampo(mskdtFinal) AndAlso supValidaData(mskdtFinal, locdtFinal) Then
                funComparaData(mskdtInicial, mskdtFinal)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrNFe_ButtonClick()
        Try
            ' glbSQL must be built before funConsultaTabela(85), which reads it. The builder is
            ' asked for notes in the NOTAS_NAO_ANEXADAS state.
            glbSQL = fugRetornaSQLConsultaNFE(1, enumSituacaoArquivoNF.NOTAS_NAO_ANEXADAS)
            funConsultaTabela(85)
            If glbItemSelect <> "" Then
                mskNrNFe.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>An NF-e key has 44 characters and a modulo 11 check digit, and must exist in NFE.</summary>
    Public Sub mskNrNFe_Leave()
        Dim locRs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskNrNFe) Then Exit Sub
            If String.IsNullOrEmpty(mskNrNFe.Text) Then Exit Sub

            ' The checks run in order: length, then check digit, then existence. For example, a
            ' 43-character entry shows the message ending "apenas 43." and never reaches the digit
            ' check.
            If Len(mskNrNFe.Text) <> 44 Then
                supSMsgBox("O campo NF-e possui 44 caracteres e foram informados apenas " & Len(mskNrNFe.Text) & ".", vbExclamation)
                supVoltaCampo(mskNrNFe)
                Exit Sub
            End If
            If Not supCalculaDigitoModulo11(mskNrNFe.Text) Then
                supSMsgBox("Dígito verificador inválido.", vbExclamation)
                supVoltaCampo(mskNrNFe)
                Exit Sub
            End If

            ' The key is passed as text. Whether or not the key is found, the recordset is closed.
            ' Unlike most fields, a key that is found does not lock mskNrNFe.
            If Not supCreateRecordsetParametros("SELECT NR_NFE FROM NFE WHERE NR_NFE = @p0", locRs, mskNrNFe.Text) Then Exit Sub
            If locRs.EOF Then
                supSMsgBox("Número da NF-e não encontrada.", vbExclamation)
                supVoltaCampo(mskNrNFe)
            End If
            locRs.Close()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrNFSe_ButtonClick()
        Try
            ' NFS-e numbers are looked up per provider, so a supplier must be chosen first.
            If Val(mskcdFornecedor.Text) = 0 Then
                supSMsgBox("Informe o fornecedor.", vbExclamation)
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If
            ' The supplier code goes into the builder, so the lookup lists only that provider's
            ' NFS-e notes.
            glbSQL = fugRetornaSQLConsultaNFSE(1, Val(mskcdFornecedor.Text), enumSituacaoArquivoNF.NOTAS_NAO_ANEXADAS)
            funConsultaTabela(84)
            If glbItemSelect <> "" Then
                mskNrNFSe.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrNFSe_Leave()
        Dim locRs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(mskNrNFSe) Then Exit Sub
            If String.IsNullOrEmpty(mskNrNFSe.Text) Then Exit Sub
            ' A number typed by hand also needs a supplier. So a filled NFS-e field with no
            ' supplier is always sent back.
            If Val(mskcdFornecedor.Text) = 0 Then
                supSMsgBox("Informe o fornecedor.", vbExclamation)
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If

            ' The lookup matches supplier and number together, so the same number under another
            ' provider is not accepted.
            If Not supCreateRecordsetParametros("SELECT NR_NFSE FROM NFSE WHERE CD_FORNECEDOR_PRESTADOR = @p0 AND NR_NFSE = @p1",
                                                locRs, CInt(Val(mskcdFornecedor.Text)), mskNrNFSe.Text) Then Exit Sub
            If locRs.EOF Then
                supSMsgBox("NFS-e não encontrada", vbExclamation)
                supVoltaCampo(mskNrNFSe)
            End If
            locRs.Close()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtnrEmpenho_ButtonClick()
        Dim locTipos As String = ""
        Try
            ' The lookup SQL goes into glbSQL, which funConsultaTabela(57) reads. Commitment items
            ' are joined to their notes on warehouse, supplier, number and series. Rows are
            ' limited to warehouses the user has permission for, or warehouse 0. Codes pass
            ' through CLng, so only numbers are added to the text.
            glbSQL = "SELECT ItemNotaEmpenho.nrEmpenho FROM ItemNotaEmpenho, NotaFiscal "
            glbSQL &= " WHERE NotaFiscal.cdAlmoxarifado = ItemNotaEmpenho.cdAlmoxarifado"
            glbSQL &= " AND NotaFiscal.cdFornecedor = ItemNotaEmpenho.cdFornecedor"
            glbSQL &= " AND NotaFiscal.nrNota = ItemNotaEmpenho.nrNota"
            glbSQL &= " AND NotaFiscal.nrSerie = ItemNotaEmpenho.nrSerie"
            glbSQL &= " AND (ItemNotaEmpenho.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL &= " WHERE cdUsuario = " & CLng(glbCdUsuario) & ") OR ItemNotaEmpenho.cdAlmoxarifado = 0)"
            If Val(mskcdAlmoxarifado.Text) <> 0 Then glbSQL &= " AND ItemNotaEmpenho.cdAlmoxarifado = " & CLng(Val(mskcdAlmoxarifado.Text))
            If Val(mskcdFornecedor.Text) <> 0 Then glbSQL &= " AND ItemNotaEmpenho.cdFornecedor = " & CLng(Val(mskcdFornecedor.Text))
            ' Box 0 maps to 'C', box 1 to 'B' and box 2 to 'O'. For example, boxes 0 and 2 give
            ' "'C','O',", and TrimEnd turns that into IN ('C','O'). With no box checked, no type
            ' filter is added.
            If chkTipoProduto0.Value = 1 Then locTipos &= "'C',"
            If chkTipoProduto1.Value = 1 Then locTipos &= "'B',"
            If chkTipoProduto2.Value = 1 Then locTipos &= "'O',"
            If locTipos <> "" Then glbSQL &= " AND NotaFiscal.inAplicacao IN (" & locTipos.TrimEnd(","c) & ")"
            ' Grouping by nrEmpenho lists each commitment once, even when several items carry it.
            glbSQL &= " GROUP BY ItemNotaEmpenho.nrEmpenho"

            funConsultaTabela(57)
            If glbItemSelect <> "" Then
                txtnrEmpenho.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtnrEmpenho_Leave()
        Try
            If Not supValidaCampo(txtnrEmpenho) Then Exit Sub
            If String.IsNullOrEmpty(txtnrEmpenho.Text) Then Exit Sub
            ' Val turns a blank warehouse or supplier into 0 for the search. A commitment that is
            ' found locks the field.
            If Not funProcuranrEmpenho(Val(mskcdAlmoxarifado.Text), Val(mskcdFornecedor.Text), txtnrEmpenho.Text) Then
                supSMsgBox("Empenho Inexistente!", vbExclamation)
                supVoltaCampo(txtnrEmpenho)
            Else
                txtnrEmpenho.Enabled = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtnrNota_ButtonClick()
        ConsultaNota(CONSULTA_NOTA)
    End Sub

    ''' <summary>Only digits and backspace reach the note number.</summary>
    Public Sub txtnrNota_KeyPress(ByRef KeyAscii As Short)
        ' Codes 48 to 57 are the digits. Any other key except backspace is set to 0, which
        ' discards it. For example, "A" (65) is dropped.
        If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> vbKeyBack Then KeyAscii = 0
    End Sub

    Public Sub txtnrNota_Leave()
        Try
            If Not supValidaCampo(txtnrNota) Then Exit Sub
            ' The number is checked only when supplier and warehouse are both given.
            If String.IsNullOrEmpty(txtnrNota.Text) Or String.IsNullOrEmpty(mskcdFornecedor.Text) Or String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub
            If Not funProcuranrNota(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, txtnrNota.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(txtnrNota)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtnrSerie_ButtonClick()
        ConsultaNota(CONSULTA_SERIE)
    End Sub

    Public Sub txtnrSerie_Leave()
        Try
            If Not supValidaCampo(txtnrSerie) Then Exit Sub
            ' The series is checked only when note, supplier and warehouse are all filled. A match
            ' locks all four fields, so the note key can change only after the screen is cleared.
            If String.IsNullOrEmpty(txtnrNota.Text) Or String.IsNullOrEmpty(mskcdFornecedor.Text) Or String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub
            ' A blank series is looked up as a single space.
            If String.IsNullOrEmpty(txtnrSerie.Text) Then txtnrSerie.Text = " "
            If Not funProcuranrNotaSerie(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, txtnrNota.Text, txtnrSerie.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(txtnrSerie)
            Else
                mskcdAlmoxarifado.Enabled = False
                mskcdFornecedor.Enabled = False
                txtnrNota.Enabled = False
                txtnrSerie.Enabled = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup of the notes (number 32: warehouse, supplier, number, series) within the filters
    ''' given; from the series button with a number typed, only that number's notes.
    ''' </summary>
    Private Sub ConsultaNota(ByVal parOrigem As Short)
        ' The note lookup SQL goes into glbSQL. Warehouse and supplier go in as CLng values. The
        ' typed note number is quoted, and any single quote in it is doubled. The type filter uses
        ' the same C/B/O mapping as the commitment lookup.
        Dim locTipos As String = ""
        Try
            glbSQL = "SELECT NotaFiscal.cdAlmoxarifado, NotaFiscal.cdFornecedor, NotaFiscal.nrNota, NotaFiscal.nrSerie, NotaFiscal.dtEmissao"
            glbSQL &= " FROM NotaFiscal WHERE (NotaFiscal.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL &= " WHERE cdUsuario = " & CLng(glbCdUsuario) & ") OR NotaFiscal.cdAlmoxarifado = 0)"
            If Val(mskcdAlmoxarifado.Text) <> 0 Then glbSQL &= " AND NotaFiscal.cdAlmoxarifado = " & CLng(Val(mskcdAlmoxarifado.Text))
            If Val(mskcdFornecedor.Text) <> 0 Then glbSQL &= " AND NotaFiscal.cdFornecedor = " & CLng(Val(mskcdFornecedor.Text))
            ' From the series button, a typed note number narrows the list to that number's
            ' series. From the note button, the number is ignored.
            If parOrigem = CONSULTA_SERIE And txtnrNota.Text <> "" Then
                glbSQL &= " AND NotaFiscal.nrNota = '" & Replace(txtnrNota.Text, "'", "''") & "'"
            End If
            If chkTipoProduto0.Value = 1 Then locTipos &= "'C',"
            If chkTipoProduto1.Value = 1 Then locTipos &= "'B',"
            If chkTipoProduto2.Value = 1 Then locTipos &= "'O',"
            If locTipos <> "" Then glbSQL &= " AND NotaFiscal.inAplicacao IN (" & locTipos.TrimEnd(","c) & ")"
            ' Grouping by all five selected columns lists each note once.
            glbSQL &= " GROUP BY NotaFiscal.cdAlmoxarifado, NotaFiscal.cdFornecedor, NotaFiscal.nrNota, NotaFiscal.nrSerie, NotaFiscal.dtEmissao"

            funConsultaTabela(32)
            ' Focus returns to txtnrNota whether or not a row was chosen.
            supVoltaCampo(txtnrNota)
            If glbItemSelect <> "" Then
                ' The supRetiraRetorno calls are read in the SELECT's column order: warehouse,
                ' supplier, number, series. Reordering those columns or these lines would put
                ' values in the wrong fields. dtEmissao is not read.
                mskcdAlmoxarifado.Text = supRetiraRetorno()
                ' Descriptions are filled here, but the fields stay enabled until the series check
                ' locks them.
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(Val(mskcdAlmoxarifado.Text))
                mskcdFornecedor.Text = supRetiraRetorno()
                mskcdFornecedor.Description = funProcuranmFantasia(mskcdFornecedor.Text)
                txtnrNota.Text = supRetiraRetorno()
                txtnrSerie.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
