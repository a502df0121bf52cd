' Drives a screen that prints a per-material stock ledger for a date range, optionally narrowed by
' management unit, warehouse, classification and material. The form's controls are handed in
' through the properties below, and the Leave and ButtonClick handlers validate each filter, fill
' its Description and store lookup state in the loc fields. sbbButtonBar_Imprime reads that state
' to build one SQL query in glbSQL and passes the recordset to subImprimeLivroRazao, which prints
' one block per material and counts blocks in locTotalPaginas. When chkEmitirTermo is checked, an
' opening/closing term quoting that count is printed afterwards, so it must follow the ledger.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports VisualBasic6_Support

''' <summary>
''' Event handlers here share state through the class fields and through globals such as glbSQL,
''' glbItemSelect and glbCondicaoSQL, so a handler's result can depend on which handlers ran before
''' it.
''' </summary>
Public Class clrLivroRazao
    Inherits SUControlador

    Private _mskdtInicial As ISUMask
    Private _mskdtFinal As ISUMask
    Private _mskCdAlmoxarifado As ISUMask
    Private _mskClassificacao As ISUMask
    Private _mskcdMaterial As ISUMask
    Private _chkListaObsReq As ISUCheckBox
    Private _chkEmitirTermo As ISUCheckBox
    Private _ssfraTermo As ISUFrame
    Private _SSPanel1 As ISUPictureBox
    Private _mskUnidadeGestora As ISUMask
    Private _sbbButtonBar As ISUButtonBar
    Private _optPorCodigo As ISUOptionButton
    Private _optPorDescricao As ISUOptionButton
    Private _ocxRegistro As ISUMask
    Private _ocxDaFirma As ISUMask
    Private _ocxFarmacia As ISUMask
    Private _ocxFarmaceutico As ISUMask
    Private _ocxNumero As ISUMask
    Private _ocxEstabelecida As ISUMask
    Private _ocxEstado As ISUMask
    Private _ocxNaCidade As ISUMask
    Private _ocxInscEst As ISUMask
    Private _ocxInscEstGeral As ISUMask
    Private _ocxLocalData As ISUMask

    ''' <summary>
    ''' The Form used by Form_Load and Form_Paint is not declared in this class; it comes through
    ''' the base SUControlador built from parForm here.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Report header text passed to both supInicializaRelatorio calls; Form_Load builds it by
    ''' wrapping the client name in "&lt;@" and "@&gt;".
    ''' </summary>
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Both date strings are passed to supValidaData in the date Leave handlers and again in
    ''' Imprime, which formats them as mm/dd/yyyy into the query.
    ''' </summary>
    Private locdtFinal As String = ""
    Private locdtInicial As String = ""
    ''' <summary>
    ''' Full classification code of the last classification accepted by mskClassificacao_Leave;
    ''' Imprime uses it as a LIKE prefix when locLike is nonzero.
    ''' </summary>
    Private locCdClassificacao As String = ""
    ''' <summary>
    ''' 0 means the print filters on the exact reduced classification code; -1 (set when the
    ''' classification row has inNatureza = "S") switches the filter to a prefix match on
    ''' locCdClassificacao.
    ''' </summary>
    Private locLike As Short
    ''' <summary>
    ''' Count of ledger lines printed; Imprime zeroes it before each print and subImprimeLivroRazao
    ''' adds one per row.
    ''' </summary>
    Private locqtde As Double
    ''' <summary>
    ''' Starts at 1 for the first material block and grows by one for every repeated block header;
    ''' the term of opening/closing prints it as the book's sheet count.
    ''' </summary>
    Private locTotalPaginas As Short
    ''' <summary>
    ''' Filled by fugValidaAlmoxarifadoPorUGInformada with the text shown when a warehouse is
    ''' rejected for the chosen management unit.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint and leave later repaints alone.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Every handler below dereferences these controls without a Nothing check, so all of them must
    ''' be assigned before any event is routed to this class.
    ''' </summary>
    Public Property mskdtInicial() As SUControls.ISUMask
        Get
            mskdtInicial = _mskdtInicial
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskdtInicial = Value
        End Set
    End Property

    Public Property mskdtFinal() As SUControls.ISUMask
        Get
            mskdtFinal = _mskdtFinal
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskdtFinal = Value
        End Set
    End Property

    Public Property mskCdAlmoxarifado() As SUControls.ISUMask
        Get
            mskCdAlmoxarifado = _mskCdAlmoxarifado
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskCdAlmoxarifado = Value
        End Set
    End Property

    Public Property mskClassificacao() As SUControls.ISUMask
        Get
            mskClassificacao = _mskClassificacao
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskClassificacao = Value
        End Set
    End Property

    Public Property mskcdMaterial() As SUControls.ISUMask
        Get
            mskcdMaterial = _mskcdMaterial
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskcdMaterial = Value
        End Set
    End Property

    Public Property chkListaObsReq() As SUControls.ISUCheckBox
        Get
            chkListaObsReq = _chkListaObsReq
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkListaObsReq = Value
        End Set
    End Property

    Public Property chkEmitirTermo() As SUControls.ISUCheckBox
        Get
            chkEmitirTermo = _chkEmitirTermo
        End Get
        Set(ByVal Value As SUControls.ISUCheckBox)
            _chkEmitirTermo = Value
        End Set
    End Property

    Public Property ssfraTermo() As SUControls.ISUFrame
        Get
            ssfraTermo = _ssfraTermo
        End Get
        Set(ByVal Value As SUControls.ISUFrame)
            _ssfraTermo = Value
        End Set
    End Property

    Public Property SSPanel1() As SUControls.ISUPictureBox
        Get
            SSPanel1 = _SSPanel1
        End Get
        Set(ByVal Value As SUControls.ISUPictureBox)
            _SSPanel1 = Value
        End Set
    End Property

    Public Property mskUnidadeGestora() As SUControls.ISUMask
        Get
            mskUnidadeGestora = _mskUnidadeGestora
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _mskUnidadeGestora = Value
        End Set
    End Property

    Public Property sbbButtonBar() As SUControls.ISUButtonBar
        Get
            sbbButtonBar = _sbbButtonBar
        End Get
        Set(ByVal Value As SUControls.ISUButtonBar)
            _sbbButtonBar = Value
        End Set
    End Property

    Public Property optPorCodigo() As SUControls.ISUOptionButton
        Get
            optPorCodigo = _optPorCodigo
        End Get
        Set(ByVal Value As SUControls.ISUOptionButton)
            _optPorCodigo = Value
        End Set
    End Property

    Public Property optPorDescricao() As SUControls.ISUOptionButton
        Get
            optPorDescricao = _optPorDescricao
        End Get
        Set(ByVal Value As SUControls.ISUOptionButton)
            _optPorDescricao = Value
        End Set
    End Property

    Public Property ocxRegistro() As SUControls.ISUMask
        Get
            ocxRegistro = _ocxRegistro
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxRegistro = Value
        End Set
    End Property

    Public Property ocxDaFirma() As SUControls.ISUMask
        Get
            ocxDaFirma = _ocxDaFirma
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxDaFirma = Value
        End Set
    End Property

    Public Property ocxFarmacia() As SUControls.ISUMask
        Get
            ocxFarmacia = _ocxFarmacia
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxFarmacia = Value
        End Set
    End Property

    Public Property ocxFarmaceutico() As SUControls.ISUMask
        Get
            ocxFarmaceutico = _ocxFarmaceutico
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxFarmaceutico = Value
        End Set
    End Property

    Public Property ocxNumero() As SUControls.ISUMask
        Get
            ocxNumero = _ocxNumero
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxNumero = Value
        End Set
    End Property

    Public Property ocxEstabelecida() As SUControls.ISUMask
        Get
            ocxEstabelecida = _ocxEstabelecida
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxEstabelecida = Value
        End Set
    End Property

    Public Property ocxEstado() As SUControls.ISUMask
        Get
            ocxEstado = _ocxEstado
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxEstado = Value
        End Set
    End Property

    Public Property ocxNaCidade() As SUControls.ISUMask
        Get
            ocxNaCidade = _ocxNaCidade
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxNaCidade = Value
        End Set
    End Property

    Public Property ocxInscEst() As SUControls.ISUMask
        Get
            ocxInscEst = _ocxInscEst
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxInscEst = Value
        End Set
    End Property

    Public Property ocxInscEstGeral() As SUControls.ISUMask
        Get
            ocxInscEstGeral = _ocxInscEstGeral
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxInscEstGeral = Value
        End Set
    End Property

    Public Property ocxLocalData() As SUControls.ISUMask
        Get
            ocxLocalData = _ocxLocalData
        End Get
        Set(ByVal Value As SUControls.ISUMask)
            _ocxLocalData = Value
        End Set
    End Property

#Region "Eventos"

    ''' <summary>
    ''' Runs the shared form setup helpers, builds the report header from glbGenericas.NomeCliente,
    ''' then sets the default sort option and hides the term frame.
    ''' </summary>
    Public Sub Form_Load()

        Try

            ' Any failure in these steps skips the rest, including InicializaCampos, and is shown
            ' as a critical message instead of propagating.
            Call supTornaLabelTransparente(Form)

            Call funMudaHelp(Form)

            Call supCentralizaForm(Form)

            Call supAtribuiPermissaoBotoes(Form)

            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

            Call InicializaCampos()

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Paint can fire many times; the flag is cleared before supLimpaForm so the form is cleared
    ''' exactly once, after it is first drawn.
    ''' </summary>
    Public Sub Form_Paint()
        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False

                Call supLimpaForm(Form)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same defaults sbbButtonBar_Limpa restores: sort by code and term frame hidden until
    ''' chkEmitirTermo is checked.
    ''' </summary>
    Private Sub InicializaCampos()

        Try

            optPorCodigo.Value = True
            optPorDescricao.Value = False
            ssfraTermo.Visible = False

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the lookup list and, when an item is chosen, writes it to the field and sends TAB so
    ''' focus leaves and mskcdAlmoxarifado_Leave validates the code.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' The management unit text is put in glbCondicaoSQL before the lookup runs, so
            ' whatever the lookup reads from it reflects the unit currently typed.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            Call funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskCdAlmoxarifado.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the warehouse code on leaving the field; a rejected code shows a message and
    ''' supVoltaCampo returns focus, while an accepted one locks the management unit field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Try

            If Not supValidaCampo(mskCdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(mskCdAlmoxarifado.Text) Then
                mskCdAlmoxarifado.Description = "TODOS"
            End If

            ' Exits for empty text and for any text whose Val is 0, e.g. "000", so such codes get
            ' no lookup and the management unit stays editable.
            If (String.IsNullOrEmpty(mskCdAlmoxarifado.Text)) Or (Val(mskCdAlmoxarifado.Text) = 0) Then Exit Sub

            locMensagem = ""

            ' Units are only checked against the warehouse when a code below 9990 is typed; e.g.
            ' "12" gives Val 12 and runs the UG check, while "9995" or an empty field falls
            ' through to the plain lookup below.
            If (mskUnidadeGestora.Text <> "") And (Val(mskUnidadeGestora.Text) < 9990) Then
                If Not fugValidaAlmoxarifadoPorUGInformada(MskCdAlmoxarifado.Text, MskUnidadeGestora.Text, locMensagem) Then
                    Call supSMsgBox(locMensagem, vbExclamation)

                    Call supVoltaCampo(mskCdAlmoxarifado)

                    Exit Sub
                End If

                mskCdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskCdAlmoxarifado.Text)
            Else
                mskCdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskCdAlmoxarifado.Text)

                ' An empty description from funProcuraDsAlmoxarifado is taken as "not registered";
                ' the UG branch above relies on the validator instead and does not test for it.
                If mskCdAlmoxarifado.Description = "" Then
                    Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)

                    Call supVoltaCampo(mskCdAlmoxarifado)

                    Exit Sub
                End If
            End If

            ' Runs for both branches, so even a registered warehouse that belongs to the unit is
            ' refused if the user lacks permission on it.
            If Not funPermissaoAlmoxarifado(mskCdAlmoxarifado.Text) Then
                Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                Call supVoltaCampo(mskCdAlmoxarifado)

                Exit Sub
            End If

            ' Once a warehouse is accepted the management unit can no longer change, keeping the
            ' two filters consistent; only sbbButtonBar_Limpa re-enables it.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-TAB pattern as the warehouse button, so mskcdMaterial_Leave performs the
    ''' validation.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()

        Try

            Call funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Accepts only registered materials whose type is 1, the same Produto.tpMaterial = 1 condition
    ''' the print query applies, so a material rejected here could never appear in the ledger
    ''' anyway.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()

        Try

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                mskcdMaterial.Description = "TODOS"
            End If

            ' As with the warehouse, empty text or a zero value such as "0" is treated as no
            ' filter and skips the lookup.
            If (String.IsNullOrEmpty(mskcdMaterial.Text)) Or (Val(mskcdMaterial.Text) = 0) Then Exit Sub

            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

            If mskcdMaterial.Description = "" Then
                Call supSMsgBox("Material não cadastrado.", vbExclamation)

                Call supVoltaCampo(mskcdMaterial)

                Exit Sub
            End If

            ' The description lookup runs first, so an unknown code reports "not registered"
            ' rather than the type message.
            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                Call supSMsgBox("Produto não é material de consumo.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)

                Exit Sub
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the warehouse and material buttons, this one resets glbItemSelect to Null6 after
    ''' copying it, so a later lookup does not see this selection.
    ''' </summary>
    Public Sub mskClassificacao_ButtonClick()

        Try

            Call funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskClassificacao.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the reduced classification code and records in locCdClassificacao and locLike how
    ''' Imprime should filter by it; Imprime relies on this having run for the current text.
    ''' </summary>
    Public Sub mskClassificacao_Leave()

        Dim rsClas As DAORecordset

        Try

            If Not supValidaCampo(mskClassificacao) Then Exit Sub

            If Trim(mskClassificacao.Text) = "" Then
                mskClassificacao.Description = "TODOS"
            End If

            ' Blank text keeps the previous locLike and locCdClassificacao, but Imprime adds no
            ' classification filter when the field is empty, so they are not read then.
            If Trim(mskClassificacao.Text) = "" Then Exit Sub

            ' Reset before the lookup so an unrecognised code cannot leave prefix matching on from
            ' an earlier classification.
            locLike = 0

            glbSQL = "SELECT * FROM Classificacao "

            ' Val turns the text into a number, so the value is concatenated without quotes; e.g.
            ' "07" becomes 7.
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & Val(mskClassificacao.Text)

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, rsClas) Then

                If rsClas.RecordCount = 0 Then
                    Call supSMsgBox("Classificação não cadastrada!", vbExclamation)

                    rsClas.Close()

                    Call supVoltaCampo(mskClassificacao)

                    Exit Sub
                End If

                mskClassificacao.Description = rsClas("dsclassificacao").Value

                locCdClassificacao = rsClas("cdClassificacao").Value

                ' Natureza rows select prefix matching: every classification whose full code
                ' starts with this one is included in the print.
                If rsClas("inNatureza").Value = "S" Then
                    locLike = -1
                End If

                rsClas.Close()
            Else
                ' When the recordset cannot be created, focus returns to the field without a
                ' message from this handler.
                Call supVoltaCampo(mskClassificacao)

                Exit Sub
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the end date and, when the start date is also valid, rejects an end date earlier than
    ''' the start.
    ''' </summary>
    Public Sub mskdtFinal_Leave()

        Try

            If supValidaCampo(mskdtFinal) Then
                If supCampoPreenchido(mskdtFinal) Then
                    If supValidaData(mskdtFinal, locdtFinal) Then
                        If supValidaData(mskdtInicial, locdtInicial) Then
                            ' DateDiff counts days from the first argument to the second, so it is
                            ' positive when the start date is later; e.g. final 01/03 and initial
                            ' 05/03 give 4 and the end date is refused.
                            If DateDiff("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText) > 0 Then
                                Call supSMsgBox("Data final não pode ser menor que a data inicial!", vbExclamation)
                                Call supVoltaCampo(mskdtFinal)
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Only validates the start date on its own; the ordering check against the end date is done in
    ''' mskdtFinal_Leave.
    ''' </summary>
    Public Sub mskdtInicial_Leave()

        Try

            If supValidaCampo(mskdtInicial) Then
                If supCampoPreenchido(mskdtInicial) Then
                    If Not supValidaData(mskdtInicial, locdtInicial) Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' This button tests glbItemSelect with IsNull rather than comparing with "", and clears it
    ''' afterwards before TAB moves focus to the Leave handler.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            Call funConsultaTabela(78, "", False)

            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' A typed unit must pass fugValidaPermissaoUG for the current user; a valid one gets its
    ''' description from modCMUG.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            If mskUnidadeGestora.Text <> "" Then
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    Call supVoltaCampo(mskUnidadeGestora)

                    Exit Sub
                Else
                    mskUnidadeGestora.Description = modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                End If
            End If

            ' Reached both for a valid unit and for an empty field, so after the first exit from
            ' this field the unit is fixed until sbbButtonBar_Limpa.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' The frame holding the term fields (registro, firma, farmácia, etc.) is shown only while the
    ''' box is checked; focus stays on the check box either way.
    ''' </summary>
    Public Sub chkEmitirTermo_Click()

        Try

            If chkEmitirTermo.Value = CheckState.Checked Then

                ssfraTermo.Visible = True

                Call supVoltaCampo(chkEmitirTermo)

            Else

                ssfraTermo.Visible = False

                Call supVoltaCampo(chkEmitirTermo)

            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Builds and runs the ledger query from the current filters, prints the ledger through
    ''' subImprimeLivroRazao and, if requested, the opening/closing term.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Dim rsLivroRazao As DAORecordset

        Try

            If Trim(mskCdAlmoxarifado.Text) = "" Then
                mskCdAlmoxarifado.Description = "TODOS"
            End If

            If Trim(mskClassificacao.Text) = "" Then
                mskClassificacao.Description = "TODOS"
            End If

            If Trim(mskcdMaterial.Text) = "" Then
                mskcdMaterial.Description = "TODOS"
            End If

            ' Both dates must pass supValidaData; a failure exits silently apart from whatever
            ' supValidaData itself shows.
            If supValidaData(mskdtInicial, locdtInicial) Then

                If supValidaData(mskdtFinal, locdtFinal) Then

                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                    glbSQL = "SELECT Movimento.dtMovimento, Movimento.cdOperacao, Movimento.nrDocumento, Movimento.qtdeEntrada,"
                    glbSQL = glbSQL & " Movimento.qtdeSaida, Movimento.sldQuantidade, Movimento.nrRequisicao, Movimento.nrBaixaInservivel,"
                    glbSQL = glbSQL & " Movimento.cdAlmoxarifado, Movimento.cdMaterial, Produto.daMaterial, Almoxarifado.cdUnidadeGestora"

                    ' Classificacao is joined only when a classification filter will be added
                    ' below; otherwise including it would multiply rows without a join condition.
                    If mskClassificacao.Text <> "" Then
                        glbSQL = glbSQL & " FROM Movimento Movimento, Produto Produto, Classificacao Classificacao"
                    Else
                        glbSQL = glbSQL & " FROM Movimento Movimento, Produto Produto"
                    End If

                    ' Always joined so each row carries cdUnidadeGestora for the unit filter and
                    ' for the report header.
                    glbSQL = glbSQL & " , Almoxarifado"

                    ' The # delimiters and mm/dd/yyyy order are the Jet/Access date literal form,
                    ' independent of the dd/mm/yyyy order shown on screen.
                    glbSQL = glbSQL & " WHERE Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "
                    glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "
                    ' Rows with zero in both quantity columns are dropped, so they never reach the
                    ' ledger.
                    glbSQL = glbSQL & " AND (Movimento.qtdeEntrada <> 0 OR Movimento.qtdeSaida <> 0)"
                    glbSQL = glbSQL & " AND Produto.cdMaterial = Movimento.cdMaterial AND Produto.tpMaterial = 1"
                    glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = Movimento.cdAlmoxarifado"


                    ' Same 9990 threshold as mskcdAlmoxarifado_Leave: codes of 9990 or more, or an
                    ' empty field, add no unit filter.
                    If (mskUnidadeGestora.Text <> "") And (Val(mskUnidadeGestora.Text) < 9990) Then
                        glbSQL = glbSQL & " AND Almoxarifado.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
                    End If

                    If mskCdAlmoxarifado.Text <> "" Then
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskCdAlmoxarifado.Text)
                    Else
                        ' Without a warehouse filter the ledger still covers only warehouses
                        ' listed in PermissaoAlmoxarifado for glbCdUsuario, mirroring the
                        ' single-warehouse permission check.
                        glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                        glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
                        glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
                    End If

                    If mskcdMaterial.Text <> "" Then
                        glbSQL = glbSQL & " AND Movimento.cdMaterial = " & Val(mskcdMaterial.Text)
                    End If

                    If mskClassificacao.Text <> "" Then
                        glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                        ' Uses locLike and locCdClassificacao from the last
                        ' mskClassificacao_Leave; "*" is the Jet LIKE wildcard, so the condition
                        ' matches all codes starting with the stored prefix.
                        If locLike = 0 Then
                            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskClassificacao.Text)
                        Else
                            ' Single quotes in the stored code are doubled so they stay inside the
                            ' SQL string literal.
                            glbSQL = glbSQL & " AND cdClassificacao LIKE '" & Replace(locCdClassificacao, "'", "''") & "*'"
                        End If
                    End If

                    ' The ledger printer detects a new material only by comparing each row's
                    ' cdMaterial with the previous one. Both sort orders must therefore keep each
                    ' material's rows together, with dtMovimento last so each block runs in date
                    ' order.
                    If optPorCodigo.Value Then
                        glbSQL = glbSQL & " ORDER BY Movimento.cdMaterial, Movimento.dtMovimento"
                    Else
                        glbSQL = glbSQL & " ORDER BY Produto.daMaterial, Movimento.cdMaterial, Movimento.dtMovimento"
                    End If

                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, rsLivroRazao) Then

                        ' An empty result shows a message, closes the recordset and restores the
                        ' pointer before leaving.
                        If rsLivroRazao.EOF Then
                            Call supSMsgBox("Não existe movimento para esse filtro!", vbInformation)
                            rsLivroRazao.Close()
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            Exit Sub
                        Else
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                            ' The pointer goes back to normal while supInicializaRelatorio runs
                            ' and to the hourglass only if it succeeds.
                            If supInicializaRelatorio(59, locCabecalho, Nothing) Then

                                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                                locqtde = 0

                                ' subImprimeLivroRazao closes the recordset itself, so this path
                                ' does not close it; it also sets locTotalPaginas, which the term
                                ' below prints.
                                Call subImprimeLivroRazao(rsLivroRazao)

                                Call supFinalizaRelatorio(Nothing)

                                ' The term is a second, separate report session, printed only
                                ' after the ledger so the sheet count is final.
                                If chkEmitirTermo.Value = CheckState.Checked Then

                                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                    If supInicializaRelatorio(62, locCabecalho, Nothing) Then
                                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("                                            ANEXO XIX", "<N>")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("                                TERMO DE ABERTURA/ENCERRAMENTO", "<N>")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        ' locTotalPaginas here is the number of material blocks
                                        ' printed in the ledger just finished.
                                        Call supImprimeLinha("                        Este livro que contém " & locTotalPaginas & " folhas numeradas tipograficamente à ", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             máquina, servirá para o", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Registro de " & ocxRegistro.Text, "<N>")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             da firma " & ocxDaFirma.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Farmácia " & ocxFarmacia.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Farmacêutico(a) " & ocxFarmaceutico.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Estabelecido à " & ocxEstabelecida.Text & " Nº " & ocxNumero.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Cidade de " & ocxNaCidade.Text & " Estado de " & ocxEstado.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Inscrição Estadual nº " & ocxInscEst.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Inscrição no Cadastro Geral do Contribuinte do Ministério da Fazenda", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("             Nº " & ocxInscEstGeral.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("            " & ocxLocalData.Text, "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("", "")
                                        Call supImprimeLinha("                                 __________________________________________________", "")
                                        Call supImprimeLinha("                                   (assinatura e carimbo da autoridade sanitária)  ", "")
                                        Call supFinalizaRelatorio(Nothing)
                                    End If
                                End If
                            Else
                                ' When the ledger report cannot start, the recordset opened above
                                ' is closed here, since subImprimeLivroRazao never ran.
                                rsLivroRazao.Close()
                                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If

                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            ' Reached only after a successful print, with or without the term.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Prints a filter header, then walks the recordset, starting a new page and block header
    ''' whenever cdMaterial changes, and writing one line per movement; it closes the recordset on
    ''' every path that leaves without an exception.
    ''' </summary>
    Public Sub subImprimeLivroRazao(ByVal snpParametro As DAORecordset)

        Dim STCabReg As String = ""
        Dim STRodReg As String = ""
        Dim STHistorico As String = ""
        Dim STTexto As String = ""
        Dim STObservacao As String = ""
        Dim vlrEntrada As Decimal
        Dim vlrSaida As Decimal
        Dim vlrPerdas As Decimal
        Dim intEmpresa As Integer
        Dim intMudaEmpresa As Integer
        Dim rsObsReq As DAORecordset


        Try

            Call supImprimeLinha("", "")

            Call supImprimeLinha("Período.........: " & mskdtInicial.Text & " até " & mskdtFinal.Text, "<N>")

            If ((mskUnidadeGestora.Text = "") Or (Val(mskUnidadeGestora.Text) >= 9990)) Then
                If mskCdAlmoxarifado.Text = "" Then
                    Call supImprimeLinha("Unidade Gestora.: " & "-" & "TODOS", "<N>")
                Else
                    Call supImprimeLinha("Unidade Gestora.: " & VB6Methods.Format6(snpParametro("cdUnidadeGestora").Value, "0000", 0, 0) & " - " & modCMUG.FunRetornaDsUnidadeGestora(snpParametro("cdUnidadeGestora").Value), "<N>")
                End If
            Else
                Call supImprimeLinha("Unidade Gestora.: " & VB6Methods.Format6(mskUnidadeGestora.Text, "0000", 0, 0) & " - " & mskUnidadeGestora.Description, "<N>")
            End If

            Call supImprimeLinha("Almoxarifado....: " & mskCdAlmoxarifado.Text & "-" & mskCdAlmoxarifado.Description, "<N>")
            Call supImprimeLinha("Classificação...: " & mskClassificacao.Text & "-" & mskClassificacao.Description, "<N>")
            Call supImprimeLinha("Material........: " & mskcdMaterial.Text & "-" & mskcdMaterial.Description, "<N>")
            Call supImprimeLinha("", "")

            ' The header block above read the current row; MoveFirst ensures the ledger starts at
            ' the first row.
            snpParametro.MoveFirst()

            Call supImprimeLinha(snpParametro("cdMaterial").Value & " - " & snpParametro("daMaterial").Value, "<N>")
            Call supImprimeLinha("", "")

            ' intEmpresa holds the material of the block being printed and intMudaEmpresa the
            ' material of the current row; they start equal so the first row prints no page break.
            intEmpresa = snpParametro("cdMaterial").Value

            intMudaEmpresa = snpParametro("cdMaterial").Value

            STCabReg = "Data       Historico                                                              Movimento                         Estoque  Ass. do Tecnico Observações"
            STRodReg = "                                                                Entrada            Saída           Perdas"

            locTotalPaginas = 1

            Call supImprimeLinha(STCabReg, "")
            Call supImprimeLinha(STRodReg, "")

            Call supImprimeLinha("", "")

            ' Change detection only compares neighbouring rows, which is why both ORDER BY options
            ' in Imprime keep each material's rows together.
            While Not snpParametro.EOF

                ' A cancelled report stops the loop but still reaches snpParametro.Close below.
                If glbRelatorioCancelado Then
                    Exit While
                End If

                ' E.g. materials 10, 10, 20: after the second row intMudaEmpresa becomes 20, so
                ' the third row emits a form feed (Chr(12)), a fresh block header for 20 and
                ' raises locTotalPaginas to 2.
                If intEmpresa <> intMudaEmpresa Then

                    Call supImprimeLinha(Chr(12), "")

                    Call supImprimeLinha("", "")

                    Call supImprimeLinha("", "")

                    glbSaltouPagina = True

                    intEmpresa = intMudaEmpresa

                End If

                ' Prints the block header whenever glbSaltouPagina is true, including when it was
                ' just set above for a new material; each header counts one more sheet.
                If glbSaltouPagina Then
                    Call supImprimeLinha("", "")

                    Call supImprimeLinha(snpParametro("cdMaterial").Value & " - " & snpParametro("daMaterial").Value, "<N>")

                    Call supImprimeLinha("", "")

                    STCabReg = "Data       Historico                                                              Movimento                         Estoque  Ass. do Tecnico Observações"
                    STRodReg = "                                                                Entrada            Saída           Perdas"

                    Call supImprimeLinha(STCabReg, "")

                    Call supImprimeLinha(STRodReg, "")

                    Call supImprimeLinha("", "")

                    locTotalPaginas = locTotalPaginas + 1

                End If

                ' Each operation fills at most one of the three quantity columns; an operation not
                ' listed below leaves all three at zero and keeps the previous row's STHistorico
                ' text.
                vlrEntrada = 0
                vlrSaida = 0
                vlrPerdas = 0

                Select Case snpParametro("cdOperacao").Value
                    Case Enum_TipoOperacao.Implantacao
                        STHistorico = "Implantação de Saldo"
                        vlrEntrada = snpParametro("qtdeEntrada").Value

                    Case Enum_TipoOperacao.Requisicao
                        STHistorico = "Requisição"
                        vlrSaida = snpParametro("qtdeSaida").Value

                    Case Enum_TipoOperacao.RequisicaoImediato
                        STHistorico = "Requisição de aplicação imediata"
                        vlrSaida = snpParametro("qtdeSaida").Value

                    Case Enum_TipoOperacao.DevolucaoRequisicao
                        STHistorico = "Devolução de requisição"
                        vlrEntrada = snpParametro("qtdeEntrada").Value

                    Case Enum_TipoOperacao.DevolucaoNota
                        STHistorico = "Devolução da Nota"
                        vlrSaida = snpParametro("qtdeSaida").Value

                    Case Enum_TipoOperacao.TransferenciaSaida
                        STHistorico = "Transferência de saída"
                        vlrSaida = snpParametro("qtdeSaida").Value

                    Case Enum_TipoOperacao.TransferenciaEntrada
                        STHistorico = "Transferência de entrada"
                        vlrEntrada = snpParametro("qtdeEntrada").Value

                    Case Enum_TipoOperacao.NotaFiscal
                        STHistorico = "Nota Fiscal"
                        vlrEntrada = snpParametro("qtdeEntrada").Value

                    Case Enum_TipoOperacao.InventarioEntrada
                        STHistorico = "Acerto Inventário de entrada"
                        vlrEntrada = snpParametro("qtdeEntrada").Value

                    ' Inventory and unserviceable write-offs go to the Perdas column rather than
                    ' Saída, even though both read qtdeSaida.
                    Case Enum_TipoOperacao.InventarioSaida
                        STHistorico = "Acerto Inventário de saída"
                        vlrPerdas = snpParametro("qtdeSaida").Value

                    Case Enum_TipoOperacao.BaixaInservivel
                        STHistorico = "Baixa de inservível"
                        vlrPerdas = snpParametro("qtdeSaida").Value

                End Select

                ' With the box checked, each row runs its own query for the requisition
                ' observation, matching nrRequisicao as a quoted string within the row's
                ' warehouse.
                If chkListaObsReq.Value = CheckState.Checked Then

                    ' Appending "" turns a Null nrRequisicao into an empty string before quotes
                    ' are doubled.
                    glbSQL = "select dsObservacao from Requisicao where nrRequisicao = '" & Replace(snpParametro("nrRequisicao").Value & "", "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(snpParametro("cdAlmoxarifado").Value)

                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, rsObsReq) Then

                        STObservacao = ""

                        If Not rsObsReq.EOF Then
                            STObservacao = rsObsReq("dsObservacao").Value
                        End If

                        rsObsReq.Close()

                    Else
                        snpParametro.Close()
                        Exit Sub
                    End If
                Else
                    STObservacao = ""
                End If

                ' The line is built in a 170-character buffer; the width and position numbers
                ' passed with each field (10 at 1, 47 at 12, 13 at 59, 76, 93 and 111, 15 at 126)
                ' must stay aligned with STCabReg and STRodReg.
                STTexto = Space(170)
                Call supMontaLinha(STTexto, VB6Methods.Format6(snpParametro("dtMovimento").Value, "dd/mm/yyyy", 0, 0), 10, "E", 1)
                ' For rows whose cdOperacao is 15 the history shows nrBaixaInservivel; every other
                ' row shows nrDocumento.
                Call supMontaLinha(STTexto, STHistorico & " " & If(snpParametro("cdOperacao").Value = 15, snpParametro("nrBaixaInservivel").Value, snpParametro("nrDocumento").Value), 47, "E", 12)

                Call supMontaLinha(STTexto, VB6Methods.Format6(vlrEntrada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada), 0, 0), 13, "D", 59)
                Call supMontaLinha(STTexto, VB6Methods.Format6(vlrSaida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada), 0, 0), 13, "D", 76)
                Call supMontaLinha(STTexto, VB6Methods.Format6(vlrPerdas, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada), 0, 0), 13, "D", 93)

                ' sldQuantidade is the balance stored on the movement row, printed as is rather
                ' than recomputed from the columns.
                Call supMontaLinha(STTexto, VB6Methods.Format6(snpParametro("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada), 0, 0), 13, "D", 111)

                Call supMontaLinha(STTexto, "_______________", 15, "E", 126)

                ' When an observation is printed, the line is sent with "<CR>" and the observation
                ' is wrapped beside it before the same line is printed again normally.
                If Not IsNull(STObservacao) Then
                    Call supImprimeLinha(STTexto, "<CR>")
                    Call supWordWrapString(STObservacao, 30, 140, True)
                End If

                Call supImprimeLinha(STTexto, "")

                locqtde = locqtde + 1

                STTexto = ""

                ' The next row's material is read right after moving, so the comparison at the top
                ' of the loop sees the change before that row prints.
                snpParametro.MoveNext()

                If Not snpParametro.EOF Then
                    intMudaEmpresa = snpParametro("cdMaterial").Value
                End If

            End While

            snpParametro.Close()

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Restores every filter, option and term field to the InicializaCampos defaults and re-enables
    ''' the management unit field, which the Leave handlers lock.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskdtInicial.Clear()

            mskdtFinal.Clear()

            mskCdAlmoxarifado.Clear()
            ' Clear is followed by an explicit Description reset so the old lookup text does not
            ' linger in the fields.
            mskCdAlmoxarifado.Description = ""

            mskClassificacao.Clear()
            mskClassificacao.Description = ""

            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""

            chkListaObsReq.Value = System.Windows.Forms.CheckState.Unchecked

            chkEmitirTermo.Value = System.Windows.Forms.CheckState.Unchecked

            optPorCodigo.Value = True
            optPorDescricao.Value = False
            ssfraTermo.Visible = False

            ocxRegistro.Clear()
            ocxDaFirma.Clear()
            ocxFarmacia.Clear()
            ocxFarmaceutico.Clear()
            ocxEstabelecida.Clear()
            ocxNumero.Clear()
            ocxNaCidade.Clear()
            ocxEstado.Clear()
            ocxInscEst.Clear()
            ocxInscEstGeral.Clear()
            ocxLocalData.Clear()

            mskUnidadeGestora.Clear()
            ' This is the only place the unit field is re-enabled after mskUnidadeGestora_Leave or
            ' mskcdAlmoxarifado_Leave disabled it.
            mskUnidadeGestora.Enabled = True

            Call supVoltaCampo(mskdtInicial)

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region

End Class
