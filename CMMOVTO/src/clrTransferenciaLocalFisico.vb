' Records transfers of one material's quantity between physical locations and either saves them or
' returns them to a caller. In "LOCALFISICO" mode the user fills origin warehouse, date and
' material, and the destination warehouse is copied from the origin. Each validated quantity entry
' adds or updates a line in tabLocalFisico, which the grid reads through its Fetch event. Saving
' runs in one transaction: it lowers the origin SaldoLocalFisico balance, raises or creates the
' destination balance, inserts a MovimentoLocalFisico row for each side, ensures a monthly balance
' row exists and, for lot materials, books lot movements. In "ALMOXARIFADO" mode the caller must
' set the properties before Form_Load; saving then only checks the total and copies the lines into
' modCMLIB.glbTranLocalFisico before closing the form.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum

''' <summary>
''' Controller for the transfer form: the form passes itself to the constructor and calls the public
''' handler subs, except the grid Fetch event, which is wired with Handles.
''' </summary>
Public Class clrTransferenciaLocalFisico
    Inherits SUControlador

    ''' <summary>
    ''' Recordset for the check that stops a negative balance in sbbButtonBar_Grava; Form_Unload
    ''' closes it if it was ever assigned.
    ''' </summary>
    Private snpMovimento As VBLibrary.DAORecordset
    ''' <summary>
    ''' Recordset for reading origin and destination balance rows while saving; Form_Unload also
    ''' closes it if assigned.
    ''' </summary>
    Private snpSaldoLocalFisico As VBLibrary.DAORecordset

    ''' <summary>
    ''' Pending transfer lines with 1-based indexing: element 0 is never used, so UBound equals the
    ''' number of lines and the grid row count. ReDim to 0 empties the list, and every loop starts
    ''' at 1.
    ''' </summary>
    Private tabLocalFisico() As Global.CM.Comum.typTranLocalFisico

    ''' <summary>
    ''' Class-level loop counter used by funProcuraSaldoQuantidadeOrigem and txtqtdeMaterial_Leave;
    ''' sbbButtonBar_Grava declares a local of the same name, which hides this field inside that
    ''' method.
    ''' </summary>
    Private locIndice As Int16
    ''' <summary>
    ''' New balance for the location being updated in the current save iteration; the same value is
    ''' then written as sldQuantidade of the movement row inserted next.
    ''' </summary>
    Private locsldQuantidade As Decimal
    ''' <summary>
    ''' Set by Form_Load so that only the first Form_Paint clears the form.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    ''' <summary>
    ''' Backing fields for the public properties; in "ALMOXARIFADO" mode Form_Load copies them into
    ''' the header controls, so they must be set before loading.
    ''' </summary>
    Private glfAlmoxarifadoDestino As Int16
    Private glfAlmoxarifadoOrigem As Int16
    Private glfcdMaterial As Int32
    Private glfQtde As Double
    Private glfDtMovimento As String
    Private glfTipoOperacao As String
    Private glfControleLote As Boolean
    Private glfLocalFisicoDestinoHabilitado As Boolean

    ''' <summary>
    ''' Total quantity supplied by the caller, formatted at load; in "ALMOXARIFADO" mode the sum of
    ''' all lines must equal it exactly before saving.
    ''' </summary>
    Private glfTotalMaterial As Decimal

    ''' <summary>
    ''' Form controls handed to the controller; the handlers below read and write their Text,
    ''' Description and Enabled values directly.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifadoDestino As SUControls.ISUMask
    Public WithEvents mskcdAlmoxarifadoOrigem As SUControls.ISUMask
    Public WithEvents mskdtMovimento As SUControls.ISUMask
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents mskcdLocalFisicoOrigem As SUControls.ISUMask
    Public WithEvents mskcdLocalFisicoDestino As SUControls.ISUMask
    Public WithEvents txtqtdeMaterial As SUControls.ISUMask
    Public WithEvents trgLocalfisico As SUControls.ISUGrid
    Public WithEvents mskdtValidade As SUControls.ISUMask
    Public WithEvents mskLote As SUControls.ISUMask
    Public WithEvents picLote As SUControls.ISUPictureBox
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lblDsUnidade As SUControls.ISULabel
    Public WithEvents panTotQuantidade As SUControls.ISULabel
    Public WithEvents txtsldQuantidadeOrigem As SUControls.ISUMask
    Public WithEvents txtsldQuantidadeDestino As SUControls.ISUMask
    Public WithEvents fraLocalFisico As SUControls.ISUFrame

    ''' <summary>
    ''' Applied to mskcdLocalFisicoDestino.Enabled at load in "ALMOXARIFADO" mode; while that field
    ''' is disabled, leaving the origin location fills the destination automatically.
    ''' </summary>
    Public Property LocalFisicoDestinoHabilitado() As Boolean
        Get
            LocalFisicoDestinoHabilitado = glfLocalFisicoDestinoHabilitado
        End Get

        Set(ByVal Value As Boolean)
            glfLocalFisicoDestinoHabilitado = Value
        End Set
    End Property

    ''' <summary>
    ''' In "ALMOXARIFADO" mode Form_Load passes this to subExibeCampoLote, which shows or hides the
    ''' lot fields and the grid's lot column.
    ''' </summary>
    Public Property ControlaLote() As Boolean
        Get
            ControlaLote = glfControleLote
        End Get
        Set(ByVal Value As Boolean)
            glfControleLote = Value
        End Set
    End Property

    ''' <summary>
    ''' Compared literally with "LOCALFISICO" and "ALMOXARIFADO". sbbButtonBar_Grava treats any
    ''' value other than "ALMOXARIFADO" as a save to the database, while sbbButtonBar_Limpa treats
    ''' any value other than "LOCALFISICO" like "ALMOXARIFADO".
    ''' </summary>
    Public Property TipoOperacao() As String
        Get
            TipoOperacao = glfTipoOperacao
        End Get
        Set(ByVal Value As String)
            glfTipoOperacao = Value
        End Set
    End Property

    ''' <summary>
    ''' Text placed into mskdtMovimento by Form_Load in "ALMOXARIFADO" mode.
    ''' </summary>
    Public Property DataMovimento() As String
        Get
            DataMovimento = glfDtMovimento
        End Get
        Set(ByVal Value As String)
            glfDtMovimento = Value
        End Set
    End Property

    ''' <summary>
    ''' Expected total quantity; Form_Load formats it into glfTotalMaterial, which
    ''' sbbButtonBar_Grava compares with the sum of the lines.
    ''' </summary>
    Public Property QuantidadeMat() As Double
        Get
            QuantidadeMat = glfQtde
        End Get

        Set(ByVal Value As Double)
            glfQtde = Value
        End Set
    End Property

    ''' <summary>
    ''' Material code shown in mskcdMaterial at load in "ALMOXARIFADO" mode.
    ''' </summary>
    Public Property CodMaterial() As Int32
        Get
            CodMaterial = glfcdMaterial
        End Get

        Set(ByVal Value As Int32)
            glfcdMaterial = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as String but stored in an Int16 field, so with Option Strict Off the text is
    ''' converted on assignment, and non-numeric text raises a conversion error.
    ''' </summary>
    Public Property AlmoxarifadoOrigem() As String
        Get
            AlmoxarifadoOrigem = glfAlmoxarifadoOrigem
        End Get

        Set(ByVal Value As String)
            glfAlmoxarifadoOrigem = Value
        End Set
    End Property

    ''' <summary>
    ''' Destination warehouse code copied into mskcdAlmoxarifadoDestino at load in "ALMOXARIFADO"
    ''' mode.
    ''' </summary>
    Public Property AlmoxarifadoDestino() As Int16
        Get
            AlmoxarifadoDestino = glfAlmoxarifadoDestino
        End Get

        Set(ByVal Value As Int16)
            glfAlmoxarifadoDestino = Value
        End Set
    End Property

    ''' <summary>
    ''' Works out the origin balance still free for new lines. It reads the stored balance, per lot
    ''' when the material has expiry control and per location otherwise, then subtracts every
    ''' pending line with the same origin code and lot text. Example: stored balance 10 and pending
    ''' lines of 3 and 2 for that origin and lot give 5, returned as text formatted with the balance
    ''' mask. On an exception it shows the message and the result stays unassigned.
    ''' </summary>
    Private Function funProcuraSaldoQuantidadeOrigem() As String
        Dim locSaldoQtde As Decimal

        Try
            'VERIFICA SE MATERIAL UTILIZA LOTE
            If [AS].Comum.modPROCURA.funProcurainVencimento(mskcdMaterial.Text) Then
                ' Lot materials use the lot number and validity date from the form, so mskLote and
                ' mskdtValidade must already be validated when this runs.
                locSaldoQtde = modCMVENLOC.funProcuraSaldoLoteLocal(CShort(mskcdAlmoxarifadoOrigem.Text), CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoOrigem.Text), mskLote.Text, mskdtValidade.FormattedText, 0)
            Else
                locSaldoQtde = funProcuraQtdeSaldoLocalFisico(CShort(mskcdAlmoxarifadoOrigem.Text), CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoOrigem.Text))
            End If

            'SUBTRAI AS TRANSFERENCIAS AINDA NAO GRAVADAS
            For locIndice = 1 To UBound(tabLocalFisico)
                If (tabLocalFisico(locIndice).cdLocalFisicoOrigem = mskcdLocalFisicoOrigem.Text) And (tabLocalFisico(locIndice).lote = mskLote.Text) Then
                    locSaldoQtde -= tabLocalFisico(locIndice).qtdeMaterial
                End If
            Next locIndice

            ' Returned as formatted text because callers put it straight into
            ' txtsldQuantidadeOrigem and convert it back with CDbl or TryParseDecimal.
            funProcuraSaldoQuantidadeOrigem = VB6Methods.Format6(locSaldoQtde, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' Runs the warehouse lookup; when the user picks an item (glbItemSelect not empty), it writes
    ''' the code and sends TAB so that leaving the field runs mskcdAlmoxarifadoDestino_Leave
    ''' validation.
    ''' </summary>
    Public Sub mskcdAlmoxarifadoDestino_ButtonClick()
        Try
            Call funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifadoDestino.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as for the destination; the TAB sent afterwards triggers
    ''' mskcdAlmoxarifadoOrigem_Leave, which validates the code and, in "LOCALFISICO" mode, copies
    ''' it to the destination.
    ''' </summary>
    Public Sub mskcdAlmoxarifadoOrigem_ButtonClick()
        Try
            Call funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifadoOrigem.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Location lookup for the destination; the chosen code goes through
    ''' mskcdLocalFisicoDestino_Leave once TAB moves focus.
    ''' </summary>
    Public Sub mskcdLocalFisicoDestino_ButtonClick()
        Try
            Call funConsultaTabela(18, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalFisicoDestino.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Origin location lookup. With the lot fields visible it lists only locations that have lot
    ''' movements for the origin warehouse, material and typed lot, grouped so that each location
    ''' appears once. Otherwise it lists locations whose SaldoLocalFisico balance for the warehouse
    ''' and material is above zero.
    ''' </summary>
    Public Sub mskcdLocalFisicoOrigem_ButtonClick()
        Try
            If picLote.Visible = True Then

                glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, LocalFisico.dsLocalFisico"
                glbSQL = glbSQL & " FROM LocalFisico, MovimentoLoteLocal"
                glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisicoReduzido = MovimentoLoteLocal.cdLocalFisicoReduzido"
                glbSQL = glbSQL & " AND MovimentoLoteLocal.cdAlmoxarifado = " & mskcdAlmoxarifadoOrigem.Text
                glbSQL = glbSQL & " AND MovimentoLoteLocal.cdMaterial = " & mskcdMaterial.Text
                ' The lot is put between double quotes, and any double quote inside it is doubled
                ' so the text stays one literal.
                glbSQL = glbSQL & " AND MovimentoLoteLocal.nrLote = """ & Replace(mskLote.Text, """", """""") & """"
                glbSQL = glbSQL & " AND LocalFisico.dsLocalFisico @"
                glbSQL = glbSQL & " GROUP BY LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, LocalFisico.dsLocalFisico"
                glbSQL = glbSQL & " ORDER BY cdLocalFisico"

                Call funConsultaTabela(56, "", False)

            Else

                ' Only the non-lot branch sets these lookup globals describing title, table,
                ' columns, widths and the returned field before the query is built.
                glbTituloConsulta = "Local Físico"
                glbNomeTabela = "LocalFisico"
                glbCampo = "cdLocalFisico cdLocalFisicoReduzido dsLocalFisico"
                glbNomeColunas = "[Código] [Reduzido] [Descrição]"
                glbTamanhoColunas = "[14] [10] [30]"
                glbRetorno = "cdLocalFisicoReduzido"

                glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, LocalFisico.dsLocalFisico"
                glbSQL = glbSQL & " FROM LocalFisico, SaldoLocalFisico"
                glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido"
                ' Val turns an empty or non-numeric field into 0, so the query returns no rows
                ' instead of failing to convert.
                glbSQL = glbSQL & " AND SaldoLocalFisico.cdAlmoxarifado = " & Val(mskcdAlmoxarifadoOrigem.Text)
                glbSQL = glbSQL & " AND SaldoLocalFisico.cdMaterial = " & Val(mskcdMaterial.Text)
                glbSQL = glbSQL & " AND SaldoLocalFisico.sldQuantidade > 0"
                glbSQL = glbSQL & " AND LocalFisico.dsLocalFisico @ ORDER BY LocalFisico.cdLocalFisico"

                Call funConsultaTabela(55, "", False)

            End If

            If glbItemSelect <> "" Then
                mskcdLocalFisicoOrigem.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the MaterialVencimento rows for the origin warehouse and material, earliest validity
    ''' first. The chosen value comes from supRetiraRetorno rather than glbItemSelect itself, and
    ''' the TAB then runs mskLote_Leave.
    ''' </summary>
    Public Sub mskLote_ButtonClick()
        Try
            glbSQL = "SELECT * FROM MaterialVencimento"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifadoOrigem.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            glbSQL = glbSQL & " ORDER BY dtValidade, nrLote"

            Call funConsultaTabela(999, "", False)

            If glbItemSelect <> "" Then
                mskLote.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The material lookup does nothing until the origin warehouse holds a non-zero value, because
    ''' the paged lookup is opened for the current form.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()
        Try
            If Val(mskcdAlmoxarifadoOrigem.Text) = 0 Then Exit Sub

            Call sugConsultaTabelaPaginada(Me.Form, 58, False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the entered lines, with two paths by TipoOperacao. "ALMOXARIFADO" only checks the
    ''' total and hands the lines back in memory. Every other value validates everything again,
    ''' checks that no later balance would turn negative, and then writes balances, movements,
    ''' monthly rows and lot movements inside one transaction under a multi-user lock. It is the
    ''' only method that writes to the database.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locSnpLoteLocal As VBLibrary.DAORecordset
        Dim locnrLancamento As Integer

        Dim locMovimentoLoteLocal As typMovimentoLoteLocal

        Dim locVlCusto As Object
        Dim locMesAno As String

        Dim locIndice As Int16

        On Error GoTo ErrorHandler

        ' Example: the caller passes 10; lines of 6 and 4 sum to 10 and are accepted, while 6 and
        ' 3 sum to 9, show the mismatch message and send focus back to the origin location.
        If TipoOperacao = "ALMOXARIFADO" Then

            Dim locQtdeTotalMaterial As Decimal

            locQtdeTotalMaterial = 0

            With Me
                For locIndice = 1 To UBound(tabLocalFisico)
                    locQtdeTotalMaterial = locQtdeTotalMaterial + tabLocalFisico(locIndice).qtdeMaterial
                Next
            End With

            If locQtdeTotalMaterial <> glfTotalMaterial Then
                supSMsgBox("Total do Material digitado não confere com a entrada.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
                Exit Sub
            End If

            ' The global array gets the same upper bound as tabLocalFisico, so the caller also
            ' reads it from index 1 and slot 0 stays empty.
            ReDim modCMLIB.glbTranLocalFisico(UBound(tabLocalFisico))

            With Me

                For locIndice = 1 To UBound(tabLocalFisico)

                    modCMLIB.glbTranLocalFisico(locIndice).cdLocalFisicoOrigem = Me.tabLocalFisico(locIndice).cdLocalFisicoOrigem
                    modCMLIB.glbTranLocalFisico(locIndice).dsLocalFisicoOrigem = Me.tabLocalFisico(locIndice).dsLocalFisicoOrigem

                    modCMLIB.glbTranLocalFisico(locIndice).cdLocalFisicoDestino = Me.tabLocalFisico(locIndice).cdLocalFisicoDestino
                    modCMLIB.glbTranLocalFisico(locIndice).dsLocalFisicoDestino = Me.tabLocalFisico(locIndice).dsLocalFisicoDestino

                    modCMLIB.glbTranLocalFisico(locIndice).qtdeMaterial = Me.tabLocalFisico(locIndice).qtdeMaterial
                    modCMLIB.glbTranLocalFisico(locIndice).lote = Me.tabLocalFisico(locIndice).lote
                    modCMLIB.glbTranLocalFisico(locIndice).dtValidade = Me.tabLocalFisico(locIndice).dtValidade

                Next

                ' Grava is disabled before the form closes, and the exit skips the form clearing
                ' at SaidaFunction.
                .sbbButtonBar.Buttons("Grava").Enabled = False

                supFechaForm()
                Exit Sub
            End With

        Else

            'VERIFICA SE OS CAMPOS DO CABEÇALHO DO FORM ESTÃO PREENCHIDOS CORRETAMENTE
            If Not supPermiteGravacao(Me.Form(), False, True) Then Exit Sub

            If ValidaCampos() = False Then Exit Sub

            ' At least one line must exist; with UBound 0 the user is sent back to the origin
            ' location.
            If UBound(tabLocalFisico) <= 0 Then
                supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
                Exit Sub
            End If

            ' Checked before the transaction: for each line it searches the origin location for
            ' movements dated strictly after the movement date whose stored running balance, minus
            ' this line's quantity, would fall below zero. Example: a later movement holding
            ' balance 3 against a line of 5 gives -2, so saving stops and the message shows that
            ' movement's date.
            For locIndice = 1 To UBound(Me.tabLocalFisico)

                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & Me.mskcdAlmoxarifadoOrigem.Text
                glbSQL = glbSQL & " AND cdMaterial = " & Me.mskcdMaterial.Text
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & tabLocalFisico(locIndice).cdLocalFisicoOrigem
                ' The date goes into the SQL as a #mm/dd/yyyy# literal, whatever the display
                ' format of the field.
                glbSQL = glbSQL & " AND dtMovimento >#" & (VB6Methods.Format6(Me.mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0)) & "#"
                glbSQL = glbSQL & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
                ' funConvNumAmericano writes the quantity with a dot as decimal separator, so the
                ' SQL text parses as a number.
                glbSQL = glbSQL & " AND (sldQuantidade - (" & modCMLIB.funConvNumAmericano(CDec(tabLocalFisico(locIndice).qtdeMaterial)) & "))" & " < 0"

                If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emSomenteLeitura, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoDynaset, glbPlataforma, snpMovimento) Then
                    Exit Sub
                End If

                If snpMovimento.EOF = False Then
                    supSMsgBox("Não é possível a gravação, pois o saldo do material " & vbCr & Me.mskcdMaterial.Text & " - " & funProcuraDaProduto(CInt(Me.mskcdMaterial.Text), 1, 0) & vbCr & "ficaria negativo em " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & ".", vbExclamation + vbOKOnly)
                    snpMovimento.Close()
                    Call supVoltaCampo(txtqtdeMaterial)
                    Exit Sub
                End If

                snpMovimento.Close()

            Next

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            ' supVerificaAutorizacao checks that the user may run "Grava" from the menu linked to
            ' the button bar before any transaction is opened.
            If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Grava") Then Exit Sub

            ' From here on, errors go to ErrorHandlerRollback, so an open transaction is rolled
            ' back instead of being left pending.
            On Error GoTo ErrorHandlerRollback

            supBeginTrans()

            ' The lock name combines "CTRLMULTIUSUARIO" with the origin warehouse code, so saves
            ' for the same warehouse block each other while the transaction lasts.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & Me.mskcdAlmoxarifadoOrigem.Text, glbPlataforma) Then
                supRollback()
                Exit Sub
            End If

            'Regrava a data de movimento para bloquear o update de outro usuário
            If Not funRegravaDtMovimento(CShort(Me.mskcdAlmoxarifadoOrigem.Text), CInt(Me.mskcdMaterial.Text), CDate(Me.mskdtMovimento.Text), Me.Form.Name) Then
                ' Errors are ignored during this rollback so that a failing rollback cannot jump
                ' back into the rollback handler.
                On Error Resume Next
                supRollback()
                Exit Sub
            End If

            ' Lines with quantity 0 are skipped entirely: no log, no balance change and no
            ' movement rows.
            For locIndice = 1 To UBound(Me.tabLocalFisico)

                If Me.tabLocalFisico(locIndice).qtdeMaterial <> 0 Then

                    ' A log entry is written for each line before any change; if logging fails,
                    ' the whole transaction is rolled back.
                    If Not supLogAtualizacao(mdiPrincipal.mnuTransfereLocalFisico, "INC MOVIMENTO TRANSFERÊNCIA LOCAL FÍSICO" & "-" & "cdAlmoxarifado:" & mskcdAlmoxarifadoOrigem.Text & ";" & "cdMaterial:" & mskcdMaterial.Text & ";" & "QtdeOperacao:" & (VB6Methods.Format6(CDec(Me.tabLocalFisico(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)) & ";" & "dtMovimento:" & mskdtMovimento.FormattedText & ";" & "nrLancamento:" & locnrLancamento & ";" & "cdLocalFisicoOrigem:" & Me.tabLocalFisico(locIndice).cdLocalFisicoOrigem & ";" & "cdLocalFisicoDestino:" & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino) Then
                        supRollback()
                        Exit Sub
                    End If

                    'Atualiza saldo nos locais físicos de origem
                    glbSQL = "SELECT * FROM SaldoLocalFisico "

                    glbSQL = glbSQL & " WHERE cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoOrigem.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & tabLocalFisico(locIndice).cdLocalFisicoOrigem

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emSomenteLeitura, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoDynaset, glbPlataforma, snpSaldoLocalFisico) Then
                        supRollback()
                        Exit Sub
                    End If

                    ' A missing origin balance row stops the save, since the unit cost and the new
                    ' balance both come from that row.
                    If snpSaldoLocalFisico.EOF Then
                        supRollback()
                        supSMsgBox("Erro de Leitura na Tabela Saldo Local Físico.", vbExclamation + vbOKOnly)
                        Exit Sub
                    End If

                    ' The unit cost is the origin value divided by the origin quantity. Example:
                    ' sldValor 100.00 and sldQuantidade 20 give 5, which prices both sides of the
                    ' transfer.
                    locVlCusto = funConverteDecimal(snpSaldoLocalFisico("sldValor").Value / snpSaldoLocalFisico("sldQuantidade").Value)

                    ' New origin balance = stored quantity minus the line quantity, formatted with
                    ' the balance mask. Example: 20 - 8 = 12.
                    locsldQuantidade = VB6Methods.Format6(snpSaldoLocalFisico("sldQuantidade").Value - CDec(Me.tabLocalFisico(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)

                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    ' The value is quantity times unit cost rounded to two decimals, not the old
                    ' value minus an amount. Example: 12 x 5 = 60.00.
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6((locsldQuantidade * locVlCusto), "0.00", 0, 0))
                    glbSQL = glbSQL & " WHERE cdMaterial = " & Me.mskcdMaterial.Text
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & Me.mskcdAlmoxarifadoOrigem.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & tabLocalFisico(locIndice).cdLocalFisicoOrigem

                    ' UPDATE and INSERT statements also go through supCreateRecordset, in
                    ' exclusive mode and without a recordset argument; a False result rolls
                    ' everything back.
                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoStaticCursor, glbPlataforma) Then
                        supRollback()
                        Exit Sub
                    End If

                    snpSaldoLocalFisico.Close()

                    ' Each movement row gets its own launch number, so one line uses two numbers:
                    ' one for the origin exit and one for the destination entry.
                    locnrLancamento = funProcuraProximoLancamento()

                    'Grava Movimento
                    glbSQL = "INSERT INTO MovimentoLocalFisico ("
                    glbSQL = glbSQL & "cdAlmoxarifado, "
                    glbSQL = glbSQL & "cdMaterial, "
                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                    glbSQL = glbSQL & "dtMovimento, "
                    glbSQL = glbSQL & "qtdeEntrada, "
                    glbSQL = glbSQL & "qtdeSaida, "
                    glbSQL = glbSQL & "sldQuantidade, "
                    glbSQL = glbSQL & "nrLancamento, "
                    glbSQL = glbSQL & "vlCusto) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Me.mskcdAlmoxarifadoOrigem.Text
                    glbSQL = glbSQL & ", " & Me.mskcdMaterial.Text
                    glbSQL = glbSQL & ", " & tabLocalFisico(locIndice).cdLocalFisicoOrigem
                    glbSQL = glbSQL & ", #" & (VB6Methods.Format6(Me.mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0)) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(Me.tabLocalFisico(locIndice).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & locnrLancamento
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCusto)
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoStaticCursor, glbPlataforma) Then
                        supRollback()
                        Exit Sub
                    End If

                    'Atualiza saldo nos locais físicos de destino
                    glbSQL = "SELECT * FROM SaldoLocalFisico "
                    glbSQL = glbSQL & " WHERE cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & tabLocalFisico(locIndice).cdLocalFisicoDestino

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emSomenteLeitura, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoDynaset, glbPlataforma, snpSaldoLocalFisico) Then
                        supRollback()
                        Exit Sub
                    End If

                    ' With no destination balance row, one is created with the line quantity and
                    ' quantity x cost. Otherwise the quantity is added and the whole row is priced
                    ' again at the origin unit cost. Example: existing 4 plus 8 gives 12, valued
                    ' 12 x 5 = 60.00.
                    If snpSaldoLocalFisico.EOF = True Then

                        locsldQuantidade = VB6Methods.Format6(CDec(Me.tabLocalFisico(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)

                        glbSQL = "INSERT INTO SaldoLocalFisico ("
                        glbSQL = glbSQL & "cdAlmoxarifado, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                        glbSQL = glbSQL & "sldQuantidade, "
                        glbSQL = glbSQL & "sldValor) "
                        glbSQL = glbSQL & "VALUES ("
                        glbSQL = glbSQL & Me.mskcdAlmoxarifadoDestino.Text
                        glbSQL = glbSQL & ", " & Me.mskcdMaterial.Text
                        glbSQL = glbSQL & ", " & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(Me.tabLocalFisico(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(Me.tabLocalFisico(locIndice).qtdeMaterial) * locVlCusto, "0.00", 0, 0))
                        glbSQL = glbSQL & ")"

                    Else

                        locsldQuantidade = VB6Methods.Format6(snpSaldoLocalFisico("sldQuantidade").Value + CDec(Me.tabLocalFisico(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)

                        glbSQL = "UPDATE SaldoLocalFisico SET "
                        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade * locVlCusto, "0.00", 0, 0))
                        glbSQL = glbSQL & " WHERE cdMaterial = " & Me.mskcdMaterial.Text
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & Me.mskcdAlmoxarifadoDestino.Text
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino

                    End If

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoStaticCursor, glbPlataforma) Then
                        supRollback()
                        Exit Sub
                    End If

                    snpSaldoLocalFisico.Close()

                    locnrLancamento = funProcuraProximoLancamento()

                    'Grava Movimento
                    glbSQL = "INSERT INTO MovimentoLocalFisico ("
                    glbSQL = glbSQL & "cdAlmoxarifado, "
                    glbSQL = glbSQL & "cdMaterial, "
                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                    glbSQL = glbSQL & "dtMovimento, "
                    glbSQL = glbSQL & "qtdeEntrada, "
                    glbSQL = glbSQL & "qtdeSaida, "
                    glbSQL = glbSQL & "sldQuantidade, "
                    glbSQL = glbSQL & "nrLancamento, "
                    glbSQL = glbSQL & "vlCusto) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Me.mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & ", " & Me.mskcdMaterial.Text
                    glbSQL = glbSQL & ", " & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino
                    glbSQL = glbSQL & ", #" & (VB6Methods.Format6(Me.mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0)) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(Me.tabLocalFisico(locIndice).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0))
                    glbSQL = glbSQL & ", " & locnrLancamento
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCusto)
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoStaticCursor, glbPlataforma) Then
                        supRollback()
                        Exit Sub
                    End If

                    ' MesAnoSaldo is the month before the movement date, built from characters 4-5
                    ' and 7-10 of the date text DateAdd returns, which assumes a dd/mm/yyyy
                    ' layout. Example: a movement in month 03 gives "02" followed by the
                    ' four-digit year.
                    locMesAno = Mid$(DateAdd("m", -1, Me.mskdtMovimento.FormattedText), 4, 2)
                    locMesAno = locMesAno & Mid$(DateAdd("m", -1, Me.mskdtMovimento.FormattedText), 7, 4)

                    ' Makes sure the destination location has a monthly balance row for that
                    ' previous month; a missing row is created with zero quantity and zero value.
                    glbSQL = "SELECT * FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = " & Me.mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & Me.mskcdMaterial.Text
                    glbSQL = glbSQL & " AND MesAnoSaldo = " & locMesAno
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino

                    If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoDynaset, glbPlataforma, locSnpLoteLocal) Then
                        supRollback()
                        Exit Sub
                    End If

                    If locSnpLoteLocal.EOF Then
                        glbSQL = "INSERT INTO SaldoLocalFisicoMensal ("
                        glbSQL = glbSQL & "cdAlmoxarifado, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "MesAnoSaldo, "
                        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                        glbSQL = glbSQL & "sldQuantidade, "
                        glbSQL = glbSQL & "sldValor) "
                        glbSQL = glbSQL & "VALUES ("
                        glbSQL = glbSQL & Me.mskcdAlmoxarifadoDestino.Text
                        glbSQL = glbSQL & ", " & Me.mskcdMaterial.Text
                        glbSQL = glbSQL & ", " & locMesAno
                        glbSQL = glbSQL & ", " & Me.tabLocalFisico(locIndice).cdLocalFisicoDestino
                        glbSQL = glbSQL & ", " & 0
                        glbSQL = glbSQL & ", " & 0
                        glbSQL = glbSQL & ")"

                        If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emExclusivo, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoStaticCursor, glbPlataforma) Then
                            supRollback()
                            Exit Sub
                        End If

                    End If

                    'Atualiza LoteLocal no ALMOXARIFADO DE DESTINO
                    If picLote.Visible = True Then

                        ' The lot array is created again with indices 0 and 1 for each line, and
                        ' only element 1 is filled and passed on.
                        glbLoteLocal = New [AS].Comum.glbTabMaterial(1) {}

                        ' The lot movement header carries the destination movement's launch number
                        ' and starts with the origin warehouse for the withdrawal.
                        locMovimentoLoteLocal.inAlteracao = 0
                        locMovimentoLoteLocal.nrLancamento = locnrLancamento
                        locMovimentoLoteLocal.dtMovimento = mskdtMovimento.FormattedText
                        locMovimentoLoteLocal.cdMaterial = mskcdMaterial.Text
                        locMovimentoLoteLocal.cdAlmoxarifado = CInt(mskcdAlmoxarifadoOrigem.Text)

                        'ESTORNA DO LOCAL FISICO ORIGEM
                        'LoteLocal
                        glbLoteLocal(1).cdMaterial = mskcdMaterial.Text
                        glbLoteLocal(1).cdLocalFisico = Val(tabLocalFisico(locIndice).cdLocalFisicoOrigem)

                        glbLoteLocal(1).lote = tabLocalFisico(locIndice).lote
                        glbLoteLocal(1).dtValidade = tabLocalFisico(locIndice).dtValidade

                        ' The negative quantity makes funGravaMovimentoLoteLocal take the lot out
                        ' of the origin location.
                        glbLoteLocal(1).qtdeMaterial = CDec(tabLocalFisico(locIndice).qtdeMaterial) * (-1)

                        If Not funGravaMovimentoLoteLocal(locMovimentoLoteLocal, glbLoteLocal) Then 'FAZ A GRAVAÇÃO DO LOTELOCAL E DO MOVIMENTOLOTELOCAL
                            Exit Sub
                        End If

                        'SOMA NO LOCAL FISICO DESTINO
                        locMovimentoLoteLocal.cdAlmoxarifado = mskcdAlmoxarifadoDestino.Text

                        'LoteLocal
                        glbLoteLocal(1).cdMaterial = mskcdMaterial.Text
                        glbLoteLocal(1).cdLocalFisico = Val(tabLocalFisico(locIndice).cdLocalFisicoDestino)

                        glbLoteLocal(1).lote = tabLocalFisico(locIndice).lote
                        glbLoteLocal(1).dtValidade = tabLocalFisico(locIndice).dtValidade

                        glbLoteLocal(1).qtdeMaterial = Me.tabLocalFisico(locIndice).qtdeMaterial

                        If Not funGravaMovimentoLoteLocal(locMovimentoLoteLocal, glbLoteLocal) Then 'FAZ A GRAVAÇÃO DO LOTELOCAL E DO MOVIMENTOLOTELOCAL
                            Exit Sub
                        End If

                    End If

                    locSnpLoteLocal.Close()

                End If

            Next

            ' The commit runs only after every line has gone through, so any earlier rollback
            ' leaves all balances as they were.
            supCommitTrans()

        End If

' Reached only on the database path after commit; the form is cleared for the next transfer.
SaidaFunction:

        Call supLimpaForm(Me.Form)
        Exit Sub

' Handles errors raised before the transaction starts. supVerificaErro decides the outcome: a
' warning retries the failing statement with Resume, continue mode clears the form, and anything
' else just leaves.
ErrorHandler:

        Select Case supVerificaErro(Err)

            Case enuTipoErro.emWarning
                Resume
            Case enuTipoErro.emModoContinuar
                Call supLimpaForm(Me.Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

        Exit Sub

' Shows the translated error and then rolls back, ignoring any further error so the handler cannot
' loop.
ErrorHandlerRollback:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        On Error Resume Next
        supRollback()

    End Sub

    ''' <summary>
    ''' Resets the form for a new entry. In "LOCALFISICO" mode it clears the header, fills the
    ''' default warehouse and hides the lot fields. In other modes it reloads descriptions for the
    ''' codes the caller filled in. It then clears the line fields, empties tabLocalFisico and the
    ''' grid, and sets which fields are enabled and where focus goes.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            'INICIALIZA OS CONTROLES DO FORM PAI
            If TipoOperacao = "LOCALFISICO" Then
                Call mskcdAlmoxarifadoOrigem.Clear()
                ' A default warehouse of 0 means none is configured, so the origin field stays
                ' empty.
                If glbcdAlmoxarifadoPadrao <> 0 Then mskcdAlmoxarifadoOrigem.Text = glbcdAlmoxarifadoPadrao
                Call mskcdAlmoxarifadoDestino.Clear()

                Call mskcdMaterial.Clear()
                lblDsUnidade.Caption = ""
                Call mskdtMovimento.Clear()

                mskcdMaterial.Enabled = True

                subExibeCampoLote(False)
            Else
                ' CShort and CInt here need the header fields already filled; in "ALMOXARIFADO"
                ' mode Form_Load fills them before the first paint clears the form.
                mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifadoDestino.Text))
                mskcdAlmoxarifadoOrigem.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifadoOrigem.Text))
                mskcdMaterial.Description = funProcuradsMaterial(CInt(mskcdMaterial.Text))
                lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(mskcdMaterial.Text))
            End If

            'INICIALIZA OS CONTROLES DE LOCAL FISICO
            panTotQuantidade.Text = ""
            Call mskcdLocalFisicoOrigem.Clear()
            Call mskcdLocalFisicoDestino.Clear()
            Call txtqtdeMaterial.Clear()
            Call txtsldQuantidadeOrigem.Clear()
            Call txtsldQuantidadeDestino.Clear()

            sbbButtonBar.Buttons("Grava").Enabled = False

            Call mskLote.Clear()
            Call mskdtValidade.Clear()

            'VERIFICA SE JÁ FORAM DIGITADOS OS CAMPOS DO CABEÇALHO
            If TipoOperacao = "ALMOXARIFADO" Then
                mskcdAlmoxarifadoOrigem.Enabled = False
                mskcdAlmoxarifadoDestino.Enabled = False

                mskcdMaterial.Enabled = False
                mskdtMovimento.Enabled = False

                Call subHabilitarFrameLocalFisico()
            Else
                mskcdAlmoxarifadoOrigem.Enabled = True
                mskcdAlmoxarifadoDestino.Enabled = False

                mskcdMaterial.Enabled = True
                mskdtMovimento.Enabled = True

                ' In "LOCALFISICO" mode line entry stays closed until mskdtMovimento_Leave accepts
                ' the date and enables the frame.
                fraLocalFisico.Enabled = False
            End If

            ' ReDim to 0 discards every pending line; the grid row count follows, so Fetch never
            ' asks for a removed row.
            ReDim tabLocalFisico(0)
            trgLocalfisico.Rows = 0
            trgLocalfisico.Refresh(0)

            ' The total panel shows a formatted zero only in "ALMOXARIFADO" mode; in "LOCALFISICO"
            ' mode it stays blank until the first line is added.
            If TipoOperacao = "ALMOXARIFADO" Then Call TotalizaQuantidade()

            If TipoOperacao = "LOCALFISICO" Then
                Call supVoltaCampo(mskcdAlmoxarifadoOrigem)
            ElseIf picLote.Visible Then
                Call supVoltaCampo(mskLote)
            Else
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
            End If

            ' The quantity masks are applied again on every clear, so the fields follow the
            ' current quantity mask settings.
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterial)
            txtsldQuantidadeOrigem.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterial)
            txtsldQuantidadeDestino.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterial)

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the line entry area. Outside the desktop environment, supAmbienteDesktop returns False
    ''' and the two balance fields and the validity date are disabled, leaving only location, lot
    ''' and quantity editable.
    ''' </summary>
    Private Sub subHabilitarFrameLocalFisico()
        fraLocalFisico.Enabled = True
        If Not supAmbienteDesktop() Then
            Me.txtsldQuantidadeDestino.Enabled = False
            Me.txtsldQuantidadeOrigem.Enabled = False
            Me.mskdtValidade.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Prepares the controller: empties the line list and, in "ALMOXARIFADO" mode, copies the
    ''' caller's property values into the header controls before the first paint clears the form.
    ''' </summary>
    Public Sub Form_Load()
        Try
            ReDim tabLocalFisico(0)

            If TipoOperacao = "ALMOXARIFADO" Then
                mskcdAlmoxarifadoOrigem.Text = AlmoxarifadoOrigem 'Alterado para oferecer o almoxarifado de origem preenchido
                mskcdAlmoxarifadoDestino.Text = AlmoxarifadoDestino
                mskcdMaterial.Text = CodMaterial
                ' Commas in the quantity mask become dots before formatting, because in a Format
                ' pattern a dot marks the decimal place and a comma groups thousands.
                glfTotalMaterial = VB6Methods.Format6(QuantidadeMat, Replace$(glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterial), ",", "."), 0, 0)
                mskdtMovimento.Text = DataMovimento
                subExibeCampoLote(glfControleLote)
                mskcdLocalFisicoDestino.Enabled = glfLocalFisicoDestinoHabilitado
            End If

            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)

            Call supCentralizaForm(Me.Form)

            locPrimeiraVez = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The form is cleared on the first paint only; later repaints do nothing because
    ''' locPrimeiraVez is then False.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            'EXECUTA OS PROCEDIMENTOS NECESSÁRIOS PARA EXIBIÇÃO DO FORMULÁRIO
            If locPrimeiraVez Then
                locPrimeiraVez = False

                Call supLimpaForm(Me.Form())
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the recordsets that were ever assigned; Cancel is left unchanged, so the unload goes
    ''' ahead, and errors go to supTrataErro.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            'FECHA REGISTROS ABERTOS
            If Not snpMovimento Is Nothing Then
                snpMovimento.Close()
            End If

            If Not snpSaldoLocalFisico Is Nothing Then
                snpSaldoLocalFisico.Close()
            End If

        Catch ex As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Destination warehouse checks in order: filled, registered (non-blank description), user
    ''' permission, then funAlmoxarifadoTransferencia and funAlmoxEmInventario, where a True result
    ''' rejects without a message here. Each failure returns focus to the field, and only passing
    ''' every check returns True.
    ''' </summary>
    Private Function ValidaCdAlmoxarifadoDestino() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifadoDestino) Then
                Exit Function
            End If

            mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifadoDestino.Text))

            If String.IsNullOrWhiteSpace(mskcdAlmoxarifadoDestino.Description) Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifadoDestino.Text)) Then

                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function

            End If

            If funAlmoxarifadoTransferencia(CShort(mskcdAlmoxarifadoDestino.Text), True) Then
                Call supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            If funAlmoxEmInventario(CShort(mskcdAlmoxarifadoDestino.Text)) Then
                Call supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' A valid destination warehouse is locked so that it cannot change while lines are entered.
    ''' </summary>
    Public Sub mskcdAlmoxarifadoDestino_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifadoDestino) Then Exit Sub

            If Not ValidaCdAlmoxarifadoDestino() Then Exit Sub

            mskcdAlmoxarifadoDestino.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Revalidates the header in a fixed order: origin warehouse, destination warehouse, date,
    ''' material. The first failure stops the chain, and its own message and focus change stand.
    ''' Only sbbButtonBar_Grava calls it.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not ValidaCdAlmoxarifadoOrigem() Then Exit Function

            If Not ValidaCdAlmoxarifadoDestino() Then Exit Function

            If Not ValidaDtMovimento() Then Exit Function

            If Not ValidaCdMaterial() Then Exit Function

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Same checks as ValidaCdAlmoxarifadoDestino, applied to the origin warehouse field.
    ''' </summary>
    Private Function ValidaCdAlmoxarifadoOrigem() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifadoOrigem) Then
                Exit Function
            End If

            mskcdAlmoxarifadoOrigem.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifadoOrigem.Text))

            If String.IsNullOrWhiteSpace(mskcdAlmoxarifadoOrigem.Description) Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifadoOrigem)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifadoOrigem.Text)) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdAlmoxarifadoOrigem)
                Exit Function
            End If

            If funAlmoxarifadoTransferencia(CShort(mskcdAlmoxarifadoOrigem.Text), True) Then
                Call supVoltaCampo(mskcdAlmoxarifadoOrigem)
                Exit Function
            End If

            If funAlmoxEmInventario(CShort(mskcdAlmoxarifadoOrigem.Text)) Then
                Call supVoltaCampo(mskcdAlmoxarifadoOrigem)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' After the origin warehouse is accepted it is locked. In "LOCALFISICO" mode it is also copied
    ''' into the destination warehouse, so both sides of every line belong to one warehouse.
    ''' </summary>
    Public Sub mskcdAlmoxarifadoOrigem_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifadoOrigem) Then Exit Sub

            If Not ValidaCdAlmoxarifadoOrigem() Then Exit Sub

            mskcdAlmoxarifadoOrigem.Enabled = False

            If TipoOperacao = "LOCALFISICO" Then
                mskcdAlmoxarifadoDestino.Text = mskcdAlmoxarifadoOrigem.Text
                mskcdAlmoxarifadoDestino.Description = mskcdAlmoxarifadoOrigem.Description
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Destination location checks: filled, different from the origin (only in "LOCALFISICO" mode),
    ''' registered and not of nature "S". A rejected code is cleared before focus returns to the
    ''' field.
    ''' </summary>
    Private Function ValidaCdLocalFisicoDestino() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supCampoPreenchido(mskcdLocalFisicoDestino) Then
                Exit Function
            End If

            'VÁLIDA SE LOCAL FÍSICO DE DESTINO É O MESMO DO ORIGEM
            If TipoOperacao = "LOCALFISICO" Then

                If mskcdLocalFisicoDestino.Text = mskcdLocalFisicoOrigem.Text Then
                    supSMsgBox("Local físico de origem deve ser diferente do de destino.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdLocalFisicoDestino)
                    Exit Function
                End If

            End If

            mskcdLocalFisicoDestino.Description = funProcuraDsLocalFisico(CInt(mskcdLocalFisicoDestino.Text))

            If String.IsNullOrWhiteSpace(mskcdLocalFisicoDestino.Description) Then
                supSMsgBox("Local Físico não cadastrado.", vbExclamation + vbOKOnly)
                Call mskcdLocalFisicoDestino.Clear()
                Call supVoltaCampo(mskcdLocalFisicoDestino)
                Exit Function
            End If

            If funProcuraNaturezaLocalFisico(CInt(mskcdLocalFisicoDestino.Text)) = "S" Then
                supSMsgBox("Local Físico possui subníveis cadastrados, não pode ser utilizado.", vbExclamation + vbOKOnly)
                Call mskcdLocalFisicoDestino.Clear()
                Call supVoltaCampo(mskcdLocalFisicoDestino)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Validates the destination location and shows its current balance in the destination
    ''' warehouse.
    ''' </summary>
    Public Sub mskcdLocalFisicoDestino_Leave()
        Try
            'Alterado devido tela de transferencia interna (quando transferir de lote para local fisico)
            If LCase(Me.Form.Tag) <> "futura" Then
                If Not supValidaCampo(mskcdLocalFisicoDestino) Then Exit Sub
            Else
                Me.Form.Tag = ""
            End If

            ' Leaving the destination empty after at least one line exists moves focus to the
            ' button bar, ending line entry.
            If mskcdLocalFisicoDestino.Text = "" And UBound(tabLocalFisico) > 0 Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If Not ValidaCdLocalFisicoDestino() Then Exit Sub

            txtsldQuantidadeDestino.Text = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(CShort(mskcdAlmoxarifadoDestino.Text), CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoDestino.Text)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Full check for one line before it is stored: lot first when lots are shown (without moving
    ''' focus), then origin, destination and quantity.
    ''' </summary>
    Private Function ValidaCamposLocalFisico() As Boolean
        Dim retorno As Boolean = False

        Try
            If picLote.Visible = True Then
                If ValidaLote(False) = False Then Exit Function
            End If

            If Not ValidaCdLocalFisicoOrigem() Then Exit Function

            If Not ValidaCdLocalFisicoDestino() Then Exit Function

            If Not ValidaQtdeMaterial() Then Exit Function

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Origin location checks: filled, registered and not of nature "S". It then fills
    ''' txtsldQuantidadeOrigem from funProcuraSaldoQuantidadeOrigem and rejects a zero free balance.
    ''' </summary>
    Private Function ValidaCdLocalFisicoOrigem() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supCampoPreenchido(mskcdLocalFisicoOrigem) Then
                Exit Function
            End If

            mskcdLocalFisicoOrigem.Description = funProcuraDsLocalFisico(CInt(mskcdLocalFisicoOrigem.Text))

            If String.IsNullOrWhiteSpace(mskcdLocalFisicoOrigem.Description) Then
                supSMsgBox("Local Físico não cadastrado.", vbExclamation + vbOKOnly)
                Call mskcdLocalFisicoOrigem.Clear()
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
                Exit Function
            End If

            If funProcuraNaturezaLocalFisico(CInt(mskcdLocalFisicoOrigem.Text)) = "S" Then
                supSMsgBox("Local Físico possui subníveis cadastrados, não pode ser utilizado.", vbExclamation + vbOKOnly)
                Call mskcdLocalFisicoOrigem.Clear()
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
                Exit Function
            End If

            txtsldQuantidadeOrigem.Text = funProcuraSaldoQuantidadeOrigem()

            ' Example: stored balance 5 with pending lines of 5 for the same origin and lot leaves
            ' 0, so the location is cleared with "no balance" even though the table still shows 5.
            If CDbl(txtsldQuantidadeOrigem.Text) = 0 Then
                supSMsgBox("Local Físico não possui saldo.", vbExclamation + vbOKOnly)
                Call mskcdLocalFisicoOrigem.Clear()
                Call supVoltaCampo(mskcdLocalFisicoOrigem)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Validates the origin location on leave and, while the destination field is disabled, fills
    ''' and validates the destination automatically.
    ''' </summary>
    Public Sub mskcdLocalFisicoOrigem_Leave()
        Try
            If Not supValidaCampo(mskcdLocalFisicoOrigem) Then Exit Sub

            ' An empty origin after at least one line exists moves focus to the button bar, ending
            ' line entry.
            If mskcdLocalFisicoOrigem.Text = "" And UBound(tabLocalFisico) > 0 Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If Not ValidaCdLocalFisicoOrigem() Then Exit Sub

            'Alterado devido tela de transferencia interna (quando transferir de lote para local fisico)
            If Not mskcdLocalFisicoDestino.Enabled Then
                mskcdLocalFisicoDestino.Text = mskcdLocalFisicoOrigem.Text
                If UBound(tabLocalFisico) <> 0 Then mskcdLocalFisicoDestino.Text = tabLocalFisico(1).cdLocalFisicoOrigem
                Me.Form.Tag = "FUTURA"
                Call mskcdLocalFisicoDestino_Leave()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Enter, or a material code 14 characters long, sends TAB to move to the next field.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If

            If Len(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Material checks. Codes longer than 6 characters or non-numeric are treated as manufacturer
    ''' codes and replaced by the internal code from funProcuraCdMaterialFabrica; for example a
    ''' 5-digit number is used as typed. The material must then have a description, pass
    ''' funVerificaMaterial and use physical location control (funProcurainLocalFisico not 0).
    ''' </summary>
    Private Function ValidaCdMaterial() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Function
            End If

            If (Len(mskcdMaterial.Text) > 6) Or (Not IsNumeric(mskcdMaterial.Text)) Then

                Dim locCdMaterial As String : locCdMaterial = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

                If Not String.IsNullOrWhiteSpace(locCdMaterial) Then
                    mskcdMaterial.Text = locCdMaterial
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

            End If

            mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

            If mskcdMaterial.Description = "" Then
                supSMsgBox("Material não cadastrado ou não é material de consumo.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(mskcdMaterial.Text))

            If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
                Call supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            If funProcurainLocalFisico(CInt(mskcdMaterial.Text)) = 0 Then
                supSMsgBox("Este Material não utiliza o controle de Local Físico, não sendo possível utilizar a transferência. " & vbCr & "Para fazê-lo, vá a cadastro do mesmo e altere seus parâmetros.",
                           vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Grid column 1 holds the lot (see trgLocalFisico_Fetch), so it is shown and hidden together
    ''' with the lot panel.
    ''' </summary>
    Private Sub subExibeCampoLote(ByVal parExibir As Boolean)
        picLote.Visible = parExibir
        trgLocalfisico.ColumnVisible(1) = parExibir
    End Sub

    ''' <summary>
    ''' Locks the accepted material and, if the material uses expiry control, shows the lot fields
    ''' and moves focus to the lot. It never hides them; sbbButtonBar_Limpa does that in
    ''' "LOCALFISICO" mode.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If Not ValidaCdMaterial() Then Exit Sub

            mskcdMaterial.Enabled = False
            If funProcurainVencimento(CInt(mskcdMaterial.Text)) Then
                subExibeCampoLote(True)
                Call supVoltaCampo(mskLote)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the date field gets focus it is overwritten with funProcuraDtMovimento for the
    ''' origin warehouse, provided the warehouse is filled.
    ''' </summary>
    Public Sub mskdtMovimento_Enter()
        Try
            If Not supCampoPreenchido(mskcdAlmoxarifadoOrigem) Then
                Exit Sub
            End If

            mskdtMovimento.Text = funProcuraDtMovimento(CShort(mskcdAlmoxarifadoOrigem.Text))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Date checks: valid date, rejected when funDataMaior returns True, then accepted for the
    ''' origin warehouse by funVerificaDtMovimento.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        Dim retorno As Boolean = False

        Dim locMsgErro As String : locMsgErro = ""

        Try
            If Not supValidaData(Me.mskdtMovimento, locMsgErro) Then Exit Function

            If funDataMaior(mskdtMovimento) Then Exit Function

            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifadoOrigem.Text), CDate(mskdtMovimento.FormattedText)) Then
                Call supVoltaCampo(mskdtMovimento)
                Exit Function
            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' A date without an origin warehouse is cleared. An accepted date is locked and opens the line
    ''' entry frame, which starts line entry in "LOCALFISICO" mode.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not supCampoPreenchido(mskcdAlmoxarifadoOrigem) Then
                mskdtMovimento.Clear()
                Exit Sub
            End If

            If Not ValidaDtMovimento() Then Exit Sub

            Me.mskdtMovimento.Enabled = False

            subHabilitarFrameLocalFisico()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the lot exists and fills its validity date into mskdtValidade. parSaidaCampo is
    ''' True from mskLote_Leave, which then sends focus to the origin location, and False from
    ''' ValidaCamposLocalFisico, which leaves focus alone. The inner Finally closes the recordset
    ''' even when Exit Function leaves through the missing-lot branch.
    ''' </summary>
    Private Function ValidaLote(parSaidaCampo As Boolean) As Boolean
        Dim retorno As Boolean = False
        Dim snpLoteLocal As VBLibrary.DAORecordset

        Try
            If Not supCampoPreenchido(mskLote) Then
                Exit Function
            End If

            'VERIFICA SE LOTE EXISTE
            glbSQL = " SELECT dtValidade FROM MaterialVencimento"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifadoOrigem.Text 'O cadastro de LoteLocal é feito com almoxarifado de origem
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
            ' Single quotes in the lot are doubled so the value stays one SQL string literal.
            glbSQL = glbSQL & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, enuTipoLeituraRecordset.emSomenteLeitura, glbDatabase, glbDataBaseODBC, TipoRecordset.emUsoDynaset, glbPlataforma, snpLoteLocal) Then
                Call supVoltaCampo(mskLote)
                Exit Function
            End If

            Try
                If Not snpLoteLocal.EOF Then
                    mskdtValidade.Text = snpLoteLocal("dtValidade").Value
                    If parSaidaCampo Then Call supVoltaCampo(mskcdLocalFisicoOrigem)

                Else
                    supSMsgBox("Lote não cadastrado.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskLote)
                    Exit Function

                End If
            Finally
                snpLoteLocal.Close()
            End Try

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' The lot is turned to upper case before validation, so lookups and line matching see the same
    ''' text.
    ''' </summary>
    Public Sub mskLote_Leave()
        Try
            If Not supValidaCampo(mskLote) Then Exit Sub

            mskLote.Text = UCase$(mskLote.Text)

            ' An empty lot, once lines exist and Grava is enabled, moves focus to the button bar
            ' instead of reporting an error.
            If mskLote.Text = "" And UBound(tabLocalFisico) > 0 And sbbButtonBar.Buttons("Grava").Enabled = True Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            Call ValidaLote(True)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the quantities of all lines into the total panel. It uses its own Short loop variable,
    ''' so the shared locIndice field is not touched. Example: lines of 2.5 and 1.5 show 4 formatted
    ''' with the decimal quantity mask.
    ''' </summary>
    Private Sub TotalizaQuantidade()
        Try
            Dim locQtdeMaterial As Decimal : locQtdeMaterial = 0

            For locIndice As Short = 1 To UBound(tabLocalFisico)
                locQtdeMaterial += tabLocalFisico(locIndice).qtdeMaterial
            Next

            panTotQuantidade.Text = VB6Methods.Format6(locQtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterialDecimal), 0, 0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked line back into the entry fields and recalculates both balances. Leaving
    ''' the quantity field afterwards finds the line by origin and destination (and lot) and
    ''' overwrites its quantity instead of adding a new line. RowIndex 0 means no row is selected.
    ''' </summary>
    Public Sub trgLocalFisico_DblClick()
        Try
            If trgLocalfisico.RowIndex() = 0 Then Exit Sub

            mskcdLocalFisicoOrigem.Text = tabLocalFisico(trgLocalfisico.RowIndex).cdLocalFisicoOrigem
            mskcdLocalFisicoOrigem.Description = tabLocalFisico(trgLocalfisico.RowIndex).dsLocalFisicoOrigem

            mskcdLocalFisicoDestino.Text = tabLocalFisico(trgLocalfisico.RowIndex).cdLocalFisicoDestino
            mskcdLocalFisicoDestino.Description = tabLocalFisico(trgLocalfisico.RowIndex).dsLocalFisicoDestino

            txtqtdeMaterial.Text = tabLocalFisico(trgLocalfisico.RowIndex).qtdeMaterial

            txtsldQuantidadeOrigem.Text = funProcuraSaldoQuantidadeOrigem()
            txtsldQuantidadeDestino.Text = VB6Methods.Format6(funProcuraQtdeSaldoLocalFisico(CShort(mskcdAlmoxarifadoDestino.Text), CInt(mskcdMaterial.Text), CInt(mskcdLocalFisicoDestino.Text)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeSaldoMaterial), 0, 0)

            Call supVoltaCampo(mskcdLocalFisicoOrigem)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub trgLocalfisico_RowDelete(ByVal Row As Integer)
        Try
            Dim locCodRegistro As Short

            For locCodRegistro = Row To UBound(tabLocalFisico) - 1
                tabLocalFisico(locCodRegistro) = tabLocalFisico(locCodRegistro + 1)
            Next

            ReDim Preserve tabLocalFisico(UBound(tabLocalFisico) - 1)

            trgLocalfisico.Rows = UBound(tabLocalFisico)
            trgLocalfisico.Refresh(0)

            Call TotalizaQuantidade()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies grid text on demand: Row is used directly as the 1-based line index, and columns 1
    ''' to 6 are lot, origin code, origin code and description, destination code, destination code
    ''' and description, and formatted quantity. Any other column leaves Value as it was.
    ''' </summary>
    Public Sub trgLocalFisico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgLocalfisico.Fetch
        Try
            Select Case col
                Case 1
                    Value = tabLocalFisico(Row).lote
                Case 2
                    Value = tabLocalFisico(Row).cdLocalFisicoOrigem
                Case 3
                    Value = tabLocalFisico(Row).cdLocalFisicoOrigem & " - " & tabLocalFisico(Row).dsLocalFisicoOrigem
                Case 4
                    Value = tabLocalFisico(Row).cdLocalFisicoDestino
                Case 5
                    Value = tabLocalFisico(Row).cdLocalFisicoDestino & " - " & tabLocalFisico(Row).dsLocalFisicoDestino
                Case 6
                    Value = VB6Methods.Format6(tabLocalFisico(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterialDecimal), 0, 0)
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Enter on a grid row loads that line into the entry fields like a double click, but does not
    ''' recalculate the balance fields.
    ''' </summary>
    Public Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = vbKeyReturn Then

                mskcdLocalFisicoOrigem.Text = tabLocalFisico(trgLocalfisico.RowIndex).cdLocalFisicoOrigem
                mskcdLocalFisicoOrigem.Description = tabLocalFisico(trgLocalfisico.RowIndex).dsLocalFisicoOrigem

                mskcdLocalFisicoDestino.Text = tabLocalFisico(trgLocalfisico.RowIndex).cdLocalFisicoDestino
                mskcdLocalFisicoDestino.Description = tabLocalFisico(trgLocalfisico.RowIndex).dsLocalFisicoDestino

                txtqtdeMaterial.Text = tabLocalFisico(trgLocalfisico.RowIndex).qtdeMaterial

                Call supVoltaCampo(mskcdLocalFisicoOrigem)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity must be filled and numeric, and in both named modes must not exceed the free
    ''' origin balance shown. Text that does not parse counts as 0 through TryParseDecimal. Example:
    ''' free balance 5 rejects 6 and accepts 5. Any other TipoOperacao skips the balance check.
    ''' </summary>
    Private Function ValidaQtdeMaterial() As Boolean
        Dim retorno As Boolean = False

        Try
            If Not supNumericoPreenchido(txtqtdeMaterial, True) Then
                Exit Function
            End If

            If TipoOperacao = "LOCALFISICO" Then
                If TryParseDecimal(txtqtdeMaterial.Text, 0D) > TryParseDecimal(txtsldQuantidadeOrigem.Text, 0D) Then
                    supSMsgBox("Quantidade digitada maior que saldo.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(txtqtdeMaterial)
                    Exit Function
                End If

            ElseIf TipoOperacao = "ALMOXARIFADO" Then
                If TryParseDecimal(txtqtdeMaterial.Text, 0D) > TryParseDecimal(txtsldQuantidadeOrigem.Text, 0D) Then
                    supSMsgBox("Quantidade digitada maior que saldo.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(txtqtdeMaterial)
                    Exit Function
                End If

            End If

            retorno = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Stores the line once all its fields pass ValidaCamposLocalFisico. The key is origin and
    ''' destination, plus lot when lots are shown: a matching line gets the new quantity, otherwise
    ''' a new line is added at the end. Either way the entry fields are cleared, Grava is enabled,
    ''' the total is recalculated, and focus returns to the lot or the origin location.
    ''' </summary>
    Public Sub txtqtdeMaterial_Leave()
        Try
            If Not supValidaCampo(txtqtdeMaterial) Then Exit Sub

            If Not ValidaCamposLocalFisico() Then Exit Sub

            trgLocalfisico.Enabled = True

            With Me
                ' With Me lets the loop use the class-level locIndice field through the leading
                ' dot.
                For .locIndice = 1 To UBound(.tabLocalFisico)
                    If picLote.Visible = True Then
                        If (.tabLocalFisico(.locIndice).cdLocalFisicoOrigem = Me.mskcdLocalFisicoOrigem.Text) And (.tabLocalFisico(.locIndice).cdLocalFisicoDestino = Me.mskcdLocalFisicoDestino.Text) And (.tabLocalFisico(.locIndice).lote = Me.mskLote.Text) Then
                            .tabLocalFisico(.locIndice).qtdeMaterial = VB6Methods.Format6(Me.txtqtdeMaterial.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterialDecimal), 0, 0)
                            .trgLocalfisico.RowIndex = .locIndice
                            .trgLocalfisico.Refresh(.locIndice)
                            GoTo SaidaPreenchimento
                        End If
                    Else
                        If (.tabLocalFisico(.locIndice).cdLocalFisicoOrigem = Me.mskcdLocalFisicoOrigem.Text) And (.tabLocalFisico(.locIndice).cdLocalFisicoDestino = Me.mskcdLocalFisicoDestino.Text) Then
                            .tabLocalFisico(.locIndice).qtdeMaterial = VB6Methods.Format6(Me.txtqtdeMaterial.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterialDecimal), 0, 0)
                            .trgLocalfisico.RowIndex = .locIndice
                            .trgLocalfisico.Refresh(.locIndice)
                            GoTo SaidaPreenchimento
                        End If
                    End If

                Next .locIndice
            End With

            ' The array grows by one while keeping the existing lines, so the new line sits at the
            ' new UBound.
            ReDim Preserve tabLocalFisico(UBound(tabLocalFisico) + 1)

            tabLocalFisico(UBound(tabLocalFisico)).cdLocalFisicoOrigem = mskcdLocalFisicoOrigem.Text
            tabLocalFisico(UBound(tabLocalFisico)).dsLocalFisicoOrigem = mskcdLocalFisicoOrigem.Description

            tabLocalFisico(UBound(tabLocalFisico)).cdLocalFisicoDestino = mskcdLocalFisicoDestino.Text
            tabLocalFisico(UBound(tabLocalFisico)).dsLocalFisicoDestino = mskcdLocalFisicoDestino.Description

            tabLocalFisico(UBound(tabLocalFisico)).qtdeMaterial = VB6Methods.Format6(txtqtdeMaterial.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.emQtdeMaterialDecimal), 0, 0)

            ' Lot and validity are stored only for lot materials; other lines keep them unset,
            ' which funProcuraSaldoQuantidadeOrigem matches against an empty lot.
            If picLote.Visible = True Then
                tabLocalFisico(UBound(tabLocalFisico)).lote = mskLote.Text
                tabLocalFisico(UBound(tabLocalFisico)).dtValidade = mskdtValidade.FormattedText
            End If

            ' The grid row count follows the line count, and the new line is selected before the
            ' refresh.
            trgLocalfisico.Rows = UBound(tabLocalFisico)
            trgLocalfisico.RowIndex = UBound(tabLocalFisico)
            trgLocalfisico.Refresh(0)

' Shared exit for both the update and the add: resets the entry fields for the next line.
SaidaPreenchimento:

            Call mskcdLocalFisicoOrigem.Clear()
            Call txtsldQuantidadeOrigem.Clear()

            Call mskcdLocalFisicoDestino.Clear()
            Call txtsldQuantidadeDestino.Clear()

            txtqtdeMaterial.Clear()

            sbbButtonBar.Buttons("Grava").Enabled = True

            Call TotalizaQuantidade()

            If picLote.Visible Then
                supVoltaCampo(mskLote)
            Else
                supVoltaCampo(mskcdLocalFisicoOrigem)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The form is passed to SUControlador; the public control fields are not assigned in this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
