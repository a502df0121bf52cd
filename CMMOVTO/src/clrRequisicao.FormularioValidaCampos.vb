' Runs the requisition form's setup, clearing, printing and header checks. Form_Load sets which
' check boxes show, depending on whether the form came from the menu or from pending requisitions,
' and reads two parameters; the first Paint then clears the form. ValidaCampos runs the header
' validators in a fixed order, and each validator returns focus to the field it rejects. The Leave
' handlers call the same validators and lock a field once it is accepted. sbbButtonBar_Limpa
' resets the entry area, and sbbButtonBar_Imprime sends the print to a variable layout or a fixed
' report, chosen by global print settings.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports SUControls

Partial Public Class clrRequisicao
    Inherits SUControlador

    ''' <summary>
    ''' First throws when no material in the list has the code, so callers must be sure the code is
    ''' present; when codes repeat, the first match in list order is returned.
    ''' </summary>
    Private Function BuscaMaterialLista(ByRef parMateriais As List(Of clsMaterial), ByVal parCdMaterial As Integer) As clsMaterial 'PLANEJAMENTO DE DEMANDAS PROJETADAS
        Return (From m As clsMaterial In parMateriais
                Where m.cdMaterial = parCdMaterial
                Select m).First
    End Function

    ''' <summary>
    ''' The three print flags are stored as -1 or 0 (VB's True and False), not as Boolean. A
    ''' requisition that is not immediate delivery prints the requisition; an immediate delivery
    ''' prints the receipt held in locRecibo.
    ''' </summary>
    Private Sub subImprime(parcdAlmoxarifado As Short, parnrRequisicao As String, parAno As Short, parInEntregaImediata As Boolean, parOrdena As Boolean, parClasse As Boolean, parLocal As Boolean)

        Try

            glbImpClasse = If(parClasse, -1, 0)
            glbImpLocal = If(parLocal, -1, 0)
            glbPorCodigo = If(parOrdena, -1, 0)
            glbImprimeOrdenado = False

            If parOrdena = True Then
                glbImprimeOrdenado = True
            End If

            If parInEntregaImediata = False Then
                'Seleciona o tipo de impressão
                If glbinImprimeRequisicao = 1 Then
                    ' Print type 1 always prints ordered, whatever parOrdena was.
                    glbImprimeOrdenado = True
                    subImprimeVariavel("R", glbcdRequisicao, parcdAlmoxarifado, parnrRequisicao, parnrRequisicao, " ", "", "", parAno, True)
                ElseIf glbinImprimeRequisicao = 2 Then
                    ' locInAplicacaoImediata picks the immediate-application variant of the fixed
                    ' requisition report.
                    If locInAplicacaoImediata Then
                        funFDImprimeRequisicaoMaterialImediata(parnrRequisicao, parcdAlmoxarifado)
                    Else
                        funFDImprimeRequisicaoMaterial(parnrRequisicao, parcdAlmoxarifado)
                    End If
                End If
            Else
                ' For receipts, locRecibo is passed as both range bounds and as the third text
                ' argument, and parnrRequisicao is not used. A print type other than 1 or 2 prints
                ' nothing.
                If glbinImprimeRecibo = 1 Then
                    subImprimeVariavel("E", glbcdRecibo, parcdAlmoxarifado, locRecibo, locRecibo, locRecibo, "", "", parAno, True)
                ElseIf glbinImprimeRecibo = 2 Then
                    funFDImprimeRecibo(locRecibo, parcdAlmoxarifado)
                End If
            End If

        Catch ex As Exception
            ' Any failure, including a bad conversion, becomes a critical message box built from
            ' Err, and nothing is rethrown.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub sbbButtonBar_Imprime()
        Try

            ' The sort option is passed inverted: chkOrdena checked gives parOrdena False, so
            ' glbPorCodigo = 0, and unchecked gives -1. An empty almoxarifado or date makes CShort
            ' or Year throw, which the Catch reports.
            subImprime(CShort(mskcdAlmoxarifado.Text), txtnrRequisicao.Text, CShort(Year(mskdtMovimento.FormattedText)), chkEntregaImediata.Value = vbChecked, IIf(chkOrdena.Value = vbChecked, False, True), chkClasse.Value = vbChecked, chkLocal.Value = vbChecked)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try

            chkOrdena.Value = vbUnchecked

            glfMaterial = Nothing
            glfAlmoxarifado = Nothing

            sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            sbbButtonBar.Buttons.Item("Imprime").Enabled = False

            locNaoGrava = 0
            locBloqueado = 0
            ' ReDim to (0) leaves a one-element array, not an empty one; the same holds for the
            ' other ReDim (0) resets below.
            ReDim tmpControle(0)

            txtnrRequisicao.Enabled = True

            mskcdMaterial.Clear()
            lbldaMaterial.Caption = vbNullString
            lblDsUnidade.Caption = vbNullString
            txtqtdePedida.Text = 0
            txtqtdePedida.Mask = glbMascaraQtdeMaterial.MascaraCampo
            txtsldQuantidade.Text = 0
            txtsldQuantidade.Mask = glbMascaraQtdeMaterial.MascaraCampo
            trgMaterial.Column(4).Mask = glbMascaraQtdeMaterial.MascaraGrid
            glfExecutouLeaveMaterial = False 'DEM 4797

            ' With "keep typing" checked, the almoxarifado, movement date and project are kept;
            ' only the requisition number, local and balance are cleared.
            If chkManterDigitacao.Checked = True Then
                txtnrRequisicao.Enabled = True
                mskcdLocalReduzido.Enabled = True
                txtsldQuantidade.Clear()
                txtnrRequisicao.Clear()
                mskcdLocalReduzido.Clear()
                supVoltaCampo(txtnrRequisicao)

            End If
            ' The full reset runs only when both keep options are off. If the check box is off but
            ' locManterDigitacao is True, neither block runs, so the header and requisition number
            ' stay as typed.
            If chkManterDigitacao.Checked = False And locManterDigitacao = False Then
                mskdtMovimento.Clear()
                mskdtMovimento.Enabled = True
                mskcdAlmoxarifado.Enabled = True
                Me.txtnrRequisicao.Enabled = True
                Me.mskdtEmissao.Enabled = True
                Me.mskcdLocalReduzido.Enabled = True
                mskcdProjeto.Enabled = True
                mskcdMaterial.Enabled = True
                txtqtdePedida.Enabled = True

                ' Default almoxarifado, órgão and project are filled in only when their global
                ' default is above zero; otherwise the field is cleared.
                If glbcdAlmoxarifadoPadrao > 0 Then
                    mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                Else
                    mskcdAlmoxarifado.Clear()
                End If

                If glbcdOrgaoPadrao > 0 Then
                    mskcdLocalReduzido.Text = CStr(glbcdOrgaoPadrao)
                Else
                    mskcdLocalReduzido.Clear()
                End If

                If glbcdProjetoPadrao > 0 Then
                    mskcdProjeto.Text = glbcdProjetoPadrao
                    mskcdProjeto.Description = funProcuraDsProjeto(mskcdProjeto.Text)
                Else
                    mskcdProjeto.Clear()
                End If

                txtnrRequisicao.Clear()
                mskdtEmissao.Clear()
                supVoltaCampo(mskcdAlmoxarifado)

                ReDim locMaterialDeletado(0)

                ReDim locMaterial(0)
                trgMaterial.Rows = 0
                trgMaterial.Refresh(0)
                ReDim locMaterialVencimento(0)
                ReDim glbLoteMaterial(0)
                ReDim locMaterialLocalFisico(0)
                ReDim glbLoteLocal(0)
                ReDim locLoteLocal(0)
                ' Unchecking "keep typing" here means the next clear resets everything unless the
                ' user checks it again.
                chkManterDigitacao.Value = vbUnchecked
                sbbButtonBar.Buttons.Item("Grava").Enabled = False

                chkClasse.Value = vbUnchecked
                glbImpClasse = 0

                chkLocal.Value = vbUnchecked
                glbImpLocal = 0

                chkEntregaImediata.Value = vbUnchecked
                ' The material tab area and grid are disabled, and Grava was disabled just above.
                Me.picResto.Enabled = False
                Me.trgMaterial.Enabled = False

            End If

            If glbinRequisicaoPendente Then
                If glbInEntregaImediata Then
                    chkEntregaImediata.Visible = True
                    chkEntregaImediata.Enabled = True
                    chkEntregaImediata.Value = vbUnchecked
                End If
            End If

            txtObservacao.Clear()

            Me.ocxTab.Tab = 0
            Me.ocxTab.Enabled = False

            ' locManterDigitacao was read in the condition above, so it only affects this one
            ' clear before being reset here.
            locInAplicacaoImediata = False
            locManterDigitacao = False

            ' glfInclusao True lets mskcdLocalReduzido_Leave enable Grava even when glfIntegradoCP
            ' is set.
            glfInclusao = True
            Screen6.MousePointer = vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try

            ' Makes the first Form_Paint clear the form once, after the controls have been shown.
            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)

            'Abre "ocxTab" na primeira página
            Me.ocxTab.Tab = 0
            ocxTab.Enabled = False


            ' From the menu the class option is shown; from pending requisitions the local option
            ' is hidden. In both cases the immediate-delivery box shows only when
            ' glbInEntregaImediata is set.
            If Not glbinRequisicaoPendente Then
                'VISUAL DA TELA QUANDO VEIO MENU
                chkClasse.Visible = True

                If glbInEntregaImediata Then
                    chkEntregaImediata.Visible = True
                    chkEntregaImediata.Value = vbUnchecked
                Else
                    chkEntregaImediata.Visible = False
                End If
            Else
                'VISUAL DA TELA QUANDO VEI DA REQUISICAO PENDENTE 
                chkLocal.Visible = False

                If glbInEntregaImediata Then
                    chkEntregaImediata.Visible = True
                    chkEntregaImediata.Value = vbUnchecked
                Else
                    chkEntregaImediata.Visible = False
                End If
            End If

            ' locPermiteClassificacao keeps the raw parameter value. The next line turns its
            ' parameter into a Boolean through Val, so "0" gives False and "1" gives True.
            locPermiteClassificacao = funLeParametro("inPermiteClassificacaoDiferente")
            glfInExigeMaterialComSaldo = Val(funLeParametro("inExigeMaterialcomSaldo")) <> 0

            supCentralizaForm(Me.Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try
    End Sub

    Public Sub Form_Paint()
        Try

            ' Paint fires on every repaint; the flag limits supLimpaForm to the first one, so
            ' later repaints do not wipe typed data.
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try

            ' Each recordset is closed only if it was created, since many stay Nothing when the
            ' matching operation never ran. Cancel is never set, so the unload always goes ahead.
            If snpxRef IsNot Nothing Then snpxRef.Close()
            If snpMovto IsNot Nothing Then snpMovto.Close()
            If snpSaldo IsNot Nothing Then snpSaldo.Close()
            If snpMaterial IsNot Nothing Then snpMaterial.Close()
            If snpMovimento IsNot Nothing Then snpMovimento.Close()
            If SnpRequisicao IsNot Nothing Then SnpRequisicao.Close()
            If snpSaldoMensal IsNot Nothing Then snpSaldoMensal.Close()
            If snpSaldoLocalFisico IsNot Nothing Then snpSaldoLocalFisico.Close()
            If snpMaterialVencimento IsNot Nothing Then snpMaterialVencimento.Close()
            If snpMovimentoVencimento IsNot Nothing Then snpMovimentoVencimento.Close()
            If snpMovimentoLocalFisico IsNot Nothing Then snpMovimentoLocalFisico.Close()

        Catch ex As Exception
            ' Unload errors go to supTrataErro instead of the message box used elsewhere.
            supTrataErro(VB.Err, Nothing)
        End Try
    End Sub

    Private Function ValidaCampos() As Boolean

        ' The False default covers both a failed check and an exception; True is returned only
        ' after every validator passes in this order, almoxarifado first, because later checks use
        ' its data and the movement date.
        ValidaCampos = False

        Try

            If Not ValidaCdAlmoxarifado() Then Exit Function
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaDtEmissao() Then Exit Function
            If Not ValidaCdLocalReduzido() Then Exit Function
            If Not ValidaCdProjeto() Then Exit Function

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

#Region "CdAlmoxarifado"

    Private Function ValidaCdAlmoxarifado() As Boolean

        Dim mensagem As String = String.Empty

        ValidaCdAlmoxarifado = False

        Try

            ' An empty almoxarifado field fails at once.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Function

            ' The inventory block is skipped only for a pending requisition without immediate
            ' delivery.
            If chkEntregaImediata.Checked = True OrElse Not glbinRequisicaoPendente Then
                If funAlmoxEmInventario(CShort(mskcdAlmoxarifado.Text)) Then
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Function
                End If
            End If

            ' glfAlmoxarifado is rebuilt on each validation; mskcdAlmoxarifado_Leave reads its
            ' description, so validation must run first.
            glfAlmoxarifado = New clsAlmoxarifado
            glfAlmoxarifado.Inicializa(CShort(mskcdAlmoxarifado.Text))

            If glfAlmoxarifado.EOF() Then
                supSMsgBox("Almoxarifado não cadastrado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) = False Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' mensagem is passed to EhAlmoxarifaTransferencia and shown as it comes back when that
            ' check returns True.
            If glfAlmoxarifado.EhAlmoxarifaTransferencia(mensagem) = True Then
                supSMsgBox(mensagem, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            'Verificando se o usuário está cadastrado como almoxarife
            'para o almoxarifado selecionado quando o recurso
            'Entrega Imeditata está acionado.                
            If chkEntregaImediata.Checked Then
                If Not funUsuarioAlmoxarife(mskcdAlmoxarifado.Text) Then
                    supSMsgBox("A utilização do recurso de Entrega Imediata não é permitida. " &
                               "O usuário " & glbnmUsuario & " não está cadastrado como almoxarife para o almoxarifado selecionado: " & mskcdAlmoxarifado.Text & "-" &
                               mskcdAlmoxarifado.Description, vbOKOnly + MsgBoxStyle.Exclamation)
                    ' Unlike the other failures, this one also clears the field, so the user must
                    ' type a new almoxarifado.
                    mskcdAlmoxarifado.Clear()
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Function
                End If
            End If

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

    Public Sub mskcdAlmoxarifado_Leave()
        Try

            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            ' Focus moving to either check box skips validation, so the user can toggle those
            ' options before the almoxarifado is checked.
            If Me.Form.ActiveControl6 Is chkManterDigitacao Then Exit Sub
            If Me.Form.ActiveControl6 Is chkEntregaImediata Then Exit Sub
            If Not ValidaCdAlmoxarifado() Then Exit Sub

            'Verifica que é uma entrega imediata 

            mskcdAlmoxarifado.Description = glfAlmoxarifado.dsAlmoxarifado

            ' Immediate delivery locks the option and the almoxarifado so they cannot change after
            ' the requisition number has been produced.
            If chkEntregaImediata.Value = vbChecked Then

                chkEntregaImediata.Enabled = False

                mskcdAlmoxarifado.Enabled = False
                ' For immediate delivery the requisition number is filled in through
                ' txtnrRequisicao_Leave, which checks the movement date's lock: the date is set
                ' first (and set again below).
                mskdtMovimento.Text = funProcuraDtMovimento(CShort(mskcdAlmoxarifado.Text))
                txtnrRequisicao_Leave()

            Else
                txtnrRequisicao.Enabled = True
            End If

            ' A pending requisition cannot switch immediate delivery once the almoxarifado is
            ' accepted.
            If glbinRequisicaoPendente Then
                chkEntregaImediata.Enabled = False
            End If

            mskcdAlmoxarifado.Enabled = False

            ' The movement date always comes from the almoxarifado, and focus then moves to the
            ' date field.
            mskdtMovimento.Text = funProcuraDtMovimento(CShort(mskcdAlmoxarifado.Text))

            supVoltaCampo(mskdtMovimento)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "mskcdLocalReduzido"

    Private Function ValidaCdLocalReduzido() As Boolean

        ValidaCdLocalReduzido = False

        Try

            If Not supCampoPreenchido(mskcdLocalReduzido) Then Exit Function

            ' With no movement date, neither the lookup nor the permission check runs and the
            ' field passes on being filled alone.
            If Not (String.IsNullOrEmpty(mskdtMovimento.FormattedText)) Then

                ' glbParametro receives the movement year and is shared with other code.
                glbParametro = Year(mskdtMovimento.FormattedText)

                If Not (String.IsNullOrEmpty(mskcdLocalReduzido.Text)) Then

                    'VERIFICAR SE ORGAO DE REQUISIÇÃO É SINTÉTICO
                    locString = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(mskdtMovimento.FormattedText), "TODOS")

                    ' An empty lookup result means the órgão does not exist. A leading "S" marks
                    ' it as synthetic and rejects it.
                    If locString = "" Then
                        supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation + vbOKOnly)
                        supVoltaCampo(mskcdLocalReduzido)
                        Exit Function
                    Else
                        If Left(locString, 1) = "S" Then 'SE FOR SINTETICO SAI
                            supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation + vbOKOnly)
                            supVoltaCampo(mskcdLocalReduzido)
                            Exit Function
                        Else
                            ' The description is the text after the first space. For example, "A
                            ' Secretaria" has length 12 and its space at 2, so Right takes 10
                            ' characters, giving "Secretaria".
                            mskcdLocalReduzido.Description = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))
                        End If
                    End If

                End If

                ' Permission is checked for the movement year, so the same órgão can pass in one
                ' year and fail in another.
                If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(mskdtMovimento.FormattedText)) Then
                    supSMsgBox("Usuário " & glbnmUsuario & " sem permissão para uso deste Órgão Requisitante.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                End If

            End If

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

    Public Sub mskcdLocalReduzido_Leave()
        Try

            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub

            If Not ValidaCdLocalReduzido() Then Exit Sub

            ' The órgão is locked once accepted and reopens only through sbbButtonBar_Limpa.
            mskcdLocalReduzido.Enabled = False

            ' Grava is enabled here only when a material and a nonzero quantity are already
            ' present; otherwise its state is left as it was.
            If txtqtdePedida.Text <> 0 And Not String.IsNullOrEmpty(mskcdMaterial.Text) Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = (glfInclusao Or Not glfIntegradoCP)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

End Class
