' Drives a screen that looks up one product whose material type is 3 and displays it read-only.
' The user types a code or picks one through the field's button, which tabs out so that leaving
' the field checks that the code exists with type 3. Consulta then loads the full product row into
' the labels and the block checkbox, and locks the code field and the Consulta button. Those stay
' locked until Limpa restores the state that InicializaObjetos also sets at load time.
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports SULibrary
Imports [AS].Comum
Imports VisualBasic6_Support

Public Class clrConsultaObras
  Inherits SUControlador

  ''' <summary>
  ''' Starts True and is set False on the first Form_Paint and never reset, so supLimpaForm runs
  ''' only on the first paint and later repaints keep what is shown.
  ''' </summary>
  Dim locPrimeiraVez As Boolean = True

  Private _mskcdProduto As ISUMask
  Public Property mskcdProduto() As ISUMask
    Get
      Return _mskcdProduto
    End Get
    Set(ByVal Value As ISUMask)
      _mskcdProduto = Value
    End Set
  End Property

  Private _sbbButtonBar As ISUButtonBar
  Public Property sbbButtonBar() As ISUButtonBar
    Get
      Return _sbbButtonBar
    End Get
    Set(ByVal Value As ISUButtonBar)
      _sbbButtonBar = Value
    End Set
  End Property

  Private _lbldsProduto As ISULabel
  Public Property lbldsProduto() As ISULabel
    Get
      Return _lbldsProduto
    End Get
    Set(ByVal Value As ISULabel)
      _lbldsProduto = Value
    End Set
  End Property

  Private _lbldaProduto As ISULabel
  Public Property lbldaProduto() As ISULabel
    Get
      Return _lbldaProduto
    End Get
    Set(ByVal Value As ISULabel)
      _lbldaProduto = Value
    End Set
  End Property

  Private _lbldsClassificacao As ISULabel
  Public Property lbldsClassificacao() As ISULabel
    Get
      Return _lbldsClassificacao
    End Get
    Set(ByVal Value As ISULabel)
      _lbldsClassificacao = Value
    End Set
  End Property

  Private _lbldsUnidadeMedida As ISULabel
  Public Property lbldsUnidadeMedida() As ISULabel
    Get
      Return _lbldsUnidadeMedida
    End Get
    Set(ByVal Value As ISULabel)
      _lbldsUnidadeMedida = Value
    End Set
  End Property

  Private _chkBloqueio As ISUCheckBox
  Public Property chkBloqueio() As ISUCheckBox
    Get
      Return _chkBloqueio
    End Get
    Set(ByVal Value As ISUCheckBox)
      _chkBloqueio = Value
    End Set
  End Property

  Sub sbbButtonBar_Consulta()

    Dim locRecordset As DAORecordset
    '
    Try
      '
      If Not supCampoPreenchido(mskcdProduto) Then Exit Sub
      '
      Screen6.MousePointer = MousePointerConstants.vbHourglass
      '
      glbSQL = "SELECT * FROM Produto WHERE cdMaterial = " & CInt(mskcdProduto.Text)
      ' The type 3 filter matches the check in mskcdProduto_Leave. CInt on non-numeric text
      ' throws, and the Catch below reports it.
      glbSQL = glbSQL & " AND tpMaterial = 3"
      '
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snapshot, glbPlataforma, locRecordset) Then Exit Sub
      '
      If locRecordset.EOF Then
        ' Exit Sub skips the normal close further down, so the recordset is closed and the pointer
        ' restored here on the not-found path.
        supSMsgBox("Produto não cadastrado ou não é Obras e Serviços.", MsgBoxStyle.Exclamation)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        locRecordset.Close()
        Exit Sub
      End If
      '
      lbldsProduto.Caption = CType(locRecordset("dsMaterial").Value, String)
      lbldaProduto.Caption = CType(locRecordset("daMaterial").Value, String)
      ' Classification and unit descriptions come from separate lookups keyed by codes in this
      ' row. A null code makes the cast throw, and the Catch reports it.
      lbldsClassificacao.Caption = funProcuraClasseRedObras(CType(locRecordset("cdClasseReduzido").Value, Integer))
      lbldsUnidadeMedida.Caption = funProcuraDsUnidadeMedida(CType(locRecordset("cdUnidadeMedida").Value, Short))
      ' A null inBloqueio counts as 0, which leaves the box unchecked. Any nonzero value, for
      ' example 1, makes CBool True and checks it.
      chkBloqueio.Value = If(CBool(If(IsNull(locRecordset("inBloqueio").Value), 0, locRecordset("inBloqueio").Value)), CheckBoxConstants.vbChecked, CheckBoxConstants.vbUnchecked)
      '
      sbbButtonBar.Buttons.Item("Consulta").Enabled = False
      ' Locking the code and the Consulta button keeps the displayed data tied to this one code
      ' until Limpa re-enables both through InicializaObjetos.
      mskcdProduto.Enabled = False
      '
      Screen6.MousePointer = MousePointerConstants.vbDefault
      '
      locRecordset.Close()
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
      ' The recordset is still Nothing if the failure came before supCreateRecordset filled it.
      If locRecordset IsNot Nothing Then locRecordset.Close()
    Finally
      Screen6.MousePointer = MousePointerConstants.vbDefault
    End Try
  End Sub
  ''' <summary>
  ''' Opens lookup table 42. A non-empty glbItemSelect means a row was chosen, and the sent Tab
  ''' moves focus off the field so mskcdProduto_Leave validates the new code.
  ''' </summary>
  Sub mskcdProduto_ButtonClick()
    '
    Try
      funConsultaTabela(42, "", False)
      If glbItemSelect <> "" Then
        mskcdProduto.Text = CType(glbItemSelect, String)
        SendKeys("{TAB}", False)
      End If
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try

  End Sub

  Sub sbbButtonBar_Limpa()
    '
    Try
      InicializaObjetos()
      supVoltaCampo(mskcdProduto)
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
    '
    Try
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  ''' <summary>
  ''' InicializaObjetos enables Consulta before supAtribuiPermissaoBotoes runs, so the permission
  ''' step acts on the reset button state.
  ''' </summary>
  Sub Form_Load()
    '
    Try
      funMudaHelp(Form)
      supCentralizaForm(Form)
      InicializaObjetos()
      supAtribuiPermissaoBotoes(Form)
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  Sub Form_Paint()
    '
    Try
      If locPrimeiraVez = True Then
        locPrimeiraVez = False
        supLimpaForm(Form)
      End If
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  ''' <summary>
  ''' Shared reset used by Form_Load and Limpa: it unlocks the code field and Consulta, clears the
  ''' code and every label, and unchecks the block box.
  ''' </summary>
  Private Sub InicializaObjetos()
    '
    Try
      sbbButtonBar.Buttons.Item("Consulta").Enabled = True
      mskcdProduto.Enabled = True
      mskcdProduto.Clear()
      lbldsProduto.Caption = ""
      lbldaProduto.Caption = ""
      lbldsClassificacao.Caption = ""
      lbldsUnidadeMedida.Caption = ""

      chkBloqueio.Checked = False
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub

  Sub mskcdProduto_Enter()
    '
    Try
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub

  Sub mskcdProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
    '
    Try
      '
      If KeyCode = Keys.F3 Then
      End If
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  Sub mskcdProduto_Leave()
    '
    Try
      '
      If Not supValidaCampo(mskcdProduto) Then Exit Sub
      If Not supCampoPreenchido(mskcdProduto) Then Exit Sub
      '
      lbldsProduto.Caption = funProcuraDsProduto(CType(mskcdProduto.Text, Integer), 3)
      If lbldsProduto.Caption = "" Then
        supSMsgBox("Produto não cadastrado ou não é Obras e Serviços.", MsgBoxStyle.Exclamation)
        ' Focus goes back to the code field so the user can correct it. On success, focus moves on
        ' to the button bar.
        supVoltaCampo(mskcdProduto)
        Exit Sub
      End If
      supVoltaCampo(sbbButtonBar)
      '
    Catch ex As Exception
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Try
    '
  End Sub

  ''' <summary>
  ''' The form interface is handed to SUControlador, which the Form references in the handlers above
  ''' use.
  ''' </summary>
  Public Sub New(ByVal parForm As ISUForm)
    MyBase.New(parForm)
  End Sub
End Class
