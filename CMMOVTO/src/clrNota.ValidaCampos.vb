' Validates the header fields of a purchase note entry screen and the material line being typed,
' both field by field when focus leaves a control and as one chain before saving. ValidaCampos
' runs the header checks in a fixed order and stops at the first failure, and ValidaCamposMaterial
' does the same for a material line. Each check looks up the typed code through shared lookup
' routines, writes a description back into the control, and on rejection shows a message and
' returns focus to that control. Checks pass data to each other through form fields and globals:
' ValidaCdAlmoxarifado stores the unit in glfCDUG, which ValidaCdMaterial later sends to the order
' lookup, and the year of mskdtMovimento drives the requesting organ lookup. The warehouse and
' supplier Leave handlers disable their controls once the value passes, so both are fixed before
' materials are entered.
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports SUControls.SUControlsConstants
Imports VBLibrary.VBRUN
Imports VBLibrary.VBMsgBoxResult
Imports CM.Comum
Imports [AS].ValidadorSefaz.AleloWS
Imports [AS].ValidadorSefaz
Partial Public Class clrNota
    Inherits SULibrary.SUControlador

#Region "Constantes"
#End Region

#Region "Declaracoes lcl"
#End Region

    ''' <summary>
    ''' Returns True only when every header check passes; each check shows its own message and moves
    ''' focus, so this method only stops at the first False. The order matters: later checks read
    ''' values that earlier ones validated, such as the movement date year used by
    ''' ValidaCdLocalReduzido.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = False
        Dim snpNotaCompra As DAORecordset
        Try
            'Validar Codigo do Almoxarifado
            If Not ValidaCdAlmoxarifado() Then Exit Function

            'Validar Data Movimento
            If Not ValidaDtMovimento() Then Exit Function

            'Validar Codigo Fornecedor
            If Not ValidaCdFornecedor() Then Exit Function

            'Validar Numero da Nota
            If Not ValidaNrNota() Then Exit Function

            'Validar numero de nota no Sistema
            If Not ValidaNrSerie(False, snpNotaCompra) Then Exit Function

            'Validar CFOP
            If mskcdCFOP.Visible = True Then
                ' CFOP is checked only while its control is visible, so a hidden CFOP never blocks
                ' the save.
                If Not ValidaCdCFOP() Then Exit Function
            End If

            If Not ValidaDtEmissao() Then Exit Function

            'Validar aplicação imediata
            If chkAplicacaoImediata.Checked Then
                ' The request, receipt, organ and project checks apply only to immediate
                ' application notes; without the checkbox they are skipped entirely.
                If txtnrPedidoAplicacao.Visible = True Then
                    If Not ValidanrPedidoAplicacao() Then Exit Function
                End If

                'Validar numero da requisicao
                If Not ValidaNrRequisicao() Then Exit Function

                'Validar numero do recibo
                If Not ValidaNrRecibo(False) Then Exit Function

                'Validar codigo local
                If Not ValidaCdLocalReduzido() Then Exit Function

                'Validar Projeto
                If Not ValidaCdProjeto() Then Exit Function
            End If

            ValidaCampos = True

        Catch ex As Exception
            ' Any exception is shown to the user and reported as a failed validation rather than
            ' propagated to the caller.
            modTrataErrosCompat.ExibeException(Nothing)
            ValidaCampos = False
        End Try
    End Function

    ''' <summary>
    ''' Checks run from cheapest to most specific: filled in, not under inventory, registered, not a
    ''' transfer warehouse, user allowed, and finally the warehouse's unit allowed for the user.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        ValidaCdAlmoxarifado = False
        Dim stResultado As String = String.Empty

        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Function
            End If

            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
                Call supVoltaCampo(mskcdAlmoxarifado) : Exit Function
            End If

            ' The looked-up name doubles as the existence test: an empty description means the
            ' code was not found.
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            If mskcdAlmoxarifado.Description = "" Then
                Call supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            'Valida se almoxarifado é de transferência
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' Side effect: the warehouse's unit is kept in glfCDUG, and ValidaCdMaterial later
            ' passes it to MaterialEhValido, so this must succeed before materials are validated.
            glfCDUG = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, stResultado)

            If Not fugValidaPermissaoUG(glbCdUsuario, glfCDUG, True) Then
                Call supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ValidaCdAlmoxarifado = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Once the warehouse passes, the control is disabled and the movement date is filled from that
    ''' warehouse, so the date depends on this order of steps.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If Not ValidaCdAlmoxarifado() Then Exit Sub
            mskcdAlmoxarifado.Enabled = False
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
            ' Focus goes to the order number when that control is shown, otherwise straight to the
            ' movement date.
            Call supVoltaCampo(If(mskNrOrdem.Visible = True, mskNrOrdem, mskdtMovimento))
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other checks, this one has no local Try; exceptions rise to the caller's handler.
    ''' </summary>
    Private Function ValidaCdFornecedor() As Boolean
        ValidaCdFornecedor = False

        ' An empty supplier sends focus back to the control and fails.
        If Not supCampoPreenchido(mskcdFornecedor) Then
            Call supVoltaCampo(mskcdFornecedor) : Exit Function
        End If

        ''Tratamento pois valor fica comO zeros '000000' antes do numero
        mskcdFornecedor.Text = Val(mskcdFornecedor.Text)

        ' Val strips the leading zeros the mask leaves, so "000123" becomes "123" before the name
        ' lookup; text with no leading digits becomes "0".
        mskcdFornecedor.Description = funProcuraNmFornecedor(mskcdFornecedor.Text)
        If mskcdFornecedor.Description = "" Then
            Call supSMsgBox("Fornecedor não cadastrado.", vbExclamation)
            Call supVoltaCampo(mskcdFornecedor)
            Exit Function
        End If

        'Verificar Se Fornecedor No cadastro Corporativo
        clsCadastroCorporativoService.ValidaFornecedor(Me.mskcdFornecedor.Text, Me.mskcdFornecedor)

        ' The corporate registry call runs before True is returned, and its outcome does not
        ' change the result here.
        ValidaCdFornecedor = True

    End Function

    ''' <summary>
    ''' After a valid supplier, the authorization fields are filled from the globals when an
    ''' authorization number is set, and the supplier, NFe and supplier registration controls are
    ''' locked.
    ''' </summary>
    Public Sub mskcdFornecedor_Leave()

        Try
            If Not supValidaCampo(mskcdFornecedor) Then Exit Sub

            If Not ValidaCdFornecedor() Then Exit Sub

            ' A zero authorization number leaves the year and number fields as they are.
            If glfnrAutorizacao <> 0 Then
                mskAnoAutorizacao.Text = glfAnoAutorizacao
                mskNrAutorizacao.Text = glfnrAutorizacao
            End If
            mskcdFornecedor.Enabled = False
            Me.mskNrNFe.Enabled = False
            cmdCadFornecedor.Enabled = False
        Catch ex As Exception
            Call modTrataErrosCompat.ExibeException(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the requesting organ for the year of the movement date, so mskdtMovimento must
    ''' already hold a valid date.
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean
        ValidaCdLocalReduzido = False
        Dim stResultado As String = String.Empty

        Try
            If Not supCampoPreenchido(mskcdLocalReduzido) Then
                mskcdLocalReduzido.Description = ""
                Exit Function
            End If

            ' The description is cleared first so a rejected code never keeps the name of an
            ' earlier valid one.
            mskcdLocalReduzido.Description = ""


            'Procura o Órgão Requisitante
            glbParametro = Year(mskdtMovimento.FormattedText)
            ' The lookup result starts with a type flag; a leading "S" marks a synthetic organ,
            ' which is refused.
            If mskcdLocalReduzido.Text <> "" Then
                stResultado = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(mskdtMovimento.FormattedText), "TODOS")
                If stResultado = "" Then
                    Call supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    Call supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                ElseIf Left(stResultado, 1) = "S" Then
                    Call supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                    Call supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                Else
                    ' The description is everything after the first space, e.g. "A Organ X" gives
                    ' "Organ X".
                    mskcdLocalReduzido.Description = Right(stResultado, Len6(stResultado) - InStr(stResultado, " "))
                End If
            End If

            ' Even a registered organ fails when the current user has no permission for it in that
            ' year.
            If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(mskdtMovimento.FormattedText)) Then
                Call supSMsgBox("Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                Call supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            ValidaCdLocalReduzido = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Runs the organ check on leave; its result is ignored here because the check already shows
    ''' messages and moves focus.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Try
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub
            ValidaCdLocalReduzido()
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#Region "Buscando Material Fabricante"

    'Mudar a label, quando digitar o código muda para numero de fabrica
    Public Sub mskcdMaterial_Change()

        ' Switches the label between code and factory number as the user types, following the same
        ' test ValidaCdMaterial uses to decide whether to resolve a factory number.
        Try

            ' More than six characters or any non-numeric text counts as a factory number, e.g.
            ' "1234567" or "AB12"; blank text keeps the "Código" label.
            If Len6(Trim(mskcdMaterial.Text)) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                ''Código pode ser igual a zero, entao é necessario essa condição
                If Trim(mskcdMaterial.Text) = "" Then
                    lblTipoAcesso.Caption = "Código"
                Else
                    lblTipoAcesso.Caption = "Número de Fábrica"
                End If
            Else
                lblTipoAcesso.Caption = "Código"
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try

            ' Enter acts as Tab, moving to the next control.
            If KeyAscii = vbKeyReturn Then
                modRotinas.SendKeys("{TAB}", False)
            End If

            ' Reaching 14 characters also sends Tab, advancing focus automatically.
            If Len6(Me.mskcdMaterial.Text) = 14 Then
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the material line checks in order and stops at the first failure; IPI is checked only
    ''' when ValidaCdMaterial enabled txtPerIPI for a product that bears IPI.
    ''' </summary>
    Private Function ValidaCamposMaterial()
        ValidaCamposMaterial = False

        Try

            'Validar numero de empenho
            If Not ValidaNrEmpenho() Then Exit Function

            'Validar Material
            If Not ValidaCdMaterial(False) Then Exit Function

            'Validar Fabricante
            If Not ValidaCdFabricante() Then Exit Function

            'Validar Quantidade de Material
            If Not ValidaQtdeMaterial() Then Exit Function

            'validar Preço unitario
            If Not ValidaVlPrecoUnitario() Then Exit Function

            'Valida percentual de IPI
            If txtPerIPI.Enabled Then
                If Not ValidaPerIPI() Then Exit Function
            End If

            ValidaCamposMaterial = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' isLeave is True when called from the field's leave event; only then are IPI, quantity and
    ''' unit price filled in from the product and order data. Every failure jumps to
    ''' ValidaCdMaterialExit, which skips setting the result to True.
    ''' </summary>
    Private Function ValidaCdMaterial(ByVal isLeave As Boolean) As Boolean
        ValidaCdMaterial = False

        ' rst holds the product row; the Finally block closes it unless it was set to Nothing
        ' first.
        Dim rst As DAORecordset = Nothing
        Dim sql As New StringBuilder

        Try
            Dim qtdeRecebida As Decimal = 0.0
            Dim valorUnitario As Decimal = 0.0

            ' An empty field fails without a message from this method.
            If Not supCampoPreenchido(mskcdMaterial) Then GoTo ValidaCdMaterialExit

            ' Text that is long or non-numeric is treated as a factory number and replaced by the
            ' matching material code before validation continues.
            If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                Dim cdMaterial As String = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

                If Not String.IsNullOrWhiteSpace(cdMaterial) Then
                    mskcdMaterial.Text = cdMaterial
                    ' Jumping to the label skips the description lookup below; the description is
                    ' set later from the product query.
                    GoTo ValidaCdMaterial
                Else
                    'Material Fabricante não cadatrado
                    Call supSMsgBox("Material não cadastrado.", vbExclamation)
                    ' Leaves with False; SSTab page 1 is shown so the material control can take
                    ' focus.
                    Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : Exit Function
                End If
            End If

            'Procura a descrição do material se houver.
            Me.lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 0, 0)

ValidaCdMaterial:
            sql.Clear()
            sql.AppendLine("SELECT daMaterial")
            sql.AppendLine("     , inIncideIPI")
            sql.AppendLine("     , perIPI ")
            sql.AppendLine("  FROM Produto")
            ' Only consumption materials are accepted, so a registered material of another type is
            ' also reported as not found.
            sql.AppendLine(" WHERE cdMaterial = {0}", Val(mskcdMaterial.Text))
            sql.AppendLine("   AND tpMaterial = {0}", CInt(TipoMaterial.Consumo))

            If Not supCreateRecordset(sql.ToString, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma, rst) Then
                ' Setting rst to Nothing keeps the Finally block from closing a recordset that was
                ' not opened.
                rst = Nothing
                Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
            End If

            If rst.EOF Then
                'Material nao cadastrado
                Call supSMsgBox("Material não cadastrado ou não é Material de Consumo.", vbExclamation)
                Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
            End If

            If Not funVerificaMaterial(mskcdMaterial.Text) Then
                Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
            End If

            If isLeave Then
                ' Preloads the IPI percentage from the product, formatted with two decimals.
                Me.txtPerIPI.Text = Format6(rst("perIPI").Value, "#,##0.00", 0, 0)
            End If

            'Carrega o Material xRef para a variável global
            If Not clsNotaCompraService.MaterialEhValido(CInt(mskcdAlmoxarifado.Text),
                                                         glfCDUG,
                                                         mskcdMaterial.Text,
                                                         enuTpInstrumentoContratual.Empenho,
                                                         locPedido,
                                                         clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) Then

                ' MaterialEhValido fills locPedido with the matching order items that the quantity
                ' and price prefill below reads.
                Call supVoltaCampo(mskcdMaterial) : GoTo ValidaCdMaterialExit
            End If

            Dim booContinuar As Boolean = False

            'Verificar se o material esta no acordo
            If locPedido.Count > 0 Then

                If isLeave Then

                    ' Quantities are prefilled only while the reversal button is disabled.
                    If Not sbbButtonBar.Buttons.Item("Estorna").Enabled Then

                        qtdeRecebida = 0.0
                        valorUnitario = 0.0

                        ' Sums over every order item for this material. By-value items give
                        ' quantity 1 and the sum of their values: 100 and 50 give 1 at 150. Other
                        ' items sum quantity and keep the last unit price: 3 at 10 and 2 at 12
                        ' give 5 at 12.
                        For Each item As clsPedido In locPedido

                            If Val(mskcdMaterial.Text) = item.cdMaterial Then

                                If item.inAutorizacaoCompraPorValor Then

                                    qtdeRecebida = 1
                                    valorUnitario += item.vlUnitario

                                Else

                                    qtdeRecebida += item.qtdeRecebida
                                    valorUnitario = item.vlUnitario

                                End If

                            End If

                        Next

                        ' The quantity uses the shared quantity mask and the price always four
                        ' decimals.
                        Me.txtqtdeMaterial.Text = Format6(qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                        Me.txtvlPrecoUnitario.Text = Format6(valorUnitario, "0.0000", 0, 0)

                    End If

                End If

            End If

            'Verificar se o produto controla vencimento
            If funProcurainVencimento(mskcdMaterial.Text) = True Then
                ' For materials with expiry control, looks for movements of this material and
                ' warehouse, with the listed operation codes, that share a lot with operation 7
                ' movements of this same note, series and supplier; any match blocks the change.
                sql.Clear()
                sql.AppendLine("SELECT MovimentoVencimento.nrLancamento")
                sql.AppendLine("  FROM MovimentoVencimento")
                sql.AppendLine(" INNER JOIN Movimento")
                sql.AppendLine("    ON MovimentoVencimento.nrLancamento = Movimento.nrLancamento")
                sql.AppendLine(" WHERE MovimentoVencimento.cdMaterial = {0}", Val(mskcdMaterial.Text))
                sql.AppendLine("   AND MovimentoVencimento.cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
                sql.AppendLine("   AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)")
                sql.AppendLine("   AND MovimentoVencimento.nrLote IN")
                sql.AppendLine("       (SELECT nrLote")
                sql.AppendLine("          FROM MovimentoVencimento")
                sql.AppendLine("         INNER JOIN Movimento")
                sql.AppendLine("            ON Movimento.nrLancamento = MovimentoVencimento.nrLancamento")
                sql.AppendLine("         WHERE Movimento.cdOperacao = 7")
                sql.AppendLine("           AND Movimento.cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
                sql.AppendLine("           AND Movimento.cdMaterial = {0}", Val(mskcdMaterial.Text))
                sql.AppendLine("           AND Movimento.nrDocumento = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.AlfaNumerico, False))
                ' A blank series is compared as a single space, so it matches rows stored that
                ' way.
                sql.AppendLine("           AND Movimento.nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.AlfaNumerico, False))
                sql.AppendLine("           AND Movimento.cdFornecedor = {0})", Val(mskcdFornecedor.Text))

                If Not supCreateRecordset(sql.ToString, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma, Me.snpMovimentoVencimento) Then
                    Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
                Else
                    If Not Me.snpMovimentoVencimento.EOF Then
                        Call supSMsgBox("Material controla vencimento, não pode ser Alterado.", vbExclamation)
                        Me.snpMovimentoVencimento.Close()
                        Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
                    End If

                    ' The recordset is closed on both the blocking and the passing path.
                    Me.snpMovimentoVencimento.Close()
                End If
            End If

            'Verificar DtMovimento Implementação
            sql.Clear()
            ' Finds the balance implantation movement (operation 0) of the material in this
            ' warehouse.
            sql.AppendLine("SELECT dtMovimento")
            sql.AppendLine("  FROM Movimento")
            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
            sql.AppendLine("   AND cdMaterial = {0}", Val(mskcdMaterial.Text))
            sql.AppendLine("   AND cdOperacao = 0")

            ' If this query cannot open, the method leaves with False; the Finally block still
            ' closes rst.
            If Not supCreateRecordset(sql.ToString, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma, Me.snpxRef) Then Exit Function

            If Not Me.snpxRef.EOF Then

                ' A negative day difference means the movement date is before implantation:
                ' implantation on day 10 and movement on day 5 gives -5 and is rejected.
                If DateDiff6("d", Me.snpxRef("dtMovimento").Value, Me.mskdtMovimento.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                    Call supSMsgBox("Data do movimento do Material " & mskcdMaterial.Text & "-" & funProcuraDaProduto(mskcdMaterial.Text, 0, 0) & vbCr & "não pode ser inferior à implantação de seu saldo.", vbExclamation)
                    VisualBasic6_Support.Screen6.MousePointer = vbDefault
                    Me.snpxRef.Close()
                    Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
                End If
            End If

            Me.snpxRef.Close()

            ' The description is taken from the product row here, which also covers codes resolved
            ' from a factory number.
            Me.lbldaMaterial.Caption = rst("daMaterial").Value
            txtsgUnidade.Caption = funProcuraSgUnidadeMedidaMaterial(CInt(Me.mskcdMaterial.Text))

            ' IPI can be typed only for products that bear IPI; ValidaCamposMaterial skips the IPI
            ' check when this is off.
            Me.txtPerIPI.Enabled = rst("inIncideIPI").Value = True

            rst.Close()
            rst = Nothing

            ' locIncluiMaterialFornecedor at 0 means the supplier-material link has not been
            ' settled for this note; once set to -1 the check is skipped for the following
            ' materials.
            If Me.locIncluiMaterialFornecedor = 0 Then

                sql.Clear()
                sql.AppendLine("SELECT cdMaterial")
                sql.AppendLine("  FROM MaterialFornecedor")
                sql.AppendLine(" WHERE cdFornecedor = {0}", Val(mskcdFornecedor.Text))

                If Not supCreateRecordset(sql.ToString, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma, Me.snpxRef) Then
                    Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1) : GoTo ValidaCdMaterialExit
                End If

                booContinuar = False

                ' A supplier with no linked materials at all is accepted and marked -1 without
                ' asking.
                If Me.snpxRef.EOF Then
                    booContinuar = True
                    Me.locIncluiMaterialFornecedor = -1
                End If

                ' Scans every linked material of the supplier for the typed code.
                While Not Me.snpxRef.EOF
                    If Me.snpxRef("cdMaterial").Value = CInt(mskcdMaterial.Text) Then
                        booContinuar = True
                    End If
                    Me.snpxRef.MoveNext()
                End While

                Me.snpxRef.Close()

                If Not booContinuar Then
                    ' Answering Yes marks the note so its materials will be linked to the
                    ' supplier; No fails and returns focus to the material.
                    If supFMsgBox("Fornecedor não está habilitado a fornecer este Material." & vbCr & vbCr & "Habilitar os materiais desta Nota?", vbYesNo + vbQuestion, 0) = vbYes Then
                        Me.locIncluiMaterialFornecedor = -1
                    Else
                        Call supVoltaCampoComSSTab(SSTabNota, mskcdMaterial, 1)
                        GoTo ValidaCdMaterialExit
                    End If
                End If

            End If

        Catch ex As Exception
            ' Errors show a message and leave with False.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            GoTo ValidaCdMaterialExit
        Finally
            If rst IsNot Nothing Then rst.Close()
        End Try

        ' Reached only when the Try block ends without jumping to the exit label or leaving early.
        ValidaCdMaterial = True
ValidaCdMaterialExit:

    End Function

#End Region


End Class
