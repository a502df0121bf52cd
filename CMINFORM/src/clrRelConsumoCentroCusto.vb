' Drives a report form for material consumption by cost center. The user fills filter fields for
' management unit, warehouse, product, cost center, a date range and a synthetic or analytic
' option. Each field is checked on Leave, and its description is looked up. On print,
' clsCentroCusto builds the SQL, the rows are loaded into a container, and the filters are passed
' as variables to a Stimulsoft report. glfCentroCusto holds the cost center code mask for the
' start date's year, and FK_CENTRO_CUSTO holds the resolved cost center ID. In this class
' glfCentroCusto is created only in InicializaCampos, reached through sbbButtonBar_Limpa, and the
' cost center handlers depend on it.
Imports Torravo.CM.My.Resources
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary

Public Class clrRelConsumoCentroCusto
  Inherits SULibrary.SUControlador

  ''' <summary>
  ''' Layout file name, handed to the report object together with the embedded CMCONSCC resource.
  ''' </summary>
  Const cARQUIVOMRT As String = "CMCONSCC.mrt"
  ''' <summary>
  ''' Passed to supValidaData as the second argument when the start date is validated.
  ''' </summary>
  Dim locdtInicio As String = ""
  ''' <summary>
  ''' Receives the message text from fugValidaAlmoxarifadoPorUGInformada when a warehouse is
  ''' rejected for the unit.
  ''' </summary>
  Dim locMensagem As String = ""
  Dim locdtFim As String = ""
  Dim glfCentroCusto As Global.CM.Comum.clsCentroCusto
  ''' <summary>
  ''' ID of the cost center resolved in mskCdCentroCusto_Leave, 0 when none is resolved; sent as the
  ''' last argument to MontaSQLRelatorio_Consumo.
  ''' </summary>
  Private Property FK_CENTRO_CUSTO As Integer
  ''' <summary>
  ''' Lets Form_Paint clear the form on the first paint only, not on every repaint.
  ''' </summary>
  Dim locPrimeiraVez As Boolean = True

  ''' <summary>
  ''' Opens lookup 16 filtered by the unit code in glbCondicaoSQL. The pick comes back in
  ''' glbItemSelect, which is reset after copying so a later lookup does not see it, and TAB moves
  ''' focus so the Leave validation runs.
  ''' </summary>
  Public Sub mskcdAlmoxarifado_ButtonClick()
    Try
      glbCondicaoSQL = Trim(Me.mskUnidadeGestora.Text)
      funConsultaTabela(16, "", False)
      If glbItemSelect <> "" Then
        Me.mskcdAlmoxarifado.Text = glbItemSelect
        glbItemSelect = VB6VariantMethods.Null6
        Call SendKeys("{TAB}", False)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskcdProduto_ButtonClick()
    Try
      glbSQL = "SELECT 'Material de Consumo' as Tipo, "
      glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
      ' Only tpMaterial 1 is listed, matching the 'Material de Consumo' label in the first column.
      glbSQL = glbSQL & " WHERE tpMaterial = " & 1
      glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"
      funConsultaTabela(44, "", False)
      If glbItemSelect <> "" Then
        Me.mskcdProduto.Text = glbItemSelect
        glbItemSelect = VB6VariantMethods.Null6
        Call SendKeys("{TAB}", False)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskUnidadeGestora_ButtonClick()
    Try
      ' A warehouse already chosen while the unit is now blank is cleared and re-enabled, because
      ' mskcdAlmoxarifado_Leave disables the field once it accepts a value.
      If (Not String.IsNullOrEmpty(Me.mskcdAlmoxarifado.Text)) And (String.IsNullOrEmpty(Me.mskUnidadeGestora.Text)) Then
        mskcdAlmoxarifado.Clear()
        mskcdAlmoxarifado.Enabled = True
      End If

      ' Adds units with codes above 9990 to the lookup; mskcdAlmoxarifado_Leave skips the per-unit
      ' warehouse check for codes of 9990 and up.
      glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
      funConsultaTabela(78, "", False)
      If Not IsNull(glbItemSelect) Then
        Me.mskUnidadeGestora.Text = glbItemSelect
        glbItemSelect = VB6VariantMethods.Null6
        SendKeys("{TAB}", False)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskUnidadeGestora_Leave()
    Try
      'Verifica se o campo Unidade Gestora esta preenchido
      If supValidaCampo(mskUnidadeGestora) = False Then Exit Sub

      If mskUnidadeGestora.Text <> "" Then
        'Verifica se o usuario possui permissao para acessar a unidade gestora
        If fugValidaPermissaoUG(glbCdUsuario, Trim(Me.mskUnidadeGestora.Text), True) = False Then
          ' On a failed permission check, focus returns and the field stays enabled for
          ' correction.
          supVoltaCampo(mskUnidadeGestora)
          Exit Sub
        End If
        'Carrega a descricao da unidade gestora informada
        mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
      Else
        mskUnidadeGestora.Description = "Todos"
      End If

      Me.mskUnidadeGestora.Enabled = False
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub sbbButtonBar_Imprime()
    Dim lcCentroCusto As New Global.CM.Comum.clsCentroCusto()
    Dim lcContainerRelatorio As New SULibrary.clsContainer
    Try
      Dim sql As String
      ' Cria um objeto de relatório STIMULSOFT
      Dim lcRelatorio As New Global.CM.Comum.clsRelatorioStimulsoftCM(cARQUIVOMRT, Resources.CMCONSCC)

      ' Both dates are required before anything is queried.
      If Not supCampoPreenchido(mskdtInicio) Then Exit Sub
      If Not supCampoPreenchido(mskdtFim) Then Exit Sub

      ' Empty warehouse or product text becomes 0 through Val before the CShort and CInt
      ' conversions.
      sql = lcCentroCusto.MontaSQLRelatorio_Consumo(Me.mskdtInicio.Text, Me.mskdtFim.Text, If(Me.optSintetico.Value, True, False), CShort(Val(mskcdAlmoxarifado.Text)), CInt(Val(mskcdProduto.Text)), FK_CENTRO_CUSTO)
      ' When loading fails, the method returns and no report is shown.
      If lcContainerRelatorio.LoadFromSQL(sql, glbDataBaseODBC, 512, False) = False Then Exit Sub

      lcRelatorio.ConfiguraVariavel("Municipio", glbGenericas.NomeCliente)
      ' The option is sent as 1 or 0 here, while the SQL builder received it as a Boolean.
      lcRelatorio.ConfiguraVariavel("ehSintetico", If(Me.optSintetico.Value, 1, 0))
      lcRelatorio.ConfiguraVariavel("produto", Me.mskcdProduto.Text)
      lcRelatorio.ConfiguraVariavel("produtoDescricao", Me.mskcdProduto.Description)
      lcRelatorio.ConfiguraVariavel("almoxarifado", Me.mskcdAlmoxarifado.Text)
      lcRelatorio.ConfiguraVariavel("almoxarifadoDescricao", Me.mskcdAlmoxarifado.Description)
      lcRelatorio.ConfiguraVariavel("centroCusto", Me.mskCdCentroCusto.Text)
      lcRelatorio.ConfiguraVariavel("centroCustoDescricao", Me.mskCdCentroCusto.Description)
      lcRelatorio.ConfiguraVariavel("centroCustoDescricao", mskCdCentroCusto.Description)
      lcRelatorio.ConfiguraVariavel("ugDescricao", mskUnidadeGestora.Description)
      ' Dates are reformatted to YYYY-MM-DD with " 00:00" appended, so both bounds carry a
      ' midnight time.
      lcRelatorio.ConfiguraVariavel("dtInicial", VB6Methods.Format6(Me.mskdtInicio.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")
      lcRelatorio.ConfiguraVariavel("dtFinal", VB6Methods.Format6(Me.mskdtFim.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")

      lcContainerRelatorio.Name = "ConsumoCentroCusto"

      ' Rewinds the container so the report reads from the first row.
      lcContainerRelatorio.MoveFirst()
      lcRelatorio.AdicionaContainer("CentroCusto", lcContainerRelatorio)

      lcRelatorio.MostraRelatorio()
      lcRelatorio = Nothing
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub sbbButtonBar_Limpa()
    Try
      ' Resets every filter, then puts focus on the start date.
      Call InicializaCampos()
      Call supVoltaCampo(mskdtInicio)
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub Form_Load()
    Try
      supTornaLabelTransparente(MyBase.Form)
      Call supAtribuiPermissaoBotoes(MyBase.Form)
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub Form_Paint()
    Try
      If locPrimeiraVez Then
        locPrimeiraVez = False
        supLimpaForm(MyBase.Form)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Private Sub InicializaCampos()
    Try
      ' A fresh object drops any mask or lookup state from earlier use, and the cost center ID
      ' goes back to 0 with it.
      glfCentroCusto = New Global.CM.Comum.clsCentroCusto()
      Me.FK_CENTRO_CUSTO = 0
      Me.mskUnidadeGestora.Text = Nothing
      Me.mskUnidadeGestora.Enabled = True
      Me.mskcdAlmoxarifado.Text = Nothing
      ' An empty start date defaults to day 01 of the current month with a zero-padded month;
      ' otherwise the field is rewritten from its formatted text.
      Me.mskdtInicio.Text = If(String.IsNullOrEmpty(mskdtInicio.Text), "01/" & Month(Now()).ToString("00") & "/" & Year(Now()), mskdtInicio.FormattedText)

      ' The end date is the start date plus one month minus one day. Day 01 gives the last day of
      ' that month, and day 15 gives day 14 of the next month.
      Me.mskdtFim.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText))

      Me.mskcdProduto.Text = Nothing
      Me.mskCdCentroCusto.Text = Nothing
      Me.optSintetico.Value = True
      Me.optAnalitico.Value = False
      Me.sbbButtonBar.Buttons("Imprime").Enabled = True
      Me.mskdtInicio.Enabled = True
      Me.mskdtFim.Enabled = True
      Me.mskcdProduto.Enabled = True
      Me.mskcdAlmoxarifado.Enabled = True

      ' Recomputes the cost center mask for the year of the new start date.
      InicializaMascara()
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskcdAlmoxarifado_Leave()
    Try

      If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

      ' Empty or zero codes leave without a description or permission check.
      If (String.IsNullOrEmpty(mskcdAlmoxarifado.Text)) Or (Val(mskcdAlmoxarifado.Text) = 0) Then Exit Sub
      locMensagem = ""
      ' The per-unit check runs only when a unit is given and is below 9990. Otherwise only the
      ' warehouse's existence is checked through its description.
      If mskUnidadeGestora.Text <> "" And (Val(mskUnidadeGestora.Text) < 9990) Then
        If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
          supSMsgBox(locMensagem, vbExclamation)
          supVoltaCampo(mskcdAlmoxarifado)
          Exit Sub
        Else
          Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
        End If
      Else
        'Verifica se o almoxarifado existe
        Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
      End If

      ' An empty description means the code was not found.
      If Me.mskcdAlmoxarifado.Description = "" Then
        Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
        Call supVoltaCampo(mskcdAlmoxarifado)
        Exit Sub
      End If

      'Verifica se o usuario possui acesso ao almoxarifado
      If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
        Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
        Call supVoltaCampo(mskcdAlmoxarifado)
        Exit Sub
      End If

      ' An accepted warehouse is locked. InicializaCampos or the unit button handler re-enables
      ' it.
      Me.mskcdAlmoxarifado.Enabled = False

    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskcdProduto_Leave()
    Dim lccdMaterial As Short
    Try

      If supValidaCampo(mskcdProduto) = False Then Exit Sub

      If (String.IsNullOrEmpty(mskcdProduto.Text)) Or (Val(mskcdProduto.Text) = 0) Then Exit Sub
      ' lccdMaterial is passed in, and its value is then replaced by funProcuraTpMaterial below.
      Me.mskcdProduto.Description = funProcuraDaProduto(mskcdProduto.Text, lccdMaterial, 0)

      If mskcdProduto.Description = "" Then
        Call supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbExclamation)
        Call supVoltaCampo(mskcdProduto)
        Exit Sub
      Else

        lccdMaterial = funProcuraTpMaterial(Me.mskcdProduto.Text)
        ' Types 2 and 3 are rejected. Any other type is accepted, and focus moves to the button
        ' bar.
        If lccdMaterial = 2 Or lccdMaterial = 3 Then
          Call supSMsgBox("Produto não é do tipo 'Material de Consumo'.", vbExclamation)
          Call supVoltaCampo(mskcdProduto)
          Exit Sub
        Else
          Call supVoltaCampo(sbbButtonBar)
        End If

      End If

    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskdtFim_Enter()
    Try
      ' a data fim é preenchida automaticamente
      If String.IsNullOrEmpty(Me.mskdtFim.Text) Then
        ' With no end date, the same default as InicializaCampos applies. The string is converted
        ' to Date implicitly, then the code adds one month and subtracts one day.
        Dim data As Date = If(String.IsNullOrEmpty(Me.mskdtInicio.Text), "01/" & Month(Now()) & "/" & Year(Now()), Me.mskdtInicio.FormattedText)
        Me.mskdtFim.Text = data.AddMonths(1).AddDays(-1)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskdtFim_Leave()
    Try

      If supValidaCampo(mskdtFim) = False Then Exit Sub
      If supCampoPreenchido(mskdtInicio) = False Then Exit Sub

      If supValidaData(mskdtFim, locdtFim) Then
        'Verifica se a data inicial e maior que a data final
        If CDate(mskdtFim.FormattedText) < CDate(mskdtInicio.FormattedText) Then
          supSMsgBox("O período final deve ser maior que o inicial.", vbExclamation)
          supVoltaCampo(mskdtFim)
          Exit Sub
        End If
        InicializaMascara()
      End If

    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub MskDtInicio_Enter()
    Try
      If String.IsNullOrEmpty(Me.mskdtInicio.Text) Then
        ' Fills an empty start date with day 01 of the current month; here the month is not
        ' zero-padded.
        Me.mskdtInicio.Text = If(String.IsNullOrEmpty(Me.mskdtInicio.Text), "01/" & Month(Now()) & "/" & Year(Now()), Me.mskdtInicio.FormattedText)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub MskDtInicio_Leave()
    Try
      If supValidaCampo(mskdtInicio) = False Then Exit Sub
      supValidaData(mskdtInicio, locdtInicio)
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskCdCentroCusto_ButtonClick()
    Try
      ' The lookup uses the end date's year, so the end date must be filled first. The mask comes
      ' from the start date's year through InicializaMascara.
      If supCampoPreenchido(Me.mskdtFim) = False Then Exit Sub

      Call InicializaMascara()

      glfCentroCusto.ConsultaTabela(CDate(Me.mskdtFim.Text).Year)

      If glbItemSelect <> "" Then
        ' Formats the chosen code with the current mask before TAB triggers
        ' mskCdCentroCusto_Leave.
        Me.mskCdCentroCusto.Text = supEditaMascara(glbItemSelect, glfCentroCusto.Mascara)
        SendKeys("{TAB}", False)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskCdCentroCusto_Leave()
    Try
      If supValidaCampo(mskCdCentroCusto) = False Then Exit Sub
      If supCampoPreenchido(Me.mskdtFim) = False Then Exit Sub

      Call InicializaMascara()

      If Me.mskCdCentroCusto.Text <> "" Then
        Me.mskCdCentroCusto.Text = supEditaMascara(Me.mskCdCentroCusto.Text, glfCentroCusto.Mascara)
        ' The ID is reset before the lookup, so a failed or missing cost center leaves 0 for the
        ' report SQL.
        Me.FK_CENTRO_CUSTO = 0
        ' A false return from Inicializa sends focus back without a message. A true return with
        ' EOF means no matching cost center for that year and code.
        If glfCentroCusto.Inicializa(CDate(Me.mskdtFim.Text).Year, Me.mskCdCentroCusto.Text) Then
          If Not glfCentroCusto.EOF Then
            Me.mskCdCentroCusto.Description = glfCentroCusto.Descricao
            Me.FK_CENTRO_CUSTO = glfCentroCusto.ID
          Else
            Me.mskCdCentroCusto.Description = ""
            Call supSMsgBox("Centro de Custo não cadastrado.", vbExclamation)
            Call supVoltaCampo(Me.mskCdCentroCusto)
            Exit Sub
          End If
        Else
          Call supVoltaCampo(Me.mskCdCentroCusto)
        End If
      Else
        ' Clearing the field also clears the ID, so the SQL receives 0.
        Me.FK_CENTRO_CUSTO = 0
      End If

    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskCdCentroCusto_KeyPress(ByRef keyAscii As Short)
    Try
      ' Keystrokes are filtered against the current cost center mask.
      Call supDigitaMascara(Me.mskCdCentroCusto, keyAscii, glfCentroCusto.Mascara)
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Public Sub mskCdCentroCusto_KeyDown(ByRef keyCode As Short, ByRef shift As Short)
    Try
      'Anular o efeito de CTRL+Delete e Shift + Insert para evitar problemas com a conversao de data
      If keyCode = Keys.Insert And shift = 1 Then
        keyCode = 0
        SendKeys(VB6VariantMethods.Chr6(255), False)
      End If

      ' Delete is cancelled the same way regardless of the shift state.
      If keyCode = Keys.Delete Then
        keyCode = 0
        SendKeys(VB6VariantMethods.Chr6(255), False)
      End If
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Private Sub InicializaMascara()
    Dim lcCentroCustoMascara As New Global.CM.Comum.clsCentroCustoMascara()
    Try
      ' Stores the mask and its ID on glfCentroCusto for the start date's year; CDate throws if
      ' the start date is empty or invalid, and the Catch reports it.
      glfCentroCusto.Mascara = lcCentroCustoMascara.RetornaMascara(CDate(Me.mskdtInicio.Text).Year)
      glfCentroCusto.FK_Centro_Custo_Mascara = lcCentroCustoMascara.ID
      lcCentroCustoMascara = Nothing
    Catch
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub
#Region " PROPRIEDADES DO CONTROLADOR "

  Public Sub New(ByVal parForm As SUControls.ISUForm)
    ' The form is handed to SUControlador, and the control properties below are filled in by the
    ' form.
    MyBase.New(parForm)
  End Sub

  Public Property mskdtInicio() As SUControls.ISUMask

  Public Property mskdtFim() As SUControls.ISUMask

  Public Property mskcdAlmoxarifado() As SUControls.ISUMask

  Public Property mskcdProduto() As SUControls.ISUMask

  Public Property mskUnidadeGestora() As SUControls.ISUMask

  Public Property sbbButtonBar() As SUControls.ISUButtonBar
  Public Property optSintetico() As SUControls.ISUOptionButton
  Public Property optAnalitico() As SUControls.ISUOptionButton
  Public Property mskCdCentroCusto() As SUControls.ISUMask

#End Region

End Class
