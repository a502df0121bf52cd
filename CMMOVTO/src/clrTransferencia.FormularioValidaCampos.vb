' Resets and validates a form that transfers material between two warehouses: it clears fields and
' per-transfer arrays, checks the origin and destination warehouse codes, the dates and the
' material grid, and merges quantities into location and lot lists. Form_Load and the first
' Form_Paint prepare the grid and clear the form once, using locPrimeiraVez as the one-shot flag.
' The Leave handlers run the same validators that ValidaCampos chains, then lock each accepted
' field, so origin (with its mode) must be accepted before destination. The destination check also
' reads the movement date that the origin Leave loads. The helper routines merge entries by
' material plus physical location or lot and store each quantity as text formatted with the
' material quantity mask.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Imports SULibrary
Imports SUControls

Partial Public Class clrTransferencia

    Inherits SUControlador

    'Button Bar Events
    '-------------------------------------------------------------------------------------------------------------
    Public Sub sbbButtonBar_Limpa()
        ' Sets the form up for a new transfer: it re-enables the header fields, makes Imediata the
        ' default mode and shrinks every per-transfer array to upper bound 0. The arrays are
        ' filled from index 1, so bound 0 means empty to the loops below.
        Try
            locBloqueado = 0
            Me.ocxTab.Tab = 0
            Me.mskdtMovimento.Clear()
            Me.mskcdAlmoxarifado.Clear()
            Me.mskdtEmissao.Clear()
            Me.txtnrDocumento.Clear()
            Me.mskcdAlmoxarifadoDestino.Clear()
            Me.mskSolicitacao.Clear()
            Me.txtObservacao.Clear()
            Me.optFutura.Enabled = True
            Me.optImediata.Enabled = True
            ' Imediata is the default, and this changes validation: with it set, both warehouse
            ' validators add the almoxarife check, and the destination validator also adds the
            ' access-permission check.
            Me.optImediata.Value = True
            Me.optFutura.Value = False
            'MATERIAL
            ReDim glbLoteMaterial(0)
            ReDim glbTranLocalFisico(0)
            ' Leaves locMaterial at upper bound 0, the state that ValidaCamposMaterial reports as
            ' "Material não informado".
            Call VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            Me.trgMaterial.Enabled = True
            ' Zero rows plus a refresh empties the visible grid so it matches the reset
            ' locMaterial.
            Me.trgMaterial.Rows = 0
            Me.trgMaterial.Refresh(0)
            Me.trgMaterial.Editable = True
            Me.trgMaterial.Column(1).Editable = False
            Me.trgMaterial.Column(4).Visible = False
            Me.trgMaterial.Column(2).Width = 41
            ReDim locMaterialVencimento(0)
            ReDim locMaterialLocalFisicoEntrada(0)
            ReDim locMaterialLocalFisicoSaida(0)
            ReDim locTranLocalFisico(0)
            ReDim glbLoteLocal(0)
            ReDim locLoteLocal(0)
            Me.sbbButtonBar.Buttons("Grava").Enabled = False
            Me.sbbButtonBar.Buttons("Estorna").Enabled = False
            Me.sbbButtonBar.Buttons("Imprime").Enabled = False

            ' Re-enabled because the Leave handlers disable these fields once they accept a value.
            Me.mskdtMovimento.Enabled = True
            Me.mskcdAlmoxarifado.Enabled = True
            Me.txtnrDocumento.Enabled = True
            Me.mskdtEmissao.Enabled = True
            Me.mskcdAlmoxarifadoDestino.Enabled = True
            Me.cmdComTransferencia.Enabled = True
            Me.cmdSemTransferencia.Enabled = True
            Me.mskSolicitacao.Enabled = True
            ' Cleared here and set again from locDtAnteriorAlmoxarifadoOrigem only when a
            ' destination is accepted.
            glbDtAnterior = 0
            ' Under Option Strict Off the numeric default is tested as a Boolean, so a value of 0
            ' means there is no default and the origin field stays empty.
            If glbcdAlmoxarifadoPadrao Then
                Me.mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' Focus goes to the origin warehouse, the field whose Leave unlocks the rest of the
            ' entry sequence.
            Call supVoltaCampo(Me.mskcdAlmoxarifado)

        Catch ex As Exception
            ' An exception stops the reset at the failing step, so the fields after it keep their
            ' previous state.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            ' Makes the first Form_Paint run supLimpaForm exactly once.
            locPrimeiraVez = True
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call supTornaLabelTransparente(Me.Form)
            Call supCentralizaForm(Me.Form)
            Me.trgMaterial.Column(4).Visible = False
            Me.trgMaterial.Column(2).Width = 41
            ' The grid's quantity column uses the editing variant of the same mask object whose
            ' formatting variant the helper routines use to store quantities.
            Me.trgMaterial.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Edicao)
            Call VB6ArrayMethods.Redim6(locMaterial, 0, 0)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            ' The flag is cleared before supLimpaForm, so later repaints never wipe data the user
            ' has entered.
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                Call supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            ' The engine service is torn down only in CP-integrated mode, and the reference is
            ' released afterwards. Errors here go to supTrataErro instead of a message box.
            If glfIntegradoCP = True Then
                glfEngrenagemCM.Destroi_Servico()
                glfEngrenagemCM = Nothing
            End If

        Catch ex As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    'RotinasInternas
    '-------------------------------------------------------------------------------------------------------------
    Private Sub IncluiTabMaterialLocalFisico(ByVal parTipo As String, ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByVal parcdLocalFisico As Integer, ByVal pardsLocalFisico As String, ByVal parqtdeMaterial As Decimal)
        ' Merges one quantity into the Entrada or Saida list, keyed by material code and location
        ' code. For Entrada a match accumulates: a stored "10" plus 5 becomes 15, formatted by the
        ' mask. For Saida a match is overwritten with the new value. No match appends a new entry,
        ' and any other parTipo changes nothing.
        Try
            Dim locindLF As Short
            Dim locIncluido As Short
            ' A Short flag holding False (0) or True (-1), which works as a Boolean under Option
            ' Strict Off.
            locIncluido = False
            If parTipo = "Entrada" Then
                For locindLF = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)
                    ' The location code is converted with Str6 both when it is stored and when it
                    ' is compared, so matches depend on the two conversions agreeing.
                    If locMaterialLocalFisicoEntrada(locindLF).cdMaterial = parcdMaterial And locMaterialLocalFisicoEntrada(locindLF).cdLocalFisicoReduzido = VB6Methods.Str6(parcdLocalFisico) Then
                        ' The stored text goes back through CDec, so the formatted quantity must
                        ' parse as a decimal for accumulation to work.
                        locMaterialLocalFisicoEntrada(locindLF).qtdeMaterial = VB6Methods.Format6(parqtdeMaterial + CDec(locMaterialLocalFisicoEntrada(locindLF).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                        ' Pushing the index past the bound ends the For loop early, so only the
                        ' first matching entry is updated.
                        locindLF = VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1) + 1
                        locIncluido = True
                    End If
                Next
                If locIncluido Then Exit Sub
                ' Grows the array by one and fills the new last slot; index 0 is never written.
                ReDim Preserve locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1) + 1)
                locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)).cdAlmoxarifado = parcdAlmoxarifado
                locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)).cdMaterial = parcdMaterial
                locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)).cdLocalFisicoReduzido = VB6Methods.Str6(parcdLocalFisico)
                locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)).dsLocalFisico = pardsLocalFisico
                locMaterialLocalFisicoEntrada(VB6ArrayMethods.UBound6(locMaterialLocalFisicoEntrada, 1)).qtdeMaterial = VB6Methods.Format6(parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            ElseIf parTipo = "Saida" Then
                For locindLF = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)
                    If locMaterialLocalFisicoSaida(locindLF).cdMaterial = parcdMaterial And locMaterialLocalFisicoSaida(locindLF).cdLocalFisicoReduzido = VB6Methods.Str6(parcdLocalFisico) Then
                        ' Unlike Entrada, a repeated Saida entry replaces the previous quantity
                        ' instead of adding to it.
                        locMaterialLocalFisicoSaida(locindLF).qtdeMaterial = VB6Methods.Format6(parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                        locindLF = VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1) + 1
                        locIncluido = True
                    End If
                Next
                If locIncluido Then Exit Sub
                ReDim Preserve locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1) + 1)
                locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)).cdAlmoxarifado = parcdAlmoxarifado
                locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)).cdMaterial = parcdMaterial
                locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)).cdLocalFisicoReduzido = VB6Methods.Str6(parcdLocalFisico)
                locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)).dsLocalFisico = pardsLocalFisico
                locMaterialLocalFisicoSaida(VB6ArrayMethods.UBound6(locMaterialLocalFisicoSaida, 1)).qtdeMaterial = VB6Methods.Format6(parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub IncluiTabMaterialVencimento(ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByVal parnrLote As String, ByVal pardtValidade As String, ByVal parqtdeMaterial As Decimal)
        ' Follows the same merge pattern keyed by material and lot, and always accumulates. The
        ' validity date is written only when the entry is created, so a later call for the same
        ' lot with another date keeps the first date.
        Try
            Dim locind As Short
            Dim locIncluido As Short
            locIncluido = False
            For locind = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                If locMaterialVencimento(locind).cdMaterial = parcdMaterial And locMaterialVencimento(locind).lote = parnrLote Then
                    locMaterialVencimento(locind).qtdeMaterial = VB6Methods.Format6(CDec(locMaterialVencimento(locind).qtdeMaterial) + parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    ' Ends the loop after the first matching lot.
                    locind = VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1
                    locIncluido = True
                End If
            Next
            If locIncluido Then Exit Sub
            ' New lot entries are appended at UBound + 1, starting from index 1 after a reset.
            ReDim Preserve locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1)
            locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = parcdAlmoxarifado
            locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdMaterial = parcdMaterial
            locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).lote = parnrLote
            locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).dtValidade = pardtValidade
            locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).qtdeMaterial = VB6Methods.Format6(parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaCamposMaterial() As Boolean
        ' Walks the material rows from index 1 and removes rows with a blank material code instead
        ' of reporting them. The first coded row whose quantity parses to 0 or less (0 being the
        ' fallback passed) stops validation, shows a message and focuses the grid.
        ValidaCamposMaterial = False
        Try
            Dim i As Integer
            For i = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If String.IsNullOrWhiteSpace(locMaterial(i).cdMaterial) Then
                    Call trgMaterial_RowDelete(i)
                Else
                    If TryParseDecimal(locMaterial(i).qtdeMaterial, 0) <= 0 Then
                        Call supSMsgBox(String.Format("Quantidade não informada para o material {0} - {1}.", locMaterial(i).cdMaterial, locMaterial(i).nmMaterial), vbExclamation)
                        Call supVoltaCampo(Me.trgMaterial)
                        Exit Function
                    End If
                End If
            Next
            ' Checked after the loop, so a grid that held only blank rows also counts as having no
            ' material.
            If VB6ArrayMethods.UBound6(locMaterial, 1) = 0 Then
                Call supSMsgBox("Material não informado.", vbExclamation)
                Call supVoltaCampo(Me.trgMaterial)
                Exit Function
            End If
            ValidaCamposMaterial = True
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Private Function ValidaCampos() As Boolean
        ' The order matters. Origin comes first, the emission check compares against the movement
        ' date, and the destination check verifies the movement date for the destination
        ' warehouse. Each validator shows its own message and sets focus, so this stops at the
        ' first failure without adding a message of its own.
        ValidaCampos = False
        Try
            If Not ValidaCdAlmoxarifado() Then Exit Function
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaDtEmissao() Then Exit Function
            If Not ValidaCdAlmoxarifadoDestino() Then Exit Function
            If Not ValidaCamposMaterial() Then Exit Function
            ValidaCampos = True
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Private Function ValidaCdAlmoxarifado() As Boolean
        ' Runs these checks in order: the field is filled, the warehouse passes the UG check, the
        ' user has access, the user is an almoxarife (only for Imediata), and the warehouse is not
        ' flagged by funAlmoxarifadoTransferencia or funAlmoxEmInventario.
        ValidaCdAlmoxarifado = False
        Try
            If Not supCampoPreenchido(Me.mskcdAlmoxarifado) Then Exit Function
            ' Emptied so the UG check can fill it with the reason that is shown on failure.
            locMensagem = String.Empty
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(Me.mskcdAlmoxarifado.Text), 9999, locMensagem) Then
                Call supSMsgBox(locMensagem, vbExclamation)
                Call supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(CShort(Me.mskcdAlmoxarifado.Text)) Then
                Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                Call supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            ' The almoxarife requirement applies only to immediate transfers.
            If Me.optImediata.Value Then
                If Not funUsuarioAlmoxarife(CInt(Me.mskcdAlmoxarifado.Text)) Then
                    Call supSMsgBox("A utilização do recurso da Transferência de Almoxarifado Imediata não é permitida. O usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " não está cadastrado como almoxarife para o almoxarifado selecionado: " & Me.mskcdAlmoxarifado.Text & " - " & Me.mskcdAlmoxarifado.Description & ".", vbExclamation)
                    Call supVoltaCampo(Me.mskcdAlmoxarifado)
                    Exit Function
                End If
            End If

            ' A True result from either of these two checks blocks the warehouse. No message is
            ' shown here; only focus returns.
            If funAlmoxarifadoTransferencia(CShort(Me.mskcdAlmoxarifado.Text), True) Then
                Call supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            If funAlmoxEmInventario(CShort(Me.mskcdAlmoxarifado.Text)) Then
                Call supVoltaCampo(Me.mskcdAlmoxarifado)
                Exit Function
            End If

            ValidaCdAlmoxarifado = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub mskcdAlmoxarifado_Leave()
        Try
            ' The mode options are validated together with the code because the validator's result
            ' depends on optImediata.
            If Not supValidaCampo(Me.mskcdAlmoxarifado) Then Exit Sub
            If Not supValidaCampo(Me.optImediata) Then Exit Sub
            If Not supValidaCampo(Me.optFutura) Then Exit Sub

            If Not ValidaCdAlmoxarifado() Then Exit Sub
            Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(Me.mskcdAlmoxarifado.Text))
            ' Origin and mode are locked once accepted, so the mode the checks relied on cannot
            ' change afterwards.
            Me.mskcdAlmoxarifado.Enabled = False
            Me.optFutura.Enabled = False
            Me.optImediata.Enabled = False

            ' Loads the current movement date for the origin warehouse. ValidaDtEmissao and the
            ' destination check then depend on this value.
            Me.mskdtMovimento.Text = CStr(funProcuraDtMovimento(CShort((Me.mskcdAlmoxarifado.Text))))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaCdAlmoxarifadoDestino() As Boolean
        ' Repeats the origin checks for the destination and adds that the two codes must differ.
        ' Access and almoxarife checks run only for Imediata. Last, the movement date shown on the
        ' form is verified against the destination warehouse.
        ValidaCdAlmoxarifadoDestino = False
        Try
            If Not supCampoPreenchido(Me.mskcdAlmoxarifadoDestino) Then Exit Function
            locMensagem = String.Empty
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(Me.mskcdAlmoxarifadoDestino.Text), 9999, locMensagem) Then
                Call supSMsgBox(locMensagem, vbExclamation)
                Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ' A plain text comparison of the two masked fields.
            If Me.mskcdAlmoxarifado.Text = Me.mskcdAlmoxarifadoDestino.Text Then
                Call supSMsgBox("Almoxarifado de origem e destino devem ser diferentes.", vbExclamation)
                Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            If Me.optImediata.Value Then
                If Not funPermissaoAlmoxarifado(CShort(Me.mskcdAlmoxarifadoDestino.Text)) Then
                    Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                    Exit Function
                End If

                If Not funUsuarioAlmoxarife(CInt(Me.mskcdAlmoxarifadoDestino.Text)) Then
                    ' The description comes from funProcuraDsAlmoxarifado because the destination
                    ' field's Description is only set after validation succeeds.
                    Call supSMsgBox("A utilização do recurso da Transferência de Almoxarifado Imediata não é permitida. O usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " não está cadastrado como almoxarife para o almoxarifado selecionado: " & Me.mskcdAlmoxarifadoDestino.Text & " - " & funProcuraDsAlmoxarifado(CShort(Me.mskcdAlmoxarifadoDestino.Text)) & ".", vbExclamation)
                    Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                    Exit Function
                End If
            End If

            If funAlmoxarifadoTransferencia(CShort(Me.mskcdAlmoxarifadoDestino.Text), True) Then
                Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            If funAlmoxEmInventario(CShort(Me.mskcdAlmoxarifadoDestino.Text)) Then
                Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ' Requires mskdtMovimento to hold a date; the Leave handler checks that it is filled
            ' before calling here.
            If Not funVerificaDtMovimento(CShort(Me.mskcdAlmoxarifadoDestino.Text), VB6Methods.CDate6(Me.mskdtMovimento.FormattedText)) Then
                Call supVoltaCampo(Me.mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ValidaCdAlmoxarifadoDestino = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub mskcdAlmoxarifadoDestino_Leave()
        Try
            If Not supValidaCampo(Me.mskcdAlmoxarifadoDestino) Then
                Exit Sub
            End If

            ' Without an origin or a movement date, the destination is cleared silently instead of
            ' being validated.
            If Not supCampoPreenchido(Me.mskcdAlmoxarifado) Then
                Me.mskcdAlmoxarifadoDestino.Clear()
                Exit Sub
            End If

            If Not supCampoPreenchido(Me.mskdtMovimento) Then
                Me.mskcdAlmoxarifadoDestino.Clear()
                Exit Sub
            End If

            If Not ValidaCdAlmoxarifadoDestino() Then Exit Sub
            Me.mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(CShort(Me.mskcdAlmoxarifadoDestino.Text))
            ' Copies the origin's previous date into the shared value once the destination is
            ' accepted.
            glbDtAnterior = locDtAnteriorAlmoxarifadoOrigem
            ' The destination, the transfer-source buttons and the request field are locked; only
            ' sbbButtonBar_Limpa re-enables them.
            Me.mskcdAlmoxarifadoDestino.Enabled = False
            Me.cmdComTransferencia.Enabled = False
            Me.cmdSemTransferencia.Enabled = False
            Me.mskSolicitacao.Enabled = False

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaDtEmissao() As Boolean
        ' The emission date must be filled, valid and not later than the movement date.
        ValidaDtEmissao = False
        Try
            If Not supCampoPreenchido(Me.mskdtEmissao) Then Exit Function
            If Not supValidaData(Me.mskdtEmissao, Me.mskdtEmissao) Then Exit Function

            ' DateDiff6 counts days from emission to movement. For example, emission on day 10 and
            ' movement on day 8 gives -2 and is rejected, while the same day gives 0 and is
            ' accepted.
            If VB6VariantMethods.DateDiff6("d", Me.mskdtEmissao.FormattedText, Me.mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                Call supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", vbExclamation)
                Call supVoltaCampo(Me.mskdtEmissao)
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

End Class
