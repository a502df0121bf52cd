Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports CM.Comum.modCMLIB
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG

''' <summary>
''' Controller behind the opening-balance screen. The form assigns its controls through the
''' properties below. The Leave handlers then validate storeroom, date, material, quantity, cost and
''' motivo, keeping the recordsets they open in fields that later handlers and the Grava and Estorna
''' actions read. When an operation-0 movement already exists for the material, the screen shows it
''' read-only and offers only the reversal.
''' </summary>
Public Class clrSaldo
    Inherits SUControlador

    ''' <summary>
    ''' Backing fields for the controls the form hands over; they are read and written only through
    ''' the matching public properties.
    ''' </summary>
    Private _txtqtdeMaterial As SUControls.ISUMask
    Private _txtvlCustoMedio As SUControls.ISUMask
    Private _mskcdAlmoxarifado As SUControls.ISUMask
    Private _mskdtMovimento As SUControls.ISUMask
    Private _mskcdMaterial As SUControls.ISUMask
    Private _txtValor As SUControls.ISUMask
    Private _mskcdMotivo As SUControls.ISUMask
    Private _sbbButtonBar As SUControls.ISUButtonBar
    Private _txtVencimento As SUControls.ISUMask
    Private _txtDsUnidade As SUControls.ISUMask
    Private _txtLocalFisico As SUControls.ISUMask
    ''' <summary>
    ''' The form instance goes to SUControlador, and the helper calls below reach it as Me.Form.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Property txtqtdeMaterial As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtqtdeMaterial = value
        End Set
        Get
            Return _txtqtdeMaterial
        End Get
    End Property

    Public Property txtvlCustoMedio As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtvlCustoMedio = value
        End Set
        Get
            Return _txtvlCustoMedio
        End Get
    End Property

    Public Property mskcdAlmoxarifado As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _mskcdAlmoxarifado = value
        End Set
        Get
            Return _mskcdAlmoxarifado
        End Get
    End Property

    Public Property mskdtMovimento As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _mskdtMovimento = value
        End Set
        Get
            Return _mskdtMovimento
        End Get
    End Property

    Public Property mskcdMaterial As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _mskcdMaterial = value
        End Set
        Get
            Return _mskcdMaterial
        End Get
    End Property

    Public Property txtValor As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtValor = value
        End Set
        Get
            Return _txtValor
        End Get
    End Property

    Public Property mskcdMotivo As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _mskcdMotivo = value
        End Set
        Get
            Return _mskcdMotivo
        End Get
    End Property

    Public Property sbbButtonBar As SUControls.ISUButtonBar
        Set(ByVal value As SUControls.ISUButtonBar)
            _sbbButtonBar = value
        End Set
        Get
            Return _sbbButtonBar
        End Get
    End Property

    Public Property txtVencimento As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtVencimento = value
        End Set
        Get
            Return _txtVencimento
        End Get
    End Property

    Public Property txtDsUnidade As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtDsUnidade = value
        End Set
        Get
            Return _txtDsUnidade
        End Get
    End Property

    Public Property txtLocalFisico As SUControls.ISUMask
        Set(ByVal value As SUControls.ISUMask)
            _txtLocalFisico = value
        End Set
        Get
            Return _txtLocalFisico
        End Get
    End Property

    ''' <summary>
    ''' Recordsets kept between events: snpMaterial holds the Produto row, snpMovimento any existing
    ''' implantation, and snpSaldo the storeroom balance. They are opened by the validation and
    ''' Leave handlers, and Form_Unload closes the ones still set.
    ''' </summary>
    Private snpSaldo As DAORecordset
    Private snpMovimento As DAORecordset
    Private snpMaterial As DAORecordset
    Private snpSaldoMensal As DAORecordset
    Private snpSaldoLocalFisico As DAORecordset
    Private snpMovimentoVencimento As DAORecordset
    Private snpSaldoLocalFisicoMensal As DAORecordset
    ''' <summary>
    ''' Short used as a flag: True is stored as -1, and Form_Paint clears the form only while the
    ''' flag is nonzero.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' How much an edited implantation would lower the quantity; set by ValidaQtdeMaterial.
    ''' </summary>
    Private locDiferenca As Decimal
    ''' <summary>
    ''' These fields are saved by subGuardaSaldo when the screen enters reversal mode. They hold the
    ''' current Saldo row's values and the implantation's motivo.
    ''' </summary>
    Private loccdMotivo As Short
    Private loccdLocalFisico As Short
    Private locsldQuantidade As Decimal
    Private locSldValor As Decimal
    Private locvlCustoMedio As Decimal
    ''' <summary>
    ''' Shared running index for rebuilding glbLocalFisico and glbLoteMaterial from the database.
    ''' </summary>
    Private locIndice As Short
    ''' <summary>
    ''' Entry number of the implantation that was shown or just recorded; the lot, location and
    ''' reversal queries concatenate it into their filters.
    ''' </summary>
    Private locnrLancamento As Double
    Private locEvento As Integer
    ''' <summary>
    ''' Re-entry guards, -1 while the lot or location dialog is open and 0 otherwise. They stop a
    ''' focus change caused by the dialog from opening it again.
    ''' </summary>
    Private locFocoVencimento As Short
    Private locFocoLocalFisico As Short
    ''' <summary>
    ''' Copied from Produto's control columns in ValidaCdMaterial; they decide whether the lot and
    ''' location dialogs open.
    ''' </summary>
    Private locControleLocalFisico As Short
    Private locControlaVencimento As Short
    Private locMesAno As String = ""
    Private locData As Object
    ''' <summary>
    ''' Lots of the existing implantation with their current lot balance, filled from slot 1 in
    ''' mskCdMaterial_Leave.
    ''' </summary>
    Private implAnterior() As glbTabMaterial
    ''' <summary>
    ''' Set in ValidaCdMaterial when a material with expiry control already has lot movements of
    ''' other operations.
    ''' </summary>
    Private soAlterar As Short
    ''' <summary>
    ''' Stays True unless mskCdMaterial_Leave finds lots belonging to an existing implantation.
    ''' </summary>
    Private semSaldo As Short
    ''' <summary>
    ''' Accounting engine shared by Grava and Estorna; Form_Unload destroys its service.
    ''' </summary>
    Private glfEngrenagemCM As New clsEngrenagemCM
    Private locClassificacaoMaterial As String = ""
    Private locCdUg As Integer
    Private locMensagem As String = ""
    Private locHistoricoContabil As String = ""

    ''' <summary>
    ''' Entry number of the implantation loaded for reversal, set in mskCdMaterial_Leave.
    ''' </summary>
    Private locNrLancamentoEstorno As Integer

    ''' <summary>
    ''' glfHistorico carries the history text for accounting entries; glfMensagem is passed to the
    ''' storeroom UG lookups.
    ''' </summary>
    Private glfHistorico As String = ""
    Private glfMensagem As String = ""

    ''' <summary>
    ''' Lookup list for storerooms. A chosen code is typed in, and a TAB moves focus on so the
    ''' field's Leave validation runs. An empty glbItemSelect leaves the field untouched.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the storeroom lookup, through the paged lookup for materials.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Try
            sugConsultaTabelaPaginada(Me.Form, 58, True)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, for the motivo list.
    ''' </summary>
    Public Sub mskcdMotivo_ButtonClick()
        Try
            funConsultaTabela(3, "", False)
            If glbItemSelect <> "" Then
                mskcdMotivo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to its start. The shared lot, location and lot-by-location arrays shrink
    ''' to the single unused slot 0, which other handlers read as nothing typed. Both actions stay
    ''' disabled until a material is validated, and the default storeroom, when one is configured,
    ''' is typed in again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            ReDim glbLoteMaterial(0)
            ReDim glbLocalFisico(0)
            ReDim glbLoteLocal(0)
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If
            mskdtMovimento.Clear()
            mskcdMaterial.Clear()
            txtDsUnidade.Clear()
            txtqtdeMaterial.Clear()
            txtValor.Clear()
            txtvlCustoMedio.Clear()
            mskcdMotivo.Clear()
            locFocoVencimento = 0
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            mskdtMovimento.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            mskcdMaterial.Enabled = True
            txtqtdeMaterial.Enabled = False
            txtvlCustoMedio.Enabled = False
            mskcdMotivo.Enabled = True
            ' The quantity mask comes from the shared quantity mask setting.
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Zero)
            supVoltaCampo(Me.mskcdAlmoxarifado)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the location entry for materials with location control and a positive quantity. When
    ''' the material also has expiry control, the location matrix is built from the lot-by-location
    ''' data instead of the dialog.
    ''' </summary>
    Private Sub DigitaLocalFisico()
        Dim snpLocalFisico As DAORecordset
        Try
            If locFocoLocalFisico = 0 And snpMaterial("inControleLocalFisico").Value = True And CDec(txtqtdeMaterial.Text) > 0 Then
                If snpMaterial("inControleLocalFisico").Value And snpMaterial("inControleVencimento").Value Then
                    If Not funMontaMatrizLocalFisico(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), glbLoteLocal, glbLocalFisico) Then
                        Exit Sub
                    End If
                Else
                    ' The guard is set before the modal dialog; txtLocalFisico_Enter repeats the
                    ' same sequence.
                    locFocoLocalFisico = -1
                    ' The dialog receives storeroom and material in glbParametro, joined with @
                    ' and followed by five zeros; the value is cleared after the dialog closes.
                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0
                    Dim frmEvento As clrDigitacaoLocalFisico
                    frmEvento = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
                    frmEvento.txtTipo.Text = "ENTRADA"
                    frmEvento.QtdeMaterial = CDec(txtqtdeMaterial.Text)
                    ' In reversal mode, and only if nothing was typed yet, the implantation's
                    ' locations are loaded so the dialog starts from them. qtdeMaterialAnterior
                    ' keeps the original entry next to the current location balance.
                    If sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLocalFisico, 1) = 0 Then
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpLocalFisico) Then Exit Sub
                        If Not snpLocalFisico.EOF Then
                            ' Starting from an empty array keeps each appended row at the index
                            ' locIndice points to.
                            ReDim glbLocalFisico(0)
                            locIndice = 0
                            Do While Not snpLocalFisico.EOF
                                locIndice += 1
                                ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                                glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpLocalFisico("cdLocalFisicoReduzido").Value
                                glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpLocalFisico("cdLocalFisicoReduzido").Value)
                                glbLocalFisico(locIndice).qtdeMaterial = snpLocalFisico("qtdeEntrada").Value
                                glbLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, snpLocalFisico("cdLocalFisicoReduzido").Value), "0.00", 0, 0)
                                glbLocalFisico(locIndice).qtdeMaterialAnterior = snpLocalFisico("qtdeEntrada").Value
                                snpLocalFisico.MoveNext()
                            Loop
                        End If
                        snpLocalFisico.Close()
                    End If
                    supAbreFormModal(frmEvento, "", True)
                    glbParametro = ""
                    DoEvents6()
                    locFocoLocalFisico = 0
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lot entry for materials with expiry control and a positive quantity, guarded like
    ''' the location dialog. Each early exit sets the guard back to 0 so the window can open on the
    ''' next try.
    ''' </summary>
    Private Sub DigitaVencimento()
        Try
            If locFocoVencimento = 0 And locControlaVencimento And CDec(txtqtdeMaterial.Text) > 0 Then
                locFocoVencimento = -1
                ' In reversal mode with no lots typed, the implantation's lots and their split by
                ' location are loaded first. glbLoteMaterial holds only slot 0 here, so appended
                ' rows match locIndice.
                If sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLoteMaterial, 1) = 0 Then
                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then locFocoVencimento = 0 : Exit Sub
                    locIndice = 0
                    While Not snpMovimentoVencimento.EOF
                        locIndice += 1
                        ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
                        glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                        glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                        glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
                        snpMovimentoVencimento.MoveNext()
                    End While
                    snpMovimentoVencimento.Close()
                    If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, locnrLancamento, glbLoteLocal) Then locFocoVencimento = 0 : Exit Sub
                End If
                glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0
                ' The shared date and expiry-control values are cleared before the lot window is
                ' called.
                glbdtMovimento = Nothing
                glbInControleVenc = 0
                If Not funChamaJanelaVencimento("Implantação", "ENTRADA", mskdtMovimento.FormattedText, txtqtdeMaterial.Text, locControleLocalFisico, False) Then locFocoVencimento = 0 : Exit Sub
                DoEvents6()
                locFocoVencimento = 0
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Setting locPrimeiraVez makes the first Paint clear the form.
    ''' </summary>
    Public Sub Form_Load()
        Try
            locPrimeiraVez = True
            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            funMudaHelp(Me.Form)
            supCentralizaForm(Me.Form)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                ' The flag is cleared before supLimpaForm, so later repaints leave typed values
                ' alone.
                locPrimeiraVez = 0
                supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset still held and releases the accounting engine; errors go to
    ''' supTrataErro instead of a message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If Not snpSaldo Is Nothing Then snpSaldo.Close()
            If Not snpMaterial Is Nothing Then snpMaterial.Close()
            If Not snpMovimento Is Nothing Then snpMovimento.Close()
            If Not snpSaldoMensal Is Nothing Then snpSaldoMensal.Close()
            If Not snpSaldoLocalFisico Is Nothing Then snpSaldoLocalFisico.Close()
            If Not snpMovimentoVencimento Is Nothing Then snpMovimentoVencimento.Close()
            If Not snpSaldoLocalFisicoMensal Is Nothing Then snpSaldoLocalFisicoMensal.Close()
            glfEngrenagemCM.Destroi_Servico()
            glfEngrenagemCM = Nothing
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the field validators in screen order and stops at the first that fails; each shows its
    ''' own message and returns focus. Grava calls this so snpMaterial and snpMovimento are
    ''' refreshed right before writing.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = False
        Try
            If Not ValidaCdAlmoxarifado() Then Exit Function
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaCdMaterial() Then Exit Function
            If Not ValidaQtdeMaterial() Then Exit Function
            If Not ValidaVlCustoMedio() Then Exit Function
            If Not ValidaCdMotivo() Then Exit Function

            ValidaCampos = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' A storeroom passes when its description is found, the user may access it, and the transfer
    ''' and inventory checks both return False. Those last two checks refocus without a message of
    ''' their own here.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        ValidaCdAlmoxarifado = False
        Try
            If supCampoPreenchido(mskcdAlmoxarifado) = False Then Exit Function
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            If String.IsNullOrWhiteSpace(mskcdAlmoxarifado.Description) Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If
            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If
            ValidaCdAlmoxarifado = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Once valid, the storeroom is locked, the movement date is proposed by funProcuraDtMovimento,
    ''' and the storeroom's UG is kept in locCdUg.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If Not ValidaCdAlmoxarifado() Then Exit Sub
            mskcdAlmoxarifado.Enabled = False
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
            locCdUg = funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), locMensagem)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity entry opens as soon as the material field gets focus.
    ''' </summary>
    Public Sub mskcdMaterial_Enter()
        Try
            txtqtdeMaterial.Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If
            ' Reaching 14 characters moves focus on by itself, which starts the Leave validation.
            If Len6(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a manufacturer code or an internal code, loads the Produto row into snpMaterial, and
    ''' sets the control flags, the expiry warning and the Grava button. It ends by loading any
    ''' existing implantation into snpMovimento. When one exists, the user must agree to reverse it;
    ''' otherwise the form is cleared and validation fails.
    ''' </summary>
    Private Function ValidaCdMaterial() As Boolean
        Dim strComandoSQL As New System.Text.StringBuilder

        ValidaCdMaterial = False

        Try
            If supCampoPreenchido(mskcdMaterial) = False Then Exit Function

            ' Validação do Código Fabricante:
            If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                ' Text longer than 6 characters, or not numeric, is treated as a manufacturer code
                ' and replaced by the linked internal code; with no link, the material is unknown.
                Dim locCdMaterialFabricante As String = [AS].Comum.modVinculaMaterialFabricante.funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If Not String.IsNullOrWhiteSpace(locCdMaterialFabricante) Then
                    mskcdMaterial.Text = locCdMaterialFabricante
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Function
                End If
            End If

            strComandoSQL.Clear()
            strComandoSQL.AppendLine("SELECT *")
            strComandoSQL.AppendLine("  FROM Produto")
            strComandoSQL.AppendLine(" WHERE cdMaterial = {0}", mskcdMaterial.Text)

            ' The field is reused across materials, so the previous recordset is closed first.
            If Not snpMaterial Is Nothing Then snpMaterial.Close()
            If Not supCreateRecordset(strComandoSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMaterial) Then Exit Function

            If snpMaterial.EOF Then
                supSMsgBox("Material não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdMaterial)
                Exit Function
            End If

            ' Only tpMaterial 1 is accepted here.
            If snpMaterial("tpMaterial").Value <> 1 Then
                supSMsgBox("O material não é de consumo.", vbExclamation)
                supVoltaCampo(Me.mskcdMaterial)
                Exit Function
            End If

            mskcdMaterial.Description = CStr(snpMaterial("daMaterial").Value)
            locClassificacaoMaterial = funProcuraClassificacaoMaterial(snpMaterial("cdMaterial").Value)

            If Not funVerificaMaterial(mskcdMaterial.Text) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            txtDsUnidade.Text = funProcuraDsUnidadeMedida(snpMaterial("cdUnidadeMedida").Value)

            txtvlCustoMedio.Enabled = True
            ' Verifica se material tem controle de vencimento.
            locControleLocalFisico = snpMaterial("inControleLocalFisico").Value
            locControlaVencimento = snpMaterial("inControleVencimento").Value
            ' For materials with expiry, lot movements of operations 1, 2, 4, 5 or 9 turn
            ' soAlterar on and warn that the implantation can only be changed.
            If funProcurainVencimento(mskcdMaterial.Text) = True Then
                strComandoSQL.Clear()
                strComandoSQL.AppendLine("SELECT MovimentoVencimento.*")
                strComandoSQL.AppendLine("  FROM MovimentoVencimento")
                strComandoSQL.AppendLine(" INNER JOIN Movimento")
                strComandoSQL.AppendLine("    ON MovimentoVencimento.nrLancamento = Movimento.nrLancamento")
                strComandoSQL.AppendLine(" WHERE MovimentoVencimento.cdMaterial = {0}", mskcdMaterial.Text)
                strComandoSQL.AppendLine("   AND MovimentoVencimento.cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                strComandoSQL.AppendLine("   AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)")

                If Not supCreateRecordset(strComandoSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then Exit Function
                soAlterar = False 'Flag para pode-se fazer alterações.
                If Not snpMovimentoVencimento.EOF Then
                    supSMsgBox("Material tem controle de vencimento e possui movimentações." & Chr(13) & "Só poderá ser Alterado.", vbExclamation)
                    soAlterar = True 'Flag para apenas alterar dados.
                End If
                snpMovimentoVencimento.Close()
            End If
            sbbButtonBar.Buttons.Item("Grava").Enabled = True
            mskcdMaterial.Enabled = False
            txtqtdeMaterial.Enabled = True
            strComandoSQL.Clear()
            strComandoSQL.AppendLine("SELECT *")
            strComandoSQL.AppendLine("  FROM Movimento")
            strComandoSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            ' An operation-0 movement for this storeroom and material is the implantation that
            ' mskCdMaterial_Leave shows for reversal.
            strComandoSQL.AppendLine("   AND cdOperacao = 0")
            strComandoSQL.AppendLine("   AND cdMaterial = {0}", mskcdMaterial.Text)
            If Not snpMovimento Is Nothing Then snpMovimento.Close()
            If Not supCreateRecordset(strComandoSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMovimento) Then Exit Function

            If Not snpMovimento.EOF Then
                ' Answering No clears the whole form and fails the validation. Yes lets it succeed
                ' with snpMovimento still open on that movement.
                If supFMsgBox("Já foi feita a implantação de saldo para este material. " & Chr(13) & "Deseja Estornar?", vbQuestion + vbYesNo, 0) <> vbYes Then
                    supLimpaForm(Me.Form)
                    Exit Function
                End If
            End If
            ValidaCdMaterial = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function


    ''' <summary>
    ''' After the material passes, loads what the quantity and reversal steps need. In reversal mode
    ''' that is the saved balance, the implantation's values shown read-only, and its locations.
    ''' Then come the storeroom balance, the location balances, and the implantation's lots with
    ''' their current lot balance. A blocked movement date disables both actions.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Dim strtipoSGM As Short
        Dim snpVencimento As DAORecordset
        Dim snpLocalFisico As DAORecordset

        Try

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            If Not ValidaCdMaterial() Then Exit Sub
            sbbButtonBar.Buttons.Item("Grava").Enabled = True
            mskcdMaterial.Enabled = False
            txtqtdeMaterial.Enabled = True

            ' snpMovimento is positioned on the existing implantation when ValidaCdMaterial found
            ' one.
            If Not snpMovimento.EOF Then
                subGuardaSaldo()
                ' The buttons switch so that only Estorna is available and the shown values cannot
                ' be edited.
                locNrLancamentoEstorno = CInt(snpMovimento("nrLancamento").Value)
                sbbButtonBar.Buttons.Item("Estorna").Enabled = True
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                txtqtdeMaterial.Enabled = False
                txtvlCustoMedio.Enabled = False
                mskdtMovimento.Text = snpMovimento("dtMovimento").Value
                mskdtMovimento.Enabled = False
                txtqtdeMaterial.Text = CStr(snpMovimento("sldQuantidade").Value)
                txtValor.Text = CStr(snpMovimento("sldValor").Value)
                txtvlCustoMedio.Text = CStr(snpMovimento("vlCustoMedio").Value)
                supFormataConteudo(txtvlCustoMedio)
                mskcdMotivo.Text = snpMovimento("cdMotivo").Value
                mskcdMotivo.Description = funProcuraDsMotivo(mskcdMotivo.Text)
                locnrLancamento = snpMovimento("nrLancamento").Value

                strtipoSGM = 0
                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpLocalFisico) Then Exit Sub
                If Not snpLocalFisico.EOF Then
                    strtipoSGM = 0
                    Do While Not snpLocalFisico.EOF
                        strtipoSGM = strtipoSGM + 1
                        ' Appends after whatever glbLocalFisico holds. strtipoSGM counts from 1,
                        ' so rows line up with their index only when the array starts at slot 0,
                        ' as sbbButtonBar_Limpa leaves it.
                        ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                        glbLocalFisico(strtipoSGM).cdLocalFisicoReduzido = snpLocalFisico("cdLocalFisicoReduzido").Value
                        glbLocalFisico(strtipoSGM).dsLocalFisico = funProcuraDsLocalFisico(snpLocalFisico("cdLocalFisicoReduzido").Value)
                        glbLocalFisico(strtipoSGM).qtdeMaterial = snpLocalFisico("qtdeEntrada").Value
                        glbLocalFisico(strtipoSGM).qtdeMaterialAnterior = snpLocalFisico("qtdeEntrada").Value
                        glbLocalFisico(strtipoSGM).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(snpLocalFisico("cdAlmoxarifado").Value, snpLocalFisico("cdMaterial").Value, snpLocalFisico("cdLocalFisicoReduzido").Value), "0.00", 0, 0)
                        snpLocalFisico.MoveNext()
                    Loop
                End If
                snpLocalFisico.Close()
            End If

            'Em implantação de saldo não terá quantidade comprometida, sendo assim o comprometido será sempre 0 (zero)
            'então não foi preciso acrescentar comprometido
            glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            If Not snpSaldo Is Nothing Then snpSaldo.Close()
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpSaldo) Then Exit Sub

            glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            If Not snpSaldoLocalFisico Is Nothing Then snpSaldoLocalFisico.Close()
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then Exit Sub

            'Tabela movimentoVencimento e a tabela material vencimento

            'A diferença entre as duas deverá ser somada ao sldQuantidade da tabela material
            'Guardar o que vem do material vencimento e a quantidade da tabela MovimentoVencimento é
            'o valor que será utilizado para se fazer a expressão saldo - implantação
            'Os valores serão SQuantidade = Saldo(Material)  Implantação = Diminuição da implantação
            'Depois que foi feita à diminuição compara o que fica da SQuantidade e some com o saldo da tabela MovimentoVencimento

            glbSQL = "SELECT MovimentoVencimento.cdAlmoxarifado AS Almoxarifado, "
            glbSQL = glbSQL & " MovimentoVencimento.cdMaterial AS Matetrial, "
            glbSQL = glbSQL & " MovimentoVencimento.nrLote, "
            glbSQL = glbSQL & " MovimentoVencimento.sldQuantidade AS Implantacao, "
            glbSQL = glbSQL & " MaterialVencimento.sldQuantidade AS Saldo"
            glbSQL = glbSQL & " FROM MovimentoVencimento, Movimento, MaterialVencimento"
            glbSQL = glbSQL & " WHERE MovimentoVencimento.cdMaterial = Movimento.cdMaterial"
            glbSQL = glbSQL & " AND MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
            glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = Movimento.cdAlmoxarifado"
            glbSQL = glbSQL & " AND MovimentoVencimento.dtValidade = MaterialVencimento.dtValidade"
            glbSQL = glbSQL & " AND MovimentoVencimento.nrLote = MaterialVencimento.nrLote"
            glbSQL = glbSQL & " AND MovimentoVencimento.cdMaterial = MaterialVencimento.cdMaterial"
            glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = MaterialVencimento.cdAlmoxarifado"
            glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado=" & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND MovimentoVencimento.cdMaterial=" & mskcdMaterial.Text
            glbSQL = glbSQL & " AND Movimento.cdOperacao=0"
            glbSQL = glbSQL & " ORDER BY MovimentoVencimento.nrLote"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpVencimento) Then Exit Sub
            semSaldo = True
            If Not snpVencimento.EOF Then
                semSaldo = False
                ' Moving to the end and back makes RecordCount the full row count before it sizes
                ' the loop.
                snpVencimento.MoveLast(0)
                snpVencimento.MoveFirst()
                ReDim implAnterior(0)
                Dim intReg As Short = CShort(snpVencimento.RecordCount)
                For glbInd = 1 To intReg
                    ReDim Preserve implAnterior(UBound6(implAnterior, 1) + 1)
                    ' Lot names are upper-cased, matching how Grava stores them.
                    implAnterior(glbInd).lote = UCase(snpVencimento("nrLote").Value)
                    implAnterior(glbInd).qtdeMaterial = snpVencimento("Implantacao").Value
                    implAnterior(glbInd).sldMaterial = snpVencimento("Saldo").Value
                    snpVencimento.MoveNext()
                Next glbInd
            End If
            snpVencimento.Close()

            ' A blocked date disables both actions and leaves focus where it is. Otherwise focus
            ' goes to the quantity, but only in new-implantation mode, where that field is
            ' enabled.
            If Not funVerificaDtBloqueio(Me.mskcdAlmoxarifado.Text, CStr(CDate6(mskdtMovimento.FormattedText)), True) Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                sbbButtonBar.Buttons.Item("Estorna").Enabled = False
                Exit Sub
            Else
                If txtqtdeMaterial.Enabled = True Then supVoltaCampo(Me.txtqtdeMaterial)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Val normalizes the code before the lookup: 007 becomes 7, and text that is not a number
    ''' becomes 0, which passes only if motivo 0 has a description.
    ''' </summary>
    Private Function ValidaCdMotivo() As Boolean
        ValidaCdMotivo = False
        Try
            If supCampoPreenchido(mskcdMotivo) = False Then Exit Function
            mskcdMotivo.Text = Val(mskcdMotivo.Text)
            mskcdMotivo.Description = funProcuraDsMotivo(mskcdMotivo.Text)
            If String.IsNullOrWhiteSpace(mskcdMotivo.Description) Then
                supSMsgBox("Motivo não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdMotivo)
                Exit Function
            End If
            ValidaCdMotivo = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub MskcdMotivo_Leave()
        Try
            If Not supValidaCampo(mskcdMotivo) Then Exit Sub
            If Not ValidaCdMotivo() Then Exit Sub
            ' A valid motivo sends focus to the button bar.
            supVoltaCampo(Me.sbbButtonBar)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The date must parse, must not make funDataMaior true, and must be accepted by
    ''' funVerificaDtMovimento for the storeroom.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        ValidaDtMovimento = False
        Try
            If Not supValidaData(mskdtMovimento, locData) Then Exit Function
            If funDataMaior(mskdtMovimento) Then Exit Function
            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(Me.mskdtMovimento)
                Exit Function
            End If
            ValidaDtMovimento = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(Me.mskdtMovimento) Then Exit Sub
            If Not ValidaDtMovimento() Then Exit Sub
            ' The date is locked once valid, and focus moves to the material.
            mskdtMovimento.Enabled = False
            supVoltaCampo(Me.mskcdMaterial)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the storeroom's current balance and the implantation's motivo into fields before the
    ''' screen is filled for reversal. Both reads expect their row to exist.
    ''' </summary>
    Private Sub subGuardaSaldo()
        Dim snpAux As DAORecordset

        Try
            glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpAux) Then Exit Sub
            loccdLocalFisico = snpAux("cdLocalFisico").Value
            locsldQuantidade = snpAux("sldQuantidade").Value
            locSldValor = snpAux("sldValor").Value
            locvlCustoMedio = snpAux("vlCustoMedio").Value
            snpAux.Close()

            'Em implantação de saldo não terá quantidade comprometida, sendo assim o comprometido será sempre 0 (zero)
            'então não foi feito a instrução

            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            glbSQL = glbSQL & " AND cdOperacao = 0"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpAux) Then Exit Sub
            loccdMotivo = snpAux("cdMotivo").Value
            snpAux.Close()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the Estorna button. It refuses when the material has any other movement, then
    ''' collects the reversal date and justification and validates the accounting entry. In one
    ''' transaction it deletes the balance, movement, location, monthly and lot rows, recomputes
    ''' Produto's totals, records the reversal in MOVIMENTOESTORNO and posts the reversing
    ''' accounting entry. Errors before supBeginTrans only show a message; errors after it go to
    ''' VerificaErro.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Dim locFinal As Decimal
        Dim locSubTotal As Decimal
        Dim locAuxCusto As Decimal
        Dim locNrLancamentoPai As Integer
        Dim locNrLancamentoCP As Integer
        Dim snpAux As DAORecordset
        Dim locAjustePorFechamento As Boolean
        Dim objMaterialVencimento As New clsMaterialVencimento
        ' Resume Next covers only the closing of recordsets that may already be closed or never
        ' opened; TrataErro takes over right after.
        On Error Resume Next

        Dim locIntegradoCP As Boolean

        Select Case parEvento
            Case "Estorna"

                snpSaldoMensal.Close()
                snpMovimentoVencimento.Close()
                snpSaldoLocalFisicoMensal.Close()
                On Error GoTo TrataErro
                glbSQL = "SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                glbSQL = glbSQL & " AND cdOperacao <> 0"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpAux) Then Exit Sub
                ' Any movement other than operation 0 blocks the reversal, so the later deletes,
                ' filtered only by storeroom and material, reach just the implantation's rows.
                If snpAux.RecordCount > 0 Then
                    supSMsgBox("Existe movimento para este material. Não é permitido estornar o movimento de saldo.", vbExclamation)
                    supVoltaCampo(Me.mskcdMotivo)
                    snpAux.Close()
                    Exit Sub
                End If
                snpAux.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
                ' A False result stops the reversal. The rest reads the reversal date from
                ' glbDtEstorno and the justification from glbJustificativaEstorno.
                If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault : Exit Sub
                locAjustePorFechamento = False
                ' A movement from an earlier year than the reversal date is treated as an
                ' adjustment after closing, for example one implanted in one year and reversed in
                ' the next.
                If Year(CDate(mskdtMovimento.Text)) < Year(CDate(glbDtEstorno)) Then
                    locAjustePorFechamento = True
                End If
                ' The integration flag follows the reversal date's year, not the movement's.
                locIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate(glbDtEstorno))))
                If locIntegradoCP Then
                    glbSQL = "SELECT nrLancamento, nrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND cdOperacao = 0 "
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpAux) Then
                        supRollback()
                        Exit Sub
                    End If
                    If Not snpAux.EOF Then
                        ' A null nrLancamentoContabil is looked up as 0.
                        locNrLancamentoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(If(IsNull(snpAux("nrLancamentoContabil")), 0, snpAux("nrLancamentoContabil").Value))
                        locNrLancamentoPai = snpAux("nrLancamento").Value
                    End If
                    snpAux.Close()
                    ' Validation runs here only when no accounting entry was found for the
                    ' implantation, or when the reversal is an adjustment after closing.
                    If locNrLancamentoCP = 0 Or locAjustePorFechamento Then
                        glfEngrenagemCM.InicializaLancamentos()
                        If Not locAjustePorFechamento Then
                            glfEngrenagemCM.InsereLancamento( _
                                9, _
                                mskcdAlmoxarifado.Text, _
                                funProcuraClassificacaoMaterial(mskcdMaterial.Text), _
                                CDec(Format6(txtvlCustoMedio.Text * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), _
                                "", _
                                "0", _
                                locNrLancamentoPai, _
                                0, _
                                enumTipoExecucao_DLL.Validacao, _
                                0)
                        Else
                            glfEngrenagemCM.InsereLancamento( _
                                0, _
                                mskcdAlmoxarifado.Text, _
                                funProcuraClassificacaoMaterial(mskcdMaterial.Text), _
                                CDec(Format6(txtvlCustoMedio.Text * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), _
                                "", _
                                "0", _
                                locNrLancamentoPai, _
                                0, _
                                enumTipoExecucao_DLL.Validacao, _
                                1)
                        End If
                        glfEngrenagemCM.Conectar(CShort(Year(CDate(glbDtEstorno))))
                        If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                            glfEngrenagemCM.Desconectar()
                            DoEvents6()
                            supRollback()
                            supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                            GoTo Fim
                        End If
                    End If
                End If
                ' Authorization is checked after the accounting validation and before the
                ' transaction starts.
                If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then
                    supRollback()
                    GoTo Fim
                End If
                ' From here on, errors go to VerificaErro, which can retry the statement or roll
                ' back.
                On Error GoTo VerificaErro
                supBeginTrans()
                If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
                    supRollback()
                    Exit Sub
                End If

                ' Statements without a result set are run through supCreateRecordset with snpView.
                glbSQL = "DELETE FROM Saldo WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' The log line takes its values from snpMovimento, the implantation loaded when
                ' the material was validated.
                If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuImplantaSaldo, "EXC MOVIMENTO IMPLANTAÇÃO DE SALDO-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";cdMaterial:" & snpMovimento("cdMaterial").Value & ";QtdeOperacao:" & snpMovimento("qtdeEntrada").Value & ";dtMovimento:" & snpMovimento("dtMovimento").Value & ";nrLancamento:" & snpMovimento("nrLancamento").Value & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(locIntegradoCP, "SIM", "NAO")) Then
                    supRollback()
                    GoTo Fim
                End If

                glbSQL = "DELETE FROM Movimento WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado =" & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 0 "
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' No entry-number filter is needed here: the check at the top ensured the
                ' implantation is the material's only movement in this storeroom.
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                glbSQL = "DELETE FROM SaldoLocalFisico WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' Month and year of the month before the movement date, cut as MMYYYY from the
                ' dd/mm/yyyy text: a movement in March gives 02 followed by that year, and one in
                ' January gives 12 with the previous year.
                locMesAno = Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 4, 2)
                locMesAno &= Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 7, 4)

                'Faz exclusão Saldo LocalFísico caso seja implantado algum saldo com local físico
                glbSQL = "DELETE FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' The monthly balances of the material in this storeroom are removed entirely, as
                ' its monthly location balances were just above.
                glbSQL = "DELETE FROM SaldoMensal WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' Runs after this storeroom's Saldo row was deleted, so the material's totals come
                ' from the remaining storerooms only.
                glbSQL = "SELECT sldQuantidade, vlCustoMedio FROM Saldo WHERE cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpAux) Then
                    supRollback()
                    GoTo Fim
                End If

                While Not snpAux.EOF
                    '*** MÉDIA PONDERADA
                    If (snpAux("sldQuantidade").Value + locSubTotal) <> 0 Then
                        locAuxCusto = Format6(((snpAux("sldQuantidade").Value * snpAux("vlCustoMedio").Value) + locFinal) / (snpAux("sldQuantidade").Value + locSubTotal), "0.0000", 0, 0)
                    End If
                    locSubTotal = Format6((snpAux("sldQuantidade").Value + locSubTotal), "0.00", 0, 0)
                    locFinal = Format6((snpAux("sldQuantidade").Value * snpAux("vlCustoMedio").Value) + locFinal, "0.00", 0, 0)
                    snpAux.MoveNext()
                End While

                glbSQL = "UPDATE Produto SET "
                glbSQL = glbSQL & " vlCustoMedio = " & supConverteNumeroFormatoAmericano(Format6(locAuxCusto, "0.0000", 0, 0))
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locSubTotal, "0.00", 0, 0))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locFinal, "0.00", 0, 0))
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "cdMaterial = " & mskcdMaterial.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' These are the lots written by the implantation, found by its entry number in
                ' locnrLancamento.
                glbSQL = "SELECT nrLote, dtValidade, sldQuantidade FROM MovimentoVencimento "
                glbSQL = glbSQL & " WHERE cdMaterial = " & mskcdMaterial.Text
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                    supRollback()
                    GoTo Fim
                End If

                'Exclusão de todas as tabelas relacionadas
                While Not snpMovimentoVencimento.EOF
                    ' Each such lot's MaterialVencimento record is removed through
                    ' clsMaterialVencimento; one object is reused for every lot.
                    If Not objMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), mskcdMaterial.Text, snpMovimentoVencimento("nrLote").Value) Then
                        supRollback()
                        GoTo Fim
                    End If
                    If Not objMaterialVencimento.Exclui() Then
                        supRollback()
                        GoTo Fim
                    End If
                    snpMovimentoVencimento.MoveNext()
                End While
                snpMovimentoVencimento.Close()

                ' Then the implantation's lot movement rows themselves are deleted.
                glbSQL = "DELETE FROM MovimentoVencimento "
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                'Exclui movimentoLoteLocal
                If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CInt(locnrLancamento)) Then
                    supRollback()
                    GoTo Fim
                End If

                'Grava tabela de estorno de movimento
                glbSQL = "INSERT INTO MOVIMENTOESTORNO ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel, "
                glbSQL = glbSQL & "dsJustificativaEstorno, "
                glbSQL = glbSQL & "dtEstorno"
                glbSQL = glbSQL & ")"
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & mskcdMaterial.Text
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlCustoMedio.Text, "0.0000", 0, 0))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ",  Null"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(txtvlCustoMedio.Text)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtqtdeMaterial.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Inteiro), 0, 0))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(txtqtdeMaterial.Text)
                ' sldValor is recomputed from the screen texts, not read from the deleted
                ' movement.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtqtdeMaterial.Text * txtvlCustoMedio.Text, "0.00", 0, 0))
                glbSQL = glbSQL & ", " & mskcdMotivo.Text
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", '" & Replace(glbJustificativaEstorno, "'", "''") & "'"
                glbSQL = glbSQL & ", " & supRetornaDataSQL(glbDtEstorno)
                glbSQL = glbSQL & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpView, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If

                ' With integration on, an implantation whose accounting entry was found in an open
                ' year is reversed in Estorno mode against locNrLancamentoCP. Otherwise an
                ' inventory-adjustment entry is written: operation 9, or after closing, operation
                ' 0 with last argument 1.
                If locIntegradoCP Then
                    glfEngrenagemCM.InicializaLancamentos()
                    If locNrLancamentoCP <> 0 And Not locAjustePorFechamento Then
                        glfHistorico = "Implantação de Saldo - CM " & _
                            "(" & If(locAjustePorFechamento, "Ajuste", "Estorno") & ")" & _
                            vbCrLf & _
                            "Data da Emissão: " & Format6(glbDtEstorno, "dd/mm/yyyy", 0, 0) & vbCrLf & _
                            "Almoxarifado: " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description & vbCrLf & _
                            "Material: " & mskcdMaterial.Text & " - " & mskcdMaterial.Description
                        glfEngrenagemCM.InsereLancamento( _
                            0, _
                            mskcdAlmoxarifado.Text, _
                            funProcuraClassificacaoMaterial(mskcdMaterial.Text), _
                            CDec(Format6(txtvlCustoMedio.Text * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)), _
                            CDate(glbDtEstorno), _
                            funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), _
                            glfHistorico, _
                            "0", _
                            CInt(locnrLancamento), _
                            locNrLancamentoCP, _
                            enumTipoExecucao_DLL.Estorno, _
                            0)
                    Else
                        glfHistorico = If(locAjustePorFechamento, "Ajuste", "Acerto") & " " & _
                                        "de Inventário referente a Implantação de Saldo - CM " & _
                                        vbCrLf & _
                                        "Data da Emissão: " & Format6(glbDtEstorno, "dd/mm/yyyy", 0, 0) & vbCrLf & _
                                        "Almoxarifado: " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description & vbCrLf & _
                                        "Material: " & mskcdMaterial.Text & " - " & mskcdMaterial.Description
                        If Not locAjustePorFechamento Then
                            glfEngrenagemCM.InsereLancamento( _
                                9, _
                                mskcdAlmoxarifado.Text, _
                                funProcuraClassificacaoMaterial(mskcdMaterial.Text), _
                                CDec(Format6(txtvlCustoMedio.Text * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), _
                                glfHistorico, _
                                "0", _
                                CInt(locnrLancamento), _
                                0, _
                                enumTipoExecucao_DLL.AcertoInventario, _
                                0)
                        Else
                            glfEngrenagemCM.InsereLancamento( _
                                0, _
                                mskcdAlmoxarifado.Text, _
                                funProcuraClassificacaoMaterial(mskcdMaterial.Text), _
                                CDec(Format6(txtvlCustoMedio.Text * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), _
                                glfHistorico, _
                                "0", _
                                CInt(locnrLancamento), _
                                0, _
                                enumTipoExecucao_DLL.AcertoInventario, _
                                1)
                        End If
                    End If
                    ' Posting happens inside the database transaction, so a refusal rolls back
                    ' every delete and shows the engine's message.
                    glfEngrenagemCM.Conectar(CShort(Year(CDate(glbDtEstorno))))
                    If Not glfEngrenagemCM.GravaLancamentos("Estorno de Transferência de Almoxarifado", True, glbJustificativaEstorno, CDate(glbDtEstorno)) Then
                        supRollback()
                        glfEngrenagemCM.Desconectar()
                        supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                        GoTo Fim
                    End If
                    glfEngrenagemCM.Desconectar()
                End If

        End Select
        ' Reached when the reversal completes; the failure paths that roll back jump past it to
        ' Fim.
        supCommitTrans()
' Common exit for success and for the failures that jump here: restores the pointer and clears the
' screen.
Fim:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        DoEvents6()
        sbbButtonBar_Limpa()
        Exit Sub
VerificaErro:
        ' Tratada resumes the failing statement, and Desabilitada clears the form without a
        ' rollback. Any other result rolls back and clears the form.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                DoEvents6()
                supLimpaForm(Me.Form)
                Exit Sub
            Case Else
                On Error Resume Next
                supRollback()
                supLimpaForm(Me.Form)
                Exit Sub
        End Select
TrataErro:
        ' Errors before the transaction only show the translated message, and the screen keeps its
        ' contents.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Entering the location field opens the location dialog the same way DigitaLocalFisico does
    ''' for materials without expiry control. Focus then moves on to the cost, so it does not stay
    ''' in this field.
    ''' </summary>
    Public Sub txtLocalFisico_Enter()
        Dim snpLocalFisico As DAORecordset
        Try
            If locFocoLocalFisico = 0 And snpMaterial("inControleLocalFisico").Value = True And CDec(txtqtdeMaterial.Text) > 0 Then
                locFocoLocalFisico = -1
                glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0
                Dim frmEvento As clrDigitacaoLocalFisico
                frmEvento = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
                frmEvento.txtTipo.Text = "ENTRADA"
                frmEvento.QtdeMaterial = CDec(txtqtdeMaterial.Text)
                If sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLocalFisico, 1) = 0 Then
                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpLocalFisico) Then Exit Sub
                    If Not snpLocalFisico.EOF Then
                        ReDim glbLocalFisico(0)
                        locIndice = 0
                        Do While Not snpLocalFisico.EOF
                            locIndice += 1
                            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                            glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpLocalFisico("cdLocalFisicoReduzido").Value
                            glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpLocalFisico("cdLocalFisicoReduzido").Value)
                            glbLocalFisico(locIndice).qtdeMaterial = snpLocalFisico("qtdeEntrada").Value
                            glbLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, snpLocalFisico("cdLocalFisicoReduzido").Value), "0.00", 0, 0)
                            glbLocalFisico(locIndice).qtdeMaterialAnterior = snpLocalFisico("qtdeEntrada").Value
                            snpLocalFisico.MoveNext()
                        Loop
                    End If
                    snpLocalFisico.Close()
                End If
                supAbreFormModal(frmEvento, "", True)
                glbParametro = ""
                DoEvents6()
                locFocoLocalFisico = 0
            End If
            supVoltaCampo(Me.txtvlCustoMedio)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes the quantity text and requires it to be filled. In reversal mode it refuses a
    ''' reduction that would make the storeroom balance negative. Example: an implantation of 100
    ''' changed to 60 gives a difference of 40, and with 30 in stock the balance would be -10, so
    ''' the value is refused.
    ''' </summary>
    Private Function ValidaQtdeMaterial() As Boolean
        ValidaQtdeMaterial = False
        Try
            ' Text that does not parse becomes 0.
            txtqtdeMaterial.Text = TryParseDecimal(txtqtdeMaterial.Text, 0D)
            If Not supNumericoPreenchido(txtqtdeMaterial, True) Then Exit Function
            If sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                If snpMovimento("sldQuantidade").Value > CDec(txtqtdeMaterial.Text) Then
                    locDiferenca = snpMovimento("sldQuantidade").Value - CDec(txtqtdeMaterial.Text)
                    If snpSaldo("sldQuantidade").Value - locDiferenca < 0 Then
                        supSMsgBox("Quantidade não aceita. Saldo do Material ficaria negativo em " & Format6(snpSaldo("dtUltimoMovimento").Value, "dd/mm/yyyy", 0, 0) & "!", vbCritical + vbQuestion)
                        supVoltaCampo(txtqtdeMaterial)
                        Exit Function
                    End If
                End If
            End If
            ValidaQtdeMaterial = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' After a valid quantity, lots are collected first and then locations. Without location
    ''' control, the whole quantity goes to one row for the material's own location with previous
    ''' quantity 0, and that is what Grava moves.
    ''' </summary>
    Public Sub txtqtdeMaterial_Leave()
        Try
            If Not supValidaCampo(Me.txtqtdeMaterial) Then Exit Sub
            If Not ValidaQtdeMaterial() Then Exit Sub
            If locControlaVencimento Then DigitaVencimento()
            If locControleLocalFisico Then
                DigitaLocalFisico()
            Else
                ReDim glbLocalFisico(1)
                glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = snpMaterial("cdLocalFisico").Value
                glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(snpMaterial("cdLocalFisico").Value)
                glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = Format6(CDec(txtqtdeMaterial.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Inteiro), 0, 0)
                glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = Format6(CDec(txtqtdeMaterial.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Inteiro), 0, 0)
                glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Inteiro), 0, 0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same as DigitaVencimento, with three differences: no lot-by-location data is loaded, the
    ''' window gets an empty operation name, and glbInControleVenc is left as it is. Focus then
    ''' moves on to the cost.
    ''' </summary>
    Public Sub txtVencimento_Enter()
        Try
            If locFocoVencimento = 0 And locControlaVencimento And CDec(txtqtdeMaterial.Text) > 0 Then
                locFocoVencimento = -1
                If sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLoteMaterial, 1) = 0 Then

                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then locFocoVencimento = 0 : Exit Sub
                    If Not snpMovimentoVencimento.EOF Then
                        ReDim glbLoteMaterial(0)
                        locIndice = 0
                        While Not snpMovimentoVencimento.EOF
                            locIndice += 1
                            ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
                            glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                            glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                            glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
                            snpMovimentoVencimento.MoveNext()
                        End While
                        snpMovimentoVencimento.Close()
                    End If
                End If

                glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0 & "@" & 0
                glbdtMovimento = Nothing

                If Not funChamaJanelaVencimento("", "ENTRADA", mskdtMovimento.FormattedText, txtqtdeMaterial.Text, locControleLocalFisico, False) Then locFocoVencimento = 0 : Exit Sub
                DoEvents6()
                locFocoVencimento = 0
            End If
            supVoltaCampo(Me.txtvlCustoMedio)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity and cost must be both zero or both positive. A zero pair is still refused when the
    ''' material already has a movement of operation 8 or 9 in this storeroom.
    ''' </summary>
    Private Function ValidaVlCustoMedio() As Boolean
        Dim stbComandoSQL As New System.Text.StringBuilder
        Dim snpVerificaMovimento As DAORecordset = Nothing

        ValidaVlCustoMedio = False
        Try
            ' An empty cost counts as 0 before the filled check.
            If String.IsNullOrEmpty(txtvlCustoMedio.Text) Then txtvlCustoMedio.Text = 0
            If Not supNumericoPreenchido(txtvlCustoMedio, True) Then Exit Function

            supFormataConteudo(txtvlCustoMedio)

            If Trim(txtqtdeMaterial.Text) = "" Then txtqtdeMaterial.Text = 0
            If Trim(txtvlCustoMedio.Text) = "" Then txtvlCustoMedio.Text = 0
            If CDec(txtqtdeMaterial.Text) = CDec(0) And CDec(txtvlCustoMedio.Text) > CDec(0) Then
                supSMsgBox("Quantidade não pode ser zerada.", vbCritical + vbQuestion)
                supVoltaCampo(Me.txtqtdeMaterial)
                Exit Function
            ElseIf CDec(txtvlCustoMedio.Text) = CDec(0) Then
                If CDec(txtqtdeMaterial.Text) > CDec(0) Then
                    supSMsgBox("Valor do custo unitário não pode ser zerado.", vbCritical + vbQuestion)
                    supVoltaCampo(Me.txtvlCustoMedio)
                    Exit Function
                End If

                stbComandoSQL.Clear()
                stbComandoSQL.AppendLine("SELECT TOP 1 cdAlmoxarifado")
                stbComandoSQL.AppendLine("  FROM Movimento")
                stbComandoSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                stbComandoSQL.AppendLine("   AND cdMaterial = {0}", mskcdMaterial.Text)
                stbComandoSQL.AppendLine("   AND (cdOperacao = 8 OR cdOperacao = 9)")

                If Not supCreateRecordset(stbComandoSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardSomenteLeitura, glbPlataforma, snpVerificaMovimento) Then Exit Function

                Try
                    If Not snpVerificaMovimento.EOF Then
                        supSMsgBox("Já existe movimento de acerto de inventário, o valor do custo unitário não pode ser zerado.", vbCritical + vbQuestion)
                        supVoltaCampo(Me.txtvlCustoMedio)
                        Exit Function
                    End If
                Finally
                    ' Finally closes the check's recordset on the early exit as well.
                    snpVerificaMovimento.Close()
                End Try

            End If

            ValidaVlCustoMedio = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Leaving for the location or expiry field skips validation, so the dialog opens before the
    ''' cost is checked. txtValor is cost times quantity rounded to cents: 3 at 1.3333 shows 4.00,
    ''' and a zero on either side shows 0.
    ''' </summary>
    Public Sub txtvlCustoMedio_Leave()
        Try
            If Form.ActiveControl6 Is Me.txtLocalFisico Then Exit Sub
            If Form.ActiveControl6 Is Me.txtVencimento Then Exit Sub
            If Not supValidaCampo(Me.txtvlCustoMedio) Then Exit Sub
            If Not ValidaVlCustoMedio() Then Exit Sub

            If CDbl(txtvlCustoMedio.Text) = 0 Or CDbl(txtqtdeMaterial.Text) = 0 Then
                txtValor.Text = 0
            Else
                txtValor.Text = Format6(CDec(txtvlCustoMedio.Text) * CDec(txtqtdeMaterial.Text), "0.00", 0, 0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
