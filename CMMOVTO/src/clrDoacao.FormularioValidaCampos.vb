' Manages a data-entry form: it resets the screen, runs the form's lifecycle handlers and
' validates the header fields and the material line before anything is saved. The header is filled
' in a fixed order, with each field's Leave handler validating it, locking it and moving focus on.
' ValidaCampos re-runs the same validators in that order and stops at the first failure. The flags
' set in Form_Load (field visibility, immediate-application checkbox) decide which optional
' validators run. Form-level arrays and recordsets are shared across these methods, reset in
' sbbButtonBar_Limpa and closed in Form_Unload.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary

Partial Public Class clrDoacao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Returns the form to its starting state: header fields are cleared and re-enabled, all
    ''' material arrays and the grid are emptied, saving and reversing are disabled, and focus goes
    ''' back to the warehouse field, where the entry flow begins.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            ' A zero default warehouse means none is configured, so the field is left blank
            ' instead of prefilled.
            If glbcdAlmoxarifadoPadrao = 0 Then
                mskcdAlmoxarifado.Clear()
            Else
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If

            ' caso o material seja bloqueado...
            locBloqueado = 0
            chkAplicacaoImediata.Enabled = True

            mskcdAlmoxarifado.Description = ""

            mskdtMovimento.Clear()

            mskcdFornecedor.Clear()
            mskcdFornecedor.Description = ""

            mskdtEmissao.Clear()
            msknrNota.Clear()
            txtnrSerie.Clear()

            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""

            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            ' The quantity mask is taken from the first entry of glbMascaraQtdeMaterial.Mascara
            ' each time the form is cleared.
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(0)

            txtvlCustoUnitario.Clear()
            txtvlCustoMedio.Clear()

            txtVlNota.Text = 0

            'valor CFOP ...
            mskcdCFOP.Clear()

            '2017-02-22
            mskNrOrdem.Enabled = True
            mskNrOrdem.Clear()
            'Final - 2017-02-22

            ReDim locMaterialDeletado(0)
            ' Each array is recreated with exactly one element rather than set to Nothing, so
            ' UBound calls made on it after a reset return 0 instead of failing.
            [AS].Comum.glbLoteMaterial = New [AS].Comum.glbTabMaterial(0) {}
            locMaterialVencimento = New [AS].Comum.glbTabMaterial(0) {}

            glbLocalFisico = New typSaldoLocalFisico(0) {}
            locMaterialLocalFisico = New typMaterialLocalFisico(0) {}

            ReDim locMaterial(0)
            ' Setting Rows to 0 removes every grid line, and Refresh redraws the now empty grid.
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)

            glbLoteLocal = New [AS].Comum.glbTabMaterial(0) {}
            locLoteLocal = New [AS].Comum.glbTabMaterial(0) {}

            ' When immediate application is enabled, its dependent fields are cleared, hidden and
            ' disabled again, so a new entry starts with the checkbox unchecked.
            If glbAplicacao <> 0 Then
                chkAplicacaoImediata.Value = 0
                txtnrRequisicao.Clear()
                txtnrRecibo.Clear()
                mskcdLocalReduzido.Clear()
                lbldsLocal.Caption = ""
                mskcdProjeto.Clear()
                lbldsProjeto.Caption = ""
                txtnrRequisicao.Enabled = False
                txtnrRequisicao.Visible = False
                txtnrRecibo.Enabled = False
                txtnrRecibo.Visible = False
                mskcdLocalReduzido.Enabled = False
                mskcdLocalReduzido.Visible = False
                lbldsLocal.Visible = False
                mskcdProjeto.Enabled = False
                mskcdProjeto.Visible = False
                lbldsProjeto.Visible = False
            End If

            ' Save and reverse stay disabled after a reset until later code turns them on.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False

            mskcdAlmoxarifado.Enabled = True
            mskdtMovimento.Enabled = True
            mskcdFornecedor.Enabled = True
            cmdCadFornecedor.Enabled = True
            mskdtEmissao.Enabled = True
            msknrNota.Enabled = True
            txtnrSerie.Enabled = True
            mskcdMaterial.Enabled = True
            txtqtdeMaterial.Enabled = True
            txtvlCustoUnitario.Enabled = True
            trgMaterial.Enabled = True

            picResto.Enabled = False

            ' Focus returns to the warehouse because mskcdAlmoxarifado_Leave is the step that
            ' locks it and fills the movement date used by later steps.
            supVoltaCampo(mskcdAlmoxarifado)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes element parIndice by shifting every later element down one slot and then shrinking
    ''' the array by one with ReDim Preserve. Example: with bounds 0..3 and index 1, elements 2 and
    ''' 3 move to 1 and 2, and the array ends as 0..2. The array is ByRef, so the caller receives
    ''' the shortened array.
    ''' </summary>
    Private Sub subEliminaRegistro(ByRef parTab() As [AS].Comum.glbTabMaterial, ByVal parIndice As Integer)
        Dim indice As Integer

        Try
            For indice = parIndice To VBLibrary.VB6ArrayMethods.UBound6(parTab, 1) - 1
                parTab(indice) = parTab(indice + 1)
            Next indice

            ReDim Preserve parTab(0 To VBLibrary.VB6ArrayMethods.UBound6(parTab, 1) - 1)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the first-paint flag and the form's permissions and layout, then sets the visibility of
    ''' optional fields, which later decides whether ValidaCampos checks them.
    ''' </summary>
    Public Sub Form_Load()
        Try
            funMudaHelp(MyBase.Form)

            ' The -1 marker lets Form_Paint clear the form only on the first paint.
            Me.locPrimeiraVez = -1
            supAtribuiPermissaoBotoes(MyBase.Form)
            supTornaLabelTransparente(MyBase.Form)
            supCentralizaForm(MyBase.Form)

            ' CFOP is shown only when glbcdUF is 23; when it is hidden, ValidaCampos skips
            ' ValidaCdCFOP.
            If glbcdUF <> 23 Then
                mskcdCFOP.Visible = False
            End If

            If Not glbAplicacao Then
                chkAplicacaoImediata.Visible = False
                chkAplicacaoImediata.Enabled = False
            Else
                chkAplicacaoImediata.Visible = True
                chkAplicacaoImediata.Enabled = True
            End If

            ' A nonzero parameter value shows the order-number field, which both ValidaCampos and
            ' the warehouse Leave handler then include.
            If (Val(funLeParametro("inNrOrdemNotaRecebimento"))) Then
                mskNrOrdem.Visible = True
            Else
                mskNrOrdem.Visible = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            ' Resetting the flag to 0 here means later repaints do not wipe what the user has
            ' typed.
            If Me.locPrimeiraVez = -1 Then
                Me.locPrimeiraVez = 0

                Call supLimpaForm(MyBase.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the integration service when one is in use and closes any of the form's recordsets
    ''' that were opened; the null checks cover recordsets that were never opened in this session.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If glfIntegradoCP Then
                Call glfEngrenagemCM.Destroi_Servico()
                glfEngrenagemCM = Nothing
            End If
            If snpxRef IsNot Nothing Then snpxRef.Close()

            If snpMovimento IsNot Nothing Then snpMovimento.Close()
            If snpSaldoLocalFisico IsNot Nothing Then snpSaldoLocalFisico.Close()
            If snpMaterialVencimento IsNot Nothing Then snpMaterialVencimento.Close()
            If snpMovimentoVencimento IsNot Nothing Then snpMovimentoVencimento.Close()
            If snpMovimentoLocalFisico IsNot Nothing Then snpMovimentoLocalFisico.Close()

        Catch
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the header validators in the order the fields are entered and returns False at the
    ''' first one that fails, with that validator having already shown a message or moved focus as
    ''' it does. Optional checks run only for visible fields, and the immediate-application checks
    ''' run only when the checkbox is ticked.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Dim snpNrOrdem As VBLibrary.DAORecordset = Nothing
        Dim snpNrSerie As VBLibrary.DAORecordset = Nothing

        ' Starting from False makes every early Exit Function return a failure.
        ValidaCampos = False

        Try
            If Not ValidaCdAlmoxarifado() Then Exit Function
            If mskNrOrdem.Visible Then
                If Not ValidaNrOrdem(False, snpNrOrdem) Then Exit Function
            End If
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaCdFornecedor() Then Exit Function
            If Not ValidaNrNota() Then Exit Function
            If Not ValidaNrSerie(False, snpNrSerie) Then Exit Function
            If mskcdCFOP.Visible Then
                If Not ValidaCdCFOP() Then Exit Function
            End If
            If Not ValidaDtEmissao() Then Exit Function
            ' The requisition, local and project fields are required only for immediate
            ' application; the receipt number is checked only when its field is visible.
            If chkAplicacaoImediata.Checked Then
                If Not ValidaNrRequisicao() Then Exit Function
                If txtnrRecibo.Visible Then
                    If Not ValidaNrRecibo() Then Exit Function
                End If
                If Not ValidaCdLocalReduzido() Then Exit Function
                If Not ValidaCdProjeto() Then Exit Function
            End If
            ValidaCampos = True

        Catch ex As Exception
            ExibeException(Nothing)
            ValidaCampos = False

        End Try
    End Function

    ''' <summary>
    ''' Accepts the warehouse only if it is filled, not under inventory, found in the register, not
    ''' a transfer warehouse and allowed for the current user; each rejection returns focus to the
    ''' field.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        ValidaCdAlmoxarifado = False

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Function

            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' Ajusta o automático
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            ' The description lookup also serves as the existence check: a blank result means no
            ' warehouse matched the code.
            If String.IsNullOrWhiteSpace(mskcdAlmoxarifado.Description) Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' A True result from funAlmoxarifadoTransferencia rejects the warehouse without a
            ' message from this method.
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ValidaCdAlmoxarifado = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ValidaCdAlmoxarifado = False

        End Try
    End Function
    ''' <summary>
    ''' Once the warehouse passes, it is locked and the movement date is looked up from it, so the
    ''' date always matches the chosen warehouse. Focus then goes to the order number if it is
    ''' shown, otherwise to the date.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If Not ValidaCdAlmoxarifado() Then Exit Sub

            mskcdAlmoxarifado.Enabled = False

            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

            supVoltaCampo(If(mskNrOrdem.Visible, mskNrOrdem, mskdtMovimento))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub
    ''' <summary>
    ''' An empty field returns False with no message from this method. A found supplier is then
    ''' passed to the corporate-register service before the method returns True. Without a Try
    ''' block, exceptions go to the caller's handler.
    ''' </summary>
    Private Function ValidaCdFornecedor() As Boolean
        ValidaCdFornecedor = False

        If supCampoPreenchido(mskcdFornecedor) Then
            mskcdFornecedor.Description = funProcuraNmFornecedor(mskcdFornecedor.Text)

            If String.IsNullOrWhiteSpace(mskcdFornecedor.Description) Then
                supSMsgBox("Fornecedor não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdFornecedor)
                Exit Function
            End If
            Call [AS].Comum.clsCadastroCorporativoService.ValidaFornecedor(mskcdFornecedor.Text, mskcdFornecedor)
            ValidaCdFornecedor = True

        End If
    End Function
    ''' <summary>
    ''' The supplier is validated only after the warehouse and date are filled; otherwise the method
    ''' returns silently and leaves the supplier editable. On success, both the field and its
    ''' register button are locked.
    ''' </summary>
    Public Sub mskcdFornecedor_Leave()
        Try
            If Not supValidaCampo(mskcdFornecedor) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            If Not ValidaCdFornecedor() Then Exit Sub

            mskcdFornecedor.Enabled = False
            cmdCadFornecedor.Enabled = False

        Catch
            ExibeException(Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab, and a Tab is also sent when the code text is 14 characters long,
    ''' so focus moves on without an extra key.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = System.Windows.Forms.Keys.Return Then
                SendKeys("{TAB}", False)
            End If

            If VBLibrary.VB6Methods.Len6(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Checks the material line in the order code, quantity, unit cost and stops at the first
    ''' failure.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        ValidaCamposMaterial = False

        Try
            If Not ValidaCdMaterial() Then Exit Function
            If Not ValidaQtdeMaterial() Then Exit Function
            If Not ValidaVlCustoUnitario() Then Exit Function

            ValidaCamposMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ValidaCamposMaterial = False

        End Try
    End Function

    ''' <summary>
    ''' Returns an Object holding a Boolean. Codes longer than 6 characters, or non-numeric ones,
    ''' are first translated through funProcuraCdMaterialFabrica. For example, "1234567" (7
    ''' characters) or "AB12" is looked up, and the field is replaced with the code that is
    ''' returned. The numeric code must then exist in Produto with tpMaterial = 1 and pass
    ''' funVerificaMaterial.
    ''' </summary>
    Private Function ValidaCdMaterial() As Object
        Dim strSQL As New System.Text.StringBuilder
        ValidaCdMaterial = False

        Try
            If Not supCampoPreenchido(mskcdMaterial) Then Exit Function
            ' Or evaluates both sides, so IsNumeric runs even when the length test is already
            ' True.
            If Len(mskcdMaterial.Text) > 6 Or IsNumeric(mskcdMaterial.Text) = False Then
                '2017-01-03
                Dim strCodigoMaterial As String = [AS].Comum.funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If Not String.IsNullOrWhiteSpace(strCodigoMaterial) Then
                    mskcdMaterial.Text = strCodigoMaterial
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If

            '2017-02-14
            '###################################################################################################
            strSQL.Clear()
            strSQL.AppendLine("SELECT *")
            strSQL.AppendLine("  FROM Produto")
            ' CInt is safe here only because any non-numeric entry has already been replaced by
            ' the translated code or rejected.
            strSQL.AppendLine(" WHERE cdMaterial = {0}", CInt(mskcdMaterial.Text))
            strSQL.AppendLine("   AND tpMaterial = 1")
            '###################################################################################################
            'Final - 2017-02-14

            If Not supCreateRecordset(strSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardOnly, glbPlataforma, snpMaterial) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            With snpMaterial

                ' EOF means no Produto row has this code with tpMaterial 1, which the message
                ' treats as both not registered and not a consumption material.
                If .EOF Then
                    supSMsgBox("Material não cadastrado ou não é Material de Consumo.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                If funVerificaMaterial(mskcdMaterial.Text) = False Then
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                ' -1 is the VB True value, so this branch runs only for materials for which
                ' funProcurainVencimento reports True.
                If funProcurainVencimento(mskcdMaterial.Text) = -1 Then
                    strSQL.Clear()
                    strSQL.AppendLine("SELECT MovimentoVencimento.*")
                    strSQL.AppendLine("  FROM MovimentoVencimento")
                    strSQL.AppendLine(" INNER JOIN Movimento")
                    strSQL.AppendLine("    ON MovimentoVencimento.nrLancamento = Movimento.nrLancamento")
                    strSQL.AppendLine(" WHERE MovimentoVencimento.cdMaterial = {0}", CInt(mskcdMaterial.Text))
                    strSQL.AppendLine("   AND MovimentoVencimento.cdAlmoxarifado = {0}", CShort(mskcdAlmoxarifado.Text))
                    strSQL.AppendLine("   AND Movimento.cdOperacao In (1, 2, 4, 5, 9)")
                    strSQL.AppendLine("   AND MovimentoVencimento.nrLote IN (SELECT nrLote")
                    strSQL.AppendLine("                                        FROM MovimentoVencimento")
                    strSQL.AppendLine("                                       INNER JOIN Movimento")
                    strSQL.AppendLine("                                          ON Movimento.nrLancamento = MovimentoVencimento.nrLancamento")
                    strSQL.AppendLine("                                       WHERE Movimento.cdOperacao = 7")
                    strSQL.AppendLine("                                         AND Movimento.cdAlmoxarifado = {0}", CShort(mskcdAlmoxarifado.Text))
                    strSQL.AppendLine("                                         AND Movimento.cdMaterial = {0}", CInt(mskcdMaterial.Text))
                    ' The note number and series are padded to 5 by fugAjustaCampoSQL. An empty
                    ' series is replaced with a single space first, so a value is still sent for
                    ' it.
                    strSQL.AppendLine("                                         AND Movimento.nrDocumento = {0}", fugAjustaCampoSQL(msknrNota.Text, 5, False))
                    strSQL.AppendLine("                                         AND Movimento.nrSerie = {0})", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), 5, False))


                    ' Any lot row returned for this material, warehouse, note and series, on
                    ' operations 1, 2, 4, 5 or 9, makes the material unchangeable.
                    If Not supCreateRecordset(strSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardOnly, glbPlataforma, snpMovimentoVencimento) Then
                        supVoltaCampo(mskcdMaterial)
                        Exit Function
                    End If
                    ' The Finally block closes the recordset even when Exit Function leaves from
                    ' inside the Try.
                    With snpMovimentoVencimento
                        Try
                            If Not .EOF Then
                                supSMsgBox("Material controla vencimento, não pode ser alterado.", vbExclamation)
                                supVoltaCampo(mskcdMaterial)
                                Exit Function
                            End If
                        Finally
                            .Close()
                        End Try
                    End With
                End If
            End With

            ValidaCdMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ValidaCdMaterial = False

        End Try
    End Function

End Class
