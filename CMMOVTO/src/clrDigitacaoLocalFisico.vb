' Lets the user split a material's quantity across physical locations of a warehouse, for an
' entry, an exit or an alteration. Form_Load reads the warehouse and material codes from
' supRetiraRetorno and the expected total from QtdeMaterial. sbbButtonBar_Limpa then loads the
' global list glbLocalFisico into the private array tabLocalFisico, and the grid reads that array
' cell by cell through trgLocalFisico_Fetch. Each location code and quantity the user types is
' validated on Leave, then either updates the matching row or appends a new one, and the running
' total is recomputed. sbbButtonBar_Grava accepts the work only when the typed sum equals the
' expected total, and then copies the array back to glbLocalFisico.
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports Torravo.Financeiro
Imports [AS].ValidadorSefaz
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods

Public Class clrDigitacaoLocalFisico
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Working list of locations. Element 0 is never filled, so UBound is the row count and grid
    ''' row N maps straight to element N.
    ''' </summary>
    Private tabLocalFisico() As typSaldoLocalFisico
    ''' <summary>
    ''' Shared loop counter used by several methods, so its value after one handler means nothing to
    ''' the next.
    ''' </summary>
    Private locIndice As Short
    Private loccdMaterial As Integer
    Private loccdAlmoxarifado As Short
    ''' <summary>
    ''' Form_Load sets this to -1 and Form_Paint sets it to 0, so the form is cleared only on its
    ''' first paint.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Expected total for the material; the caller must set it before Form_Load copies it into
    ''' txtTotalMaterial.
    ''' </summary>
    Private _QtdeMaterial As Decimal

    Public Sub mskcdLocalFisico_ButtonClick()
        Try
            ' Opens a lookup; the code treats an empty glbItemSelect as no selection.
            Call funConsultaTabela(18, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalFisico.Text = glbItemSelect
                ' Moves focus off the field so the chosen code goes through the same validation as
                ' a typed one.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves only when the typed quantities add up exactly to the expected total, and otherwise
    ''' keeps the form open with focus on the location field.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Try

            Dim locQuantidade As Decimal

            locQuantidade = 0
            '
            ' Calcula o total digitado
            '
            For locIndice = 1 To UBound6(tabLocalFisico, 1)
                ' Quantities are stored as text and converted here; rows of 3 and 2 against a
                ' total of 5 pass, while 3 and 1 would fail below.
                locQuantidade = locQuantidade + CDec(tabLocalFisico(locIndice).qtdeMaterial)
            Next locIndice
            '
            ' Consistência do total digitado contra o total da entrada
            '
            If locQuantidade <> CDec(txtTotalMaterial.Text) Then
                Call supSMsgBox("Total de produto digitado não confere com a entrada.", vbExclamation)
                Call supVoltaCampo(mskcdLocalFisico)
                Exit Sub
            End If

            ' Resizes the global list to the same row count, dropping its previous content;
            ' element 0 stays unused as in tabLocalFisico.
            ReDim glbLocalFisico(UBound6(tabLocalFisico, 1))
            '
            ' Salva os locais físicos digitados na lista global
            '
            For locIndice = 1 To UBound6(tabLocalFisico, 1)
                glbLocalFisico(locIndice).cdLocalFisicoReduzido = tabLocalFisico(locIndice).cdLocalFisicoReduzido
                glbLocalFisico(locIndice).dsLocalFisico = tabLocalFisico(locIndice).dsLocalFisico
                glbLocalFisico(locIndice).sldQuantidade = tabLocalFisico(locIndice).sldQuantidade
                glbLocalFisico(locIndice).qtdeMaterial = tabLocalFisico(locIndice).qtdeMaterial
                glbLocalFisico(locIndice).qtdeMaterialAnterior = tabLocalFisico(locIndice).qtdeMaterialAnterior

            Next locIndice
            ' Grava is disabled before the form closes, so the same list cannot be saved twice.
            sbbButtonBar.Buttons("Grava").Enabled = False

            supFechaForm()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the input fields and labels, then rebuilds tabLocalFisico from glbLocalFisico, so
    ''' reopening the form shows the distribution saved earlier.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            Call mskcdLocalFisico.Clear()
            txtqtdeMaterial.Clear()
            txtsldQuantidade.Clear()
            ' The header shows the warehouse number and the material description looked up from
            ' loccdMaterial.
            lbldaMaterial.Caption = "Almoxarifado No. " & loccdAlmoxarifado & "  -  "
            lbldaMaterial.Caption = lbldaMaterial.Caption & "Material: " & funProcuraDaProduto(loccdMaterial, 1, 0)
            If txtTipo.Text = "ENTRADA" Then
                txtTotalMaterial.Caption = "Total da Entrada:"
                txtTotalMaterial.Visible = True
            ElseIf txtTipo.Text = "SAIDA" Then
                txtTotalMaterial.Caption = "Total da Saída:"
                txtTotalMaterial.Visible = True
            Else
                txtTotalMaterial.Visible = False
            End If
            sbbButtonBar.Buttons("Grava").Enabled = False
            mskcdLocalFisico.Enabled = True
            trgLocalFisico.Enabled = True
            ' Empties the working list and the grid before they are reloaded.
            ReDim tabLocalFisico(0)
            trgLocalFisico.Rows = 0
            trgLocalFisico.Refresh(0)
            ' With no saved rows the grid stays disabled; txtqtdeMaterial_Leave enables it when
            ' the first location is added.
            If UBound6(glbLocalFisico, 1) > 0 Then
                ReDim tabLocalFisico(UBound6(glbLocalFisico, 1))
                For locIndice = 1 To UBound6(glbLocalFisico, 1)
                    tabLocalFisico(locIndice).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                    tabLocalFisico(locIndice).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
                    tabLocalFisico(locIndice).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
                    tabLocalFisico(locIndice).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                    tabLocalFisico(locIndice).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior

                Next locIndice
                trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
                trgLocalFisico.Refresh(0)
                ' Saved rows can be saved again unchanged, so Grava starts enabled.
                sbbButtonBar.Buttons("Grava").Enabled = True
            Else
                trgLocalFisico.Enabled = False

            End If
            ' For an entry the balance field is hidden. For an alteration the same field is
            ' relabelled and shows the total still to be distributed.
            If txtTipo.Text = "ENTRADA" Then
                txtsldQuantidade.Visible = False
            ElseIf txtTipo.Text = "ALTERAMATERIAL" Then
                txtsldQuantidade.Caption = "Qtde a Digitar:"
                txtsldQuantidade.Text = txtTotalMaterial.Text
            End If
            Call TotalizaQuantidade()
            Call supVoltaCampo(mskcdLocalFisico)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade)
            txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade)
            txtTotalMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade)
            ReDim tabLocalFisico(0)
            glbItemSelect = glbParametro
            glbParametro = ""
            '
            ' Recupera o almoxarifado e o material
            '
            loccdAlmoxarifado = supRetiraRetorno()
            loccdMaterial = supRetiraRetorno()
            ' QtdeMaterial must already be set at this point, or the expected total is zero.
            txtTotalMaterial.Text = QtdeMaterial
            '
            ' Configura botões e labels
            '
            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call supCentralizaForm(Me.Form)
            ' Marks the first paint as pending so Form_Paint clears the form once.
            locPrimeiraVez = -1
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If locPrimeiraVez = -1 Then
                locPrimeiraVez = 0
                ' Runs only on the first paint because the flag is reset just above.
                supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the location code when focus leaves the field and shows its current balance for
    ''' this warehouse and material.
    ''' </summary>
    Public Sub mskcdLocalFisico_Leave()
        Try
            ' Validation is skipped when focus moves to the grid, so the user can pick an existing
            ' row without the empty code being rejected.
            If Me.Form.ActiveControl6 Is trgLocalFisico Then
                Exit Sub
            End If
            If supValidaCampo(mskcdLocalFisico) = False Then
                Exit Sub
            End If
            ' An empty code with rows already entered means the user has finished, so focus goes
            ' to the button bar.
            If String.IsNullOrEmpty(mskcdLocalFisico.Text) And UBound(tabLocalFisico) > 0 Then
                Call supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If supCampoPreenchido(mskcdLocalFisico) = False Then
                Exit Sub
            End If
            mskcdLocalFisico.Description = funProcuraDsLocalFisico(mskcdLocalFisico.Text)
            ' An empty description is treated as a code that is not registered.
            If mskcdLocalFisico.Description = "" Then
                Call supSMsgBox("Local Físico não cadastrado.", vbCritical)
                mskcdLocalFisico.Clear()
                Call supVoltaCampo(mskcdLocalFisico)
                Exit Sub
            End If

            ' Locations flagged "S" have sublevels and are rejected; only leaf locations can hold
            ' quantities.
            If funProcuraNaturezaLocalFisico(mskcdLocalFisico.Text) = "S" Then
                Call supSMsgBox("Local Físico possui subníveis cadastrados, não pode ser utilizado.", vbCritical)
                mskcdLocalFisico.Clear()
                Call supVoltaCampo(mskcdLocalFisico)
                Exit Sub
            End If
            txtsldQuantidade.Text = Format(funProcuraQtdeSaldoLocalFisico(loccdAlmoxarifado, loccdMaterial, mskcdLocalFisico.Text), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.SaldoEstoque))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Sums the quantity column of tabLocalFisico into the total label; rows 2.5 and 1.5 show 4 in
    ''' the Total mask.
    ''' </summary>
    Private Sub TotalizaQuantidade()
        Try
            Dim locQuantidade As Decimal
            locQuantidade = 0

            For Index = 1 To UBound(tabLocalFisico)
                locQuantidade = locQuantidade + CDec(tabLocalFisico(Index).qtdeMaterial)
            Next Index
            lblTotQuantidade.Text = Format(locQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked row into the input fields, so the next quantity typed replaces that row
    ''' instead of adding a new one. Row 0 means no row is selected.
    ''' </summary>
    Public Sub trgLocalFisico_DblClick()
        Try
            If trgLocalFisico.RowIndex = 0 Then
                Exit Sub
            End If
            mskcdLocalFisico.Text = tabLocalFisico(trgLocalFisico.RowIndex).cdLocalFisicoReduzido
            mskcdLocalFisico.Description = tabLocalFisico(trgLocalFisico.RowIndex).dsLocalFisico
            txtqtdeMaterial.Text = tabLocalFisico(trgLocalFisico.RowIndex).qtdeMaterial
            Call supVoltaCampo(mskcdLocalFisico)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' The grid asks for each cell's text. Columns 1 to 4 map to code, description, balance and
    ''' quantity; other columns leave Value unchanged.
    ''' </summary>
    Public Sub trgLocalFisico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgLocalFisico.Fetch
        Try
            Select Case col
                Case 1
                    Value = Format(tabLocalFisico(Row).cdLocalFisicoReduzido, "0")
                Case 2
                    Value = tabLocalFisico(Row).dsLocalFisico
                Case 3
                    Value = Format(tabLocalFisico(Row).sldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total))
                Case 4
                    Value = Format(tabLocalFisico(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Total))

            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Enter on a selected row does the same as a double-click.
    ''' </summary>
    Public Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = vbKeyReturn And trgLocalFisico.RowIndex <> 0 Then
                mskcdLocalFisico.Text = tabLocalFisico(trgLocalFisico.RowIndex).cdLocalFisicoReduzido
                mskcdLocalFisico.Description = tabLocalFisico(trgLocalFisico.RowIndex).dsLocalFisico
                txtqtdeMaterial.Text = tabLocalFisico(trgLocalFisico.RowIndex).qtdeMaterial
                Call supVoltaCampo(mskcdLocalFisico)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the typed quantity for the current location. On exits it checks the quantity against
    ''' the balance, then updates the matching row or appends a new one.
    ''' </summary>
    Public Sub txtqtdeMaterial_Leave()
        Try
            Dim locQuantidade As Decimal
            Dim locNovoLocalFisico As Boolean
            Dim locrsLocalFisico As DAORecordset

            If supValidaCampo(txtqtdeMaterial) = False Then
                Exit Sub
            End If
            If supNumericoPreenchido(txtqtdeMaterial) = False Then
                Exit Sub
            End If
            ' Despite its name, this flag records that the location was found in the list.
            locNovoLocalFisico = False

            ' Only exits are checked against the balance; entries and alterations accept any
            ' filled quantity.
            If txtTipo.Text = "SAIDA" Then
                ' When glbDtAnterior is set, the check uses the balances already held in the list
                ' and the location must be among them. Otherwise the balance is read from the
                ' database.
                If glbDtAnterior <> 0 Then
                    For locIndice = 1 To UBound(tabLocalFisico)
                        If tabLocalFisico(locIndice).cdLocalFisicoReduzido = mskcdLocalFisico.Text Then
                            locNovoLocalFisico = True
                            ' With a balance of 10, typing 12 is rejected and focus returns to the
                            ' quantity.
                            If CDec(txtqtdeMaterial.Text) > CDec(tabLocalFisico(locIndice).sldQuantidade) Then
                                Call supSMsgBox("Quantidade digitada maior que saldo.", vbExclamation)
                                Call supVoltaCampo(txtqtdeMaterial)
                                Exit Sub
                            End If
                        End If

                    Next locIndice
                    If locNovoLocalFisico = False Then
                        Call supSMsgBox("Local Físico não cadastrado.", vbExclamation)
                        Call supVoltaCampo(mskcdLocalFisico)
                        Exit Sub
                    End If
                Else
                    '
                    ' Calcula a quantidade disponível
                    '
                    glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdMaterial = " & loccdMaterial
                    ' The location code is passed through Val, so it is inserted into the query as
                    ' a number.
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & loccdAlmoxarifado
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Val(mskcdLocalFisico.Text)
                    ' If the recordset cannot be created, focus returns to the quantity field
                    ' without any change.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SqlServerForwardOnly, glbPlataforma, locrsLocalFisico) Then
                        Call supVoltaCampo(txtqtdeMaterial)
                        Exit Sub
                    End If

                    ' No balance row for this warehouse, material and location is reported as an
                    ' unregistered location.
                    If locrsLocalFisico.EOF Then
                        locrsLocalFisico.Close()
                        Call supSMsgBox("Local Físico não cadastrado.", vbCritical)
                        Call supVoltaCampo(mskcdLocalFisico)
                        Exit Sub
                    End If
                    If CDec(txtqtdeMaterial.Text) > locrsLocalFisico.Fields("sldQuantidade").Value Then
                        Call supSMsgBox("Quantidade digitada maior que saldo.", vbExclamation)
                        Call supVoltaCampo(txtqtdeMaterial)
                        ' The recordset is closed on every exit path after it has been opened.
                        locrsLocalFisico.Close()
                        Exit Sub
                    End If
                    locrsLocalFisico.Close()
                End If
            End If

            trgLocalFisico.Enabled = True
            ' A code that is already listed has its quantity overwritten rather than added: typing
            ' 5 for a code that holds 3 leaves 5.
            For locIndice = 1 To UBound(tabLocalFisico)
                If tabLocalFisico(locIndice).cdLocalFisicoReduzido = mskcdLocalFisico.Text Then
                    tabLocalFisico(locIndice).qtdeMaterial = txtqtdeMaterial.Text
                    trgLocalFisico.RowIndex = locIndice
                    trgLocalFisico.Refresh(locIndice)
                    ' Skips the append below, because the row has already been updated.
                    GoTo Limpa
                End If
            Next locIndice
            '
            ' Inclusão de um novo local físico
            '
            ReDim Preserve tabLocalFisico(UBound(tabLocalFisico) + 1)

            ' The array has just been grown by one with its rows kept, and the new last element is
            ' filled from the inputs. Its balance is looked up again for the grid.
            tabLocalFisico(UBound(tabLocalFisico)).cdLocalFisicoReduzido = mskcdLocalFisico.Text
            tabLocalFisico(UBound(tabLocalFisico)).dsLocalFisico = mskcdLocalFisico.Description
            tabLocalFisico(UBound(tabLocalFisico)).qtdeMaterial = txtqtdeMaterial.Text
            tabLocalFisico(UBound(tabLocalFisico)).sldQuantidade = funProcuraQtdeSaldoLocalFisico(loccdAlmoxarifado, loccdMaterial, mskcdLocalFisico.Text)
            ' The grid row count is kept equal to UBound, so the new row becomes visible and
            ' selected.
            trgLocalFisico.Rows = UBound(tabLocalFisico)
            trgLocalFisico.Refresh(0)
            trgLocalFisico.RowIndex = UBound(tabLocalFisico)
Limpa:

            ' Both the update path and the append path clear the inputs, enable saving and refresh
            ' the total.
            mskcdLocalFisico.Clear()
            txtqtdeMaterial.Clear()
            txtsldQuantidade.Clear()
            sbbButtonBar.Buttons("Grava").Enabled = True
            '
            ' Totaliza a quantidade
            '
            Call TotalizaQuantidade()
            Call supVoltaCampo(mskcdLocalFisico)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the window title from the operation type; any value other than SAIDA or ENTRADA is
    ''' shown as an alteration.
    ''' </summary>
    Public Sub txtTipo_Change()
        Try
            If txtTipo.Text = "SAIDA" Then
                Me.Form.Text = "Saída de Materiais com Local Físico "
            ElseIf txtTipo.Text = "ENTRADA" Then
                Me.Form.Text = "Entrada de Materiais com Local Físico "
            Else
                Me.Form.Text = "Alteração de Materiais com Local Físico "
            End If
            Call funMudaHelp(Me.Form)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Expected total for the material, which Form_Load copies into txtTotalMaterial.
    ''' </summary>
    Public Property QtdeMaterial() As Decimal
        Get
            QtdeMaterial = _QtdeMaterial
        End Get
        Set(ByVal Value As Decimal)
            _QtdeMaterial = Value
        End Set
    End Property

    ''' <summary>
    ''' Binds the controller to the form that owns the controls below.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
    ''' <summary>
    ''' Form controls exposed to the controller; the handlers above read and change them by these
    ''' names.
    ''' </summary>
    Public WithEvents lblTotQuantidade As SUControls.ISULabel
    Public WithEvents txtTotalMaterial As SUControls.ISUMask
    Public WithEvents txtsldQuantidade As SUControls.ISUMask
    Public WithEvents mskcdLocalFisico As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents txtqtdeMaterial As SUControls.ISUMask
    Public WithEvents lbldaMaterial As SUControls.ISULabel
    Public WithEvents txtTipo As SUControls.ISUMask
    Public WithEvents trgLocalFisico As SUControls.ISUGrid
End Class
