Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary

''' <summary>
''' Controller behind the inservible write-off screen, driven by the form's control events. A new
''' write-off is built field by field: the almoxarifado, then the motive and the movement date, then
''' one material at a time (code, quantity, unit value, justification). Each finished material is
''' stored in locMaterialInservivel, which feeds the trgItens grid. When an existing write-off
''' number is typed instead, its operation 15 movements are loaded read-only and the Estorna button
''' enables the reversal in sbbButtonBar_OutrosEventos.
''' </summary>
Public Class clrBaixaInservivel
    Inherits SUControlador

#Region " Atributos "
    ''' <summary>
    ''' Passed as the last argument of funRecalculaMovimento, both when a material is chosen and
    ''' when a reversal recalculates each material.
    ''' </summary>
    Private Const BAIXA_INSERVIVEL As String = "Baixa Inservível"

    Private glfdsToolTip             As String = ""
    Private mclsToolTip              As New ToolTip
    ''' <summary>
    ''' Holds the operation 15 movements of the write-off number loaded in mskNrBaixa_Leave. The
    ''' recordset stays on the field after that method, and subCarregaLocalFisico later reads it
    ''' again in reversal mode (BOF test and nrLancamento).
    ''' </summary>
    Private snpMovimento             As DAORecordset
    Private snpSaldoLocalFisico      As DAORecordset
    Private snpMovimentoLocalFisico  As DAORecordset
    Private snpMovimentoVencimento   As DAORecordset
    ''' <summary>
    ''' Declared Short but set with True and False, so it holds -1 or 0. Form_Load sets it and
    ''' Form_Paint reads it, so the form is cleared on the first paint and not on later repaints.
    ''' </summary>
    Private locPrimeiraVez           As Short
    ''' <summary>
    ''' Class-level index used as the loop variable in several methods (mskCdMaterial_Leave,
    ''' subCarregaLocalFisico, subCarregaVencimento, subCarregaLocalFisicoDefault). Because it is
    ''' shared, one of these methods can't hold its value across a call to another. Some methods
    ''' declare a local with the same name, and inside those the local is used instead.
    ''' </summary>
    Private locIndice                As Short
    Private locContador              As Short
    ''' <summary>
    ''' Lot and expiry rows of the materials in the write-off, kept 1-based: ReDim (0) in
    ''' sbbButtonBar_Limpa leaves slot 0 unused. subCarregaVencimento moves a material's rows out to
    ''' glbLoteMaterial, blanks them (cdMaterial 0), and appends the edited rows back at the end.
    ''' </summary>
    Private locMaterialVencimento()  As glbTabMaterial
    ''' <summary>
    ''' Physical-location rows of the materials in the write-off, 1-based like the other lists. A
    ''' material's rows are found by matching cdMaterial. subCarregaLocalFisico blanks the old rows
    ''' (cdMaterial 0) before appending the new ones, so blanked rows stay in the array but no
    ''' longer match any material.
    ''' </summary>
    Private locMaterialLocalFisico() As typMaterialLocalFisico
    ''' <summary>
    ''' Movement launch number taken from the loaded write-off or from the lot lookup. It is later
    ''' used to read that launch's MovimentoLocalFisico and MovimentoVencimento rows.
    ''' </summary>
    Private locnrLancamento          As Integer
    Private locLoteLocal()           As glbTabMaterial
    ''' <summary>
    ''' Set in mskCdMaterial_Leave for the material being keyed. mskqtdBaixar_Leave passes it to
    ''' funValidaBaixa, which uses it to choose between the controlled and the default location
    ''' routine. Being a Short, any nonzero value counts as true in an If.
    ''' </summary>
    Private locInControlaLocalFisico As Short
    ''' <summary>
    ''' The item list behind trgItens. Slot 0 is unused, so UBound equals the number of items, and
    ''' grid row N reads element N directly in trgItens_Fetch. In a new write-off the list holds one
    ''' entry per material code, because mskdsJustificativa_Leave updates a matching code in place.
    ''' </summary>
    Private locMaterialInservivel()  As typMaterialInservivel
    ''' <summary>
    ''' Accounting engine used during the reversal. Entries are queued with InsereLancamento,
    ''' checked with ValidaContasLancamentos, and written with GravaLancamentos between Conectar and
    ''' Desconectar calls for the reversal year.
    ''' </summary>
    Private glfEngrenagemCM          As New clsEngrenagemCM
    Private locClassificacaoMaterial As String = ""
    ''' <summary>
    ''' Unit code of the almoxarifado, filled when the almoxarifado field is left. It is passed as
    ''' the unit argument of every InsereLancamento call in the reversal.
    ''' </summary>
    Private locCdUg                  As Integer
    Private locMensagem              As String = ""
    Private locNrLancamentoContabilCP As Integer

    Private locNrProtocoloRegra      As String = ""
    ''' <summary>
    ''' History text handed to the accounting engine. It is overwritten before each group of
    ''' entries, so its content depends on which reversal branch ran last.
    ''' </summary>
    Private locHistoricoContabil     As String = ""
    ''' <summary>
    ''' Formatted into the "Quantidade Anterior" part of the history text of same-year reversal
    ''' entries.
    ''' </summary>
    Private locSaldoAnterior         As Integer

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Variáveis utilizadas dos Controles
    Public WithEvents picvlUnitario       As ISUPictureBox
    Public WithEvents sbbButtonBar        As ISUButtonBar
    Public WithEvents mskcdAlmoxarifado   As ISUMask
    Public WithEvents mskcdMaterial       As ISUMask
    Public WithEvents mskqtdBaixar        As ISUMask
    Public WithEvents mskdsProduto        As ISUMask
    Public WithEvents mskvlUnitario       As ISUMask
    Public WithEvents mskvlCustoMedio     As ISUMask
    Public WithEvents mskdsJustificativa  As ISUMask
    Public WithEvents msksldMaterial      As ISUMask
    Public WithEvents lblUnidadeMedida    As ISULabel
    Public WithEvents msknrBaixa          As ISUMask
    Public WithEvents mskdtMovimento      As ISUMask
    Public WithEvents mskcdMotivo         As ISUMask
    Public WithEvents mskvlTotalBaixa     As ISUMask
    ''' <summary>
    ''' Grid filled through trgItens_Fetch. Its Rows count is set to UBound(locMaterialInservivel)
    ''' each time the list changes, followed by Refresh(0).
    ''' </summary>
    Public WithEvents trgItens            As ISUGrid

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Controle do estorno
    Private locLancamentoContabilCPOrigem() As typLancamentoContabilCPOrigem
    ''' <summary>
    ''' Remembers which (year, almoxarifado, accounting launch) triples were already looked up in
    ''' MovimentoContabilCP during a reversal, so a shared accounting launch is not read twice. Its
    ''' UBound being zero or not also selects the accounting branch used for each movement.
    ''' </summary>
    Private locLancamentoContabilCPOrigemAux() As typLancamentoContabilCPOrigemAux
    ''' <summary>
    ''' True once mskNrBaixa_Leave finds an existing write-off. It stops the date, grid-click and
    ''' grid-delete handlers from sending focus back to the material field. sbbButtonBar_Limpa
    ''' resets it.
    ''' </summary>
    Private glfEstorno As Boolean
    ''' <summary>
    ''' Amount of the accounting entry for a reversed movement when no CP origin lines exist. It is
    ''' recomputed for each movement.
    ''' </summary>
    Private locvlMovimento As Decimal
    ''' <summary>
    ''' Message filled by validation and recalculation calls. It is shown to the user only when not
    ''' empty.
    ''' </summary>
    Private glfStrMensagem As String = ""

    ''' <summary>
    ''' One CP accounting line found for an operation 15 movement during reversal. It keeps the
    ''' material code, the CP launch number and the CP amount that the reversal entries copy.
    ''' </summary>
    Friend Structure typLancamentoContabilCPOrigem
        Dim cdMaterial As Integer
        Dim cdAlmoxarifado As Short
        Dim nrLancamento As Integer
        Dim VlLancamento As Decimal
    End Structure

    ''' <summary>
    ''' Key of an accounting launch already read during the reversal: almoxarifado, accounting year
    ''' (year of the movement date) and launch number.
    ''' </summary>
    Friend Structure typLancamentoContabilCPOrigemAux
        Dim cdAlmoxarifado As Short
        Dim anoExercicioContabil As Short
        Dim nrLancamento As Integer
    End Structure

#End Region

#Region " Métodos Padrões (inicialização) "

    ''' <summary>
    ''' The base controller keeps parForm. Every handler below reaches the form's controls and
    ''' helpers through the inherited Form.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Returns the help text about net realizable value. sbbButtonBar_Limpa writes it into
    ''' picvlUnitario.Text only when supAmbienteDesktop() is false.
    ''' </summary>
    Public Function funConfiguraToolTip() As String
        Dim locdsToolTip       As String

        locdsToolTip = "Informe o Valor Realizado Líquido: a quantia que a entidade do setor público espera" & vbNewLine & _
                       "obter com a alienação de itens de inventário quando deduzidos os gastos estimados" & vbNewLine & _
                       "para seu acabamento, alienação ou distribuição."

        funConfiguraToolTip = locdsToolTip
    End Function

    ''' <summary>
    ''' Sets the first-paint flag before preparing the form, so Form_Paint can clear the form once
    ''' it is first drawn. Any exception stops the remaining setup calls and is shown as a critical
    ''' message box.
    ''' </summary>
    Public Sub Form_Load()

        Try
            locPrimeiraVez = True
            Call supAtribuiPermissaoBotoes(Form)
            Call supTornaLabelTransparente(Form)
            Call supCentralizaForm(Form)
            Call funMudaHelp(Form)

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Clears the form once, on the first paint after Form_Load. The flag is lowered before
    ''' supLimpaForm, so a repaint during the clearing does not clear it again.
    ''' </summary>
    Public Sub Form_Paint()

        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                Call supLimpaForm(Form)
            End If

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

#End Region

#Region " Métodos Padrões (Componentes) "

    ''' <summary>
    ''' Opens the almoxarifado lookup. If the user picks a row, glbItemSelect is not empty: its code
    ''' goes into the field and a TAB moves focus on, so the field's Leave validation runs on the
    ''' chosen code.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        ' *********************************************************************************
        ' Descrição: Função responsável por permitir a leitura de todos os almoxarifados.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento ButtonClick da máscara 'mskcdAlmoxarifado')
        ' *********************************************************************************

        Try

            Call funConsultaTabela(TabelasAuxiliares.Almoxarifado, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the almoxarifado, motive and date checks in that order and stops at the first one that
    ''' fails. It returns True only when all three pass; each check shows its own message.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Dim locValido As Boolean = False
        Try

            If ValidaCdAlmoxarifado() = False Then
                GoTo Saida
            End If

            If ValidaCdMotivo() = False Then
                GoTo Saida
            End If

            If ValidaDtMovimento() = False Then
                GoTo Saida
            End If

            locValido = True

Saida:
        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' An empty field returns False without a message. For a filled field the order is: the
    ''' description lookup (a blank description means the code is not registered), the user's access
    ''' permission, the transfer-almoxarifado check, and the open-inventory check. Each failure
    ''' returns focus to the field. On success the field's Description is left filled as a side
    ''' effect.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        Dim locValido As Boolean = False

        Try
            'Procura descrição do almoxarifado.
            If supCampoPreenchido(mskcdAlmoxarifado) Then
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                'Caso o código não esteja cadastrado e não sair da tela.
                If String.IsNullOrWhiteSpace(mskcdAlmoxarifado.Description) Then
                    Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdAlmoxarifado)

                    GoTo Saida
                End If

                If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                    Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdAlmoxarifado)

                    GoTo Saida
                End If

                'Procura a sigla da tabela 'ALMOXARIFADO' para saber se é um almoxarifado.
                If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    GoTo Saida
                End If

                'Verifica se o almoxarifado está aberto em inventário
                If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    GoTo Saida
                End If

                locValido = True
            End If

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' Mask validation runs first, then the business checks. Only after both pass is the unit code
    ''' read into locCdUg and the field disabled. This fixes the almoxarifado for the rest of the
    ''' entry until sbbButtonBar_Limpa enables it again.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por todas as validações do código do almoxarifado.
        '           Procura dados do almoxarifado.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskcdAlmoxarifado')
        ' *********************************************************************************

        Try
            'Validação de máscara.
            If supValidaCampo(mskcdAlmoxarifado) = False Then
                GoTo Saida
            End If

            If ValidaCdAlmoxarifado() = False Then
                GoTo Saida
            End If

            'Preenche o código da Unidade Gestora
            locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)

            mskcdAlmoxarifado.Enabled = False

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the paginated material lookup. A chosen code is written into the field and a TAB moves
    ''' focus on, so mskCdMaterial_Leave validates it.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        ' *********************************************************************************
        ' Descrição: Função responsável por permitir a leitura de todos os códigos de 
        '            materiais.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento ButtonClick da máscara 'mskCdMaterial')
        ' *********************************************************************************

        Try
            Call sugConsultaTabelaPaginada(Form, TabelasAuxiliares.Material, True)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves to the next field, and so does reaching 14 characters in the field. Both use
    ''' SendKeys TAB, so the Leave validation of the material code follows.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        ' *********************************************************************************
        ' Descrição: Função responsável por spada tab do campo CdMaterial
        '
        ' Parâmetros: KeyAscii - Tecla digitada pelo usuário.
        '
        ' Chamada: Automática pelo sistema. (evento KeyPress da máscara 'mskcdMaterial')
        ' *********************************************************************************

        Try

            If KeyAscii = vbKeyReturn Then
                Call SendKeys("{TAB}", False)
            End If

            If Len(Me.mskcdMaterial.Text) = 14 Then
                Call SendKeys("{TAB}", False)
            End If

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the material without clearing its dependent fields (argument False), then that a
    ''' quantity is filled. The unit value is checked only while its field is enabled;
    ''' mskqtdBaixar_Leave disables it when the quantity equals the balance, so that case skips the
    ''' value check.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        ' *********************************************************************************
        ' Descrição: Função responsável por todas validações da primeira aba.

        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Diversas.
        ' *********************************************************************************
        Dim locValido As Boolean = False

        Try

            If ValidaCdMaterial(False) = False Then
                GoTo Saida
            End If

            If ValidaQtdBaixar() = False Then
                GoTo Saida
            End If

            If mskvlUnitario.Enabled = True Then
                If ValidaVlUnitario() = False Then
                    GoTo Saida
                End If
            End If

            locValido = True

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' Resolves the typed code to a registered consumption material, shows its description and
    ''' unit, and loads its average cost and balance. A material that is blocked or has zero average
    ''' cost is rejected. With parSaidaCampo True (called from the field's Leave) the dependent
    ''' fields are cleared first, so a new material does not keep the previous one's quantity or
    ''' value.
    ''' </summary>
    Private Function ValidaCdMaterial(ByVal parSaidaCampo As Boolean) As Boolean
        Dim locMensagem As String
        Dim locValido As Boolean = False
        Dim losMateriais As New clsMaterial

        Try
            If Not supCampoPreenchido(mskcdMaterial) Then
                GoTo Saida
            End If

            ' Text longer than six characters, or text that is not numeric, is treated as a
            ' manufacturer code and swapped for the internal code found by
            ' funProcuraCdMaterialFabrica. Examples: "1234567" and "AB12" are looked up; "12345"
            ' is used as typed.
            If Len(mskcdMaterial.Text) > 6 Or IsNumeric(mskcdMaterial.Text) = False Then
                glbRetorno = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If glbRetorno <> "" Then
                    mskcdMaterial.Text = glbRetorno
                Else
                    Call supSMsgBox("Material não cadastrado.", vbExclamation)
                    Call supVoltaCampo(mskcdMaterial)

                    GoTo Saida
                End If
            End If

            ' The material must load as enuTpMaterial.ConsumoNormal; any other outcome is reported
            ' as not registered.
            If losMateriais.Inicializa(mskcdMaterial.Text, enuTpMaterial.ConsumoNormal) = False Then
                Call supSMsgBox("Material não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)

                GoTo Saida
            End If

            ' Clears quantity, value, cost, justification and balance before refilling from the
            ' newly resolved material.
            If parSaidaCampo Then
                mskdsProduto.Clear()
                mskqtdBaixar.Text = 0
                mskvlUnitario.Clear()
                mskvlCustoMedio.Clear()
                mskdsJustificativa.Clear()
                msksldMaterial.Text = 0
            End If

            mskdsProduto.Text = losMateriais.daMaterial
            If losMateriais.MaterialBloqueado(locMensagem) Then
                Call supSMsgBox(locMensagem, vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdMaterial)

                GoTo Saida
            End If

            lblUnidadeMedida.Caption = losMateriais.dsUnidadeMedida

            Dim locvlCustoMedio As Decimal
            ' With glbDtAnterior set, cost and balance are taken as of the movement date. When the
            ' Estorna button is enabled, the loaded write-off number is also passed so its own
            ' movements can be left out; otherwise 0 is passed. The cost is truncated to four
            ' decimals, e.g. 12.345678 shows as 12.3456.
            If glbDtAnterior Then
                locvlCustoMedio = funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CDate(mskdtMovimento.FormattedText), If(sbbButtonBar.Buttons("Estorna").Enabled, msknrBaixa.Text, 0))

                mskvlCustoMedio.Text = Format(funTruncaValor(locvlCustoMedio, 4), "0.0000")
                msksldMaterial.Text = VB6.Format(funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CDate(mskdtMovimento.FormattedText), If(sbbButtonBar.Buttons("Estorna").Enabled, msknrBaixa.Text, 0)), glbMascaraQtdeMaterial.Mascara(GridMask))
            Else
                locvlCustoMedio = funProcuravlCustoMedioSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text)
                mskvlCustoMedio.Text = Format(funTruncaValor(locvlCustoMedio, 4), "0.0000")
                msksldMaterial.Text = VB6.Format(funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, mskcdMaterial.Text), glbMascaraQtdeMaterial.Mascara(GridMask))
            End If

            ' A missing or zero average cost stops the material here, because the write-off values
            ' the item from that cost.
            If TryParseDecimal(mskvlCustoMedio.Text, 0D) = 0 Then
                Call supSMsgBox("O material não possui custo médio, sendo assim, não será possível realizar a Baixa de Inservível.", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdMaterial)

                GoTo Saida
            End If

            locValido = True

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' Leaving an empty material field resets the material frame. It also sends focus to the button
    ''' bar if no item has been added yet. A filled field is validated, its location balances are
    ''' loaded when the material controls physical location, and its movements are recalculated from
    ''' a start date read from the database. Focus then goes to the quantity.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por validar o código do material passado na tela.
        '            Procura dados do material.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskCdMaterial')
        ' *********************************************************************************
        Try

            If String.IsNullOrWhiteSpace(mskcdMaterial.Text) Then
                Call subLimpaHabilitaCamposFraMaterial(True, False)
                ' UBound zero means the item list holds only the unused slot 0, i.e. nothing has
                ' been added yet.
                If UBound(locMaterialInservivel) = 0 Then
                    Call supVoltaCampo(sbbButtonBar)
                End If
                Exit Sub
            End If

            If Not supValidaCampo(mskcdMaterial) Then
                GoTo Saida
            End If

            If Me.ValidaCdMaterial(True) = False Then
                GoTo Saida
            End If

            'Verifica se o movimento do material controla local físico
            locInControlaLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)

            ' Location balances are loaded only once per material code. If the list already has
            ' rows for this code (for example, from a first pass on the same material), the query
            ' is skipped and those rows are kept.
            If locInControlaLocalFisico Then
                Dim locAchouMaterial As Boolean = False

                If UBound(locMaterialLocalFisico) > 0 Then
                    For locIndice = 1 To UBound(locMaterialLocalFisico)
                        If mskcdMaterial.Text = locMaterialLocalFisico(locIndice).cdMaterial Then locAchouMaterial = True
                    Next
                End If

                If locAchouMaterial = False Then
                    If Not supCreateRecordset("SELECT S.*, L.dsLocalFisico FROM SaldoLocalFisico S INNER JOIN LOCALFISICO AS L" & _
                                              "    ON S.cdLocalFisicoReduzido = L.cdLocalFisicoReduzido" & _
                                              " WHERE S.cdAlmoxarifado = " & mskcdAlmoxarifado.Text & _
                                              " And S.cdMaterial = " & mskcdMaterial.Text, 0, _
                                              glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then
                        Call supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If

                    ' Each SaldoLocalFisico row becomes one location entry with its current
                    ' balance. The quantities to write off start at zero, formatted with the grid
                    ' mask, until the location window fills them.
                    Do Until snpSaldoLocalFisico.EOF
                        ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                        With locMaterialLocalFisico(UBound(locMaterialLocalFisico))
                            .cdAlmoxarifado = mskcdAlmoxarifado.Text
                            .cdMaterial = mskcdMaterial.Text
                            .cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                            .dsLocalFisico = snpSaldoLocalFisico("dsLocalFisico").Value
                            .sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                            .qtdeMaterial = VB6.Format(0, glbMascaraQtdeMaterial.Mascara(GridMask))
                            .qtdeMaterialAnterior = VB6.Format(0, glbMascaraQtdeMaterial.Mascara(GridMask))
                        End With
                        snpSaldoLocalFisico.MoveNext()
                    Loop
                End If
            End If


            mskqtdBaixar.Enabled = True
            mskdsJustificativa.Enabled = True

            'Busca a data para recalcular
            Using locQuery As New clsQuery("", Nothing)
                ' Picks the recalculation start date. The oldest movement of the almoxarifado
                ' comes first because of ORDER BY with TOP 1. When the almoxarifado has no block
                ' date, COALESCE gives 0 and that movement's date is used; otherwise the block
                ' date is used.
                locQuery.Append("SELECT TOP 1 M.cdAlmoxarifado, (CASE COALESCE(a.dtbloqueio,0) WHEN 0 THEN m.dtMovimento " & _
                                    " ELSE a.dtBloqueio END) as dtRecalculo ")
                locQuery.Append(" FROM Movimento M")
                locQuery.Append(" INNER JOIN Almoxarifado A ON (A.cdAlmoxarifado = M.cdAlmoxarifado)")
                locQuery.Append(" WHERE M.cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                locQuery.Append(" ORDER BY M.dtMovimento")
                locQuery.Open("", -1)

                ' An almoxarifado with no movements returns no row, and no recalculation runs.
                If locQuery.HasRecords Then
                    ' A failed recalculation shows its message, if there is one, and clears the
                    ' whole form, so the material can't be written off on unrecalculated balances.
                    If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, mskcdMaterial.Text,
                                                 CDate(locQuery.Field("dtRecalculo").AsString), locMensagem, False, BAIXA_INSERVIVEL) Then
                        If locMensagem <> "" Then
                            Call supSMsgBox(locMensagem, vbExclamation + vbOKOnly)
                        End If
                        Call supLimpaForm(Form)
                        Exit Sub
                    End If
                End If
            End Using

            Call supVoltaCampo(mskqtdBaixar)

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the motive lookup. A chosen code goes into the field and a TAB triggers its Leave
    ''' validation.
    ''' </summary>
    Public Sub mskcdMotivo_ButtonClick()
        ' *********************************************************************************
        ' Descrição: Função responsável por permitir a leitura de todos os motivos
        '            de inservíveis.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento ButtonClick da máscara 'mskcdMotivo')
        ' *********************************************************************************
        Try

            Call funConsultaTabela(TabelasAuxiliares.Motivo, "", False)

            If glbItemSelect <> "" Then
                mskcdMotivo.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' The motive must be a filled numeric value whose description lookup is not blank. An empty
    ''' field returns False without a message.
    ''' </summary>
    Private Function ValidaCdMotivo() As Boolean
        Dim locValido As Boolean = False
        Try
            'Verifica se o campo está preenchido.
            If supNumericoPreenchido(mskcdMotivo, True) Then
                'Procura descrição do motivo.
                mskcdMotivo.Description = funProcuraDsMotivo(mskcdMotivo.Text)

                'Caso o campo não esteja cadastrado, não sair da tela.
                If String.IsNullOrWhiteSpace(mskcdMotivo.Description) Then
                    Call supSMsgBox("Motivo não cadastrado.", vbExclamation)
                    Call supVoltaCampo(mskcdMotivo)
                    GoTo Saida
                End If

                locValido = True
            End If

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' After the motive is accepted, the movement date is filled from funProcuraDtMovimento for the
    ''' almoxarifado. The motive field is then locked, so the date step follows.
    ''' </summary>
    Public Sub MskcdMotivo_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por todas as validações do código do motivo.
        '            Procura dados do motivo.
        '            Carrega a data do Movimento.
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskcdMotivo')
        ' *********************************************************************************
        Try
            'Validação da máscara.
            If supValidaCampo(mskcdMotivo) = False Then
                GoTo Saida
            End If

            If ValidaCdMotivo() = False Then
                GoTo Saida
            End If

            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
            mskcdMotivo.Enabled = False

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Commits the material being keyed into the item list, rebuilds the grid and the total, and
    ''' clears the fields for the next material. A code already in the list is overwritten in place,
    ''' so keying the same material twice replaces its quantity and value instead of adding a second
    ''' row.
    ''' </summary>
    Public Sub mskdsJustificativa_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por todas validações do término da Digitação do
        '            produto.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskdsJustificativa')
        ' *********************************************************************************
        Dim locIndice As Short

        Try
            If supValidaCampo(mskdsJustificativa) = False Then
                GoTo Saida
            End If

            If ValidaCamposMaterial() = False Then
                GoTo Saida
            End If

            ' The total is reset before the sum over the whole list below.
            mskvlTotalBaixa.Text = 0
            ' First item: a slot is appended and filled. The search loop that follows then finds
            ' it and also copies the justification.
            If UBound(locMaterialInservivel) = 0 Then
                ReDim Preserve locMaterialInservivel(UBound(locMaterialInservivel) + 1)
                locIndice = UBound(locMaterialInservivel)

                locMaterialInservivel(locIndice).cdMaterial = mskcdMaterial.Text
                locMaterialInservivel(locIndice).dsMaterial = mskdsProduto.Text
                locMaterialInservivel(locIndice).vlLiquido = mskvlUnitario.Text
                locMaterialInservivel(locIndice).qtdMaterial = mskqtdBaixar.Text
                locMaterialInservivel(locIndice).sldMaterial = msksldMaterial.Text
                locMaterialInservivel(locIndice).tpUnidadeMedida = lblUnidadeMedida.Caption
                locMaterialInservivel(locIndice).vlCustoMedio = mskvlCustoMedio.Text

            End If

            ' Linear search by material code. On a match, the entry is updated and the append
            ' below is skipped.
            For locIndice = 1 To UBound(locMaterialInservivel)
                If locMaterialInservivel(locIndice).cdMaterial = mskcdMaterial.Text Then
                    locMaterialInservivel(locIndice).cdMaterial = mskcdMaterial.Text
                    locMaterialInservivel(locIndice).dsMaterial = mskdsProduto.Text
                    locMaterialInservivel(locIndice).vlLiquido = mskvlUnitario.Text
                    locMaterialInservivel(locIndice).qtdMaterial = mskqtdBaixar.Text
                    locMaterialInservivel(locIndice).sldMaterial = msksldMaterial.Text
                    locMaterialInservivel(locIndice).tpUnidadeMedida = lblUnidadeMedida.Caption
                    locMaterialInservivel(locIndice).vlCustoMedio = mskvlCustoMedio.Text
                    If String.IsNullOrEmpty(mskdsJustificativa.Text) = False Then
                        locMaterialInservivel(locIndice).dsJustificativa = mskdsJustificativa.Text
                    End If
                    GoTo Saida
                End If
            Next

            ' No entry with this code exists, so one slot is appended at the end.
            ReDim Preserve locMaterialInservivel(UBound(locMaterialInservivel) + 1)
            locIndice = UBound(locMaterialInservivel)

            locMaterialInservivel(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterialInservivel(locIndice).dsMaterial = mskdsProduto.Text
            locMaterialInservivel(locIndice).vlLiquido = mskvlUnitario.Text
            locMaterialInservivel(locIndice).qtdMaterial = mskqtdBaixar.Text
            locMaterialInservivel(locIndice).sldMaterial = msksldMaterial.Text
            locMaterialInservivel(locIndice).tpUnidadeMedida = lblUnidadeMedida.Caption
            locMaterialInservivel(locIndice).vlCustoMedio = mskvlCustoMedio.Text
            If String.IsNullOrEmpty(mskdsJustificativa.Text) = False Then
                locMaterialInservivel(locIndice).dsJustificativa = mskdsJustificativa.Text
            End If

' From here the grid and the total are rebuilt from locMaterialInservivel, and the material fields
' are reset for the next entry.
Saida:
            trgItens.Rows = UBound(locMaterialInservivel)
            Call trgItens.Refresh(0)

            ' Total = sum of value × quantity over the items, formatted to two decimals. Example:
            ' 2.5000 × 4 and 1.2500 × 2 give 10.00 + 2.50 = 12.50.
            For locIndice = 1 To UBound(locMaterialInservivel)
                mskvlTotalBaixa.Text = VB6.Format(CDec(mskvlTotalBaixa.Text) +
                                                  CDec(locMaterialInservivel(locIndice).vlLiquido *
                                                       locMaterialInservivel(locIndice).qtdMaterial), "0.00")
            Next

            mskcdMaterial.Clear()
            mskdsProduto.Clear()
            mskqtdBaixar.Clear()
            msksldMaterial.Clear()
            mskvlUnitario.Clear()
            mskvlCustoMedio.Clear()
            mskdsJustificativa.Clear()
            lblUnidadeMedida.Caption = ""

            ' Saving is allowed once this point is reached with items in the list.
            sbbButtonBar.Buttons("Grava").Enabled = True
            subLimpaHabilitaCamposFraMaterial(True, False)
            supVoltaCampo(mskcdMaterial)

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' The date must pass the mask check, must not be flagged by funDataMaior, and must be accepted
    ''' by funVerificaDtMovimento for the almoxarifado. Only that last failure also sends focus back
    ''' to the date field.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        Dim locValido As Boolean = False
        Try
            'Validação da máscara.
            If supValidaData(mskdtMovimento, DBNull.Value) = False Then
                GoTo Saida
            End If

            'Verifica se a data é maior que a data de movimento.
            If funDataMaior(mskdtMovimento) Then
                GoTo Saida
            End If

            'Verifica se a data não é menor que a data do inventário.
            If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate(mskdtMovimento.FormattedText)) Then
                Call supVoltaCampo(mskdtMovimento)
                GoTo Saida
            End If
            locValido = True

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' A valid date locks the field. For a new write-off the material frame is opened. For a loaded
    ''' write-off (glfEstorno) focus goes to the button bar, since its items can't be edited.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por validar o data do movimento digitada pelo 
        '            usuário.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskdtMovimento')
        ' *********************************************************************************
        Try
            'Válida o preenchimento do campo data do movimento.
            If supValidaCampo(mskdtMovimento) = False Then
                GoTo Saida
            End If

            If ValidaDtMovimento() = False Then
                GoTo Saida
            End If

            mskdtMovimento.Enabled = False

            If Not glfEstorno Then
                subLimpaHabilitaCamposFraMaterial(True, False)
                supVoltaCampo(mskcdMaterial)
            Else
                Call supVoltaCampo(sbbButtonBar)
            End If

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' The almoxarifado code is concatenated into glbSQL unquoted before the write-off lookup
    ''' opens, so the almoxarifado field must already hold a valid numeric code.
    ''' </summary>
    Public Sub mskNrBaixa_ButtonClick()
        ' *********************************************************************************
        ' Descrição: Função responsável por permitir a leitura de todos os números de
        '            baixa de inservível do almoxarifado selecionado na tela.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento ButtonClick da máscara 'msknrBaixa')
        ' *********************************************************************************
        Try
            'Variável com a instrução SQL.
            glbSQL = "SELECT * FROM BAIXAINSERVIVEL "
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text

            'Procura todas as baixas de inservível.
            Call funConsultaTabela(TabelasAuxiliares.NrBaixaInservivel, "", False)

            If glbItemSelect <> "" Then
                msknrBaixa.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Every key typed in the write-off number goes through funInibeCaracter, and the returned
    ''' value replaces the key.
    ''' </summary>
    Public Sub msknrBaixa_KeyPress(ByRef KeyAscii As Short)
        ' *********************************************************************************
        ' Descrição: Função responsável por não permitir caracteres especiais no campo NrBaixa.
        '
        ' Parâmetros: KeyAscii - Tecla digitada pelo usuário.
        '
        ' Chamada: Automática pelo sistema. (evento KeyPress da máscara 'msknrBaixa')
        ' *********************************************************************************
        Try
            KeyAscii = funInibeCaracter(KeyAscii)
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Decides between a new write-off and a reversal. An existing number loads its movements,
    ''' items and locations read-only and enables Estorna. An unknown number continues as a new
    ''' write-off after the date check. In both cases the number field is locked, and Estorna is
    ''' turned off when the block-date check fails.
    ''' </summary>
    Public Sub mskNrBaixa_Leave()
        Dim locDtUltimoInventario As Date
        Dim locContador As Short
        Try

            'Validação de máscara.
            If supValidaCampo(msknrBaixa) = False Then
                GoTo Saida
            End If

            locDtUltimoInventario = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

            ' A number without a year gets the year of the almoxarifado's movement date appended.
            ' For example "42" becomes "42/" followed by that year. Text whose Val is zero, such
            ' as "abc", is left unchanged.
            If Val(msknrBaixa.Text) > 0 Then
                'Verifica se é dentro do Exercicio
                If InStr(msknrBaixa.Text, "/") = 0 Then
                    msknrBaixa.Text = msknrBaixa.Text & "/" & VB6.Format(locDtUltimoInventario, "yyyy")
                End If
            End If

            ' The numbering format is checked only while Estorna is disabled, i.e. before any
            ' write-off has been loaded.
            If sbbButtonBar.Buttons("Estorna").Enabled = False Then
                If Not funConsisteCampoNumeracaoAno(msknrBaixa.Text, 0) Then
                    supVoltaCampo(msknrBaixa)
                    Exit Sub
                End If
            End If

            'Carrega a configuração das colunas
            mskvlTotalBaixa.Text = 0

            ' A blank number skips the lookup and goes straight to locking the field and
            ' refreshing the grid.
            If Trim(msknrBaixa.Text) <> "" Then
                ' Only movements with operation 15 that join to a BAIXAINSERVIVEL row of the same
                ' almoxarifado and number count as an existing write-off. Double quotes in the
                ' number are doubled for the quoted literal.
                If Not supCreateRecordset("SELECT * FROM Movimento " & _
                                      " INNER JOIN BAIXAINSERVIVEL " & _
                                      " ON BAIXAINSERVIVEL.nrBaixaInservivel = Movimento.nrBaixaInservivel" & _
                                      " And baixainservivel.cdAlmoxarifado = movimento.cdAlmoxarifado" & _
                                      " WHERE Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text & _
                                      " And Movimento.cdOperacao = 15" & _
                                      " And Movimento.nrBaixaInservivel = """ & Replace(msknrBaixa.Text, """", """""") & """", 0, _
                                      glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimento) Then
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                With snpMovimento
                    ' Rows found: the screen switches to reversal mode. Each movement row becomes
                    ' one item, and the motive and date fields take the values of the last row
                    ' read.
                    If Not .EOF Then
                        sbbButtonBar.Buttons("Estorna").Enabled = True
                        glfEstorno = True

                        Do Until .EOF
                            locnrLancamento = .Fields("nrLancamento").Value

                            mskcdMotivo.Text = .Fields("cdMotivo").Value
                            mskcdMotivo.Description = funProcuraDsMotivo(mskcdMotivo.Text)

                            mskdtMovimento.Text = .Fields("dtMovimento").Value

                            ReDim Preserve locMaterialInservivel(UBound(locMaterialInservivel) + 1)

                            With locMaterialInservivel(UBound(locMaterialInservivel))
                                .cdMaterial = snpMovimento("cdMaterial").Value
                                .dsMaterial = funProcuradsMaterial(snpMovimento("cdMaterial").Value)
                                .InControlaLocalFisico = funProcurainLocalFisico(snpMovimento("cdMaterial").Value)
                                ' A write-off stores its unit value in vlCustoMedioContabilizado
                                ' and its quantity in qtdeDevolvida, so the item is rebuilt from
                                ' those two columns. The balance and unit are looked up again as
                                ' they are now.
                                .vlLiquido = snpMovimento("vlCustoMedioContabilizado").Value
                                .qtdMaterial = snpMovimento("qtdeDevolvida").Value
                                .sldMaterial = funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, snpMovimento("cdMaterial").Value)
                                .tpUnidadeMedida = funProcuraDsUnidadeMaterial(snpMovimento("cdMaterial").Value)
                                .vlCustoMedio = snpMovimento("vlCustoMedio").Value
                                .dsJustificativa = snpMovimento("dsJustificativaBaixa").Value
                                mskvlTotalBaixa.Text = VB6.Format(CDec(mskvlTotalBaixa.Text) + CDec(snpMovimento("vlCustoMedioContabilizado").Value * snpMovimento("qtdeDevolvida").Value), "0.00")
                            End With

                            mskqtdBaixar.Enabled = False
                            trgItens.Editable = False

                            If Not glbDtAnterior Then
                                ' Without glbDtAnterior, a movement date rejected by
                                ' funVerificaDtMovimento clears the form and abandons the load.
                                If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate(.Fields("dtMovimento").Value)) Then
                                    Call supLimpaForm(Form)
                                    Exit Sub
                                End If
                            End If

                            locContador = 0

                            If Not supCreateRecordset("SELECT * , L.dsLocalFisico FROM MovimentoLocalFisico INNER JOIN LOCALFISICO AS L" & _
                                                  "     ON MOVIMENTOLOCALFISICO.cdLocalFisicoReduzido = L.cdLocalFisicoReduzido" & _
                                                  " WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text & _
                                                  " And cdMaterial = " & .Fields("cdMaterial").Value & _
                                                  " And nrLancamento = " & .Fields("nrLancamento").Value, 0, _
                                                  glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoLocalFisico) Then
                                supVoltaCampo(mskcdMaterial)
                                Exit Sub
                            End If

                            With snpMovimentoLocalFisico
                                Do Until .EOF
                                    locContador = locContador + 1
                                    ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                                    With locMaterialLocalFisico(locContador)
                                        .cdAlmoxarifado = mskcdAlmoxarifado.Text
                                        .cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                                        .cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                        .dsLocalFisico = snpMovimentoLocalFisico("dsLocalFisico").Value
                                        ' A location line stores either an entry or an exit
                                        ' quantity. A positive entry is taken; otherwise the exit
                                        ' is used. The same value goes into both the current and
                                        ' the previous quantity.
                                        If snpMovimentoLocalFisico("qtdeEntrada").Value > 0 Then
                                            .qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
                                            .qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value
                                        Else
                                            .qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                            .qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
                                        End If
                                        ' The location balance shown is the current balance of
                                        ' that location, not the balance stored on the movement
                                        ' line.
                                        .sldQuantidade = VB6.Format(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico("cdAlmoxarifado").Value,
                                                                                                   snpMovimentoLocalFisico("cdMaterial").Value,
                                                                                                   snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value),
                                                                    glbMascaraQtdeMaterial.Mascara(GridMask))
                                    End With
                                    .MoveNext()
                                Loop
                                .Close()
                            End With

                            .MoveNext()
                        Loop

                        ' A loaded write-off can only be viewed or reversed, so every entry field
                        ' is disabled.
                        mskcdMotivo.Enabled = False
                        mskdtMovimento.Enabled = False
                        mskcdMaterial.Enabled = False
                        mskvlUnitario.Enabled = False
                        mskqtdBaixar.Enabled = False
                        mskdsJustificativa.Enabled = False

                        .Close()
                    Else
                        ' No movement with this number: it is treated as a new write-off. Without
                        ' glbDtAnterior, the almoxarifado's movement date must still pass
                        ' funVerificaDtMovimento, or the form is cleared.
                        If Not glbDtAnterior Then
                            If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, locDtUltimoInventario) Then
                                Call supLimpaForm(Form)
                                Exit Sub
                            End If
                        End If

                    End If
                End With
            End If
            msknrBaixa.Enabled = False
            trgItens.Rows = UBound(locMaterialInservivel)
            Call trgItens.Refresh(0)

            'verifica se a data não é menor que a data de bloqueio
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, locDtUltimoInventario, True) Then
                ' Reversal is not offered when the almoxarifado's block date rejects the movement
                ' date.
                sbbButtonBar.Buttons("Estorna").Enabled = False
            End If

Saida:

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Only checks that the quantity field is filled. Balance and lot rules are applied by
    ''' funValidaBaixa in mskqtdBaixar_Leave.
    ''' </summary>
    Private Function ValidaQtdBaixar() As Boolean
        Dim locValido As Boolean = False

        Try

            If Not supCampoPreenchido(mskqtdBaixar) Then
                GoTo Saida
            End If

            locValido = True
Saida:

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

        Return locValido
    End Function

    ''' <summary>
    ''' Checks the quantity against the balance and opens the lot and location windows through
    ''' funValidaBaixa. It then shows the remaining balance, pre-fills the unit value with the
    ''' average cost, and locks the quantity.
    ''' </summary>
    Public Sub mskqtdBaixar_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por validar a quantidade digitada pelo usuário.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskqtdBaixar')
        ' *********************************************************************************
        Dim locValorIgualSaldoMaterial As Boolean = False

        Try

            If Not supValidaCampo(mskqtdBaixar) Then
                GoTo Saida
            End If

            'Verifica se está clicando no botão cancelar
            If Me.Form.ActiveControl Is sbbButtonBar Then GoTo Saida

            If Not supCampoPreenchido(mskcdMaterial) Then
                GoTo Saida
            End If

            If ValidaQtdBaixar() = False Then
                GoTo Saida
            End If

            ' funValidaBaixa receives the balance before it is reduced below. A failure sends
            ' focus back to the quantity.
            If funValidaBaixa(mskcdMaterial.Text, msksldMaterial.Text, mskqtdBaixar.Text, locInControlaLocalFisico) = False Then
                supVoltaCampo(mskqtdBaixar)
                GoTo Saida
            End If

            ' Writing off the whole balance locks the unit value at the average cost. The user is
            ' told why before the field is disabled.
            If CDec(mskqtdBaixar.Text) = CDec(msksldMaterial.Text) Then
                Call supSMsgBox("Não será permitido alterar o valor unitário do material " &
                                mskcdMaterial.Text & " - " & mskdsProduto.Text &
                                " cuja quantidade a ser baixada é igual ao saldo disponível.", vbExclamation + vbOKOnly)
                locValorIgualSaldoMaterial = True
            End If

            ' Shows the balance after the write-off. Example: balance 10 and quantity 4 show 6,
            ' formatted with the grid mask.
            msksldMaterial.Text = CDec(msksldMaterial.Text) - CDec(mskqtdBaixar.Text)
            msksldMaterial.Text = VB6.Format(msksldMaterial.Text, glbMascaraQtdeMaterial.Mascara(GridMask))
            mskvlUnitario.Text = mskvlCustoMedio.Text

            mskqtdBaixar.Enabled = False

            If locValorIgualSaldoMaterial Then
                mskvlUnitario.Enabled = False
                ' Outside the desktop environment focus jumps straight to the justification,
                ' because the unit value can't be edited.
                If Not supAmbienteDesktop() Then
                    supVoltaCampo(mskdsJustificativa)
                End If
            End If

Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' An empty value returns False with no message. A filled value is checked by
    ''' funValidaSaldoMaterial_MovimentoSaida with the write-off operation; text that does not parse
    ''' is sent as 0. A refusal shows the returned message, if any, and sends focus back to the
    ''' field.
    ''' </summary>
    Private Function ValidaVlUnitario() As Boolean
        Dim locValido As Boolean = False

        Try
            If supCampoPreenchido(mskvlUnitario) Then
                If funValidaSaldoMaterial_MovimentoSaida(CShort(TryParseInteger(mskcdAlmoxarifado.Text, 0)),
                                                         TryParseInteger(mskcdMaterial.Text, 0),
                                                         mskdtMovimento.Text,
                                                         TryParseDecimal(mskqtdBaixar.Text, 0D),
                                                         glfStrMensagem,
                                                         Enum_TipoOperacao.BaixaInservivel,
                                                         TryParseDecimal(mskvlUnitario.Text, 0D)) = False Then
                    If glfStrMensagem <> "" Then
                        Call supSMsgBox(glfStrMensagem, vbExclamation + vbOKOnly)
                    End If

                    Call supVoltaCampo(mskvlUnitario)
                    GoTo Saida
                End If

                locValido = True

            End If

Saida:
        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

        Return locValido
    End Function

    Public Sub mskvlUnitario_Leave()
        ' *********************************************************************************
        ' Descrição: Função responsável por verificar o valor digitado pelo usuário.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Leave da máscara 'mskvlUnitario')
        ' *********************************************************************************
        Try

            If supValidaCampo(mskvlUnitario) = False Then
                GoTo Saida
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then
                GoTo Saida
            End If

            ' The result is not needed here, since a failed check has already shown its message
            ' and refocused the field.
            ValidaVlUnitario()

Saida:
        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

#End Region

#Region " Métodos Padrões (Botões) "

    ''' <summary>
    ''' Puts the screen back to the start of a new write-off. Fields and flags are reset, the
    ''' default almoxarifado is filled in, the quantity masks are reapplied, and every working list
    ''' is reset to its unused slot 0. Focus goes to the almoxarifado; the material field stays
    ''' disabled until the earlier steps are done.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        ' *********************************************************************************
        ' Descrição: Função responsável por limpar os dados da tela.
        '
        ' Parâmetros: Nenhum.
        '
        ' Chamada: Automática pelo sistema. (evento Limpa do componente 'sbcButtonBar')
        ' *********************************************************************************
        Try
            'Limpando caixas de texto.
            mskcdAlmoxarifado.Enabled = True
            msknrBaixa.Enabled = True
            mskdtMovimento.Enabled = True
            mskcdMotivo.Enabled = True
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = False

            glfEstorno = False

            mskcdMotivo.Enabled = True
            mskcdMaterial.Enabled = True
            mskqtdBaixar.Enabled = True
            mskdsJustificativa.Enabled = True

            lblUnidadeMedida.Caption = ""

            mskcdAlmoxarifado.Clear()
            ' A nonzero default almoxarifado is pre-filled, but it is validated only when the
            ' field is left.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If

            msknrBaixa.Clear()
            mskcdMotivo.Clear()
            mskdtMovimento.Clear()

            mskcdMaterial.Clear()
            mskdsProduto.Clear()
            mskqtdBaixar.Clear()
            mskqtdBaixar.Mask = glbMascaraQtdeMaterial.Mascara(0)
            msksldMaterial.Clear()
            msksldMaterial.Mask = glbMascaraQtdeMaterial.Mascara(0)
            mskvlUnitario.Clear()
            mskvlCustoMedio.Clear()
            mskdsJustificativa.Clear()

            ' ReDim (0) leaves a single unused slot, so UBound gives the entry count and the loops
            ' over these lists start at 1.
            ReDim locLoteLocal(0)
            ReDim locMaterialInservivel(0)
            ReDim locMaterialVencimento(0)
            ReDim locMaterialLocalFisico(0)
            ReDim locLancamentoContabilCPOrigem(0)

            trgItens.Rows = 0
            ' Columns 4 and 5 show the balance and the quantity (see trgItens_Fetch), so they take
            ' the grid quantity mask.
            trgItens.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(GridMask)
            trgItens.Column(5).Mask = glbMascaraQtdeMaterial.Mascara(GridMask)
            mskvlTotalBaixa.Clear()

            Call subLimpaHabilitaCamposFraMaterial(True, False)

            mskcdMaterial.Enabled = False
            If Not supAmbienteDesktop() Then
                picvlUnitario.Text = funConfiguraToolTip()
            End If

            ' Lets pending UI messages run before focus is placed on the almoxarifado.
            VB6Methods.DoEvents6()
            Call supVoltaCampo(mskcdAlmoxarifado)

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Collects the locations from which a material's quantity is written off. The material's saved
    ''' rows are moved into glbLocalFisico and blanked in the list. Then either the lot-and-location
    ''' matrix or the location entry window fills the quantities. Each location is then checked
    ''' against later movements, and the accepted rows are appended back to locMaterialLocalFisico.
    ''' </summary>
    Private Sub subCarregaLocalFisico(ByVal parcdMaterial As Integer, ByVal parqtdBaixar As Double)
        Dim loctbMovimentoLocalFisico As DAORecordset

        Try
            ' glbLocalFisico is a shared list reset to its unused slot, then refilled from this
            ' material's saved rows.
            ReDim glbLocalFisico(0)
            locContador = 0
            For locIndice = 1 To UBound(locMaterialLocalFisico)
                If locMaterialLocalFisico(locIndice).cdMaterial = parcdMaterial Then
                    ReDim Preserve glbLocalFisico(UBound(glbLocalFisico, 1) + 1)
                    locContador = UBound(glbLocalFisico)
                    glbLocalFisico(locContador).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                    glbLocalFisico(locContador).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
                    glbLocalFisico(locContador).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
                    glbLocalFisico(locContador).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade
                    glbLocalFisico(locContador).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior

                    ' The row moved out is blanked (cdMaterial 0) so later searches by material
                    ' code don't find it. The fresh rows are appended at the end further down.
                    locMaterialLocalFisico(locIndice).cdMaterial = 0
                    locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                    locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                    locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                    locMaterialLocalFisico(locIndice).sldQuantidade = ""
                    locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
                End If
            Next

            ' Materials with both location and expiry control take their locations from
            ' funMontaMatrizLocalFisico. The others go through the location entry window.
            If (locInControlaLocalFisico And funProcurainVencimento(parcdMaterial)) Then
                If Not funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, parcdMaterial, glbLoteLocal, glbLocalFisico) Then
                    Exit Sub
                End If
            Else
                Dim mclsDigitacaoLocalFisico As clrDigitacaoLocalFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

                'Coloca o Almoxarifado e o Material na variável global
                glbParametro = mskcdAlmoxarifado.Text & "@" & parcdMaterial & "@0@0@0@0@0"

                ' The window gets the quantity and a mode only when there is something to write
                ' off: "ALTERAMATERIAL" in reversal mode, "SAIDA" otherwise.
                If parqtdBaixar > 0 Then
                    If (sbbButtonBar.Buttons("Estorna").Enabled) Then
                        mclsDigitacaoLocalFisico.txtTipo.Text = "ALTERAMATERIAL"
                    Else
                        mclsDigitacaoLocalFisico.txtTipo.Text = "SAIDA"
                    End If

                    mclsDigitacaoLocalFisico.QtdeMaterial = parqtdBaixar

                End If


                ' In reversal mode with no saved rows, the locations are read back from the
                ' MovimentoLocalFisico rows of the loaded movement, so the window opens with the
                ' quantities already written.
                If (sbbButtonBar.Buttons("Estorna").Enabled) And UBound(glbLocalFisico) = 0 Then
                    If Not snpMovimento.BOF Then
                        locnrLancamento = snpMovimento.Fields("nrLancamento").Value

                        If Not supCreateRecordset("SELECT MOV.*, LOCALFISICO.DSLOCALFISICO FROM MovimentoLocalFisico MOV" & _
                                              " INNER JOIN LOCALFISICO " & _
                                              "     ON LOCALFISICO.cdLocalFisicoReduzido = MOV.cdLocalFisicoReduzido" & _
                                              " WHERE MOV.cdAlmoxarifado = " & mskcdAlmoxarifado.Text & _
                                              " And MOV.cdMaterial = " & parcdMaterial & _
                                              " And MOV.nrLancamento = " & locnrLancamento, _
                                              0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoLocalFisico) Then
                            Exit Sub
                        End If

                        If Not snpMovimentoLocalFisico.EOF Then
                            ReDim glbLocalFisico(0)

                            locIndice = 0

                            Do Until snpMovimentoLocalFisico.EOF
                                locIndice += 1

                                ReDim Preserve glbLocalFisico(UBound(glbLocalFisico, 1) + 1)

                                glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                glbLocalFisico(locIndice).dsLocalFisico = snpMovimentoLocalFisico("DSLOCALFISICO").Value

                                If snpMovimentoLocalFisico("qtdeEntrada").Value > 0 Then
                                    glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
                                    glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value
                                Else
                                    glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                    glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
                                End If

                                glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value

                                snpMovimentoLocalFisico.MoveNext()
                            Loop
                            snpMovimentoLocalFisico.Close()
                        End If
                    End If
                End If

                ' glbParametro carries "almoxarifado@material@0@0@0@0@0" to the window and is
                ' cleared once the window closes.
                Call supAbreFormModal(mclsDigitacaoLocalFisico, "", True)

                'Zera a variável de onde veio a chamada (Global)
                glbParametro = ""
            End If

            locContador = 0
            ' For each chosen location, a later movement (date after the movement date, with entry
            ' or exit) is looked for whose balance minus (previous quantity − new quantity) falls
            ' below zero. Example: previous 5 and new 2 flag any later line with balance below 3.
            ' An empty quantity counts as 0.
            For locIndice = 1 To UBound(glbLocalFisico)
                If Not supCreateRecordset("SELECT MOVIMENTOLOCALFISICO.CDLOCALFISICOREDUZIDO, MOVIMENTOLOCALFISICO.dtMovimento, PRODUTO.DAMATERIAL, LOCALFISICO.DSLOCALFISICO " & _
                                      " FROM MovimentoLocalFisico INNER JOIN PRODUTO" & _
                                      " " & vbTab & "ON PRODUTO.cdMaterial = MOVIMENTOLOCALFISICO.cdMaterial" & _
                                      " INNER JOIN LOCALFISICO " & _
                                      "     ON LOCALFISICO.cdLocalFisicoReduzido = MOVIMENTOLOCALFISICO.cdLocalFisicoReduzido" & _
                                      " WHERE MovimentoLocalFisico.cdAlmoxarifado = " & mskcdAlmoxarifado.Text & _
                                      " And MovimentoLocalFisico.cdMaterial = " & parcdMaterial & _
                                      " And MovimentoLocalFisico.cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido & _
                                      " And MovimentoLocalFisico.dtMovimento >#" & Format(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#" & _
                                      " And (MovimentoLocalFisico.qtdeEntrada  > 0 Or MovimentoLocalFisico.qtdeSaida > 0)" & _
                                      " And (MovimentoLocalFisico.sldQuantidade - (" & _
                                      funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior)) - _
                                                          CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial))) & _
                                      ")) < 0",
                                      0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, loctbMovimentoLocalFisico) Then
                    Exit Sub
                End If

                ' A hit shows the material, location and date at which the balance would go
                ' negative, and stops. The remaining locations are not appended back.
                If Not loctbMovimentoLocalFisico.EOF Then
                    supSMsgBox("Não é possível a gravação, pois o saldo do Material " &
                               Chr(13) & parcdMaterial & " - " & loctbMovimentoLocalFisico("DAMATERIAL").Value & Chr(13) & _
                               "no local físico " & loctbMovimentoLocalFisico("cdLocalFisicoReduzido").Value & " - " &
                               loctbMovimentoLocalFisico("DSLOCALFISICO").Value & Chr(13) & _
                               "ficaria negativo em " & Format(loctbMovimentoLocalFisico("dtMovimento").Value, "dd/mm/yyyy"), vbExclamation + vbOKOnly)
                    loctbMovimentoLocalFisico.Close()
                    Exit Sub
                Else
                    loctbMovimentoLocalFisico.Close()
                End If

                ' Location accepted: appended to the working list with the quantity and balance
                ' from the window.
                ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                locContador = UBound(locMaterialLocalFisico)
                locMaterialLocalFisico(locContador).cdAlmoxarifado = mskcdAlmoxarifado.Text
                locMaterialLocalFisico(locContador).cdMaterial = parcdMaterial

                locMaterialLocalFisico(locContador).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                locMaterialLocalFisico(locContador).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
                locMaterialLocalFisico(locContador).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                locMaterialLocalFisico(locContador).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior
            Next

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Returns False when the quantity is larger than the balance, e.g. balance 3 and quantity 4.
    ''' It also returns False for an expiry-controlled material whose lots were used by this
    ''' write-off number. Otherwise it opens the lot window (expiry materials) and the location
    ''' routine that fits parInControlaLocalFisico, then returns True.
    ''' </summary>
    Private Function funValidaBaixa(ByVal parcdMaterial As Integer, ByVal parsldMaterial As Double, ByVal parqtdBaixar As Double, _
                                    ByVal parInControlaLocalFisico As Short) As Boolean
        Dim locValido As Boolean = False

        Try
            If parqtdBaixar > parsldMaterial Then
                Call supSMsgBox("Não há saldo suficiente para efetuar a operação.", vbExclamation + vbOKOnly)
                GoTo Saida
            End If

            'Espaço reservado para os campos específicos do controle de movimento.
            If funProcurainVencimento(parcdMaterial) = True Then
                ' Finds lot rows of entry and exit operations (1, 2, 4, 5, 9, 15) for this
                ' material whose lot number also appears in an operation 15 movement with this
                ' write-off number. Any such row blocks the change.
                glbSQL = "SELECT MovimentoVencimento.* FROM MovimentoVencimento, Movimento"
                glbSQL += " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
                glbSQL = glbSQL & " And MovimentoVencimento.cdMaterial = " & parcdMaterial
                glbSQL = glbSQL & " And MovimentoVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL += " And Movimento.cdOperacao IN (1, 2, 4, 5, 9, 15) "
                glbSQL += " And MovimentoVencimento.nrLote IN"

                'Subconsulta
                glbSQL += " (SELECT nrLote FROM MovimentoVencimento, Movimento"
                glbSQL += " WHERE Movimento.nrLancamento = MovimentoVencimento.nrLancamento "
                glbSQL += " And Movimento.cdOperacao IN (15)"
                glbSQL = glbSQL & " And Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " And Movimento.cdMaterial = " & parcdMaterial
                glbSQL = glbSQL & " And Movimento.nrBaixaInservivel = """ & Replace(msknrBaixa.Text, """", """""") & """)"

                If Not supCreateRecordset(glbSQL, _
                                     0, _
                                     glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                    ' A failed query shows its own message and returns False.
                    Call supSMsgBox("Erro na localização de Vencimento do material!", vbExclamation + vbOKOnly)
                    GoTo Saida
                End If

                If Not snpMovimentoVencimento.EOF Then
                    Call supSMsgBox("Material " & parcdMaterial & " - " & funProcuraDaProduto(parcdMaterial, 1, 0) & _
                                    " possui controle de vencimento. Acerto Inventário não pode ser alterado.", vbExclamation + vbOKOnly)
                    snpMovimentoVencimento.Close()
                    GoTo Saida
                Else
                    snpMovimentoVencimento.Close()
                End If
            End If

            ' Expiry-controlled materials go through the lot window before the location step, so
            ' lot choices are made first.
            If funProcurainVencimento(parcdMaterial) = True Then
                subCarregaVencimento(parcdMaterial, parqtdBaixar, parInControlaLocalFisico)
            End If

            If parInControlaLocalFisico Then
                subCarregaLocalFisico(parcdMaterial, parqtdBaixar)
            Else
                subCarregaLocalFisicoDefault(parcdMaterial, parqtdBaixar)
            End If

            locValido = True
Saida:
        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
        Return locValido
    End Function

    ''' <summary>
    ''' Collects the lots from which a material's quantity is written off. Saved rows are moved into
    ''' glbLoteMaterial and blanked. In reversal mode with no saved rows, the lots of the original
    ''' movement are read instead. The expiry window runs for a positive quantity, and the resulting
    ''' lots are appended back to locMaterialVencimento.
    ''' </summary>
    Private Sub subCarregaVencimento(ByVal parcdMaterial As Integer, ByVal parqtdBaixar As Double, ByVal parInControlaLocalFisico As Short)
        Dim loctbMovimento As DAORecordset

        Try
            ' funOperacaoMatrizLoteLocal is called with 1 before the lot window and with 0 after
            ' it, with the same material and locLoteLocal. A False from either call ends the
            ' routine.
            If Not funOperacaoMatrizLoteLocal(1, parcdMaterial, locLoteLocal) Then
                Exit Sub
            End If

            ReDim glbLoteMaterial(0)
            For locIndice = 1 To UBound(locMaterialVencimento)
                ' Matching rows are copied to the shared lot list and blanked (cdMaterial 0), so
                ' they are replaced by the rows appended after the window.
                If locMaterialVencimento(locIndice).cdMaterial = parcdMaterial Then
                    ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)

                    glbLoteMaterial(UBound(glbLoteMaterial)).cdAlmoxarifado = locMaterialVencimento(locIndice).cdAlmoxarifado
                    glbLoteMaterial(UBound(glbLoteMaterial)).cdMaterial = locMaterialVencimento(locIndice).cdMaterial
                    glbLoteMaterial(UBound(glbLoteMaterial)).lote = locMaterialVencimento(locIndice).lote
                    glbLoteMaterial(UBound(glbLoteMaterial)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                    glbLoteMaterial(UBound(glbLoteMaterial)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial

                    locMaterialVencimento(locIndice).cdMaterial = 0
                    locMaterialVencimento(locIndice).lote = ""
                    locMaterialVencimento(locIndice).dtValidade = ""
                    locMaterialVencimento(locIndice).qtdeMaterial = ""
                End If
            Next

            'Estorna

            If sbbButtonBar.Buttons("Estorna").Enabled And UBound(glbLoteMaterial) = 0 Then

                ' In reversal mode with no saved lots, the launch is found among operations 8 or 9
                ' whose nrDocumento equals the write-off number. Its MovimentoVencimento rows then
                ' refill glbLoteMaterial, with sldQuantidade as the quantity.
                glbSQL = "SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text

                glbSQL = glbSQL & " And (cdOperacao = 8 Or cdOperacao = 9)"
                glbSQL = glbSQL & " And nrDocumento = """ & Replace(msknrBaixa.Text, """", """""") & """"
                glbSQL = glbSQL & " And cdMaterial = " & parcdMaterial

                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, loctbMovimento) Then
                    Exit Sub
                End If

                If Not loctbMovimento.EOF Then
                    locnrLancamento = loctbMovimento("nrLancamento").Value

                    'Preenche o objeto geral com uma matriz de lote
                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " And cdMaterial = " & parcdMaterial
                    glbSQL = glbSQL & " And nrLancamento = " & locnrLancamento
                    If Not supCreateRecordset(glbSQL, 0, _
                                          glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                        Exit Sub
                    End If

                    With snpMovimentoVencimento
                        If Not .EOF Then
                            ReDim glbLoteMaterial(0)
                            locIndice = 0
                            Do Until .EOF
                                locIndice += 1

                                ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)

                                glbLoteMaterial(locIndice).lote = .Fields("nrLote").Value
                                glbLoteMaterial(locIndice).dtValidade = .Fields("dtValidade").Value
                                glbLoteMaterial(locIndice).qtdeMaterial = .Fields("sldQuantidade").Value

                                .MoveNext()
                            Loop
                            .Close()
                        End If
                    End With
                End If
                loctbMovimento.Close()

                ' The lot-location matrix of that launch is loaded into glbLoteLocal. A failure
                ' ends the routine before the window opens.
                If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, locnrLancamento, glbLoteLocal) Then
                    Exit Sub
                End If
            End If

            ' The same "almoxarifado@material@0@0@0@0@0" parameter used by the location window.
            ' glbdtMovimento is cleared before the expiry window runs.
            glbParametro = mskcdAlmoxarifado.Text & "@" & parcdMaterial & "@0@0@0@0@0"


            glbdtMovimento = Nothing

            ' The window opens in "SAIDA" mode only for a positive quantity. glbInControleVenc is
            ' reset first.
            If parqtdBaixar > 0 Then

                glbInControleVenc = 0
                If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, CStr(parqtdBaixar), parInControlaLocalFisico, False) Then
                    Exit Sub
                End If
            End If

            If Not funOperacaoMatrizLoteLocal(0, parcdMaterial, locLoteLocal) Then
                Exit Sub
            End If

            ' Every lot left in glbLoteMaterial after the window is appended as a new row for this
            ' material.
            For locIndice = 1 To UBound(glbLoteMaterial)

                ReDim Preserve locMaterialVencimento(UBound(locMaterialVencimento) + 1)

                locMaterialVencimento(UBound(locMaterialVencimento)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                locMaterialVencimento(UBound(locMaterialVencimento)).cdMaterial = parcdMaterial
                locMaterialVencimento(UBound(locMaterialVencimento)).lote = glbLoteMaterial(locIndice).lote
                locMaterialVencimento(UBound(locMaterialVencimento)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                locMaterialVencimento(UBound(locMaterialVencimento)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial

            Next

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' For materials without location control. The material's single location comes from
    ''' funProcuracdLocalFisicoReduzido, with its current balance. An existing row for the material
    ''' is updated; otherwise one row is appended. The quantity is written only when positive.
    ''' </summary>
    Private Sub subCarregaLocalFisicoDefault(ByVal parcdMaterial As Integer, ByVal parqtdBaixar As Double)

        Try
            Dim locAchouMaterial As Boolean = False

            If UBound(locMaterialLocalFisico) > 0 Then
                For locIndice = 1 To UBound(locMaterialLocalFisico)
                    If locMaterialLocalFisico(locIndice).cdMaterial = parcdMaterial Then
                        locAchouMaterial = True
                        ' Str gives a leading space for non-negative numbers, which Trim removes;
                        ' e.g. Str(7) is " 7" and becomes "7".
                        locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = Trim(Str(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                        locMaterialLocalFisico(locIndice).sldQuantidade = VB6.Format(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text,
                                                                                                                    parcdMaterial,
                                                                                                                    locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido),
                                                                                 glbMascaraQtdeMaterial.Mascara(GridMask))

                        If parqtdBaixar > 0 Then
                            locMaterialLocalFisico(locIndice).qtdeMaterial = parqtdBaixar
                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = parqtdBaixar
                        End If
                    End If
                Next
            End If

            If Not locAchouMaterial Then
                ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = parcdMaterial

                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = Trim(Str(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = VB6.Format(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, parcdMaterial,
                                                                                                                                  locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido),
                                                                                                  glbMascaraQtdeMaterial.Mascara(GridMask))
                If parqtdBaixar > 0 Then
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = parqtdBaixar
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = parqtdBaixar
                End If
            End If

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses the loaded write-off inside one database transaction. It restores lot and location
    ''' balances, deletes the write-off's movement rows, writes MovimentoEstorno rows, recalculates
    ''' each material, and queues and writes the reversing accounting entries when the reversal year
    ''' has integrated accounting. A log entry is written before the commit.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        ' *********************************************************************************
        ' Descrição: Função responsável por verificar se outros botões foram selecionados.
        '
        ' Parâmetros: Estorna - Estorna uma Baixa de Inservível.
        '
        ' Chamada: Automática pelo sistema. (evento OutrosEventos do componente 'sbcButtonBar')
        ' *********************************************************************************
        Dim locMaterial As clsMaterialVencimento = New clsMaterialVencimento
        Dim locIndice As Integer
        Dim locIndiceOrigem As Short
        Dim locctMovimento As DAORecordset
        Dim locGrupoLancamentos As Boolean
        Dim lotNrLancamentoContabilCP As DAORecordset
        ' True when the reversal falls in a later year than the write-off. That case uses
        ' different accounting operations and history texts below.
        Dim locJaExclui As Boolean

        ' digError covers only the confirmation and authorization steps. From the reversal-data
        ' screen onward, errors go to VerErro.
        On Error GoTo digError



        ' The user must confirm with Yes, and supVerificaAutorizacao must allow "Estorno" on the
        ' button bar menu, before anything changes.
        If supFMsgBox("O estorno deste Baixa de Inservível irá alterar os saldos dos materiais. " & _
                      "Confirma a Estorno?", vbQuestion + vbYesNo, 0) <> vbYes Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorno") Then
            Exit Sub
        End If

        ' Hourglass until the Saida block restores the default pointer, which runs on success and
        ' on the failure paths that jump there.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        'Carrega uma tela para o usuário informar o motivo do estorno
        On Error GoTo VerErro

        ' The reversal-data screen receives the movement date; the rest of the routine reads
        ' glbDtEstorno and glbJustificativaEstorno. A refusal goes to Saida, which clears the
        ' form.
        If funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) = False Then
            GoTo Saida
        End If

        locJaExclui = False
        ' Example: a write-off dated in year N and reversed in year N+1 sets locJaExclui; a
        ' reversal in the same year leaves it False.
        If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then
            locJaExclui = True
        End If

        ' Verifica se o ano em que o movimento foi digitado é uma base que possua contabilidade integrada.
        locGrupoLancamentos = glfEngrenagemCM.funNBCaspAtivo(Year(glbDtEstorno))

        ' Integrated accounting is decided by the reversal year. When it is on, one entry per item
        ' is queued with the fixed amount 0.01D, and the queue is checked by
        ' ValidaContasLancamentos before any database change.
        If locGrupoLancamentos Then
            glfEngrenagemCM.InicializaLancamentos()

            For locIndice = 1 To UBound(locMaterialInservivel)
                locHistoricoContabil = "Baixa de Inservíveis"
                locClassificacaoMaterial = funProcuraClassificacaoMaterial(locMaterialInservivel(locIndice).cdMaterial)

                If locJaExclui Then
                    glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.BaixaInservivel,
                                                     CShort(mskcdAlmoxarifado.Text),
                                                     locClassificacaoMaterial,
                                                     0.01D,
                                                     glbDtEstorno,
                                                     locCdUg,
                                                     locHistoricoContabil,
                                                     0, -1, 0, 1, 1)
                Else
                    ' Within the same year, an EntradaInventario entry is queued only when
                    ' funVerificaBaixaContabilizada finds no accounted operation 15 movement for
                    ' this number.
                    If Not funVerificaBaixaContabilizada(mskcdAlmoxarifado.Text, msknrBaixa.Text, 15) Then
                        glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.EntradaInventario,
                                                         CShort(mskcdAlmoxarifado.Text),
                                                         locClassificacaoMaterial,
                                                         0.01D,
                                                         glbDtEstorno,
                                                         locCdUg, locHistoricoContabil, 0, -1, 0, 1, 0)
                    End If
                End If


                ' With glbDtAnterior set and later movements of the material after the reversal
                ' date, a SaidaInvAjuste and an EntradaInvAjuste entry are also queued for the
                ' account check.
                If glbDtAnterior Then
                    If funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, locMaterialInservivel(locIndice).cdMaterial, CDate(glbDtEstorno)) Then
                        'Exclui o movimento - Operação 16
                        glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.SaidaInvAjuste,
                                                         CShort(mskcdAlmoxarifado.Text),
                                                         locClassificacaoMaterial,
                                                         0.01D,
                                                         glbDtEstorno,
                                                         locCdUg, "", 0, -1, 0, 1, 0)

                        glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.EntradaInvAjuste,
                                                         CShort(mskcdAlmoxarifado.Text),
                                                         locClassificacaoMaterial,
                                                         0.01D,
                                                         glbDtEstorno,
                                                         locCdUg, "", 0, -2, 0, 1, 0)
                    End If
                End If
            Next

            ' Connects for the reversal year. Failed account validation disconnects, shows the
            ' engine's message and leaves before the transaction starts.
            glfEngrenagemCM.Conectar(Year(glbDtEstorno))

            If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                glfEngrenagemCM.Desconectar()
                Call supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                GoTo Saida
            End If
        End If

        ' Database changes from here run inside this transaction. It is committed only at the end,
        ' after the log call succeeds.
        supBeginTrans()
        ' The lock name is "CTRLMULTIUSUARIO" followed by the almoxarifado code. If the lock can't
        ' be taken, the transaction is rolled back and the routine ends.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, _
                            glbPlataforma) = False Then
            supRollback()
            Exit Sub
        End If

        ' Builds the comma list of the items' material codes for funBloqueioWith. Example: items
        ' 10 and 25 give "10, 25, ", trimmed to "10, 25".
        Dim locWith As String = ""
        For locIndice = 1 To UBound(locMaterialInservivel)
            locWith = locWith & CStr(locMaterialInservivel(locIndice).cdMaterial) & ", "
        Next

        locWith = Left(locWith, Len(locWith) - 2)
        'Chama função Bloqueio With
        If funBloqueioWith(mskcdAlmoxarifado.Text, locWith, False) = False Then
            supRollback()
            GoTo Saida
        End If

        'Preenche a tabela 'MOVIMENTO'
        glbSQL = "SELECT cdAlmoxarifado, cdMaterial, nrLancamento, nrBaixaInservivel, vlCustoMedio, vlCustoItem, "
        glbSQL = glbSQL & " qtdeDevolvida, qtdeComprada, vlPrecoUnitario, sldQuantidade, sldValor, qtdeSaida, vlCustoMedioContabilizado, nrLancamentoContabil, dtMovimento "
        glbSQL = glbSQL & " FROM MOVIMENTO"
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
        ' Reads the write-off's operation 15 movements. Single quotes in the number are doubled
        ' for the literal.
        glbSQL = glbSQL & " And NRBAIXAINSERVIVEL = '" & Replace(msknrBaixa.Text, "'", "''") & "'"
        glbSQL = glbSQL & " AND CDOPERACAO  = 15"
        If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, locctMovimento) Then
            supRollback()
            GoTo Saida
        End If

        ReDim locLancamentoContabilCPOrigem(0)
        ReDim locLancamentoContabilCPOrigemAux(0)

        With locctMovimento
            Do Until locctMovimento.EOF


                ' CP origin lines are gathered per movement, so the list is reset at the start of
                ' each movement.
                If locGrupoLancamentos Then
                    ReDim locLancamentoContabilCPOrigem(0)

                    Dim locJaOrigem As Boolean = False

                    ' Only movements with an accounting launch number look up CP lines. The list
                    ' of known launches gets slot 1 the first time.
                    If Not IsNull(locctMovimento("nrLancamentoContabil")) Then

                        If UBound(locLancamentoContabilCPOrigemAux) = 0 Then
                            ReDim locLancamentoContabilCPOrigemAux(1)
                        Else
                            For locIndice = 1 To UBound(locLancamentoContabilCPOrigemAux)
                                If locLancamentoContabilCPOrigemAux(locIndice).anoExercicioContabil = Year(locctMovimento("dtMovimento").Value) And _
                                    locLancamentoContabilCPOrigemAux(1).cdAlmoxarifado = locctMovimento("cdAlmoxarifado").Value And _
                                    locLancamentoContabilCPOrigemAux(1).nrLancamento = locctMovimento("nrLancamentoContabil").Value Then
                                    locJaOrigem = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' A launch not seen before is recorded. Its MovimentoContabilCP lines
                        ' (number and amount) for the movement's year and almoxarifado are added
                        ' to the origin list of this movement.
                        If Not locJaOrigem Then
                            locLancamentoContabilCPOrigemAux(UBound(locLancamentoContabilCPOrigemAux)).anoExercicioContabil = Year(locctMovimento("dtMovimento").Value)
                            locLancamentoContabilCPOrigemAux(UBound(locLancamentoContabilCPOrigemAux)).cdAlmoxarifado = locctMovimento("cdAlmoxarifado").Value
                            locLancamentoContabilCPOrigemAux(UBound(locLancamentoContabilCPOrigemAux)).nrLancamento = locctMovimento("nrLancamentoContabil").Value

                            glbSQL = "SELECT nrLancamentoContabilCP, vlLancamento"
                            glbSQL = glbSQL & " FROM MovimentoContabilCP"
                            glbSQL = glbSQL & " Where nrLancamentoContabil = " & locctMovimento("nrLancamentoContabil").Value
                            glbSQL = glbSQL & " AND AnoExercicioContabil = " & Year(locctMovimento("dtMovimento").Value)
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & locctMovimento("cdAlmoxarifado").Value

                            If Not supCreateRecordset(glbSQL, 0, _
                                                   glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, lotNrLancamentoContabilCP) Then
                                supRollback()
                                GoTo Saida
                            End If

                            Do Until lotNrLancamentoContabilCP.EOF = True
                                ReDim Preserve locLancamentoContabilCPOrigem(UBound(locLancamentoContabilCPOrigem) + 1)

                                locLancamentoContabilCPOrigem(UBound(locLancamentoContabilCPOrigem)).cdMaterial = locctMovimento("cdMaterial").Value
                                locLancamentoContabilCPOrigem(UBound(locLancamentoContabilCPOrigem)).VlLancamento = lotNrLancamentoContabilCP("VlLancamento").Value
                                locLancamentoContabilCPOrigem(UBound(locLancamentoContabilCPOrigem)).nrLancamento = lotNrLancamentoContabilCP("nrLancamentoContabilCP").Value

                                lotNrLancamentoContabilCP.MoveNext()
                            Loop

                            lotNrLancamentoContabilCP.Close()

                        End If
                    End If

                End If

                'Preenche a tabela 'MOVIMENTOVENCIMENTO'
                glbSQL = "select cdAlmoxarifado, cdMaterial, nrLote, dtValidade, qtdeMovimentada from MovimentoVencimento "
                ' Gives lot balances back. A lot record that already exists (ID > 0) has the moved
                ' quantity added; a new record starts at the moved quantity. Example: balance 6
                ' and moved 4 give 10. The expiry date is copied from the movement line.
                glbSQL = glbSQL & " where cdAlmoxarifado = " & locctMovimento("cdAlmoxarifado").Value
                glbSQL = glbSQL & "   and cdMaterial = " & locctMovimento("cdMaterial").Value
                glbSQL = glbSQL & "   and nrLancamento = " & locctMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                    GoTo Saida
                End If

                With snpMovimentoVencimento
                    Do Until .EOF
                        If locMaterial.Inicializa(CShort(snpMovimentoVencimento("cdAlmoxarifado").Value), _
                                                  snpMovimentoVencimento("cdMaterial").Value, _
                                                  snpMovimentoVencimento("nrLote").Value) = False Then
                            GoTo Saida
                        End If
                        locMaterial.dtValidade = snpMovimentoVencimento("dtValidade").Value
                        If locMaterial.ID > 0 Then
                            locMaterial.sldQuantidade = locMaterial.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                        Else
                            locMaterial.sldQuantidade = snpMovimentoVencimento("qtdeMovimentada").Value
                        End If

                        If locMaterial.Grava() = False Then
                            GoTo Saida
                        End If
                        .MoveNext()
                    Loop
                    .Close()
                End With

                'Preenche a tabela 'MOVIMENTOLOCALFISICO'
                glbSQL = "select cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, sldQuantidade, vlCusto, qtdeSaida from MovimentoLocalFisico "
                ' Gives location balances back from the MovimentoLocalFisico lines of this
                ' movement.
                glbSQL = glbSQL & " where cdAlmoxarifado = " & locctMovimento("cdAlmoxarifado").Value
                glbSQL = glbSQL & "   and cdMaterial = " & locctMovimento("cdMaterial").Value
                glbSQL = glbSQL & "   and nrLancamento = " & locctMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpMovimentoLocalFisico) Then
                    GoTo Saida
                End If

                'Variável para guardar o último saldo lançado pelo dia.
                Dim locSldQuantidade As Decimal

                With snpMovimentoLocalFisico
                    Do Until .EOF
                        'Preenche a tabela 'SALDOLOCALFISICO'
                        glbSQL = "select sldQuantidade from SaldoLocalFisico "
                        glbSQL = glbSQL & " where cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                        glbSQL = glbSQL & "   and cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & "   and cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        If Not supCreateRecordset(glbSQL, 0, _
                                              glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then
                            GoTo Saida
                        End If
                        ' With no balance row for the location, one is inserted with the movement
                        ' line's sldQuantidade. Its value is that quantity × vlCusto, formatted to
                        ' two decimals.
                        If snpSaldoLocalFisico.EOF Then
                            'se não tiver saldoLocalFisico é preciso gerar
                            glbSQL = "insert into SaldoLocalFisico ("
                            glbSQL = glbSQL & "cdAlmoxarifado, "
                            glbSQL = glbSQL & "cdMaterial, "
                            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                            glbSQL = glbSQL & "sldQuantidade, "
                            glbSQL = glbSQL & "sldValor) "
                            glbSQL = glbSQL & "values ("
                            glbSQL = glbSQL & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(snpMovimentoLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(snpMovimentoLocalFisico("sldQuantidade").Value * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))
                            glbSQL = glbSQL & ")"
                        Else

                            ' Coloca saldo do Anterior dentro do local. 
                            locSldQuantidade = VB6.Format(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto))

                            ' An existing balance gets the line's qtdeSaida added, and its value
                            ' is recomputed from the new quantity. Example: 8 + 2 = 10 with
                            ' vlCusto 1.5 gives 15.00.
                            glbSQL = "update SaldoLocalFisico set"
                            glbSQL = glbSQL & " sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6.Format(locSldQuantidade, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))
                            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6.Format(locSldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))
                            glbSQL = glbSQL & " where cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & "   and cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & "   and cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        End If

                        If Not supCreateRecordset(glbSQL, 0, _
                                              glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                            GoTo Saida
                        End If
                        snpSaldoLocalFisico.Close()

                        .MoveNext()
                    Loop
                    .Close()
                End With


                ' The movement is deleted first, then its location, expiry and lot-location rows
                ' with the same launch number, then the write-off header row. A failed delete
                ' rolls back.
                glbSQL = "DELETE MOVIMENTO WHERE NRLANCAMENTO = " & locctMovimento("nrLancamento").Value


                'Exclui o Movimento.
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                'Exclui o Movimento LocalFisico.
                glbSQL = "DELETE MOVIMENTOLOCALFISICO WHERE NRLANCAMENTO = " & locctMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                'Exclui o Movimento Vencimento.
                glbSQL = "DELETE MOVIMENTOVENCIMENTO WHERE NRLANCAMENTO = " & locctMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                glbSQL = "DELETE MOVIMENTOLOTELOCAL WHERE NRLANCAMENTO = " & locctMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                'Exclui a BaixaInservivel.
                glbSQL = "DELETE BAIXAINSERVIVEL WHERE nrBaixaInservivel = '" & locctMovimento("nrBaixaInservivel").Value & "'"
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                'Monta a instrução SQL que irá inserir os dados na tabela 'MOVIMENTOESTORNO'.

                'Instrução SQL com todos os campos da tabela 'MOVIMENTOESTORNO'.
                glbSQL = "INSERT INTO MovimentoEstorno (cdAlmoxarifado, cdOperacao, nrDocumento, cdFornecedor, cdMaterial, dtMovimento, nrLancamento,"
                ' The VALUES part built below must follow this column list one for one. Adding or
                ' moving a column means changing both in the same order.
                glbSQL = glbSQL & " vlCustoMedio, vlCustoItem, cdMotivo, qtdeRequisitada, qtdeFornecida, qtdeDevolvida, qtdeTransferida, qtdeComprada, vlPrecoUnitario,"
                glbSQL = glbSQL & " nrNota, nrSerie, nrRequisicao, nrRecibo, cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, inIncideDesconto, inAplicacaoImediata,"
                glbSQL = glbSQL & " sldQuantidade, sldValor, dtEmissao, cdOrgaoReduzido, qtdeEntrada, qtdeSaida, inIncideIPI, perIPI, vlFornecido, cdtqCombustivel, "
                glbSQL = glbSQL & " nrBaixaInservivel,vlCustoMedioContabilizado,dtEstorno,dsJustificativaEstorno) "

                'Próxima linha
                glbSQL = glbSQL & " VALUES ( "

                'Insere o código do almoxarifado.
                glbSQL = glbSQL & mskcdAlmoxarifado.Text

                'Insere o código de operação.
                glbSQL = glbSQL & ", " & Enum_TipoOperacao.BaixaInservivel

                'Insere o campo nrDocumento.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrBaixa.Text) & """"

                'Insere o código do fornecedor.
                glbSQL = glbSQL & ", " & 0

                'Insere o código do material.
                glbSQL = glbSQL & ", " & locctMovimento("cdMaterial").Value

                'Insere a data de movimento.
                glbSQL = glbSQL & ", #" & Format(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"

                'Insere o campo nrLancamento.
                glbSQL = glbSQL & ", " & locctMovimento("nrLancamento").Value

                'Insere o campo vlCustoMedio.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locctMovimento("vlCustoMedio").Value)

                'Insere o campo vlCustoItem.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locctMovimento("vlCustoItem").Value)

                'Insere o código do motivo.
                glbSQL = glbSQL & ", " & mskcdMotivo.Text

                'Insere o campo qtdeRequisitada.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo qtdeFornecida.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo qtdeDevolvida.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(locctMovimento("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))

                'Insere o campo qtdeTransferida.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo qtdeComprada.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(locctMovimento("qtdeComprada").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))

                'Insere o campo vlPrecoUnitario.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locctMovimento("vlPrecoUnitario").Value)

                'Insere o campo nrNota.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                'Insere o campo nrSerie.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                'Insere o campo nrRequisicao.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                'Insere o campo nrRecibo.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                'Insere o campo cdAlmoxarifadoOrigem.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo cdAlmoxarifadoDestino.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo inIncideDesconto.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo inAplicacaoImediata.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo sldQuantidade.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(locctMovimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))

                'Insere o campo sldValor.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6.Format(locctMovimento("sldValor").Value, "0.00"))

                ' Movement value = exit quantity × average cost. When the movement has no CP
                ' origin lines, it is replaced further down by vlCustoMedio × qtdeDevolvida.
                locvlMovimento = locctMovimento("qtdeSaida").Value * locctMovimento("vlCustoMedio").Value

                'Insere o campo dtEmissao.
                glbSQL = glbSQL & ", #" & Format(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"

                'Insere o campo cdOrgaoReduzido.
                glbSQL = glbSQL & ", " & 0


                'Insere o campo qtdeEntrada.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format(0, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))

                'Insere o campo qtdeSaida.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format(CDec(locctMovimento("qtdeSaida").Value), glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))


                'Insere o campo inIncideIPI.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo perIPI.
                glbSQL = glbSQL & ", " & 0

                'Insere o campo vlFornecido.
                glbSQL = glbSQL & ", " & 0

                'Insere o código do tipo do combustível.
                glbSQL = glbSQL & ", " & 0

                'Insere o código do BaixaInservivel.
                glbSQL = glbSQL & ", '" & locctMovimento("nrBaixaInservivel").Value & "'"

                'Insere o campo vlCustoMedioContabilizado.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locctMovimento("vlCustoMedioContabilizado").Value)

                'Insere o campo dtEstorno.
                glbSQL = glbSQL & ", #" & Format(glbDtEstorno, "mm/dd/yyyy") & "#"

                'Insere o campo dsJustificativaEstorno.
                glbSQL = glbSQL & ", '" & Replace(glbJustificativaEstorno, "'", "''") & "'"

                'Finaliza a instrução SQL.
                glbSQL = glbSQL & ")"

                'Executa a instrução SQL no BD.
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, tpExecucaoDireta, glbPlataforma) Then
                    GoTo Saida
                End If

                ' Reversing accounting entries are queued per movement. The branch depends on
                ' whether the reversal crosses years and on whether any CP origin lines were
                ' found.
                If locGrupoLancamentos Then
                    locNrLancamentoContabilCP = 0
                    locNrProtocoloRegra = 0
                    locClassificacaoMaterial = funProcuraClassificacaoMaterial(locctMovimento("cdMaterial").Value)

                    If UBound(locLancamentoContabilCPOrigem) = 0 Then
                        locvlMovimento = locctMovimento("vlCustoMedio").Value * locctMovimento("qtdeDevolvida").Value
                    End If

                    ' Reversal in a later year: one BaixaInservivel entry per CP origin line with
                    ' its amount and CP number. Without origin launches, a single entry is queued
                    ' with the movement value and launch number.
                    If locJaExclui Then

                        locHistoricoContabil = "Ajuste de Inventário (Acrescentar)" & " referente a:" & Chr(13) & _
                            "Baixa de Inservível - CM" & Chr(13) & _
                            "Número da Baixa de Inservível: " & msknrBaixa.Text

                        If UBound(locLancamentoContabilCPOrigemAux) > 0 Then
                            If UBound(locLancamentoContabilCPOrigem) > 0 Then
                                For locIndiceOrigem = 1 To UBound(locLancamentoContabilCPOrigem)
                                    glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.BaixaInservivel,
                                                                     CShort(mskcdAlmoxarifado.Text),
                                                                     locClassificacaoMaterial,
                                                                     locLancamentoContabilCPOrigem(locIndiceOrigem).VlLancamento,
                                                                     glbDtEstorno,
                                                                     locCdUg,
                                                                     locHistoricoContabil,
                                                                     0,
                                                                     locLancamentoContabilCPOrigem(locIndiceOrigem).nrLancamento,
                                                                     0,
                                                                     enumTipoExecucao_DLL.LancamentoContabil, 1)
                                Next
                            End If
                        Else
                            glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.BaixaInservivel,
                                                             CShort(mskcdAlmoxarifado.Text),
                                                             locClassificacaoMaterial,
                                                             locvlMovimento,
                                                             glbDtEstorno,
                                                             locCdUg,
                                                             locHistoricoContabil,
                                                             0,
                                                             CInt(locctMovimento("nrLancamento").Value),
                                                             0,
                                                             enumTipoExecucao_DLL.LancamentoContabil, 1)
                        End If

                    Else

                        ' Same-year reversal with origin lines: one entry per CP line with its
                        ' amount. The history text lists the number, motive, material and previous
                        ' and current quantities. The movement and CP launch numbers are both
                        ' passed.
                        If UBound(locLancamentoContabilCPOrigemAux) > 0 Then
                            If UBound(locLancamentoContabilCPOrigem) > 0 Then
                                For locIndiceOrigem = 1 To UBound(locLancamentoContabilCPOrigem)
                                    locvlMovimento = locLancamentoContabilCPOrigem(locIndiceOrigem).VlLancamento
                                    locHistoricoContabil = "Estorno da Baixa de Inservível"
                                    locHistoricoContabil = locHistoricoContabil & " Número da Baixa de Inservível: " & msknrBaixa.Text
                                    locHistoricoContabil = locHistoricoContabil & " Motivo: " & mskcdMotivo.Text & " - "
                                    locHistoricoContabil = locHistoricoContabil & funProcuraDsMotivo(CInt(mskcdMotivo.Text))
                                    locHistoricoContabil = locHistoricoContabil & " Material: " & locLancamentoContabilCPOrigem(locIndiceOrigem).cdMaterial & " - "
                                    locHistoricoContabil = locHistoricoContabil & funProcuraDaProduto(locLancamentoContabilCPOrigem(locIndiceOrigem).cdMaterial, 0, 0)
                                    locHistoricoContabil = locHistoricoContabil & " Quantidade Anterior: " & supConverteNumeroFormatoAmericano(VB6.Format(locSaldoAnterior, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))
                                    locHistoricoContabil = locHistoricoContabil & " Quantidade Atual: " & supConverteNumeroFormatoAmericano(VB6.Format(locctMovimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto)))
                                    glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.BaixaInservivel,
                                                                     CShort(mskcdAlmoxarifado.Text),
                                                                     locClassificacaoMaterial,
                                                                     locLancamentoContabilCPOrigem(locIndiceOrigem).VlLancamento,
                                                                     glbDtEstorno,
                                                                     locCdUg,
                                                                     locHistoricoContabil,
                                                                     0,
                                                                     CInt(locctMovimento("nrLancamento").Value),
                                                                     locLancamentoContabilCPOrigem(locIndiceOrigem).nrLancamento,
                                                                     0, 0)
                                    subPreencheNumeroLancamentoMaterialInservivel(locMaterialInservivel, locctMovimento("cdMaterial").Value, locctMovimento("nrLancamento").Value)
                                Next
                            End If
                        Else
                            ' Same-year reversal without origin launches: an EntradaInventario
                            ' entry for the movement value, with the "Acerto de Inventário
                            ' (Acrescentar)" history.
                            locHistoricoContabil = "Acerto de Inventário (Acrescentar)" & " referente a:" & Chr(13) & _
                            "Baixa de Inservível - CM" & Chr(13) & _
                            "Número da Baixa de Inservível: " & msknrBaixa.Text

                            glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.EntradaInventario,
                                                             CShort(mskcdAlmoxarifado.Text),
                                                             locClassificacaoMaterial,
                                                             locvlMovimento,
                                                             glbDtEstorno,
                                                             locCdUg,
                                                             locHistoricoContabil,
                                                             0,
                                                             CInt(locctMovimento("nrLancamento").Value),
                                                             0,
                                                             enumTipoExecucao_DLL.LancamentoContabil, 0)
                        End If
                    End If
                    ' Stores the movement's launch number on the matching item.
                    ' InsereLancamentosAcerto reads it for that material after the recalculation.
                    subPreencheNumeroLancamentoMaterialInservivel(locMaterialInservivel, locctMovimento("cdMaterial").Value, locctMovimento("nrLancamento").Value)
                End If
                locctMovimento.MoveNext()
            Loop
            locctMovimento.Close()
        End With

        'Faz o recálculo dos saldos do material.
        Dim locBarraProgresso As clsProgresso = subCriaJanelaProgresso()

        ' One progress step per item in the write-off.
        locBarraProgresso.ValorMaximo = UBound(locMaterialInservivel)
        locBarraProgresso.MostraJanela()

        ' Each material is recalculated from the write-off's movement date. The
        ' integrated-accounting flag comes from the movement year. A failure rolls back, hides the
        ' progress window, shows the message if any and leaves.
        For locIndice = 1 To UBound(locMaterialInservivel)
            If Not funRecalculaMovimento(mskcdAlmoxarifado.Text,
                                         locMaterialInservivel(locIndice).cdMaterial,
                                         CDate(mskdtMovimento.FormattedText),
                                         glfStrMensagem,
                                         glfEngrenagemCM.funNBCaspAtivo(Year(mskdtMovimento.Text)),
                                         BAIXA_INSERVIVEL) Then

                supRollback()
                locBarraProgresso.EscondeJanela()
                If glfStrMensagem <> "" Then
                    Call supSMsgBox(glfStrMensagem, vbExclamation + vbOKOnly)
                End If
                GoTo Saida
            End If

            If locGrupoLancamentos Then
                glfEngrenagemCM.InsereLancamentosAcerto(locMaterialInservivel(locIndice).cdMaterial,
                                                        locMaterialInservivel(locIndice).nrLancamento)
            End If

            locBarraProgresso.Valor = locIndice
        Next
        locBarraProgresso.EscondeJanela()

        ' The queued entries are written for the reversal year with the reversal date and
        ' justification. A failure disconnects, rolls back and shows the engine's message.
        If locGrupoLancamentos Then

            glfEngrenagemCM.Conectar(Year(glbDtEstorno))
            If Not glfEngrenagemCM.GravaLancamentos("Baixa de Inservíveis", True, glbJustificativaEstorno, glbDtEstorno) Then
                glfEngrenagemCM.Desconectar()
                supRollback()
                Call supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                GoTo Saida
            End If
            glfEngrenagemCM.Desconectar()


        End If
        ' The log records almoxarifado, date, number, system version and whether accounting was
        ' integrated. The transaction is committed only if the log write succeeds; otherwise it is
        ' rolled back.
        If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuAcerto,
                                 " EXC - Baixa de Inservível" &
                                 " ;cdAlmoxarifado:" & mskcdAlmoxarifado.Text &
                                 ";dtMovimento:" & mskdtMovimento.FormattedText &
                                 ";nrDocumento:" & msknrBaixa.Text &
                                 ";nrVersao:" & clsVersaoSistema.CompletaFormatada &
                                 ";Integrado-CP:" & If(locGrupoLancamentos, "SIM", "NAO")) Then
            supRollback()
        Else
            supCommitTrans()
        End If

' Shared exit for success and for the failure jumps: the form is cleared and the normal mouse
' pointer restored.
Saida:

        VB6Methods.DoEvents6()
        Call supLimpaForm(Form)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

        ' **********************************************************
VerErro:
        ' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2
        ' clears the form and leaves, any other value just leaves.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select


        ' **********************************************************
digError:
        ' Reached only from errors before the reversal-data screen, since the handler is switched
        ' to VerErro after authorization.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    ''' <summary>
    ''' Copies the clicked row back into the material fields, using the grid row index directly as
    ''' the list index. Quantity, balance and values are formatted for display. The editable fields
    ''' are then disabled without clearing, and focus returns to the material field unless a loaded
    ''' write-off is shown.
    ''' </summary>
    Public Sub trgItens_DblClick()
        Try

            ' Rows is an Integer used as a condition, so any nonzero row count lets the row be
            ' read.
            If trgItens.Rows Then
                mskcdMaterial.Text = locMaterialInservivel(trgItens.RowIndex).cdMaterial
                mskdsProduto.Text = locMaterialInservivel(trgItens.RowIndex).dsMaterial
                lblUnidadeMedida.Caption = locMaterialInservivel(trgItens.RowIndex).tpUnidadeMedida

                mskqtdBaixar.Text = VB6.Format(locMaterialInservivel(trgItens.RowIndex).qtdMaterial, glbMascaraQtdeMaterial.Mascara(NumeroDecimalAcerto))
                msksldMaterial.Text = VB6.Format(locMaterialInservivel(trgItens.RowIndex).sldMaterial, glbMascaraQtdeMaterial.Mascara(GridMask))
                mskvlUnitario.Text = VB6.Format(funTruncaValor(locMaterialInservivel(trgItens.RowIndex).vlLiquido, 4), "0.0000")
                mskvlCustoMedio.Text = VB6.Format(funTruncaValor(locMaterialInservivel(trgItens.RowIndex).vlCustoMedio, 4), "0.0000")
                mskdsJustificativa.Text = locMaterialInservivel(trgItens.RowIndex).dsJustificativa
            End If

            Call subLimpaHabilitaCamposFraMaterial(False, False)

            If Not glfEstorno Then
                supVoltaCampo(mskcdMaterial)
            End If

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes an item only while a new write-off is being keyed (Estorna disabled). Later items
    ''' shift up one slot and the list shrinks by one; e.g. deleting row 2 of 3 moves item 3 into
    ''' slot 2 and resizes to 2. The total is then recomputed, and Grava is disabled when the list
    ''' is empty.
    ''' </summary>
    Public Sub trgItens_RowDelete(ByVal Row As Integer)
        Dim locIndice As Short

        Try

            If sbbButtonBar.Buttons("Estorna").Enabled = False Then

                If Me.trgItens.RowIndex > 0 Then
                    For locIndice = CShort(Me.trgItens.RowIndex + 1) To CShort(Me.trgItens.Rows)
                        locMaterialInservivel(locIndice - 1).cdMaterial = locMaterialInservivel(locIndice).cdMaterial
                        locMaterialInservivel(locIndice - 1).dsMaterial = locMaterialInservivel(locIndice).dsMaterial
                        locMaterialInservivel(locIndice - 1).vlLiquido = locMaterialInservivel(locIndice).vlLiquido
                        locMaterialInservivel(locIndice - 1).qtdMaterial = locMaterialInservivel(locIndice).qtdMaterial
                        locMaterialInservivel(locIndice - 1).sldMaterial = locMaterialInservivel(locIndice).sldMaterial
                        locMaterialInservivel(locIndice - 1).tpUnidadeMedida = locMaterialInservivel(locIndice).tpUnidadeMedida
                        locMaterialInservivel(locIndice - 1).vlCustoMedio = locMaterialInservivel(locIndice).vlCustoMedio
                        locMaterialInservivel(locIndice - 1).dsJustificativa = locMaterialInservivel(locIndice).dsJustificativa
                    Next
                    ReDim Preserve locMaterialInservivel(UBound(locMaterialInservivel) - 1)
                    trgItens.Rows = UBound(locMaterialInservivel)
                    Call trgItens.Refresh(0)
                End If
            End If

            mskvlTotalBaixa.Text = 0
            For locIndice = 1 To UBound(locMaterialInservivel)
                mskvlTotalBaixa.Text = VB6.Format(CDec(mskvlTotalBaixa.Text) + CDec(locMaterialInservivel(locIndice).vlLiquido *
                                                                                    locMaterialInservivel(locIndice).qtdMaterial), "0.00")
            Next

            If UBound(locMaterialInservivel) = 0 Then
                sbbButtonBar.Buttons("Grava").Enabled = False
            End If

            If Not glfEstorno Then
                subLimpaHabilitaCamposFraMaterial(True, False)
                supVoltaCampo(mskcdMaterial)
            End If

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' parLimpaCampos clears the dependent fields, with quantity and balance shown as 0. The
    ''' material code becomes editable only when clearing without enabling. Quantity, value and
    ''' justification follow parHabilitaCampos, so (True, False) reopens just the material code and
    ''' (False, False) keeps the values and disables the fields.
    ''' </summary>
    Private Sub subLimpaHabilitaCamposFraMaterial(ByVal parLimpaCampos As Boolean, ByVal parHabilitaCampos As Boolean)
        If parLimpaCampos Then
            mskdsProduto.Clear()
            mskqtdBaixar.Text = 0
            mskvlUnitario.Clear()
            mskvlCustoMedio.Clear()
            mskdsJustificativa.Clear()
            msksldMaterial.Text = 0
        End If
        If parLimpaCampos And parHabilitaCampos = False Then mskcdMaterial.Enabled = True
        mskqtdBaixar.Enabled = parHabilitaCampos
        mskvlUnitario.Enabled = parHabilitaCampos
        mskdsJustificativa.Enabled = parHabilitaCampos
    End Sub

    ''' <summary>
    ''' Supplies grid cells on demand. Row is used as the list index, and columns 1 to 5 map to
    ''' code, description, unit, balance and quantity. Column 6 is the line total, value × quantity;
    ''' e.g. 2.5 × 4 gives 10.
    ''' </summary>
    Public Sub trgItens_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItens.Fetch

        Try

            Select Case col

                Case 1

                    Value = locMaterialInservivel(Row).cdMaterial

                Case 2

                    Value = locMaterialInservivel(Row).dsMaterial

                Case 3

                    Value = locMaterialInservivel(Row).tpUnidadeMedida

                Case 4

                    Value = locMaterialInservivel(Row).sldMaterial

                Case 5

                    Value = locMaterialInservivel(Row).qtdMaterial

                Case 6

                    Value = CDec(locMaterialInservivel(Row).vlLiquido * locMaterialInservivel(Row).qtdMaterial)

            End Select

        Catch exc As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

#End Region


#Region "Funções Compartilhadas"
    ''' <summary>
    ''' Returns True when at least one movement of the almoxarifado with this write-off number and
    ''' operation has an accounting launch number above zero. An empty number, a failed query or no
    ''' row returns False, and a null count counts as 0.
    ''' </summary>
    Public Function funVerificaBaixaContabilizada(ByVal parcdAlmoxarifado As Short, ByVal parNrDocumento As String, ByVal parOperacao As Enum_TipoOperacao) As Boolean
        Dim fntbConsultaBaixa As DAORecordset

        funVerificaBaixaContabilizada = False

        Try

            If parNrDocumento = "" Then Exit Function

            If Not supCreateRecordset("SELECT COUNT(nrLancamento) as nrQuantidade " & _
                                  " FROM MOVIMENTO " & _
                                  " WHERE cdAlmoxarifado = " & parcdAlmoxarifado & _
                                  "   AND nrBaixaInservivel  = """ & Replace(parNrDocumento, """", """""") & """" & _
                                  "   AND nrLancamentoContabil IS NOT NULL " & _
                                  "   AND nrLancamentoContabil > 0 " & _
                                  "   AND cdOperacao = " & parOperacao, _
                                  0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, fntbConsultaBaixa) Then Exit Function

            If fntbConsultaBaixa.EOF Then Exit Function

            Return (If(IsNull(fntbConsultaBaixa("nrQuantidade")), 0, fntbConsultaBaixa("nrQuantidade").Value) > 0)

        Catch exc As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

#End Region


End Class
