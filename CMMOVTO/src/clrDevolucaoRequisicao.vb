' Records the return of materials to a warehouse, either against a requisition or against a
' delivery receipt (Recibo), chosen by glbinRequisicaoPendente (-1 selects the receipt mode, as
' the captions set in Form_Load show). Each header field is checked in its Leave handler in screen
' order: warehouse, movement date, emission date, reason, return number and document number. An
' accepted field is disabled, so the user can only go forward until sbbButtonBar_Limpa resets the
' screen. Material lines are then collected in locMaterial, with their physical-location and lot
' arrays, and trgMaterial_Fetch draws them in the grid. Entering the number of an existing return
' reloads it for printing or reversal instead. The validators fill shared recordsets
' (SnpRequisicao, snpRecibo, snpMovimento) that later handlers read without querying again.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

''' <summary>
''' Screen controller; the WithEvents controls below are attached to the form passed to the
''' constructor, and the Public handlers are called by name from that form's events.
''' </summary>
Public Class clrDevolucaoRequisicao : Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Scratch recordset for the negative-balance query in txtqtdeDevolvida_Leave; it is closed
    ''' after each location is checked.
    ''' </summary>
    Dim snpxRef As DAORecordset

    Dim snpSaldo As DAORecordset

    ''' <summary>
    ''' Receipt row found by ValidaNumero or reloaded by txtnrDevolucao_Leave. It only matters in
    ''' receipt mode, where its nrRequisicao selects the requisition and its nrRecibo narrows the
    ''' material lookups.
    ''' </summary>
    Dim snpRecibo As DAORecordset
    Dim snpMaterial As DAORecordset
    ''' <summary>
    ''' Reused by several queries: issue lines (cdOperacao = 1) of the current document in
    ''' ValidaCdMaterial, the lines of an existing return (cdOperacao = 3) in txtnrDevolucao_Leave,
    ''' and per-material lookups in txtqtdeDevolvida_Leave. Each query replaces the contents, so
    ''' mskCdMaterial_Leave relies on ValidaCdMaterial having just run.
    ''' </summary>
    Dim snpMovimento As DAORecordset
    ''' <summary>
    ''' Requisition row loaded by ValidaNumero or txtnrDevolucao_Leave. Its nrRequisicao filters the
    ''' issue lines a return may draw from, so the material handlers need it loaded first.
    ''' </summary>
    Dim SnpRequisicao As DAORecordset
    ''' <summary>
    ''' Current balance per physical location for the material being typed; read only while new
    ''' location entries are seeded in mskCdMaterial_Leave.
    ''' </summary>
    Dim snpSaldoLocalFisico As DAORecordset

    Dim snpMaterialVencimento As DAORecordset
    ''' <summary>
    ''' Lot and expiry lines of an existing return, loaded in reversal mode to pre-fill the expiry
    ''' window.
    ''' </summary>
    Dim snpMovimentoVencimento As DAORecordset

    Dim snpMovimentoLocalFisico As DAORecordset

    ''' <summary>
    ''' Set from the cdLocalReduzido of the requisition or receipt being loaded.
    ''' </summary>
    Dim loccdOrgaoReduzido As Int32

    ''' <summary>
    ''' Starts at -1 in Form_Load; Form_Paint clears the form only while it is -1 and then sets it
    ''' to 0, so later repaints keep what the user typed.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Receives the date parsed by supValidaData; each date check overwrites it, so no later step
    ''' can rely on its value.
    ''' </summary>
    Dim locData As DateTime
    Dim locString As String = ""
    ''' <summary>
    ''' Shared loop index. Several methods run For Me.locIndice loops, and txtqtdeDevolvida_Leave
    ''' reads it after a loop ends to address a new row, so any call placed between such a loop and
    ''' that read must not loop on it.
    ''' </summary>
    Dim locIndice As Short
    Dim locContador As Short
    Dim pCota As Global.CM.Comum.typParametrosCota
    Dim tmpControle() As Global.CM.Comum.typControleCotas
    Dim locCustoMedio As Decimal
    Dim locsldQuantidade As Decimal
    Dim locSldValor As Decimal
    Dim locnrLancamento As Integer
    ''' <summary>
    ''' Grid rows, numbered from 1. Slot 0 is a placeholder, so an upper bound of 0 means the grid
    ''' is empty and trgMaterial.Rows is always set to the upper bound.
    ''' </summary>
    Dim locMaterial() As Global.CM.Comum.typMaterialRequisicao
    ''' <summary>
    ''' Set to -1 when funVerificaDtBloqueio rejects the movement date; while it is set, adding a
    ''' line never enables Grava.
    ''' </summary>
    Dim locBloqueado As Short
    ''' <summary>
    ''' Lot and expiry entries for every material, numbered from 1. Entries are blanked (cdMaterial
    ''' 0) instead of removed, so each reader filters by cdMaterial and must ignore blank slots.
    ''' </summary>
    Dim locMaterialVencimento() As glbTabMaterial
    ''' <summary>
    ''' Physical-location entries for every material, numbered from 1 and blanked the same way as
    ''' locMaterialVencimento. qtdeMaterialAnterior keeps the quantity already recorded, so the
    ''' balance check can use the difference.
    ''' </summary>
    Dim locMaterialLocalFisico() As Global.CM.Comum.typMaterialLocalFisico
    ''' <summary>
    ''' Holding area handed to funOperacaoMatrizLoteLocal: operation 1 before the expiry window
    ''' opens and operation 0 after it closes.
    ''' </summary>
    Dim locLoteLocal() As glbTabMaterial
    ''' <summary>
    ''' vlCustoItem of the last source issue line read in mskCdMaterial_Leave; copied into the grid
    ''' row when the quantity is accepted.
    ''' </summary>
    Dim locvlCustoItem As Decimal

    ''' <summary>
    ''' Totals of qtdeFornecida and qtdeDevolvida over all issue lines of the material; their
    ''' difference caps the quantity that can be returned. Example: lines (10 supplied, 3 returned)
    ''' and (5, 0) give 15 and 3, so at most 12 more may be returned.
    ''' </summary>
    Dim glfQtdeFornecida As Decimal
    Dim glfQtdeDevolvida As Decimal
    ''' <summary>
    ''' Accounting engine used by funValidaContasLancamentoContabil to stage entries, connect for a
    ''' year and validate the accounts.
    ''' </summary>
    Dim glfEngrenagemCM As New Global.CM.Comum.clsEngrenagemCM
    ''' <summary>
    ''' Set in mskdtMovimento_Leave from funNBCaspAtivo for the movement year; when False,
    ''' funValidaContasLancamentoContabil returns True without building any entry.
    ''' </summary>
    Dim glfIntegradoCP As Boolean

    Dim glfMovimentoDeAnoAnterior As Boolean


    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskdtMovimento As SUControls.ISUMask
    Public WithEvents txtnrDevolucao As SUControls.ISUMask
    Public WithEvents mskdtEmissao As SUControls.ISUMask
    Public WithEvents mskcdMotivo As SUControls.ISUMask
    Public WithEvents txtNumero As SUControls.ISUMask
    Public WithEvents mskdtRequisicao As SUControls.ISUMask
    Public WithEvents mskcdLocalReduzido As SUControls.ISUMask
    Public WithEvents mskcdProjeto As SUControls.ISUMask
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents txtqtdeDevolvida As SUControls.ISUMask
    Public WithEvents txtvlCustoMedio As SUControls.ISUMask
    Public WithEvents trgMaterial As SUControls.ISUGrid
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lblDsUnidade As SUControls.ISULabel
    Public WithEvents Label8 As SUControls.ISULabel
    Public WithEvents picResto As SUControls.ISUPictureBox


    ''' <summary>
    ''' The base class keeps the form, so Me.Form refers to it in the handlers below.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub


    ''' <summary>
    ''' The chosen code goes into the field and the simulated TAB moves focus away, so
    ''' mskcdAlmoxarifado_Leave validates it exactly as if it had been typed.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            '-------------------------------------------------------
            funConsultaTabela(62, "", False)
            '-------------------------------------------------------        

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists existing returns (cdOperacao = 3) of the warehouse. Movimento holds one row per
    ''' material, so the GROUP BY makes each return document appear once; the query is handed to
    ''' lookup 23 through glbSQL.
    ''' </summary>
    Public Sub txtnrDevolucao_ButtonClick()

        Try


            '-------------------------------------------------------
            glbSQL = "SELECT cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento "
            ' CShort throws if the warehouse field is empty or not numeric; the Catch then shows
            ' the translated error and no lookup opens.
            glbSQL &= " FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
            glbSQL &= " AND cdOperacao = 3"

            ' When per-user organ control is on, only organs the user may access are listed.
            If glbInControlaUsuarioOrgao <> 0 Then
                glbSQL &= " AND cdOrgaoReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            glbSQL &= " GROUP BY cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento"

            funConsultaTabela(23, "", False)
            '-------------------------------------------------------

            If glbItemSelect <> "" Then
                txtnrDevolucao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
            '-------------------------------------------------------

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only materials issued (cdOperacao = 1) by the current requisition and, in receipt
    ''' mode, by the current receipt. It reads SnpRequisicao and snpRecibo, so ValidaNumero must
    ''' have loaded them first.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()

        Try


            '-------------------------------------------------------
            glbSQL = "SELECT  DISTINCT Produto.cdMaterial, daMaterial"
            glbSQL &= " FROM Movimento, Produto"
            glbSQL &= " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL &= " AND cdOperacao = 1 "

            glbSQL &= " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)

            glbSQL &= " AND NrDocumento = " & fugAjustaCampoSQL(CStr(SnpRequisicao("nrRequisicao").Value), SULibrary.enuContainerDataType.String, False)

            ' In receipt mode the issue lines are narrowed to the receipt, because one requisition
            ' can be delivered through several receipts.
            If glbinRequisicaoPendente = -1 Then
                glbSQL &= " AND NrRecibo = " & fugAjustaCampoSQL(CStr(snpRecibo("nrRecibo").Value), SULibrary.enuContainerDataType.String, False)
            End If

            ' Paged lookup; the chosen code returns through glbItemSelect like the other lookups.
            sugConsultaTabelaPaginada(Me.Form, 22, False)
            '-------------------------------------------------------

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            '-------------------------------------------------------

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Reason lookup; the chosen code is then checked again by MskcdMotivo_Leave after the TAB.
    ''' </summary>
    Public Sub mskcdMotivo_ButtonClick()
        Try


            '-------------------------------------------------------
            funConsultaTabela(3, "", False)
            '-------------------------------------------------------

            If glbItemSelect <> "" Then
                mskcdMotivo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            '-------------------------------------------------------
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Receipt mode lists Recibo rows of the warehouse; otherwise requisitions are grouped so each
    ''' number appears once and sorted by number.
    ''' </summary>
    Public Sub txtNumero_ButtonClick()
        Try


            '-------------------------------------------------------       
            If glbinRequisicaoPendente = -1 Then
                glbSQL = "SELECT * FROM Recibo WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)

                ' Receipts are filtered by cdLocalReduzido against the user's organs, the same
                ' column ValidaNumero checks for permission.
                If glbInControlaUsuarioOrgao <> 0 Then
                    glbSQL &= " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
                End If

                funConsultaTabela(29, "", False)
            Else
                glbSQL = "SELECT cdAlmoxarifado, nrRequisicao, dtRequisicao, dtMovimento "
                glbSQL &= " FROM Requisicao WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)

                If glbInControlaUsuarioOrgao <> 0 Then
                    glbSQL &= " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
                End If

                glbSQL &= " GROUP BY cdAlmoxarifado, nrRequisicao, dtRequisicao, dtMovimento"
                glbSQL &= " ORDER BY nrRequisicao"

                funConsultaTabela(20, "", False)
            End If
            '-------------------------------------------------------

            If glbItemSelect <> "" Then
                txtNumero.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
            '-------------------------------------------------------

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' glbinImprimeDevRequisicao picks the variable or fixed layout; with any other value nothing
    ''' prints. The variable layout takes the year of the movement date, so that field must hold a
    ''' valid date.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            If glbinImprimeDevRequisicao = Global.CM.Comum.TipoImpressaoMovimento.Variavel Then

                subImprimeVariavel("D", Global.CM.Comum.modCMLIB.glbcdDevRequisicao, mskcdAlmoxarifado.Text, txtnrDevolucao.Text, txtnrDevolucao.Text, " ", String.Empty, String.Empty, CShort(Year(CDate(mskdtMovimento.FormattedText))), False, "")
            ElseIf glbinImprimeDevRequisicao = Global.CM.Comum.TipoImpressaoMovimento.Fixo Then
                funFDImprimeDevolucaoEntrega(txtnrDevolucao.Text, mskcdAlmoxarifado.Text, False)
            End If
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to its initial state: fields cleared, every array shrunk to its
    ''' placeholder slot 0, buttons off until a return is loaded or a line is added, and the grid
    ''' off until a return number is accepted.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            mskdtMovimento.Clear()
            ' A non-zero glbcdAlmoxarifadoPadrao pre-fills the warehouse; focus still goes to the
            ' field so that its Leave validation runs.
            If glbcdAlmoxarifadoPadrao Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If

            locBloqueado = False
            txtnrDevolucao.Clear()
            mskdtEmissao.Clear()
            mskcdMotivo.Clear()
            txtNumero.Clear()
            mskdtRequisicao.Clear()
            mskcdLocalReduzido.Clear()
            mskcdProjeto.Clear()
            mskcdMaterial.Clear()
            lblDsUnidade.Caption = ""
            txtqtdeDevolvida.Clear()
            txtvlCustoMedio.Clear()
            ' ReDim to 0 leaves only the placeholder slot, which every loop here treats as an
            ' empty list because they all start at 1.
            ReDim glbLoteMaterial(0)
            ReDim Me.locMaterialVencimento(0)
            Redim6(Me.locMaterial, 0, 0)
            Me.trgMaterial.Rows = 0
            Me.trgMaterial.Refresh(0)
            ReDim locMaterialLocalFisico(0)
            ReDim glbLocalFisico(0)
            ReDim glbLoteLocal(0)
            ReDim Me.locLoteLocal(0)


            ' Grava is enabled again only after a line is accepted; Estorna and Imprime only after
            ' an existing return is loaded.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False

            mskdtMovimento.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            txtnrDevolucao.Enabled = True
            mskdtEmissao.Enabled = True
            mskcdMotivo.Enabled = True
            txtNumero.Enabled = True
            mskdtRequisicao.Enabled = True
            mskcdMaterial.Enabled = True
            Me.Label8.Enabled = True
            Me.lblDsUnidade.Enabled = True
            Me.txtqtdeDevolvida.Enabled = True
            Me.picResto.Enabled = False
            Me.trgMaterial.Enabled = False
            mskcdLocalReduzido.Enabled = True
            mskcdProjeto.Enabled = True
            mskcdMaterial.Enabled = True
            txtqtdeDevolvida.Enabled = True
            ' The quantity field and grid column take their masks from glbMascaraQtdeMaterial each
            ' time, so the decimal places follow that global setting.
            txtqtdeDevolvida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
            trgMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Variavel)

            supVoltaCampo(mskcdAlmoxarifado)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only the titles and captions change between modes; the controls are the same, and the
    ''' receipt or requisition choice is made again in each query through glbinRequisicaoPendente.
    ''' </summary>
    Public Sub Form_Load()
        Try

            locPrimeiraVez = -1

            'Verifica se é imagem do frmAtualizaRequisicao
            '-------------------------------------------------------
            If glbinRequisicaoPendente = 0 Then
                Me.Form.Text = "Devolução da Requisição "
                Me.txtNumero.Caption = "Número da Requisição"
                Me.mskdtRequisicao.Caption = "Data de Emissão da Requisição:"
            Else
                Me.Form.Text = "Devolução da Entrega de Materiais "
                Me.txtNumero.Caption = "Número do Recibo"
                Me.mskdtRequisicao.Caption = "Data de Emissão do Recibo:"
            End If
            '-------------------------------------------------------            
            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            funMudaHelp(Me.Form)
            supCentralizaForm(Me.Form)

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing here rather than in Form_Load runs once, on the first paint, after the controls
    ''' exist.
    ''' </summary>
    Public Sub Form_Paint()

        Try


            If locPrimeiraVez = -1 Then

                locPrimeiraVez = 0
                supLimpaForm(Me.Form)

            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Closes every recordset that was opened. Errors are passed to supTrataErro instead of a
    ''' message box, so closing the form is not blocked by a dialog.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
        If snpxRef IsNot Nothing Then snpxRef.Close()
        If Me.snpSaldo IsNot Nothing Then Me.snpSaldo.Close()

        If snpRecibo IsNot Nothing Then snpRecibo.Close()
        If snpMaterial IsNot Nothing Then snpMaterial.Close()
        If snpMovimento IsNot Nothing Then snpMovimento.Close()
        If SnpRequisicao IsNot Nothing Then SnpRequisicao.Close()
        'Fecha o Recordset
        If snpSaldoLocalFisico IsNot Nothing Then
            snpSaldoLocalFisico.Close()

        End If

        If snpMaterialVencimento IsNot Nothing Then

            snpMaterialVencimento.Close()

        End If
        If snpMovimentoVencimento IsNot Nothing Then

            snpMovimentoVencimento.Close()

        End If
        If snpMovimentoLocalFisico IsNot Nothing Then

            snpMovimentoLocalFisico.Close()

        End If
        Catch MyInstanceError As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the header validators in screen order and stops at the first failure, which leaves the
    ''' result at its default False; True is returned only when all five pass.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Try

            If ValidaCdAlmoxarifado() = False Then
                Exit Function
            End If

            If ValidaDtMovimento() = False Then
                Exit Function
            End If

            If ValidaDtEmissao() = False Then
                Exit Function
            End If

            If ValidaCdMotivo() = False Then
                Exit Function
            End If

            If ValidaNumero() = False Then
                Exit Function
            End If

            ValidaCampos = True

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Checks in order: the field is filled, the warehouse is not under inventory, it exists (a
    ''' non-empty description), the user may access it, and it is not in transfer. Each failure puts
    ''' focus back on the field and returns False.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        Try
            If supCampoPreenchido(Me.mskcdAlmoxarifado) = False Then
                Exit Function
            End If

            '-------------------------------------------------------
            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) = True Then
                '-------------------------------------------------------
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            '-------------------------------------------------------
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            'Verifica se o usuário possui permissão neste almoxarifado.
            '-------------------------------------------------------
            If Global.CM.Comum.modCMLIB.funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                '-------------------------------------------------------
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            'Caso o almoxarifado esteja em transferencia, informar usuário e voltar o foco ao almoxarifado
            '-------------------------------------------------------
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) = True Then
                supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function

            End If
            '-------------------------------------------------------

            ValidaCdAlmoxarifado = True
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' When the warehouse is accepted it is locked and the movement date is pre-filled from
    ''' funProcuraDtMovimento, with focus moving to that date.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Try

            If supValidaCampo(Me.mskcdAlmoxarifado) = False Then
                Exit Sub
            End If

            If Not ValidaCdAlmoxarifado() Then
                Exit Sub
            End If

            mskcdAlmoxarifado.Enabled = False

            '-------------------------------------------------------
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

            '-------------------------------------------------------

            supVoltaCampo(Me.mskdtMovimento)

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Enter, or reaching 14 characters, moves focus on as if TAB were pressed, so
    ''' mskCdMaterial_Leave starts without waiting for the user.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try


            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If

            If Len6(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If


        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Checks the material and loads into snpMovimento the issue lines of the current document that
    ''' it may return, for the caller to read. Requires SnpRequisicao, and snpRecibo in receipt
    ''' mode, from ValidaNumero.
    ''' </summary>
    Private Function ValidaCdMaterial() As Boolean
        Dim lSQL = New System.Text.StringBuilder()
        ValidaCdMaterial = False

        Try

            '-------------------------------------------------------
            If supCampoPreenchido(Me.mskcdMaterial) = False Then
                Exit Function
            End If

            ' A code longer than 6 characters, or one that is not numeric, is taken as a
            ' manufacturer code and replaced by the internal code. Example: "ABC12" is not numeric
            ' and "1234567" has 7 characters, so both are looked up; "1234" is used as it is.
            If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                Dim codigoFabrica As String = [AS].Comum.modVinculaMaterialFabricante.funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If String.IsNullOrWhiteSpace(codigoFabrica) = False Then
                    mskcdMaterial.Text = codigoFabrica
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation)
                    supVoltaCampo(Me.mskcdMaterial)
                    Exit Function
                End If

            End If

            '-------------------------------------------------------
            If funVerificaMaterial(CInt(mskcdMaterial.Text)) = False Then
                supVoltaCampo(Me.mskcdMaterial)
                Exit Function
            End If
            '-------------------------------------------------------

            lSQL.Clear()
            lSQL.AppendLine("SELECT *")
            lSQL.AppendLine("  FROM Movimento")
            lSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CShort(Me.mskcdAlmoxarifado.Text))
            lSQL.AppendLine("   AND cdOperacao = 1")
            lSQL.AppendLine("   AND cdMaterial = {0}", CInt(Me.mskcdMaterial.Text))
            lSQL.AppendLine("   AND NrDocumento = {0}", fugAjustaCampoSQL(CStr(Me.SnpRequisicao("nrRequisicao").Value), SULibrary.enuContainerDataType.String, False))


            If glbinRequisicaoPendente = -1 Then
                lSQL.AppendLine("   AND NrRecibo = {0}", fugAjustaCampoSQL(CStr(Me.snpRecibo("nrRecibo").Value), SULibrary.enuContainerDataType.String, False))
            End If

            'Não carrega material com quantidade fornecida igual a zero
            lSQL.AppendLine("   AND QtdeFornecida > 0")

            If Not supCreateRecordset(lSQL.ToString, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, snpMovimento) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If



            ' No remaining issue line means the material was never supplied by this document (or
            ' was supplied with quantity 0), so it cannot be returned.
            If snpMovimento.EOF Then
                supSMsgBox("Material não cadastrado na requisição.", vbExclamation)
                supVoltaCampo(Me.mskcdMaterial)
                Exit Function
            End If

            ValidaCdMaterial = True

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Fills the material's description, unit and cost, works out how much may still be returned,
    ''' and seeds its physical-location entries. The quantity itself is added to the grid later, by
    ''' txtqtdeDevolvida_Leave.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        'controle da grade - material requisição

        Try

            If supValidaCampo(Me.mskcdMaterial) = False Then
                Exit Sub
            End If

            ' Leaving the material empty while the grid has lines ends entry: focus goes to the
            ' button bar only when Grava is enabled.
            If String.IsNullOrEmpty(mskcdMaterial.Text) And UBound6(locMaterial, 1) > 0 Then
                If Me.sbbButtonBar.Buttons("Grava").Enabled = True Then
                    supVoltaCampo(Me.sbbButtonBar)
                End If
                Exit Sub

            Else
                ' Without a document number the material cannot be checked against its issue
                ' lines.
                If supCampoPreenchido(Me.txtNumero) = False Then
                    Exit Sub
                End If


            End If


            If ValidaCdMaterial() = False Then
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            '-------------------------------------------------------
            mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
            '-------------------------------------------------------

            lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(mskcdMaterial.Text))

            'atualiza valor unitário
            '-------------------------------------------------------
            txtvlCustoMedio.Text = Format6(snpMovimento("vlCustoMedio").Value, "0.0000", 0, 0)
            '-------------------------------------------------------

            '-------------------------------------------------------
            If funVerificaDigitacaoMaterial(locMaterial, CInt(mskcdMaterial.Text), Me.txtqtdeDevolvida, 0, "") = False Then
                '-------------------------------------------------------
                'Limpa Material e valor unitario de item duplicado
                txtqtdeDevolvida.Clear()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supVoltaCampo(Me.mskcdMaterial)
                Exit Sub
            End If

            ' Totals restart for each material, so the limit checked in txtqtdeDevolvida_Leave
            ' always belongs to the last material validated here.
            glfQtdeDevolvida = 0
            glfQtdeFornecida = 0
            'caso o devolvido e fornecido do movimento fiquem igual ja devolveram tudo, entao nao pode haver saldo
            Me.txtqtdeDevolvida.Text = 0
            ' The field shows what remains of the last issue line only, while the totals cover all
            ' lines. Example: lines (10 supplied, 4 returned) and (5, 0) show 5 in the field but
            ' allow up to 11.
            Do While snpMovimento.EOF = False
                Me.txtqtdeDevolvida.Text = CDec(snpMovimento("qtdeFornecida").Value) - CDec(snpMovimento("qtdeDevolvida").Value)
                glfQtdeDevolvida += snpMovimento("qtdeDevolvida").Value
                glfQtdeFornecida += snpMovimento("qtdeFornecida").Value
                'O custo da devolução recupera o vlCustoItem do material de origem
                locvlCustoItem = snpMovimento("vlCustoItem").Value
                snpMovimento.MoveNext()
            Loop
            ' Rewinds the recordset so later reads start again at the first issue line.
            snpMovimento.MoveFirst()


            'verifica se o material já foi digitado
            Dim inEncontrou As Boolean
            inEncontrou = False

            ' Location entries are loaded once per material; typing the same material again keeps
            ' the quantities already assigned instead of adding a second set.
            If UBound6(Me.locMaterialLocalFisico, 1) > 0 Then

                For Me.locIndice = 1 To UBound6(Me.locMaterialLocalFisico, 1)
                    If mskcdMaterial.Text = Me.locMaterialLocalFisico(Me.locIndice).cdMaterial Then
                        inEncontrou = True
                    End If
                Next locIndice
            End If

            ' Adds one entry per location holding a balance of this material, with both the
            ' assigned and the earlier quantity at zero.
            If inEncontrou = False Then
                '-------------------------------------------------------
                'Estruturas destinadas a material X local físico
                '-------------------------------------------------------
                glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)

                If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpSaldoLocalFisico) Then
                    supVoltaCampo(Me.mskcdMaterial)
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                Do While snpSaldoLocalFisico.EOF = False
                    ReDim Preserve Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1) + 1)

                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdMaterial = CInt(Me.mskcdMaterial.Text)
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Me.snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(CInt(Me.snpSaldoLocalFisico("cdLocalFisicoReduzido").Value))
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterialAnterior = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)
                    snpSaldoLocalFisico.MoveNext()
                Loop
            End If


            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            '-------------------------------------------------------
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes the typed reason with Val before looking it up; for example "007" becomes "7". A
    ''' blank or whitespace description means the reason does not exist.
    ''' </summary>
    Private Function ValidaCdMotivo() As Boolean
        Try


            If supCampoPreenchido(Me.mskcdMotivo) = False Then
                Exit Function
            End If

            mskcdMotivo.Text = Val(mskcdMotivo.Text)
            mskcdMotivo.Description = funProcuraDsMotivo(CInt(mskcdMotivo.Text))

            If String.IsNullOrWhiteSpace(mskcdMotivo.Description) Then
                supSMsgBox("Motivo não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMotivo)
                Exit Function
            End If

            '-------------------------------------------------------
            ValidaCdMotivo = True

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' An accepted reason is locked so it cannot change after later fields depend on it.
    ''' </summary>
    Public Sub MskcdMotivo_Leave()
        Try


            If supValidaCampo(Me.mskcdMotivo) = False Then
                Exit Sub
            End If

            If ValidaCdMotivo() = False Then
                Exit Sub
            End If

            mskcdMotivo.Enabled = False
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Offers the movement date as the default emission date when the field is empty.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()
        Try


            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' DateDiff6 gives the days from emission to movement; a negative value means emission is
    ''' later. Example: emission on day 10, movement on day 8 gives -2, which is rejected.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean
        Try
            If supValidaData(Me.mskdtEmissao, Me.locData) = False Then
                Exit Function
            End If

            '------------------------------------------------------

            If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a Data de Movimento.", vbExclamation)
                supVoltaCampo(Me.mskdtEmissao)
                Exit Function

            End If
            '-------------------------------------------------------

            ValidaDtEmissao = True

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' The movement date is checked first because ValidaDtEmissao compares against it.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()
        Try
            If supValidaCampo(Me.mskdtEmissao) = False Then
                Exit Sub
            End If

            If supValidaData(Me.mskdtMovimento, Me.locData) = False Then
                Exit Sub
            End If

            If ValidaDtEmissao() = False Then
                Exit Sub
            End If


            ' The cost field is also locked here; it stays filled only for display.
            mskdtEmissao.Enabled = False
            txtvlCustoMedio.Enabled = False

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Checks in order: the date is valid, funDataMaior accepts it, and funVerificaDtMovimento
    ''' confirms the month of the date is not blocked for the warehouse.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean

        Try
            If supValidaData(Me.mskdtMovimento, Me.locData) = False Then
                Exit Function
            End If


            '---------------------------------------------
            If funDataMaior(mskdtMovimento) = True Then
                Exit Function
            End If

            'Verifica se a data de movimento não está em um mês já bloqueado
            '-------------------------------------------------------
            If funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.FormattedText)) = False Then
                '-------------------------------------------------------                
                supVoltaCampo(Me.mskdtMovimento)
                Exit Function
            End If
            '-------------------------------------------------------


            '---------------------------------------------
            ValidaDtMovimento = True

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' When the date is accepted it also decides, for its year, whether accounting integration
    ''' applies (glfIntegradoCP) before the field is locked.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()

        Try

            If supValidaCampo(Me.mskdtMovimento) = False Then

                Exit Sub
            End If

            'Efetua consistência de data
            '-------------------------------------------------------
            If ValidaDtMovimento() = False Then
                Exit Sub
            End If

            'Verificação de integração PJ com o CM.
            glfIntegradoCP = Me.glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate6(mskdtMovimento.FormattedText))))

            mskdtMovimento.Enabled = False

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 is the header and is ignored. The cost shown comes from the current balance through
    ''' funProcuravlCustoMedioSaldo, not from the source issue line used in mskCdMaterial_Leave.
    ''' </summary>
    Public Sub trgMaterial_DblClick()
        Try


            If trgMaterial.RowIndex = 0 Then
                Exit Sub
            End If

            Me.mskcdMaterial.Text = Me.locMaterial(Me.trgMaterial.RowIndex).cdMaterial
            mskcdMaterial.Description = Me.locMaterial(Me.trgMaterial.RowIndex).nmMaterial
            Me.lblDsUnidade.Caption = Me.locMaterial(Me.trgMaterial.RowIndex).NmUnidade
            Me.txtNumero.Text = Me.locMaterial(Me.trgMaterial.RowIndex).nrDocumento
            Me.txtqtdeDevolvida.Text = Me.locMaterial(Me.trgMaterial.RowIndex).qtdeDevolvida

            Me.txtvlCustoMedio.Text = Format6(funProcuravlCustoMedioSaldo(mskcdAlmoxarifado.Text, CInt(mskcdMaterial.Text)), "0.0000", 0, 0)

            If Me.mskcdMaterial.Enabled = True Then
                supVoltaCampo(Me.mskcdMaterial)
            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Grid callback: locMaterial is indexed directly by Row, since grid rows and array slots both
    ''' start at 1. Columns 1 to 5 are code, name, document, unit and quantity.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col

                Case 1
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).nrDocumento
                Case 4
                    Value = locMaterial(Row).NmUnidade
                Case 5
                    ' The hidden mask formats the stored quantity without the edit mask used in
                    ' the field.
                    Value = Format6(locMaterial(Row).qtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)

            End Select

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Deleting through the grid runs the same cleanup as the Delete key, for the row that is
    ''' currently selected.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)


        trgMaterial_KeyDown(Keys.Delete, 0)
    End Sub


    ''' <summary>
    ''' Delete removes the selected line together with its lot entries; Return copies the selected
    ''' line back into the fields for editing. Delete does nothing when the grid is empty.
    ''' </summary>
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = Keys.Delete And UBound6(Me.locMaterial, 1) > 0 Then


                '=======================================================
                'Retira da Matriz de MaterialLote o material que está sendo excluído 
                '=======================================================
                If UBound6(Me.locMaterialVencimento, 1) > 0 Then

                    ' Lot entries of the removed material are blanked in place, so their slots
                    ' stay and later readers skip them by cdMaterial 0.
                    For Me.locIndice = 1 To UBound6(Me.locMaterialVencimento, 1)

                        If Me.locMaterialVencimento(locIndice).cdMaterial = CInt(Me.locMaterial(Me.trgMaterial.RowIndex).cdMaterial) Then
                            Me.locMaterialVencimento(locIndice).cdMaterial = 0
                            Me.locMaterialVencimento(locIndice).lote = ""
                            Me.locMaterialVencimento(locIndice).dtValidade = ""
                            Me.locMaterialVencimento(locIndice).qtdeMaterial = ""
                        End If

                    Next locIndice
                End If

                'Limpa a grid
                Me.locMaterial(Me.trgMaterial.RowIndex).cdMaterial = ""
                Me.locMaterial(Me.trgMaterial.RowIndex).nmMaterial = ""
                Me.locMaterial(Me.trgMaterial.RowIndex).NmUnidade = ""
                Me.locMaterial(Me.trgMaterial.RowIndex).nrDocumento = ""
                Me.locMaterial(Me.trgMaterial.RowIndex).qtdeDevolvida = ""


                ' Shifts the following rows up one place with Clone. Example: with rows 1 to 3 and
                ' row 2 deleted, row 3 is copied into slot 2 and the array then shrinks to 2.
                For Me.locIndice = Me.trgMaterial.RowIndex To UBound6(Me.locMaterial, 1) - 1
                    Me.locMaterial(locIndice) = Me.locMaterial(locIndice + 1).Clone()
                Next

                RedimPreserve6(Me.locMaterial, 0, UBound6(Me.locMaterial, 1) - 1)
                ' Row count and RowIndex follow the new upper bound, so the last line is selected
                ' after a delete.
                Me.trgMaterial.Rows = UBound6(Me.locMaterial, 1)
                Me.trgMaterial.Refresh(0)
                For Me.locIndice = 1 To Me.trgMaterial.Rows
                    Me.trgMaterial.Refresh(Me.locIndice)
                Next

                Me.trgMaterial.RowIndex = Me.trgMaterial.Rows
                Me.txtNumero.Clear()
                Me.mskdtRequisicao.Clear()

                Me.mskcdLocalReduzido.Clear()
                Me.mskcdProjeto.Clear()

                Me.mskcdMaterial.Clear()
                Me.lblDsUnidade.Caption = ""
                Me.txtqtdeDevolvida.Clear()


            ElseIf KeyCode = Keys.Return Then


                Me.mskcdMaterial.Text = Me.locMaterial(Me.trgMaterial.RowIndex).cdMaterial
                mskcdMaterial.Description = Me.locMaterial(Me.trgMaterial.RowIndex).nmMaterial
                Me.lblDsUnidade.Caption = Me.locMaterial(Me.trgMaterial.RowIndex).NmUnidade
                Me.txtNumero.Text = Me.locMaterial(Me.trgMaterial.RowIndex).nrDocumento
                Me.txtqtdeDevolvida.Text = Me.locMaterial(Me.trgMaterial.RowIndex).qtdeDevolvida
                supVoltaCampo(txtNumero)

            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Decides whether the number names an existing return or a new one. An existing return is
    ''' reloaded with its document, lines and locations and cannot be edited; a new number is
    ''' checked for the year rule. The Do loop lets the number be rewritten and looked up again.
    ''' </summary>
    Public Sub txtnrDevolucao_Leave()

        Try
            If supValidaCampo(Me.txtnrDevolucao) = False Then
                Exit Sub
            End If

            If supCampoPreenchido(Me.mskcdAlmoxarifado) = False Then
                Exit Sub
            End If

            Me.picResto.Enabled = True

            Me.trgMaterial.Enabled = True
            Dim indiceLocalFisico As Short
            Dim inEncontrouDevolucaoAnterior As Boolean = False

            Do
                ' An empty number only has its blanks trimmed and is accepted.
                If Trim(txtnrDevolucao.Text) = "" Then

                    txtnrDevolucao.Text = Trim(txtnrDevolucao.Text)
                    Exit Do

                Else
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                    'Verifica se já exite Devolução para este Almoxarifado
                    '-------------------------------------------------------
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                    glbSQL &= " AND cdOperacao = 3 "
                    glbSQL &= " AND nrDocumento = " & fugAjustaCampoSQL(txtnrDevolucao.Text, SULibrary.enuContainerDataType.String, False)

                    ' Looks for return lines (cdOperacao = 3) already saved under this number in
                    ' this warehouse.
                    If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimento) Then
                        supVoltaCampo(Me.txtnrDevolucao)
                        Exit Sub
                    End If


                    If snpMovimento.EOF = False Then

                        inEncontrouDevolucaoAnterior = True

                        'Chama função que verifica a permissão do usuário para acessar movimentos de determinado órgão no determinado ano
                        '------------------------------------------------------------------------------------                
                        If funUsuarioXOrgaoVerificaPermissao(CInt(Me.snpMovimento("cdOrgaoReduzido").Value), CStr(Year(CDate(mskdtMovimento.Text)))) = False Then


                            supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta devolução de requisição/recibo.", vbExclamation)
                            snpMovimento.Close()
                            supVoltaCampo(Me.txtnrDevolucao)
                            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            Exit Sub

                        End If
                        '------------------------------------------------------------------------------------


                        supSMsgBox("Devolução de requisição já cadastrada. Não é permitido a alteração.", vbExclamation)
                        mskdtMovimento.Text = snpMovimento("dtMovimento").Value
                        mskdtEmissao.Text = Me.snpMovimento("dtEmissao").Value
                        mskcdMotivo.Text = Me.snpMovimento("cdMotivo").Value
                        mskcdMotivo.Description = funProcuraDsMotivo(CInt(Me.snpMovimento("cdMotivo").Value))

                        sbbButtonBar.Buttons("Estorna").Enabled = True
                        sbbButtonBar.Buttons("Imprime").Enabled = True
                        sbbButtonBar.Buttons("Grava").Enabled = False

                        If glbinRequisicaoPendente = -1 Then

                            'Recupera o recibo da devolução de acordo com o almoxarifado
                            '-------------------------------------------------------
                            glbSQL = "SELECT * FROM Recibo WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL &= " AND nrRecibo = " & fugAjustaCampoSQL(CStr(Me.snpMovimento("nrRecibo").Value), SULibrary.enuContainerDataType.String, False)

                            If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpRecibo) Then
                                supVoltaCampo(Me.txtnrDevolucao)
                                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                Exit Sub
                            End If

                            If Me.snpRecibo.EOF = False Then
                                txtNumero.Text = Me.snpRecibo("nrRecibo").Value
                                ' In receipt mode the project is cleared, because only the
                                ' receipt's local and date are loaded here.
                                mskcdProjeto.Clear()
                                mskcdLocalReduzido.Text = Me.snpRecibo("cdLocalReduzido").Value

                                locString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(CDate(Me.snpMovimento("dtMovimento").Value))), "TODOS")
                                loccdOrgaoReduzido = CInt(Me.snpRecibo("cdLocalReduzido").Value)
                                ' Keeps the text after the first space of the lookup result.
                                ' Example: "12 Setor X" has 10 characters and its space at
                                ' position 3, so Right takes 7 characters and gives "Setor X".
                                mskcdLocalReduzido.Description = Right(locString, Len6(locString) - InStr(locString, " "))

                                mskdtRequisicao.Text = Me.snpRecibo("dtRecibo").Value
                            End If

                        Else
                            '-------------------------------------------------------
                            'Recupera a requisição da devolução de acordo com o almoxarifado
                            '-------------------------------------------------------
                            glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL &= " AND nrRequisicao = " & fugAjustaCampoSQL(CStr(Me.snpMovimento("nrRequisicao").Value), SULibrary.enuContainerDataType.String, False)

                            If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.SnpRequisicao) Then
                                supVoltaCampo(Me.txtnrDevolucao)
                                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                Exit Sub
                            End If

                            If Me.SnpRequisicao.EOF = False Then
                                txtNumero.Text = Me.SnpRequisicao("nrRequisicao").Value
                                mskcdProjeto.Text = Me.SnpRequisicao("cdProjeto").Value
                                Me.mskcdProjeto.Description = funProcuraDsProjeto(CInt(mskcdProjeto.Text))
                                mskcdLocalReduzido.Text = Me.SnpRequisicao("cdLocalReduzido").Value

                                locString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(CDate(Me.snpMovimento("dtMovimento").Value))), "TODOS")
                                loccdOrgaoReduzido = CInt(Me.SnpRequisicao("cdLocalReduzido").Value)
                                mskcdLocalReduzido.Description = Right(locString, Len6(locString) - InStr(locString, " "))

                                mskdtRequisicao.Text = Me.SnpRequisicao("dtRequisicao").Value
                            End If
                        End If

                        ' All fields tied to the document and material lines are locked, because
                        ' the saved return is only shown.
                        mskdtRequisicao.Enabled = False
                        Me.mskcdProjeto.Enabled = False
                        Me.mskcdLocalReduzido.Enabled = False

                        Me.mskcdMaterial.Enabled = False
                        Me.Label8.Enabled = False
                        Me.lblDsUnidade.Enabled = False
                        Me.txtqtdeDevolvida.Enabled = False

                        ' locIndice and the array bound stay in step only when locMaterial starts
                        ' empty, as it is after sbbButtonBar_Limpa.
                        Me.locIndice = 0
                        indiceLocalFisico = 0

                        Do While snpMovimento.EOF = False

                            locIndice += 1
                            RedimPreserve6(Me.locMaterial, 0, UBound6(Me.locMaterial, 1) + 1)

                            Me.locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                            Me.locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 1)
                            Me.locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                            Me.locMaterial(locIndice).qtdeDevolvida = snpMovimento("qtdeDevolvida").Value

                            If glbinRequisicaoPendente = -1 Then
                                Me.locMaterial(locIndice).nrDocumento = snpMovimento("nrRecibo").Value
                            Else
                                Me.locMaterial(locIndice).nrDocumento = snpMovimento("nrRequisicao").Value
                            End If
                            Me.locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(CInt(snpMovimento("cdMaterial").Value))


                            ' Locations of each saved line are found through its nrLancamento.
                            ' qtdeEntrada becomes both the current and the earlier quantity, so
                            ' the balance check sees no change until the user edits it.
                            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL &= " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                            glbSQL &= " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                            If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimentoLocalFisico) Then
                                supVoltaCampo(Me.txtnrDevolucao)
                                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                Exit Sub
                            Else

                                Do While snpMovimentoLocalFisico.EOF = False

                                    ' indiceLocalFisico counts across all lines, so like locIndice
                                    ' it matches the array bound only when the location array
                                    ' starts empty.
                                    indiceLocalFisico += 1
                                    ReDim Preserve Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1) + 1)
                                    Me.locMaterialLocalFisico(indiceLocalFisico).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                    Me.locMaterialLocalFisico(indiceLocalFisico).cdMaterial = CInt(Me.snpMovimentoLocalFisico("cdMaterial").Value)
                                    Me.locMaterialLocalFisico(indiceLocalFisico).cdLocalFisicoReduzido = Me.snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                    Me.locMaterialLocalFisico(indiceLocalFisico).dsLocalFisico = funProcuraDsLocalFisico(CInt(Me.snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value))
                                    Me.locMaterialLocalFisico(indiceLocalFisico).qtdeMaterial = Me.snpMovimentoLocalFisico("qtdeEntrada").Value
                                    Me.locMaterialLocalFisico(indiceLocalFisico).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(CShort(Me.snpMovimentoLocalFisico("cdAlmoxarifado").Value), CInt(Me.snpMovimentoLocalFisico("cdMaterial").Value), CInt(Me.snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)

                                    Me.locMaterialLocalFisico(indiceLocalFisico).qtdeMaterialAnterior = Me.snpMovimentoLocalFisico("qtdeEntrada").Value


                                    snpMovimentoLocalFisico.MoveNext()
                                Loop
                                snpMovimentoLocalFisico.Close()

                            End If

                            snpMovimento.MoveNext()

                        Loop

                        ' Shows every reloaded line and selects the last one.
                        Me.trgMaterial.Rows = UBound6(Me.locMaterial, 1)


                        Me.trgMaterial.Refresh(0)

                        Me.trgMaterial.RowIndex = UBound6(Me.locMaterial, 1)

                        Exit Do
                    Else

                        ' When numbering is not shared across the whole system, a positive number
                        ' without "/" gets "/" and the four-digit year of the movement date, and
                        ' the loop runs again so the lookup uses the full number. Example: "15"
                        ' becomes "15/" followed by the year, and is then checked as an existing
                        ' return.
                        If Not glbinDevRequisicaoGeral Then

                            If Val(txtnrDevolucao.Text) > 0 Then
                                If Not (InStr(txtnrDevolucao.Text, "/") <> 0) Then
                                    txtnrDevolucao.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                                    If Not (InStr(1, txtnrDevolucao.Text, "/", CompareMethod.Text) <> 0) Then
                                        supSMsgBox("Ano obrigatório neste campo.", vbExclamation)
                                        supVoltaCampo(Me.txtnrDevolucao)
                                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                        Exit Sub
                                    End If

                                    Continue Do
                                End If
                            End If

                        End If


                        ' A new number must pass funConsisteCampoNumeracaoAno before it is
                        ' accepted.
                        If funConsisteCampoNumeracaoAno(txtnrDevolucao.Text, glbinDevRequisicaoGeral) = False Then
                            supVoltaCampo(Me.txtnrDevolucao)
                            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            Exit Sub
                        End If
                        '------------------------------------------------------------

                        Exit Do
                    End If

                End If
            Loop

            Me.txtnrDevolucao.Enabled = False

            '-------------------------------------------------------
            'Atualiza tela se movimento de entrada estiver bloqueado

            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CStr(CDate6(mskdtMovimento.FormattedText)), True) Then
                locBloqueado = -1
                Me.sbbButtonBar.Buttons("Grava").Enabled = False
                Me.sbbButtonBar.Buttons("Estorna").Enabled = False
                trgMaterial.Refresh(0)

            End If
            '-------------------------------------------------------

            If Me.sbbButtonBar.Buttons("Estorna").Enabled = True Then
                Me.sbbButtonBar.Buttons("Grava").Enabled = False
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


            ' An existing return keeps its emission date and disables the entry panel.
            If inEncontrouDevolucaoAnterior = True Then
                mskdtEmissao.Enabled = False
                Me.picResto.Enabled = False

            End If


        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads and checks the document the return refers to. In receipt mode the receipt is found
    ''' first and its nrRequisicao then selects the requisition, so both modes end with
    ''' SnpRequisicao loaded for the checks that follow.
    ''' </summary>
    Private Function ValidaNumero() As Boolean
        '-----------------------------------------------
        Dim lSQL = New System.Text.StringBuilder()

        Try


            If supCampoPreenchido(Me.txtNumero) = False Then
                Exit Function
            End If

            'Caso estiver devolvendo RECIBO, requisiçao do recibo se torna a requisiçao atual,
            'e será validada como requisiçao normal
            '----------------------------------------------------
            If glbinRequisicaoPendente = -1 Then

                lSQL.Clear()
                lSQL.AppendLine("SELECT *")
                lSQL.AppendLine("  FROM Recibo")
                lSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CShort(Me.mskcdAlmoxarifado.Text))
                lSQL.AppendLine("   AND NrRecibo = {0}", fugAjustaCampoSQL(Me.txtNumero.Text, SULibrary.enuContainerDataType.String, False))

                If Not supCreateRecordset(lSQL.ToString, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpRecibo) Then
                    supVoltaCampo(Me.txtNumero)
                    Exit Function
                End If


                ' The emission date is parsed again here because it is compared with the receipt
                ' date before ValidaDtEmissao runs in the field order.
                If Me.snpRecibo.EOF = False Then

                    'Verifica se a data de emissão é menor que a do Recibo
                    '------------------------------------------------------

                    If supValidaData(Me.mskdtEmissao, Me.locData) = False Then
                        Exit Function
                    End If

                    ' A positive day count from emission to receipt means the receipt is later.
                    ' Example: emission on day 5 and receipt on day 7 give 2, which is rejected.
                    If DateDiff6("d", mskdtEmissao.FormattedText, Me.snpRecibo("dtRecibo").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                        supSMsgBox("Data de emissão da devolução não pode ser menor que a data do recibo.", vbExclamation)
                        supVoltaCampo(Me.txtNumero)
                        Exit Function
                    End If
                    '------------------------------------------------------

                Else

                    supSMsgBox("Recibo de Entrega não cadastrado.", vbExclamation)
                    supVoltaCampo(Me.txtNumero)
                    Exit Function
                End If

            End If
            '----------------------------------------------------

            lSQL.Clear()
            lSQL.AppendLine("SELECT *")
            lSQL.AppendLine("  FROM Requisicao")
            lSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CShort(Me.mskcdAlmoxarifado.Text))
            If glbinRequisicaoPendente = -1 Then
                lSQL.AppendLine("  AND nrRequisicao = {0}", fugAjustaCampoSQL(CStr(Me.snpRecibo("nrRequisicao").Value), SULibrary.enuContainerDataType.String, False))
            Else
                lSQL.AppendLine("  AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtNumero.Text, SULibrary.enuContainerDataType.String, False))
            End If

            If Not supCreateRecordset(lSQL.ToString, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.SnpRequisicao) Then
                supVoltaCampo(Me.txtNumero)
                Exit Function
            End If

            If Me.SnpRequisicao.EOF = False Then

                ' Access is checked against the requisition's cdLocalReduzido for the year of the
                ' movement date; the message names a requisition or a receipt according to the
                ' mode.
                If funUsuarioXOrgaoVerificaPermissao(CInt(Me.SnpRequisicao("cdLocalReduzido").Value), CStr(Year(CDate(mskdtMovimento.Text)))) = False Then

                    supSMsgBox("Usuário " & glbnmUsuario & " sem permissão para acesso a " & If(glbinRequisicaoPendente = 0, "esta requisição.", "este recibo."), vbExclamation)

                    SnpRequisicao.Close()
                    supVoltaCampo(Me.txtNumero)

                    Exit Function

                End If

                ' Requisitions marked inAplicacao = "I" cannot be returned, so the recordset is
                ' closed and the number rejected.
                If Me.SnpRequisicao("inAplicacao").Value = "I" Then
                    supSMsgBox("A Requisição se destina a Aplicação Imediata." & vbCr & "A mesma não pode ser devolvida.", vbExclamation)
                    SnpRequisicao.Close()
                    supVoltaCampo(Me.txtNumero)
                    Exit Function
                End If

                'Verifica se a data de emissão é menor que da Requisição
                '------------------------------------------------------                

                If DateDiff6("d", mskdtEmissao.FormattedText, Me.SnpRequisicao("dtRequisicao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                    supSMsgBox("Data de emissão da devolução não pode ser menor que a data da requisição.", vbExclamation)
                    supVoltaCampo(Me.txtNumero)
                    Exit Function
                End If
                '------------------------------------------------------
            Else

                supSMsgBox("Requisição não cadastrada.", vbExclamation)
                supVoltaCampo(Me.txtNumero)
                Exit Function
            End If

            ValidaNumero = True
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Copies project, local and document date from the loaded requisition (the date from the
    ''' receipt in receipt mode), locks those fields, and sends focus to the material or, if that is
    ''' locked, to the button bar.
    ''' </summary>
    Public Sub txtNumero_Leave()
        Dim inRecibo As Boolean = False
        Try
            If supValidaCampo(Me.txtNumero) = False Then
                Exit Sub
            End If

            If ValidaNumero() = False Then
                Exit Sub
            End If

            '------------------------------------------------------


            If Me.SnpRequisicao.EOF = False Then

                Me.mskcdProjeto.Text = Me.SnpRequisicao("cdProjeto").Value
                Me.mskcdProjeto.Description = funProcuraDsProjeto(CInt(mskcdProjeto.Text))
                mskcdLocalReduzido.Text = Me.SnpRequisicao("cdLocalReduzido").Value

                'Recupera a descrição dele e coloca na caixa da descrição 
                '---------------------------------------------------------------
                locString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(CDate(Me.SnpRequisicao("dtMovimento").Value))), "TODOS")
                loccdOrgaoReduzido = CInt(Me.SnpRequisicao("cdLocalReduzido").Value)
                mskcdLocalReduzido.Description = Right(locString, Len6(locString) - InStr(locString, " "))
                '---------------------------------------------------------------


                If glbinRequisicaoPendente = 0 Then
                    mskdtRequisicao.Text = Me.SnpRequisicao("dtRequisicao").Value
                Else
                    mskdtRequisicao.Text = Me.snpRecibo("dtRecibo").Value

                End If

                Me.mskdtRequisicao.Enabled = False
                Me.mskcdProjeto.Enabled = False
                Me.mskcdLocalReduzido.Enabled = False
                inRecibo = True
            End If


            Me.txtNumero.Enabled = False

            Me.picResto.Enabled = True

            ' Outside the desktop environment the locks are applied again, as the code does in
            ' that case.
            If supAmbienteDesktop() = False Then

                txtNumero.Enabled = False
                If inRecibo = True Then

                    Me.mskdtRequisicao.Enabled = False
                    Me.mskcdProjeto.Enabled = False
                    Me.mskcdLocalReduzido.Enabled = False
                End If

            End If

            If Me.mskcdMaterial.Enabled = True Then
                supVoltaCampo(Me.mskcdMaterial)
            Else
                supVoltaCampo(Me.sbbButtonBar)
            End If
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the quantity typed for the current material and adds or updates its grid line. On
    ''' the way it checks the returnable limit, collects lots through the expiry window, and assigns
    ''' the quantity to physical locations, checking that no later balance would turn negative.
    ''' </summary>
    Public Sub txtqtdeDevolvida_Leave()

        Try

            If supValidaCampo(Me.txtqtdeDevolvida) = False Then
                Exit Sub
            End If

            ' ValidaCdMaterial runs again and reloads snpMovimento, so the later steps see the
            ' current material's issue lines even if the grid was used in between.
            If ValidaCdMaterial() = False Then
                Exit Sub
            End If

            If supNumericoPreenchido(Me.txtqtdeDevolvida, False) = False Then
                Exit Sub
            End If

            ' A zero quantity leaves without adding a line or touching any location or lot entry.
            If CDec(txtqtdeDevolvida.Text) = 0 Then
                Exit Sub
            End If

            Dim inLocalFisico As Int16
            Dim inLote As Int16


            ' Both flags come from the material's own settings and decide whether the lot branch,
            ' the location branch, or both run.
            inLocalFisico = funProcurainLocalFisico(CInt(mskcdMaterial.Text))
            inLote = funProcurainVencimento(CInt(mskcdMaterial.Text))


            ' The text is parsed with 0 as the fallback and compared with what is left. Example:
            ' 15 supplied and 4 already returned leave 11, so 12 is rejected and 11 accepted.
            If TryParseDecimal(txtqtdeDevolvida.Text, 0D) > (glfQtdeFornecida - glfQtdeDevolvida) Then
                supSMsgBox("Quantidade devolvida é maior que a fornecida.", vbExclamation)
                supVoltaCampo(Me.txtqtdeDevolvida)
                Exit Sub
            End If

            '-------------------------------------------------------  
            'loteXlocal
            If inLote <> 0 Then
                'Move os lotes para um armazem temporário
                '---------------------------------------------------------                
                glbInControleVenc = -1
                If Not funOperacaoMatrizLoteLocal(1, CInt(mskcdMaterial.Text), locLoteLocal) Then
                    Exit Sub
                End If
                ReDim glbLoteMaterial(0)

                For Me.locIndice = 1 To UBound6(Me.locMaterialVencimento, 1)

                    If Me.locMaterialVencimento(locIndice).cdMaterial = CDbl(mskcdMaterial.Text) Then

                        ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).lote = Me.locMaterialVencimento(locIndice).lote
                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtValidade = Me.locMaterialVencimento(locIndice).dtValidade
                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).qtdeMaterial = Me.locMaterialVencimento(locIndice).qtdeMaterial

                        Me.locMaterialVencimento(locIndice).cdMaterial = 0
                        Me.locMaterialVencimento(locIndice).lote = ""
                        Me.locMaterialVencimento(locIndice).dtValidade = ""
                        Me.locMaterialVencimento(locIndice).qtdeMaterial = ""

                    End If
                Next


                '=====================================================
                'Carrega Lote e Vencimento Original
                '=====================================================                

                If sbbButtonBar.Buttons("Estorna").Enabled = True And UBound6(glbLoteMaterial, 1) = 0 Then

                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                    glbSQL &= " AND cdOperacao = 3 "
                    glbSQL &= " AND nrDocumento = " & fugAjustaCampoSQL(txtnrDevolucao.Text, SULibrary.enuContainerDataType.String, False)
                    glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                    If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimento) Then
                        supVoltaCampo(Me.txtqtdeDevolvida)
                        Exit Sub
                    Else

                        If snpMovimento.EOF = False Then

                            '=====================================================
                            'Monta lote e Vencimento
                            '=====================================================
                            'lote
                            locnrLancamento = Me.snpMovimento("nrLancamento").Value
                            ' Lots are matched through the nrLancamento of the saved return line;
                            ' sldQuantidade becomes the quantity offered for each lot.
                            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                            If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimentoVencimento) Then
                                supVoltaCampo(Me.txtqtdeDevolvida)
                                Exit Sub
                            Else

                                If snpMovimentoVencimento.EOF = False Then
                                    ReDim glbLoteMaterial(0)
                                    locIndice = 0
                                    Do While snpMovimentoVencimento.EOF = False
                                        locIndice += 1
                                        ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
                                        glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                        glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                        glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
                                        snpMovimentoVencimento.MoveNext()
                                    Loop
                                    snpMovimentoVencimento.Close()
                                End If
                            End If
                            '=====================================================

                        End If

                        ' Loads the lot and location links of the same posting into glbLoteLocal,
                        ' which the location branch uses when both controls are on.
                        If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, CStr(locnrLancamento), glbLoteLocal) Then
                            Exit Sub
                        End If
                    End If
                End If

                ' The window reads its context from glbParametro as "@"-separated fields:
                ' warehouse, material, 1, two empty fields, the document number and 3.
                glbParametro = mskcdAlmoxarifado.Text & "@" _
                     & mskcdMaterial.Text & "@" _
                     & "1@" _
                     & "@" _
                     & "@" _
                     & txtNumero.Text & "@" _
                     & "3"
                glbdtMovimento = Nothing


                ' Opens the expiry window for an entry of the returned quantity; if it is
                ' cancelled or fails, the lots stay in glbLoteMaterial and the line is not added.
                If Not funChamaJanelaVencimento("DEVOLUCAO REQUISICAO", "ENTRADA", mskdtMovimento.FormattedText, txtqtdeDevolvida.Text, inLocalFisico, False) Then
                    Exit Sub
                End If

                'Retorna os Lotes do Armazem Temp. para a Variavel Original
                '---------------------------------------------------------
                'Carrega de volta a matriz de material X lote
                If Not funOperacaoMatrizLoteLocal(0, CInt(mskcdMaterial.Text), locLoteLocal) Then


                    Exit Sub

                End If

                ' Appends the edited lots under the current material; the earlier entries were
                ' blanked above, so no stale copy remains.
                For locIndice = 1 To UBound6(glbLoteMaterial, 1)
                    ReDim Preserve Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1) + 1)
                    Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1)).cdMaterial = CInt(mskcdMaterial.Text)
                    Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
                    Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                    Me.locMaterialVencimento(UBound6(Me.locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial

                Next


            End If

            '-------------------------------------------------------
            '-------------------------------------------------------

            If inLocalFisico Then
                ReDim glbLocalFisico(0)

                'Move os registros do Local Físico para uma variavel temporária.
                '------------------------------------------------------                
                For Me.locIndice = 1 To UBound6(Me.locMaterialLocalFisico, 1)
                    If Me.locMaterialLocalFisico(locIndice).cdMaterial = CDbl(mskcdMaterial.Text) Then

                        ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = Me.locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = Me.locMaterialLocalFisico(locIndice).dsLocalFisico
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = Me.locMaterialLocalFisico(locIndice).qtdeMaterial
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = Me.locMaterialLocalFisico(locIndice).sldQuantidade
                        glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = Me.locMaterialLocalFisico(locIndice).qtdeMaterialAnterior

                        Me.locMaterialLocalFisico(locIndice).cdMaterial = 0
                        Me.locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                        Me.locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                        Me.locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                        Me.locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        Me.locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""

                    End If

                Next

                '=====================================================
                'Carrega Local Físico Original
                '=====================================================
                If (inLote And inLocalFisico) <> 0 Then

                    If Not funMontaMatrizLocalFisico(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), glbLoteLocal, glbLocalFisico) Then
                        Exit Sub
                    End If

                Else

                    ' Context for the location form: warehouse and material, followed by five zero
                    ' fields.
                    glbParametro = mskcdAlmoxarifado.Text & "@" _
                        & mskcdMaterial.Text & "@" _
                        & "0@" _
                        & "0@" _
                        & "0@" _
                        & "0@" _
                        & "0"

                    Dim locFrmDigitacaoLocalFisico As clrDigitacaoLocalFisico
                    locFrmDigitacaoLocalFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

                    locFrmDigitacaoLocalFisico.txtTipo.Text = "ENTRADA"
                    locFrmDigitacaoLocalFisico.QtdeMaterial = CDec(txtqtdeDevolvida.Text)


                    ' In reversal mode with no locations gathered yet, the locations of the saved
                    ' return line are loaded so the form opens with them.
                    If sbbButtonBar.Buttons("Estorna").Enabled = True And UBound6(glbLocalFisico, 1) = 0 Then

                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                        glbSQL &= " AND cdOperacao = 3 "
                        glbSQL &= " AND nrDocumento = " & fugAjustaCampoSQL(txtnrDevolucao.Text, SULibrary.enuContainerDataType.String, False)
                        glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)


                        If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimento) Then
                            supVoltaCampo(Me.txtqtdeDevolvida)
                            Exit Sub
                        Else

                            If snpMovimento.EOF = False Then
                                '=====================================================
                                'Monta Local Físico
                                '=====================================================
                                locnrLancamento = Me.snpMovimento("nrLancamento").Value
                                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                                glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                                If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpMovimentoLocalFisico) Then
                                    supVoltaCampo(Me.txtqtdeDevolvida)
                                    Exit Sub
                                Else

                                    If snpMovimentoLocalFisico.EOF = False Then
                                        ReDim glbLocalFisico(0)
                                        locIndice = 0
                                        Do While snpMovimentoLocalFisico.EOF = False
                                            locIndice += 1
                                            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
                                            glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                            glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(CInt(Me.snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value))
                                            glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
                                            glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                            glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value
                                            snpMovimentoLocalFisico.MoveNext()
                                        Loop
                                        snpMovimentoLocalFisico.Close()
                                    End If
                                End If
                                '=====================================================

                            End If

                        End If

                    End If

                    ' glbParametro is emptied after the modal closes so the next window does not
                    ' read this context.
                    supAbreFormModal(locFrmDigitacaoLocalFisico, "", True)
                    glbParametro = ""

                End If

                ' For each location, looks for later movements whose recorded balance would drop
                ' below zero once the change (earlier minus new quantity) is applied; an empty
                ' quantity counts as 0. Example: earlier 5 and new 2 give a change of 3, so a
                ' later row with a balance of 2 gives -1 and saving is refused.
                For locIndice = 1 To UBound6(glbLocalFisico, 1)

                    'verifica se o saldo pode ser atendido
                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido
                    ' Only movements dated on or after the return's movement date are checked,
                    ' with the date written between # marks in month/day/year order.
                    glbSQL = glbSQL & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
                    glbSQL = glbSQL & " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial))) & ")) < 0"

                    If Not supCreateRecordset(glbSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, Me.snpxRef) Then
                        supVoltaCampo(Me.txtqtdeDevolvida)
                        Exit Sub
                    Else

                        'Valida saldo do Produto
                        '------------------------------------------------------                
                        If snpxRef.EOF = False Then

                            supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & mskcdMaterial.Text & " - " & funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0) & vbCr & "no local físico " & Me.snpxRef("cdLocalFisicoReduzido").Value & " - " & funProcuraDsLocalFisico(CInt(Me.snpxRef("cdLocalFisicoReduzido").Value)) & Chr(13) & " ficaria negativo em " & Format6(Me.snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & ".", vbExclamation)

                            Me.snpxRef.Close()
                            supVoltaCampo(Me.txtqtdeDevolvida)
                            Exit Sub
                        End If

                        '------------------------------------------------------
                        snpxRef.Close()
                    End If

                    ' Every edited location is appended back under the current material after
                    ' passing the check; a failure exits first and leaves the remaining locations
                    ' out.
                    ReDim Preserve Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1) + 1)
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdMaterial = CInt(mskcdMaterial.Text)
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
                    Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior

                Next

            Else

                For Me.locIndice = 1 To UBound6(Me.locMaterialLocalFisico, 1)
                    If Me.locMaterialLocalFisico(locIndice).cdMaterial = CDbl(mskcdMaterial.Text) Then
                        Me.locMaterialLocalFisico(locIndice).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        Me.locMaterialLocalFisico(locIndice).cdMaterial = CInt(mskcdMaterial.Text)
                        Me.locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(CInt(mskcdMaterial.Text))))
                        Me.locMaterialLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(CInt(Me.locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido))
                        Me.locMaterialLocalFisico(locIndice).qtdeMaterial = Format6(txtqtdeDevolvida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)
                        Me.locMaterialLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), CInt(Me.locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)

                        Me.locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = Format6(Me.txtqtdeDevolvida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)
                        GoTo locSaida
                    End If
                Next

                ' No entry existed for the material, so one is created with the same default
                ' location and quantities.
                ReDim Preserve Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1) + 1)
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdMaterial = CInt(mskcdMaterial.Text)
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(CInt(mskcdMaterial.Text))))
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(CInt(Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdLocalFisicoReduzido))
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterial = Format6(txtqtdeDevolvida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)
                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), CInt(Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)

                Me.locMaterialLocalFisico(UBound6(Me.locMaterialLocalFisico, 1)).qtdeMaterialAnterior = Format6(Me.txtqtdeDevolvida.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Oculta), 0, 0)

locSaida:   'SAIDA DO LOOP

            End If
            '-------------------------------------------------------                   

            For Me.locIndice = 1 To UBound6(Me.locMaterial, 1)
                If Me.locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text Then

                    ' In reversal mode a changed quantity marks the line with Refazer = -1.
                    If sbbButtonBar.Buttons("Estorna").Enabled = True AndAlso CDec(Me.txtqtdeDevolvida.Text) <> CDec(locMaterial(locIndice).qtdeDevolvida) Then
                        Me.locMaterial(locIndice).Refazer = -1
                    End If

                    Me.locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
                    Me.locMaterial(locIndice).nrDocumento = Me.txtNumero.Text
                    Me.locMaterial(locIndice).NmUnidade = lblDsUnidade.Caption
                    Me.locMaterial(locIndice).qtdeDevolvida = Me.txtqtdeDevolvida.Text
                    'O custo da devolução recupera o vlCustoItem do material de origem
                    Me.locMaterial(locIndice).vlCustoItem = locvlCustoItem
                    Me.locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(CInt(mskcdMaterial.Text))

                    Me.trgMaterial.RowIndex = locIndice
                    Me.trgMaterial.Refresh(locIndice)
                    supVoltaCampo(Me.mskcdMaterial)
                    Me.mskcdMaterial.Clear()
                    Me.lblDsUnidade.Caption = ""
                    Me.txtqtdeDevolvida.Clear()
                    Me.txtvlCustoMedio.Clear()

                    ' Grava turns on unless the date is blocked, and Estorna being on turns it
                    ' back off, so a loaded return is never saved again.
                    If Not Me.locBloqueado Then
                        Me.sbbButtonBar.Buttons("Grava").Enabled = True
                    End If
                    If Me.sbbButtonBar.Buttons("Estorna").Enabled = True Then
                        Me.sbbButtonBar.Buttons("Grava").Enabled = False
                    End If
                    Me.txtvlCustoMedio.Enabled = False

                    Exit Sub

                End If

            Next

            ' After the search loop ends, locIndice is one past the old upper bound, which is the
            ' new slot. Example: with 3 lines the loop leaves locIndice at 4 and the array grows
            ' to 4; with an empty grid it leaves 1.
            RedimPreserve6(Me.locMaterial, 0, UBound6(Me.locMaterial, 1) + 1)

            ' In reversal mode a new line with a positive quantity is also marked Refazer = -1.
            If sbbButtonBar.Buttons("Estorna").Enabled = True AndAlso CDec(txtqtdeDevolvida.Text) > 0 Then

                locMaterial(locIndice).Refazer = -1
            End If

            Me.locMaterial(locIndice).cdMaterial = Me.mskcdMaterial.Text
            Me.locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
            Me.locMaterial(locIndice).NmUnidade = Me.lblDsUnidade.Caption
            Me.locMaterial(locIndice).nrDocumento = txtNumero.Text
            Me.locMaterial(locIndice).qtdeDevolvida = Me.txtqtdeDevolvida.Text
            'O custo da devolução recupera o vlCustoItem do material de origem
            Me.locMaterial(locIndice).vlCustoItem = locvlCustoItem
            Me.locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(CInt(mskcdMaterial.Text))
            ' Row count and selection follow the new upper bound so the added line is visible and
            ' selected.
            Me.trgMaterial.Rows = UBound6(Me.locMaterial, 1)
            Me.trgMaterial.RowIndex = UBound6(Me.locMaterial, 1)
            Me.trgMaterial.Refresh(0)
            supVoltaCampo(Me.mskcdMaterial)

            Me.mskcdMaterial.Clear()
            Me.lblDsUnidade.Caption = ""
            Me.txtqtdeDevolvida.Clear()
            Me.txtvlCustoMedio.Clear()

            If Not Me.locBloqueado Then
                Me.sbbButtonBar.Buttons("Grava").Enabled = True
            End If
            If Me.sbbButtonBar.Buttons("Estorna").Enabled = True Then
                Me.sbbButtonBar.Buttons("Grava").Enabled = False
            End If

            '-------------------------------------------------------

            '-------------------------------------------------------
            Me.txtvlCustoMedio.Enabled = False

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' When accounting integration is on, builds one test entry of 0.01 per line with the engine,
    ''' connects for the relevant year and asks the engine to validate the accounts. It returns
    ''' False and shows the engine's message on rejection; when integration is off it returns True
    ''' at once.
    ''' </summary>
    Private Function funValidaContasLancamentoContabil(ByRef parMaterial() As Global.CM.Comum.typMaterialRequisicao, ByVal parAplicacaoImediata As Boolean, ByVal parEstorno As Boolean, ByVal parMovimentoDeAnoAnterior As Boolean) As Boolean
        Dim inNumLanc As Integer
        Dim locNumlinha As Integer
        Dim cdAlmoxarifado As Int16
        Dim cdClasseReduzido As String = ""

        Dim inNumLancCOriginal As Integer
        Dim inExisteOrigem As Boolean
        funValidaContasLancamentoContabil = False
        Try
            If glfIntegradoCP = True Then
                'Inicializa os lançamentos
                '-------------------------------------------------------                
                glfEngrenagemCM.InicializaLancamentos()


                For locNumlinha = 1 To UBound6(parMaterial, 1)


                    cdAlmoxarifado = mskcdAlmoxarifado.Text
                    Dim dsMensagemUG As String = ""
                    Dim cdUG As Integer = funProcuraUGAlmoxarifado(cdAlmoxarifado, dsMensagemUG)
                    ' The classification comes from locMaterial at the same index, so the
                    ' parameter array must list its lines in the same order.
                    cdClasseReduzido = funProcuraCdClassificacao(CInt(locMaterial(locNumlinha).cdClassificacao))
                    inNumLanc = 0
                    inNumLancCOriginal = 0


                    '-------------------------------------------------------
                    If parEstorno = False Then

                        If glbinRequisicaoPendente = -1 Then
                            inNumLanc = funRetornaNrLancamentoCM(True, parMaterial(locNumlinha).nrDocumento, CStr(snpRecibo("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), False)
                        Else
                            inNumLanc = funRetornaNrLancamentoCM(False, parMaterial(locNumlinha).nrDocumento, CStr(SnpRequisicao("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), False)
                        End If
                        If inNumLanc > 0 Then inNumLancCOriginal = glfEngrenagemCM.funProcuraNrLancamentoContabilOriginal(inNumLanc)
                        ' The origin counts as found only when both numbers are positive; either
                        ' one at 0 gives False.
                        inExisteOrigem = inNumLanc > 0 And inNumLancCOriginal > 0
                        If inExisteOrigem = False Then

                            glfEngrenagemCM.InsereLancamento(8, mskcdAlmoxarifado.Text, cdClasseReduzido, 0.01D, mskdtMovimento.Text, cdUG, "", "0", -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enumExecucao_SemMensagem, 0)
                        End If
                    Else
                        'Estorno

                        If parMovimentoDeAnoAnterior = True Then
                            'Caso o Movimento seja de um processo de estorno onde o Movimento original é
                            'como Devolução de Requisição, porém referente a anos anteriores

                            If glbinRequisicaoPendente = -1 Then
                                ' A prior-year reversal looks up the return posting (parDevolucao
                                ' True) and inserts type 1 when an origin exists, else type 9,
                                ' with 1 as the last argument and glbDtEstorno as the date.
                                inNumLanc = funRetornaNrLancamentoCM(True, txtnrDevolucao.Text, CStr(snpRecibo("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), True)
                            Else
                                inNumLanc = funRetornaNrLancamentoCM(False, txtnrDevolucao.Text, CStr(SnpRequisicao("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), True)
                            End If
                            If inNumLanc > 0 Then inNumLancCOriginal = glfEngrenagemCM.funProcuraNrLancamentoContabilOriginal(inNumLanc)
                            inExisteOrigem = inNumLanc > 0 And inNumLancCOriginal > 0
                            glfEngrenagemCM.InsereLancamento(CShort(If(inExisteOrigem, 1, 9)), mskcdAlmoxarifado.Text, cdClasseReduzido, 0.01D, glbDtEstorno, cdUG, "", "0", -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enumExecucao_SemMensagem, 1)

                        Else


                            ' A same-year reversal uses the same type choice with 0 as the last
                            ' argument; the requisition number is read from SnpRequisicao in both
                            ' modes.
                            If glbinRequisicaoPendente = -1 Then
                                inNumLanc = funRetornaNrLancamentoCM(True, txtnrDevolucao.Text, CStr(SnpRequisicao("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), True)
                            Else
                                inNumLanc = funRetornaNrLancamentoCM(False, txtnrDevolucao.Text, CStr(SnpRequisicao("nrRequisicao").Value), CInt(parMaterial(locNumlinha).cdMaterial), True)
                            End If
                            If inNumLanc > 0 Then inNumLancCOriginal = glfEngrenagemCM.funProcuraNrLancamentoContabilOriginal(inNumLanc)
                            inExisteOrigem = inNumLanc > 0 And inNumLancCOriginal > 0
                            glfEngrenagemCM.InsereLancamento(CShort(If(inExisteOrigem, 1, 9)), mskcdAlmoxarifado.Text, cdClasseReduzido, 0.01D, glbDtEstorno, cdUG, "", "0", -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enumExecucao_SemMensagem, 0)

                        End If
                    End If
                    '-------------------------------------------------------

                    'Se movimento é do Ano anterior = Entao gera as contas 9814.01 - 9814.02 no próprio ano
                    If glbDtAnterior And funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, CInt(parMaterial(locNumlinha).cdMaterial), mskdtMovimento.Text) Then
                        glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, cdClasseReduzido, 0.01D, mskdtMovimento.Text, cdUG, "", "0", -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enumExecucao_SemMensagem, 0)
                        glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, cdClasseReduzido, 0.01D, mskdtMovimento.Text, cdUG, "", "0", -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enumExecucao_SemMensagem, 0)
                    End If

                Next

                'Conecta validando o periodo de registro dos movimentos
                '---------------------------------------------------------------
                If parEstorno Then

                    glfEngrenagemCM.Conectar(Year(CDate(glbDtEstorno)))

                Else

                    glfEngrenagemCM.Conectar(Year(CDate(mskdtMovimento.Text)))
                End If
                '---------------------------------------------------------------

                If glfEngrenagemCM.ValidaContasLancamentos() = False Then
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                    Exit Function
                End If
            End If
            funValidaContasLancamentoContabil = True
        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Function
    ''' <summary>
    ''' Returns nrLancamento of the first matching Movimento line that has an accounting posting
    ''' (nrLancamentoContabil &gt; 0), or 0 if none is found or the query fails. parDevolucao
    ''' selects return lines (3) over issue lines (1); callers pass True as the first argument in
    ''' receipt mode, which adds the requisition filter.
    ''' </summary>
    Private Function funRetornaNrLancamentoCM(ByVal parInRequisicaoPendente As Boolean, ByVal parNrDocumento As String, ByVal parnrRequisicao As String, ByVal parcdMaterial As Integer, Optional ByVal parDevolucao As Boolean = False) As Integer
        Dim lSnp As DAORecordset
        Dim lSQL As String
        Dim lNrLancamento As Integer

        lSQL = "SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)

        'Recupera o Nr. de lançamento
        '-------------------------------------------------------
        funRetornaNrLancamentoCM = 0
        lNrLancamento = 0
        Try
            If parDevolucao Then
                lSQL = lSQL & " AND cdOperacao = 3 "
            Else
                lSQL = lSQL & " AND cdOperacao = 1 "
            End If

            If parInRequisicaoPendente = True Then
                lSQL = lSQL & " AND NrRequisicao = " & fugAjustaCampoSQL(parnrRequisicao, SULibrary.enuContainerDataType.String, False)
            End If

            ' parNrDocumento is matched against NrDocumento, so callers pass the receipt number,
            ' the requisition number or the return number depending on the case.
            lSQL = lSQL & " AND NrDocumento = " & fugAjustaCampoSQL(parNrDocumento, SULibrary.enuContainerDataType.String, False)
            lSQL = lSQL & " AND cdMaterial = " & parcdMaterial
            lSQL = lSQL & " AND nrLancamentoContabil > 0 "


            ' A failed query leaves through Exit Function with the result already set to 0.
            If Not supCreateRecordset(lSQL, "0", glbDatabase, glbDataBaseODBC, CLng(TipoRecordset.snpDynaset), glbPlataforma, lSnp) Then

                Exit Function
            Else
                If lSnp.EOF = False Then
                    lNrLancamento = lSnp("nrLancamento").Value
                End If
                lSnp.Close()
            End If

        Catch MyInstanceError As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

        ' Reached after the Catch too, so an error still returns 0.
        funRetornaNrLancamentoCM = lNrLancamento
    End Function
End Class
