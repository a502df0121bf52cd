' Validates and looks up the filter fields of a project consumption report, and resets them to
' their defaults. Each Leave handler checks its masked field with supValidaCampo and fills the
' matching label from a lookup. It then locks the code field and label so the choice cannot change
' until subInicializaCampos re-enables everything. The material lookup reads mskcdClasseReduzido,
' so a classification should be entered before the material. The Paint handler clears the form
' once on first paint, and the properties expose the controls the handlers work on.
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrRelatorioConsumoProjeto
    Inherits SULibrary.SUControlador

    Private locCabecalho As String = ""
    ''' <summary>
    ''' The current date texts, passed to supValidaData together with the matching masked date field
    ''' when that field is left.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    Private locSQL As String = ""
    ''' <summary>
    ''' Classification code, cleared together with the classification field and label whenever the
    ''' form is reset.
    ''' </summary>
    Private locCdClassificacao As String = ""
    Private locMensagem As String = ""

    ''' <summary>
    ''' Runs when the material code field is left: ensures a product type is checked, looks up the
    ''' material's name within the typed classification, and checks the material's type against the
    ''' checked types.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Not supValidaCampo(Me.mskcdMaterial) Then
                Exit Sub
            End If

            ' With no product type checked, the type test below could never pass, so the first
            ' type is forced on, matching the default set by subInicializaCampos.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' An empty code leaves here, but only after the type default above, so leaving a blank
            ' field still leaves one type checked.
            If String.IsNullOrEmpty(Me.mskcdMaterial.Text) Then
                Exit Sub
            End If

            ' Val turns the classification text into a number: a blank field gives 0, and "12A"
            ' gives 12, since Val stops at the first non-numeric character.
            Me.lbldaMaterial.Caption = funProcuraDaProduto(Me.mskcdMaterial.Text, 0, Val(Me.mskcdClasseReduzido.Text))

            ' An empty name means the material was not found or is outside the classification; the
            ' user is sent back to the material field.
            If Me.lbldaMaterial.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbExclamation)
                Call supVoltaCampo(Me.mskcdMaterial)
                Exit Sub
            End If

            Dim iTipoMaterial As Short

            iTipoMaterial = funProcuraTpMaterial(Me.mskcdMaterial.Text)
            ' And binds tighter than Or, so each checkbox pairs with one material type: box 0 with
            ' type 1, box 1 with type 2, box 2 with type 3. For example, with only box 1 checked,
            ' a type 2 material passes and a type 3 material is rejected.
            If Not (chkTipoProduto0.Value = 1 And iTipoMaterial = 1 Or chkTipoProduto1.Value = 1 And iTipoMaterial = 2 Or chkTipoProduto2.Value = 1 And iTipoMaterial = 3) Then
                Call supSMsgBox("Produto não é material de nenhum dos tipos selecionados.", vbExclamation)
                Call supVoltaCampo(Me.mskcdMaterial)
                Exit Sub
            End If

            ' The accepted material and its classification are locked here; only
            ' subInicializaCampos turns them back on.
            Me.mskcdMaterial.Enabled = False
            Me.lbldaMaterial.Enabled = False
            Me.mskcdClasseReduzido.Enabled = False
            Me.lbldsClassificacao.Enabled = False

        Catch ex As Exception
            ' The message is built from the VB Err object, not from ex, as in every handler of
            ' this class.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Zeroing KeyCode discards the Delete key, and a substitute character is sent through SendKeys
    ''' in its place.
    ''' </summary>
    Public Sub mskcdProjeto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = Keys.Delete Then
                KeyCode = 0
                Call modRotinas.SendKeys(Chr6(255), False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the project code field is left: looks up the project's description and locks the
    ''' field once a project is found.
    ''' </summary>
    Public Sub mskcdProjeto_Leave()
        Try
            If Not supValidaCampo(Me.mskcdProjeto) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.mskcdProjeto.Text) Then
                Exit Sub
            End If

            Me.lbldsProjeto.Caption = funProcuraDsProjeto(Me.mskcdProjeto.Text)

            ' An empty description means no such project exists; focus returns to the project
            ' field and nothing is locked.
            If Me.lbldsProjeto.Caption = "" Then
                Call supSMsgBox("Projeto não cadastrado.", vbExclamation)
                Call supVoltaCampo(Me.mskcdProjeto)
                Exit Sub
            End If

            Me.mskcdProjeto.Enabled = False
            Me.lbldsProjeto.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The final date is handed to supValidaData only when the field first passes supValidaCampo.
    ''' </summary>
    Public Sub mskdtFinal_Leave()
        Try
            If supValidaCampo(Me.mskdtFinal) Then
                Call supValidaData(Me.mskdtFinal, Me.locdtFinal)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskdtInicial_Leave()
        Try
            If supValidaCampo(Me.mskdtInicial) Then
                Call supValidaData(Me.mskdtInicial, Me.locdtInicial)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every filter, selects the default options, re-enables all controls the Leave handlers
    ''' may have locked, and sets the date range to the current month.
    ''' </summary>
    Private Sub subInicializaCampos()
        '---------------------------------------------------------------
        'Descrição  : Rotina que limpa e inicializa os campos do form.
        '---------------------------------------------------------------
        Try
            Me.mskCdAlmoxarifado.Clear()
            Me.mskcdProjeto.Clear()
            Me.lblDsAlmoxarifado.Caption = ""
            ' The first product type is the default, the same one mskCdMaterial_Leave falls back
            ' to.
            Me.chkTipoProduto0.Value = 1
            Me.chkTipoProduto1.Value = 0
            Me.chkTipoProduto2.Value = 0
            Me.lbldsProjeto.Caption = ""

            Me.mskcdClasseReduzido.Clear()
            Me.lbldsClassificacao.Caption = ""
            locCdClassificacao = ""

            Me.mskcdMaterial.Clear()
            Me.lbldaMaterial.Caption = ""

            Me.optMaterialNumerico.Value = True
            Me.optMaterialAlfabetico.Value = False

            Me.optAgrupaRequisitante.Value = True
            Me.optAgrupaMaterial.Value = False

            Me.optTipoRelatorio0.Value = True
            Me.optTipoRelatorio1.Value = False
            Me.optTipoRelatorio2.Value = False

            Me.optSintetico.Value = True
            Me.optAnalitico.Value = False

            Me.optTipoValores0.Value = True
            Me.optTipoValores1.Value = False

            ' The print button is enabled again after each reset.
            Me.sbbButtonBar.Buttons("Imprime").Enabled = True

            Me.mskCdAlmoxarifado.Enabled = True
            Me.lblDsAlmoxarifado.Enabled = True

            Me.mskcdProjeto.Enabled = True
            Me.lbldsProjeto.Enabled = True

            Me.mskcdClasseReduzido.Enabled = True
            Me.lbldsClassificacao.Enabled = True
            Me.mskcdMaterial.Enabled = True
            Me.lbldaMaterial.Enabled = True

            Me.mskdtInicial.Enabled = True
            Me.mskdtFinal.Enabled = True
            Me.optMaterialNumerico.Enabled = True
            Me.optMaterialAlfabetico.Enabled = True
            Me.optAgrupaMaterial.Enabled = True
            Me.optAgrupaRequisitante.Enabled = True
            Me.optTipoRelatorio0.Enabled = True
            Me.optTipoRelatorio1.Enabled = True
            Me.optTipoRelatorio2.Enabled = True
            Me.optSintetico.Enabled = True
            Me.optAnalitico.Enabled = True

            Me.chkImprimirSaldo.Value = 0
            Me.mskUnidadeGestora.Clear()
            Me.mskUnidadeGestora.Enabled = True

            ' The start date is day 01 of the current month and year, taken from Now.
            Me.mskdtInicial.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            ' The end date is one month after the start minus one day, which gives the last day of
            ' the month: day 30 in a 30-day month, day 29 for February in a leap year.
            Me.mskdtFinal.Text = DateAdd6("d", -1, DateAdd6("m", 1, Me.mskdtInicial.FormattedText))


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form on the first paint only.
    ''' </summary>
    Public Sub frmRelatorioConsumoProjeto_Paint()
        Static ja_rodou As Boolean

        Try

            ' The static flag keeps supLimpaForm from running again on later repaints, even if
            ' locPrimeiraVez is nonzero again.
            If locPrimeiraVez <> 0 AndAlso Not ja_rodou Then
                ja_rodou = True

                supLimpaForm(Me.Form)
                locPrimeiraVez = 0
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The form is passed to SUControlador, which the handlers reach through Me.Form and the
    ''' control properties.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Each control property stores and returns its backing field as is; assigning one swaps the
    ''' control that the handlers above read and change.
    ''' </summary>
    Public Property optMaterialNumerico As SUControls.ISUOptionButton
        Get
            Return _optMaterialNumerico
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optMaterialNumerico = value
        End Set
    End Property

    Public Property optMaterialAlfabetico As SUControls.ISUOptionButton
        Get
            Return _optMaterialAlfabetico
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optMaterialAlfabetico = value
        End Set
    End Property

    Public Property optAgrupaMaterial As SUControls.ISUOptionButton
        Get
            Return _optAgrupaMaterial
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optAgrupaMaterial = value
        End Set
    End Property

    Public Property optAgrupaRequisitante As SUControls.ISUOptionButton
        Get
            Return _optAgrupaRequisitante
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optAgrupaRequisitante = value
        End Set
    End Property

    Public Property optAnalitico As SUControls.ISUOptionButton
        Get
            Return _optAnalitico
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optAnalitico = value
        End Set
    End Property

    Public Property optSintetico As SUControls.ISUOptionButton
        Get
            Return _optSintetico
        End Get
        Set(value As SUControls.ISUOptionButton)
            _optSintetico = value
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

    Public Property chkQuebraDia As SUControls.ISUCheckBox
        Get
            Return _chkQuebraDia
        End Get
        Set(value As SUControls.ISUCheckBox)
            _chkQuebraDia = value
        End Set
    End Property

    Public Property chkImprimirSaldo As SUControls.ISUCheckBox
        Get
            Return _chkImprimirSaldo
        End Get
        Set(value As SUControls.ISUCheckBox)
            _chkImprimirSaldo = value
        End Set
    End Property

    Public Property lblDsAlmoxarifado As SUControls.ISULabel
        Get
            Return _lblDsAlmoxarifado
        End Get
        Set(value As SUControls.ISULabel)
            _lblDsAlmoxarifado = value
        End Set
    End Property

    Public Property lbldsClassificacao As SUControls.ISULabel
        Get
            Return _lbldsClassificacao
        End Get
        Set(value As SUControls.ISULabel)
            _lbldsClassificacao = value
        End Set
    End Property

    Public Property lbldaMaterial As SUControls.ISULabel
        Get
            Return _lbldaMaterial
        End Get
        Set(value As SUControls.ISULabel)
            _lbldaMaterial = value
        End Set
    End Property

    Public Property lbldsProjeto As SUControls.ISULabel
        Get
            Return _lbldsProjeto
        End Get
        Set(value As SUControls.ISULabel)
            _lbldsProjeto = value
        End Set
    End Property

End Class
