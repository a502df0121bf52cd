' Drives a screen that lists material requisitions with pending quantities for one warehouse code,
' shows the items of the chosen requisition, and either updates it or deletes it entirely. On tab
' 0 the user fills the filters. Switching to tab 1 calls MontaSQL, which fills
' locRequisicaoSelecionada. Selecting a row, or switching to tab 2, calls MostraItensDaRequisicao,
' which fills locItensRequisicao and the delivered total. Edits to the pending column go through
' trgItensRequisicao_CellValidate. cmdGrava_Click then either calls ExcluiRequisicao, which
' reverses quotas and deletes the rows inside one transaction, or calls AtualizaRequisicao. Both
' arrays leave slot 0 unused, so their upper bound equals the number of grid rows.
#Region "Imports"
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modVinculaMaterialFabricante
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCOTAS
Imports Torravo.CM.modRotinas
Imports Torravo.Financeiro
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6SpecialMethods
Imports VisualBasic6_Support
#End Region

Partial Public Class clrAlteraReqPendente
    Inherits SUControlador

#Region "Declarações"

#Region "Formulários"
#End Region

#Region "Constantes"
#End Region

#Region "Variáveis"

    ''' <summary>
    ''' Holds the string returned by funProcuraLocalizacaoReqPendente in mskcdOrgao_Leave. Its first
    ''' character is a flag, and the description is the text after its first space.
    ''' </summary>
    Dim locString As String = ""
    ''' <summary>
    ''' Shared flag with two uses. Form_Load and Form_Paint use it to clear the form once, and
    ''' MostraItensDaRequisicao reuses it to mark the start of a new material group. MontaSQL
    ''' declares its own local with the same name, so MontaSQL does not touch this one.
    ''' </summary>
    Dim locPrimeiraVez As Boolean
    ''' <summary>
    ''' Loop counter shared by cmdGrava_Click and ExcluiRequisicao. Because it is a Short, the item
    ''' count must stay within the Short range.
    ''' </summary>
    Dim locIndice As Short
    ''' <summary>
    ''' Sum of every item's qtPendente, recomputed in cmdGrava_Click after any grid edits.
    ''' </summary>
    Dim locTotalPendente As Decimal
    ''' <summary>
    ''' Total qtdeFornecida across all Movimento rows of the selected requisition, set by
    ''' MostraItensDaRequisicao. When it is zero and locTotalPendente is also zero, saving takes the
    ''' delete path.
    ''' </summary>
    Dim locTotalItensFornec As Decimal

    ''' <summary>
    ''' Requisitions found by MontaSQL. Index 0 is never filled, and grid row N reads element N, so
    ''' trgRequisicoesSelecionadas.RowIndex indexes this array directly.
    ''' </summary>
    Dim locRequisicaoSelecionada() As typRequisicoesSelecionadas
    ''' <summary>
    ''' Items of the selected requisition, built by MostraItensDaRequisicao with the same 1-based
    ''' layout, and edited through the pending-quantity column.
    ''' </summary>
    Dim locItensRequisicao() As typItensRequisicao
    ''' <summary>
    ''' Quota parameter record that ExcluiRequisicao refills for each item before passing it, with
    ''' tmpControle, to funControleCotas.
    ''' </summary>
    Dim pCota As typParametrosCota
    Dim tmpControle() As typControleCotas
    ''' <summary>
    ''' cdLocalReduzido of the selected requisition. It is read from the first item row in
    ''' MostraItensDaRequisicao and copied into pCota during deletion.
    ''' </summary>
    Dim locLocalReduzido As Short

#End Region

#End Region

#Region "Class"

    ''' <summary>
    ''' Hands the form to the SUControlador base, which exposes it as Form for the sup* helpers used
    ''' throughout.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#End Region

#Region "Sub e Functions"

#Region "Sub e Functions Locais"


    ''' <summary>
    ''' Resets every filter to its default, empties both lists and grids, disables saving, and
    ''' returns to tab 0. Called from the Limpa button.
    ''' </summary>
    Private Sub InicializaObjetos()

        Try

            sbbButtonBar.Buttons("Limpa").Enabled = True

            mskcdAlmoxarifado.Clear()

            ' The global default is applied only when it is nonzero; otherwise the field stays
            ' empty.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If

            mskdtMovtoIni.Clear()
            mskdtMovtoFim.Clear()
            mskdtEmissaoIni.Clear()
            mskdtEmissaoFim.Clear()
            mskcdMaterial.Clear()
            lbldsMaterial.Caption = ""
            mskcdOrgao.Clear()

            If glbcdOrgaoPadrao <> 0 Then
                mskcdOrgao.Text = glbcdOrgaoPadrao
            End If

            mskcdProjeto.Clear()

            If glbcdProjetoPadrao <> 0 Then
                mskcdProjeto.Text = glbcdProjetoPadrao
            End If

            ' With both boxes checked, MontaSQL lists requisitions that are partly supplied as
            ' well as those not supplied at all.
            chkRequisicao0.Value = 1
            chkRequisicao1.Value = 1

            lblAlmoxarifado.Caption = ""
            lblAlmoxarifadoReq.Caption = ""
            lblRequisicao.Caption = ""
            lblRequisitante.Caption = ""
            mskcdProjeto.Enabled = True
            ' mskcdOrgao_Leave and mskcdProjeto_Leave disable these fields after a successful
            ' exit, so they are re-enabled here.
            mskcdOrgao.Enabled = True


            ' ReDim to 0 keeps only the unused slot, so an upper bound of 0 means the list is
            ' empty. tabPrincipal_Click and trgRequisicoesSelecionadas_Click test exactly that
            ' before loading items.
            ReDim locRequisicaoSelecionada(0)
            ReDim locItensRequisicao(0)
            trgRequisicoesSelecionadas.Rows = 0
            trgItensRequisicao.Rows = 0

            cmdGrava.Enabled = False

            tabPrincipal.Tab = 0
            locPrimeiraVez = False
            ' Edit masks for the quantity columns use the edit variant of the material quantity
            ' mask, while Fetch formats values with the display variant.
            trgItensRequisicao.Column(3).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Edicao)
            trgItensRequisicao.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Edicao)
            trgItensRequisicao.Column(5).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Edicao)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Save button handler. It decides between deleting the whole requisition and updating it,
    ''' based on totals derived from the item list.
    ''' </summary>
    Public Sub cmdGrava_Click()


        Try

            ' Stops silently when the form does not allow saving.
            If supPermiteGravacao(Form, False, True) = False Then Exit Sub

            ' The pending total is rebuilt from the current array, because CellValidate may have
            ' changed any qtPendente. Starting at 1 skips the unused slot 0.
            locTotalPendente = 0
            For locIndice = 1 To UBound6(locItensRequisicao, 1)
                locTotalPendente = locTotalPendente + locItensRequisicao(locIndice).qtPendente
            Next

            ' Both totals must be zero to delete. For example, nothing delivered with every
            ' pending quantity edited down to 0 deletes the requisition, while nothing delivered
            ' with one item still pending 2 goes to AtualizaRequisicao.
            If locTotalItensFornec = 0 And locTotalPendente = 0 Then
                supSMsgBox("A requisição será excluída porque nenhum item foi entregue ainda e as pendências estão zeradas.", vbInformation)

                ' Deletion needs the delete permission, authorization for the Exclui menu action,
                ' and user confirmation, checked in that order. Failing any one of them leaves the
                ' requisition untouched.
                If supPermiteExclusao(Form, False, True) = False Then Exit Sub

                If supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Exclui") Then

                    If supConfirmaExclusao() Then

                        ' Material 0 asks for a check over the whole document against the
                        ' database. Any supplied quantity recorded since the list was loaded
                        ' cancels the deletion.
                        If funValidaQtdEntregue(mskcdAlmoxarifado.Text, locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao, 0, 0) = False Then
                            Exit Sub
                        End If

                        ' After deletion the item panel and its array are cleared and the view
                        ' moves to tab 1 so the list can be reloaded.
                        ExcluiRequisicao()
                        lblAlmoxarifadoReq.Caption = ""
                        lblRequisicao.Caption = ""
                        lblRequisitante.Caption = ""
                        ReDim locItensRequisicao(0)
                        trgItensRequisicao.Rows = 0
                        tabPrincipal.Tab = 1
                    End If

                End If

            Else

                AtualizaRequisicao()

            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Sums qtdeFornecida over Movimento rows with operation 1 or 2 for this warehouse and
    ''' document. COALESCE turns a sum over no rows into 0. With material 0 the result is False when
    ''' the sum is above zero. With a material the result is False when the sum differs from
    ''' parQtdeFornecida. It returns True otherwise, and False without a message when the query
    ''' cannot run.
    ''' </summary>
    Private Function funValidaQtdEntregue(parcdAlmoxarifado As Integer, parnrRequisicao As String, parcdMaterial As Integer, parQtdeFornecida As Double) As Boolean

        Dim locCommand As String = Nothing
        Dim locRecordset As DAORecordset
        funValidaQtdEntregue = True

        locCommand += " SELECT COALESCE(SUM(qtdeFornecida),0) as qtdeFornecida FROM MOVIMENTO "
        locCommand += " WHERE cdAlmoxarifado = " & parcdAlmoxarifado
        locCommand += " AND cdOperacao in (1,2)"
        ' Single quotes inside the requisition number are doubled, so the value stays one SQL
        ' string literal.
        locCommand += " AND nrDocumento = '" & Replace(parnrRequisicao, "'", "''") & "'"

        ' Only a positive material code narrows the sum; 0 or a negative code checks the whole
        ' document.
        If parcdMaterial > 0 Then
            locCommand += " AND cdMaterial = " & parcdMaterial
        End If

        If Not supCreateRecordset(locCommand, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, locRecordset) Then
            funValidaQtdEntregue = False
        Else
            If parcdMaterial = 0 Then
                If locRecordset("qtdeFornecida").Value > 0 Then
                    supSMsgBox("Foi identificado que houve entrega para a Requisição de Materiais selecionada. Exclusão cancelada.", vbExclamation + vbOKOnly)
                    funValidaQtdEntregue = False
                End If
            Else
                ' For example, passing 5 when the database sums to 4 shows the mismatch message
                ' and returns False.
                If locRecordset("qtdeFornecida").Value <> parQtdeFornecida Then
                    supSMsgBox("A quantidade fornecida apurada é diferente da quantidade fornecida real para esta Requisição de Materiais. Alteração cancelada.", vbExclamation + vbOKOnly)
                    funValidaQtdEntregue = False
                End If

            End If
            locRecordset.Close()
        End If

    End Function

    ''' <summary>
    ''' Deletes the selected requisition inside one transaction. It first calls funControleCotas
    ''' with operation E for every item, then removes MovimentoLocalFisico rows, then Movimento
    ''' rows, then the Requisicao row, writes the log and commits. MovimentoLocalFisico must go
    ''' first because its subquery finds nrLancamento through the Movimento rows that the next
    ''' statement deletes.
    ''' </summary>
    Private Sub ExcluiRequisicao()

        ' Before the transaction opens, errors go straight to the message handler. From the next
        ' handler switch onward they go to RollBack so the open transaction is undone.
        On Error GoTo AtualizaRequisicao_Err

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        On Error GoTo RollBack

        supBeginTrans()

        For locIndice = 1 To UBound6(locItensRequisicao, 1)

            pCota.tpOperacao = "E"

            ' With year control on, the year is the last four characters of dtMovimento, which
            ' MontaSQL stores as dd/mm/yyyy. Otherwise the year is 0.
            If glbInControlaOrgaoAno Then
                pCota.pAno = Right(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).dtMovimento, 4)
            Else
                pCota.pAno = 0
            End If

            ' Month as two digits; for example, month 3 becomes 03.
            pCota.pMes = Format6(Month(CDate(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).dtMovimento)), "00", 0, 0)

            pCota.pcdLocalReduzido = Val(locLocalReduzido)
            pCota.pcdMaterial = Val(locItensRequisicao(locIndice).cdMaterial)
            pCota.pqtdePedida = Val(locItensRequisicao(locIndice).qtPedida)

            ' A quota failure on any item rolls back everything done so far, including earlier
            ' items' quota changes, and stops the deletion.
            If Not funControleCotas(pCota, tmpControle) Then
                supRollback()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

        Next

        glbSQL = "delete from MovimentoLocalFisico "
        glbSQL = glbSQL & " where nrLancamento in(select M.nrLancamento "
        glbSQL = glbSQL & "                       from Movimento M "
        glbSQL = glbSQL & "                       where M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & "                         and (M.cdOperacao = 1 or M.cdOperacao = 2)"
        ' The requisition number is wrapped in double quotes with embedded double quotes doubled.
        ' Operations 1 and 2 match the set that funValidaQtdEntregue and MostraItensDaRequisicao
        ' read.
        glbSQL = glbSQL & "                         and M.nrDocumento = " & Chr(34) & Replace(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao, Chr(34), Chr(34) & Chr(34)) & Chr(34) & ")"

        ' supCreateRecordset is used here to run a DELETE. A False result rolls back the
        ' transaction.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DynaSet, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " AND (cdOperacao = 1 or cdOperacao = 2)"
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao, Chr(34), Chr(34) & Chr(34)) & Chr(34)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DynaSet, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        glbSQL = "DELETE FROM Requisicao WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " AND nrRequisicao = " & Chr(34) & Replace(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao, Chr(34), Chr(34) & Chr(34)) & Chr(34)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DynaSet, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        ' A failed log write also rolls back, so the deletion is kept only together with its log
        ' entry.
        If supLogAtualizacao(mdiPrincipal.mnuAltReqPen, "EXC MOVIMENTO REQUISIÇÃO-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";Requisição: " & locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao) = False Then
            supRollback()
            Exit Sub
        End If

        supCommitTrans()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' After the commit, errors no longer go to RollBack, so a failure while clearing the form
        ' cannot roll back work that is already committed.
        On Error GoTo AtualizaRequisicao_Err

        supLimpaForm(Form)

Exit_AtualizaRequisicao:
        Exit Sub
RollBack:
        ' A result of 1 retries the failing statement, and 2 rolls back, clears the form and exits.
        ' Any other value rolls back and falls through to the message handler below.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supRollback()
                supLimpaForm(Form)
                Exit Sub
        End Select
        ' Results other than 1 or 2 reach this rollback and then fall into the message handler.
        supRollback()
AtualizaRequisicao_Err:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        ' Resume clears the error state and leaves through the exit label.
        Resume Exit_AtualizaRequisicao

    End Sub

#End Region

#Region "FormLoad"

    ''' <summary>
    ''' Sets the first-paint flag so Form_Paint clears the form once. It also hides the toolbar's
    ''' Exclui and Grava buttons, so deletion and saving happen only through cmdGrava.
    ''' </summary>
    Public Sub Form_Load()

        Try

            locPrimeiraVez = True

            funMudaHelp(Me.Form)
            supTornaLabelTransparente(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            Me.sbbButtonBar.Buttons("Exclui").Visible = False
            Me.sbbButtonBar.Buttons("Grava").Visible = False

            supCentralizaForm(Me.Form)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub Form_Paint()

        Try
            ' Only the first paint after load clears the form; later repaints find the flag False
            ' and do nothing.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Lookup 62 fills glbItemSelect, which is empty when the user picks nothing. Sending TAB moves
    ''' focus out so mskcdAlmoxarifado_Leave validates the chosen code.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()

        Try

            funConsultaTabela(62, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order: mask validity, then presence (an empty field returns to tab 0), then
    ''' existence through its description, then access permission. Any failure returns focus to the
    ''' field.
    ''' </summary>
    Sub mskcdAlmoxarifado_Leave()

        Try

            If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

            If supCampoPreenchido(mskcdAlmoxarifado) = False Then
                tabPrincipal.Tab = 0
                Exit Sub
            End If

            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Paginated lookup 58 for materials. A selection is written into the field and TAB triggers
    ''' the Leave validation.
    ''' </summary>
    Sub mskCdMaterial_ButtonClick()

        Try

            Call sugConsultaTabelaPaginada(Me.Form, 58, False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Sub

    Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)

        Try

            ' Enter advances focus like TAB.
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Call SendKeys("{TAB}", False)
            End If
            ' Focus also moves on automatically once the text reaches 14 characters.
            If Len6(mskcdMaterial.Text) = 14 Then
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves the typed material and shows its description. An empty field just clears the label.
    ''' </summary>
    Sub mskCdMaterial_Leave()

        Try

            If supValidaCampo(mskcdMaterial) = False Then Exit Sub

            If mskcdMaterial.Text <> "" Then
                'Alterado para aceitar busca por numero de fabrica
                If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                    glbRetorno = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                    If glbRetorno <> "" Then
                        mskcdMaterial.Text = glbRetorno
                    Else
                        supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If
                End If
                ' The description lookup doubles as an existence check; an empty result rejects
                ' the code.
                lbldsMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)
                If lbldsMaterial.Caption = "" Then
                    supSMsgBox("Material não cadastrado!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
            Else
                lbldsMaterial.Caption = ""
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' The lookup is refused until the movement start date is filled, because the órgão search
    ''' depends on the movement years.
    ''' </summary>
    Sub mskcdOrgao_ButtonClick()

        Try
            If supCampoPreenchido(mskdtMovtoIni) = False Then Exit Sub

            funConsultaTabela(77, "", False)

            If glbItemSelect <> "" Then
                mskcdOrgao.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskcdOrgao_Enter()

        Try
            ' The movement years are stored in the globals only when both dates are present;
            ' otherwise the globals keep their earlier values.
            If mskdtMovtoIni.Text <> "" And mskdtMovtoFim.Text <> "" Then
                glbdtAnoMovtoIni = Year(mskdtMovtoIni.FormattedText)
                glbdtAnoMovtoFim = Year(mskdtMovtoFim.FormattedText)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Sub

    ''' <summary>
    ''' Validates the typed code against the movement-date years. A code is rejected when the
    ''' returned string is empty or starts with S. Otherwise the description is the text after the
    ''' first space; for example, a returned string of X Name has length 6 with the space at
    ''' position 2, giving Right of 4 characters, which is Name.
    ''' </summary>
    Sub mskcdOrgao_Leave()
        On Error GoTo Err_Sub
        If supValidaCampo(mskcdOrgao) = False Then Exit Sub

        If mskcdOrgao.Text <> "" Then
            ' A code typed without a movement start date is cleared instead of being validated.
            If supCampoPreenchido(mskdtMovtoIni) = False Then
                mskcdOrgao.Clear()
                Exit Sub
            End If
        End If

        If mskcdOrgao.Text <> "" Then
            locString = funProcuraLocalizacaoReqPendente(mskcdOrgao.Text, Year(mskdtMovtoIni.FormattedText), Year(mskdtMovtoFim.FormattedText))

            If locString = "" Then
                supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If

            If Left(locString, 1) = "S" Then
                supSMsgBox("Não é possível utilizar órgão requisitante sintético!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If

            mskcdOrgao.Description = Right(locString, Len6(locString) - InStr(locString, " "))

        End If

        ' Reached for a valid code and also for an empty field, so the field is locked until
        ' InicializaObjetos re-enables it.
        mskcdOrgao.Enabled = False

Exit_Sub:
        Exit Sub

Err_Sub:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Resume Exit_Sub
    End Sub

    Sub mskcdProjeto_ButtonClick()

        Try

            funConsultaTabela(19, "", False)

            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskcdProjeto_Leave()

        Try

            If supValidaCampo(mskcdProjeto) = False Then Exit Sub

            If mskcdProjeto.Text <> "" Then
                ' Val normalizes the text before the lookup; for example, 007 becomes 7.
                mskcdProjeto.Text = Val(mskcdProjeto.Text)
                mskcdProjeto.Description = funProcuraDsProjeto(mskcdProjeto.Text)

                If mskcdProjeto.Description = "" Then
                    supSMsgBox("Projeto não cadastrado.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdProjeto)
                    Exit Sub
                End If
            End If

            ' Locked after leaving, whether empty or valid, until InicializaObjetos re-enables it.
            mskcdProjeto.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtEmissaoFim_Enter()

        Try

            ' Acts only when the field really holds focus, so programmatic focus changes do not
            ' overwrite it.
            If Form.ActiveControl6 IsNot mskdtEmissaoFim Then Exit Sub

            If mskdtEmissaoIni.Text <> "" Then
                ' Proposes the last day of the start date's month as the end date; for example, a
                ' start date in February of a leap year proposes day 29.
                mskdtEmissaoFim.Text = New Date(Year(mskdtEmissaoIni.Text), Month(mskdtEmissaoIni.Text), Date.DaysInMonth(Year(mskdtEmissaoIni.Text), Month(mskdtEmissaoIni.Text))).ToString("dd/MM/yyyy")
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtEmissaoFim_Leave()

        Try

            If supValidaCampo(mskdtEmissaoFim) = False Then Exit Sub

            'Se mskdtEmissaoIni vazia e mskdtEmissaoFim preenchida
            If mskdtEmissaoFim.Text <> "" And String.IsNullOrEmpty(mskdtEmissaoIni.Text) Then
                supCampoPreenchido(mskdtEmissaoIni)
            End If

            If mskdtEmissaoIni.Text <> "" Then
                If supCampoPreenchido(mskdtEmissaoFim) = False Then Exit Sub

                If supValidaData(mskdtEmissaoFim, ByVal6(Null6)) = False Then
                    Exit Sub
                End If

                ' DateDiff6 counts days from the end date to the start date. A positive result
                ' means the start date is later; for example, a start on the 10th and an end on
                ' the 5th of the same month gives 5 and rejects the end date.
                If DateDiff6("d", mskdtEmissaoFim.FormattedText, mskdtEmissaoIni.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                    supSMsgBox("Data final menor que data inicial!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskdtEmissaoFim)
                End If
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtEmissaoIni_Leave()

        Try


            If supValidaCampo(mskdtEmissaoIni) = False Then Exit Sub

            ' Emission dates are optional filters, so an empty start date is accepted without
            ' validation.
            If mskdtEmissaoIni.Text <> "" Then
                If supCampoPreenchido(mskdtEmissaoIni) = False Then Exit Sub
                supValidaData(mskdtEmissaoIni, ByVal6(Null6))
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtMovtoFim_Enter()

        Try

            If Form.ActiveControl6 IsNot mskdtMovtoFim Then Exit Sub

            If mskdtMovtoIni.Text <> "" Then
                ' Same last-day-of-month proposal as the emission end date, based on the movement
                ' start date.
                mskdtMovtoFim.Text = New Date(Year(mskdtMovtoIni.Text), Month(mskdtMovtoIni.Text), Date.DaysInMonth(Year(mskdtMovtoIni.Text), Month(mskdtMovtoIni.Text))).ToString("dd/MM/yyyy")
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtMovtoFim_Leave()

        Try

            If supValidaCampo(mskdtMovtoFim) = False Then Exit Sub

            'Se mskdtMovtoIni vazia e mskdtMovtoFim preenchida
            If mskdtMovtoFim.Text <> "" And String.IsNullOrEmpty(mskdtMovtoIni.Text) Then
                supCampoPreenchido(mskdtMovtoIni)
            End If

            If mskdtMovtoIni.Text <> "" Then
                If supCampoPreenchido(mskdtMovtoFim) = False Then Exit Sub

                If supValidaData(mskdtMovtoFim, ByVal6(Null6)) = False Then
                    Exit Sub
                End If

                ' Same range rule as the emission dates: a positive day difference from end to
                ' start rejects the end date.
                If DateDiff6("d", mskdtMovtoFim.FormattedText, mskdtMovtoIni.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                    supSMsgBox("Data final menor que data inicial!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskdtMovtoFim)
                End If
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Sub mskdtMovtoIni_Leave()

        Try

            If supValidaCampo(mskdtMovtoIni) = False Then Exit Sub
            ' The movement start date is always required; leaving it empty stops here, before date
            ' validation.
            If supCampoPreenchido(mskdtMovtoIni) = False Then Exit Sub
            supValidaData(mskdtMovtoIni, ByVal6(Null6))

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub
#End Region

#Region "Click"

#Region "sbbButtonBar"

    ''' <summary>
    ''' Resets the screen and puts focus back on the warehouse code as the first filter.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try

            Call InicializaObjetos()

            supVoltaCampo(mskcdAlmoxarifado)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Sub

#End Region

#Region "tabPrincipal"

    Sub tabPrincipal_Click()

        Try

            ' The result tabs open only once the movement end date is filled; otherwise the view
            ' is forced back to tab 0.
            If String.IsNullOrEmpty(mskdtMovtoFim.Text) Then
                tabPrincipal.Tab = 0
                Exit Sub
            End If

            Select Case tabPrincipal.Tab
                Case 1

                    ' Entering tab 1 always empties the item panel, so items from an earlier
                    ' selection cannot be saved against a new list.
                    lblAlmoxarifadoReq.Caption = ""
                    lblRequisicao.Caption = ""
                    lblRequisitante.Caption = ""
                    ReDim locItensRequisicao(0)
                    trgItensRequisicao.Rows = 0

                    If mskcdAlmoxarifado.Text <> "" Then
                        lblAlmoxarifado.Caption = mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description
                        ' The list is cleared first because MontaSQL only appends with ReDim
                        ' Preserve. Without this, results would pile up across visits to tab 1.
                        ReDim locRequisicaoSelecionada(0)
                        trgRequisicoesSelecionadas.Rows = 0
                        MontaSQL()
                    End If
                    ' Saving stays disabled until MostraItensDaRequisicao loads at least one item.
                    cmdGrava.Enabled = False
                Case 2

                    ' Items are loaded only when the list holds at least one requisition, using
                    ' the grid's current row.
                    If UBound6(locRequisicaoSelecionada, 1) > 0 Then
                        MostraItensDaRequisicao()
                    End If

                Case 0


            End Select


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the items of the requisition on the current list row. It reads Movimento rows with
    ''' operation 1 or 2 joined to Requisicao and ordered by material, then merges consecutive rows
    ''' of the same material into one item. Along the way it fills the header labels,
    ''' locLocalReduzido and locTotalItensFornec, and enables saving when any item exists.
    ''' </summary>
    Private Sub MostraItensDaRequisicao()

        Dim locRecordset As DAORecordset
        Dim locUnidade As Short
        Dim locPesquisa As Integer

        Try

            ReDim locItensRequisicao(0)
            trgItensRequisicao.Rows = 0

            lblAlmoxarifadoReq.Text = mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description
            lblRequisicao.Text = locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao
            lblRequisitante.Text = locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).dsRequisitante

            glbSQL = "select M.cdMaterial, M.qtdeRequisitada, M.qtdeFornecida, Requisicao.cdLocalReduzido"
            glbSQL = glbSQL & " FROM Movimento M, Requisicao"
            glbSQL = glbSQL & " Where M.nrDocumento = Requisicao.nrRequisicao"
            glbSQL = glbSQL & " AND M.cdAlmoxarifado = Requisicao.cdAlmoxarifado"
            glbSQL = glbSQL & " AND M.nrDocumento = " & "'" & Replace(locRequisicaoSelecionada(trgRequisicoesSelecionadas.RowIndex).nrRequisicao, "'", "''") & "'"
            glbSQL = glbSQL & " AND M.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND M.cdOperacao in(1,2) "
            glbSQL = glbSQL & " order by M.cdmaterial"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, locRecordset) Then Exit Sub

            locTotalPendente = 0
            locTotalItensFornec = 0

            ' The shared flag marks that the next row starts a new item.
            locPrimeiraVez = True

            ' Read once from the first row; every row here comes from the same Requisicao through
            ' the join.
            locLocalReduzido = locRecordset("cdLocalReduzido").Value

            Do While locRecordset.EOF = False

                If locPrimeiraVez Then

                    locPesquisa = locRecordset("cdMaterial").Value
                    locPrimeiraVez = False

                    ' Opens a new item slot at the end of the array, with pending starting at 0.
                    ReDim Preserve locItensRequisicao(UBound6(locItensRequisicao, 1) + 1)
                    locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPendente = 0

                End If

                ' When the material changes, the Else branch closes the current item without
                ' MoveNext. The same row is then read again and opens the next item. For example,
                ' rows for materials 10, 10 and 12 give two items, and the third row is processed
                ' twice.
                If locPesquisa = locRecordset("cdMaterial").Value Then

                    locItensRequisicao(UBound6(locItensRequisicao, 1)).cdMaterial = CInt(locRecordset("cdMaterial").Value)
                    locItensRequisicao(UBound6(locItensRequisicao, 1)).dsMaterial = funProcuraDaProduto(CInt(locRecordset("cdMaterial").Value), 1, 0)
                    locUnidade = funProcuracdUnidadeMedida(CInt(locRecordset("cdMaterial").Value))
                    locItensRequisicao(UBound6(locItensRequisicao, 1)).NmUnidade = funProcuraDsUnidadeMedida(locUnidade)

                    If locRecordset("qtdeRequisitada").Value <> 0 Then
                        ' qtPedida is assigned rather than summed, so the last nonzero requested
                        ' quantity in a material group is kept.
                        locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPedida = Format6(CDec(locRecordset("qtdeRequisitada").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    End If

                    If locRecordset("qtdeFornecida").Value <> 0 Then
                        ' qtFornecida accumulates across the group; for example, rows supplying 2
                        ' and 3 give 5.
                        locItensRequisicao(UBound6(locItensRequisicao, 1)).qtFornecida = Format6(CDec(locItensRequisicao(UBound6(locItensRequisicao, 1)).qtFornecida + locRecordset("qtdeFornecida").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    End If

                    ' Adds every row's supplied quantity, zeros included, to the total that
                    ' cmdGrava_Click uses to choose deletion.
                    locTotalItensFornec += locRecordset("qtdeFornecida").Value

                    locRecordset.MoveNext()

                Else
                    ' Closes the item: pending is requested minus supplied, formatted with the
                    ' quantity mask. For example, 10 requested and 4 supplied gives 6.
                    locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPendente = Format6(locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPedida - locItensRequisicao(UBound6(locItensRequisicao, 1)).qtFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    locPrimeiraVez = True
                End If


                ' The previous pending value starts at 0 for every loaded item. CellValidate sets
                ' it later.
                locItensRequisicao(UBound(locItensRequisicao, 1)).qtPendenteAnterior = 0

            Loop


            ' The last group has no following material change to close it, so its pending quantity
            ' is computed here.
            locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPendente = Format6(locItensRequisicao(UBound6(locItensRequisicao, 1)).qtPedida - locItensRequisicao(UBound6(locItensRequisicao, 1)).qtFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

            locRecordset.Close()

            ' The row count equals the upper bound because slot 0 is never shown.
            trgItensRequisicao.Rows = UBound6(locItensRequisicao, 1)
            trgItensRequisicao.RowIndex = UBound6(locItensRequisicao, 1)
            trgItensRequisicao.Refresh(0)

            If UBound6(locItensRequisicao, 1) > 0 Then
                cmdGrava.Enabled = True
            Else
                cmdGrava.Enabled = False
            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the requisition list. It joins Requisicao with Movimento for the warehouse, applies
    ''' the optional date, órgão, project and material filters, and orders rows by document.
    ''' Consecutive rows of one requisition are then grouped, and each group is appended only if it
    ''' matches a checked category. Results are appended to the existing array, so callers empty it
    ''' first.
    ''' </summary>
    Private Sub MontaSQL()

        Dim locRecordset As DAORecordset
        ' These locals shadow the fields of the same names, so scanning here leaves the shared
        ' flag and the selected requisition's cdLocalReduzido unchanged.
        Dim locPrimeiraVez As Boolean
        Dim locExibe As Boolean
        Dim locnrRequisicao As String = ""
        Dim locAlmoxarifado As Short
        Dim locProjeto As Short
        Dim locLocalReduzido As Short
        Dim locdtRequisicao As String = ""
        Dim locdtMovimento As String = ""
        Dim locQtdeRequisitada As Decimal
        Dim locQtdeFornecida As Decimal

        Try

            glbSQL = "SELECT REQUISICAO.CDLOCALREDUZIDO,"
            glbSQL = glbSQL & " REQUISICAO.NRREQUISICAO,"
            glbSQL = glbSQL & " REQUISICAO.CDPROJETO,"
            glbSQL = glbSQL & " REQUISICAO.DTMOVIMENTO,"
            glbSQL = glbSQL & " REQUISICAO.DTREQUISICAO,"
            glbSQL = glbSQL & " REQUISICAO.CDALMOXARIFADO,"
            glbSQL = glbSQL & " MOVIMENTO.QTDEREQUISITADA,"
            glbSQL = glbSQL & " MOVIMENTO.QTDEFORNECIDA"

            glbSQL = glbSQL & " FROM REQUISICAO, MOVIMENTO"

            glbSQL = glbSQL & " WHERE REQUISICAO.CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)

            If mskdtMovtoIni.Text <> "" And mskdtMovtoFim.Text <> "" Then
                ' Each date range applies only when both its ends are filled. Dates are sent as
                ' #mm/dd/yyyy# literals.
                glbSQL = glbSQL & " AND REQUISICAO.dtMovimento >= #" & Format6(mskdtMovtoIni.Text, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " AND REQUISICAO.dtMovimento <= #" & Format6(mskdtMovtoFim.Text, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtEmissaoIni.Text <> "" And mskdtEmissaoFim.Text <> "" Then
                glbSQL = glbSQL & " AND REQUISICAO.dtRequisicao >= #" & Format6(mskdtEmissaoIni.Text, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " AND REQUISICAO.dtRequisicao <= #" & Format6(mskdtEmissaoFim.Text, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskcdOrgao.Text <> "" Then
                glbSQL = glbSQL & " AND REQUISICAO.cdLocalReduzido = " & Val(mskcdOrgao.Text)
            End If

            If mskcdProjeto.Text <> "" Then
                glbSQL = glbSQL & " AND REQUISICAO.cdProjeto = " & Val(mskcdProjeto.Text)
            End If

            ' The join conditions follow the optional Requisicao filters, so they apply whichever
            ' filters are present.
            glbSQL = glbSQL & " AND MOVIMENTO.NRDOCUMENTO = REQUISICAO.NRREQUISICAO"

            glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO = REQUISICAO.CDALMOXARIFADO"

            ' With a material filter only that material's Movimento rows reach the sums, so the
            ' categories below are judged on that material alone.
            If mskcdMaterial.Text <> "" Then
                glbSQL = glbSQL & " AND MOVIMENTO.cdMaterial = " & Val(mskcdMaterial.Text)
            End If


            glbSQL = glbSQL & " ORDER BY MOVIMENTO.nrDocumento"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, locRecordset) Then
                Exit Sub
            End If

            ' No matching rows shows a message and leaves the list as it was.
            If locRecordset.EOF Then
                supSMsgBox("Não existe Consumo para a seleção.", vbExclamation + vbOKOnly)
                locRecordset.Close()
                Exit Sub
            End If

            locPrimeiraVez = True

            Do While locRecordset.EOF = False

                ' The first row seeds the header values of the first group before any comparison.
                If locPrimeiraVez Then
                    locnrRequisicao = locRecordset("nrRequisicao").Value
                    locAlmoxarifado = locRecordset("cdAlmoxarifado").Value
                    locProjeto = locRecordset("cdProjeto").Value
                    locLocalReduzido = locRecordset("cdLocalReduzido").Value
                    locdtRequisicao = locRecordset("dtRequisicao").Value
                    locdtMovimento = locRecordset("dtMovimento").Value

                    locPrimeiraVez = False
                End If

                ' When the number changes, the finished group is evaluated and the header moves to
                ' the new row. That row is not advanced past, so on the next pass it is summed in
                ' the Else branch.
                If locRecordset("nrRequisicao").Value <> locnrRequisicao Then

                    locExibe = False

                    If chkRequisicao0.Value <> 0 Then
                        ' Partly supplied: both sums nonzero and unequal; for example, 10
                        ' requested with 4 supplied. The other box covers not supplied: requested
                        ' nonzero with nothing supplied, such as 10 and 0. Either box can set
                        ' locExibe.
                        If locQtdeRequisitada <> 0 And locQtdeFornecida <> 0 And locQtdeRequisitada <> locQtdeFornecida Then
                            locExibe = True
                        End If
                    End If

                    If chkRequisicao1.Value <> 0 Then
                        If locQtdeRequisitada <> 0 And locQtdeFornecida = 0 Then
                            locExibe = True
                        End If
                    End If

                    If locExibe Then

                        ReDim Preserve locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1) + 1)

                        locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1)).nrRequisicao = locnrRequisicao
                        ' The requisitante text is code - description, looked up with the year of
                        ' the movement date.
                        locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1)).dsRequisitante = locLocalReduzido & " - " & funProcuraLocalizacao_CM(locLocalReduzido, Year(locdtMovimento), "TODOS")
                        With locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1))
                            ' NENHUM stands in when the project has no description.
                            .dsProjeto = locProjeto & " - " & If(funProcuraDsProjeto(locProjeto) = "", "NENHUM", funProcuraDsProjeto(locProjeto))
                            ' Both dates are stored as dd/mm/yyyy. ExcluiRequisicao takes the year
                            ' from the last four characters and the month through CDate, so it
                            ' depends on this format.
                            .dtEmissao = Format6(locdtRequisicao, "dd/mm/yyyy", 0, 0)
                            .dtMovimento = Format6(locdtMovimento, "dd/mm/yyyy", 0, 0)
                        End With

                    End If

                    locnrRequisicao = locRecordset("nrRequisicao").Value
                    locAlmoxarifado = locRecordset("cdAlmoxarifado").Value
                    locProjeto = locRecordset("cdProjeto").Value
                    locLocalReduzido = locRecordset("cdLocalReduzido").Value
                    locdtRequisicao = locRecordset("dtRequisicao").Value
                    locdtMovimento = locRecordset("dtMovimento").Value
                    locQtdeRequisitada = 0
                    locQtdeFornecida = 0
                Else

                    ' Rows where requested equals supplied are left out of both sums. For example,
                    ' item A at 5 and 5 plus item B at 3 and 0 totals 3 and 0, so the group counts
                    ' as not supplied.
                    If locRecordset("qtdeRequisitada").Value <> locRecordset("qtdeFornecida").Value Then
                        locQtdeRequisitada = locQtdeRequisitada + CDec(locRecordset("qtdeRequisitada").Value)
                        locQtdeFornecida = locQtdeFornecida + CDec(locRecordset("qtdeFornecida").Value)
                    End If
                    locRecordset.MoveNext()
                End If

            Loop

            ' The last group has no following number change, so it goes through the same category
            ' test after the loop.
            locExibe = False

            If chkRequisicao0.Value <> 0 Then

                If locQtdeRequisitada <> 0 And locQtdeFornecida <> 0 And locQtdeRequisitada <> locQtdeFornecida Then
                    locExibe = True
                End If
            End If

            If chkRequisicao1.Value <> 0 Then
                If locQtdeRequisitada <> 0 And locQtdeFornecida = 0 Then
                    locExibe = True
                End If
            End If

            If locExibe Then

                ReDim Preserve locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1) + 1)

                locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1)).nrRequisicao = locnrRequisicao
                locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1)).dsRequisitante = locLocalReduzido & " - " & funProcuraLocalizacao_CM(locLocalReduzido, Year(locdtMovimento), "TODOS")
                With locRequisicaoSelecionada(UBound6(locRequisicaoSelecionada, 1))
                    .dsProjeto = locProjeto & " - " & If(funProcuraDsProjeto(locProjeto) = "", "NENHUM", funProcuraDsProjeto(locProjeto))
                    .dtEmissao = Format6(locdtRequisicao, "dd/mm/yyyy", 0, 0)
                    .dtMovimento = Format6(locdtMovimento, "dd/mm/yyyy", 0, 0)
                End With

            End If

            locRecordset.Close()

            ' The grid shows rows 1 through the upper bound and points at the last requisition
            ' found.
            trgRequisicoesSelecionadas.Rows = UBound6(locRequisicaoSelecionada, 1)
            trgRequisicoesSelecionadas.Refresh(0)
            trgRequisicoesSelecionadas.RowIndex = UBound6(locRequisicaoSelecionada, 1)


            Exit Sub

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "trgItensRequisicao"

    ''' <summary>
    ''' The virtual grid asks for each cell here, and Row indexes the 1-based item array directly.
    ''' Columns 4 to 6 are formatted with the display quantity mask.
    ''' </summary>
    Sub trgItensRequisicao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItensRequisicao.Fetch

        Try

            Select Case col
                Case 1
                    Value = locItensRequisicao(Row).cdMaterial
                Case 2
                    Value = locItensRequisicao(Row).dsMaterial
                Case 3
                    Value = locItensRequisicao(Row).NmUnidade
                Case 4
                    Value = Format6(locItensRequisicao(Row).qtPedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                Case 5
                    Value = Format6(locItensRequisicao(Row).qtFornecida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                Case 6
                    Value = Format6(locItensRequisicao(Row).qtPendente, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            End Select


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Sub

    ''' <summary>
    ''' Only column 6, the pending quantity, is checked. The new value may not exceed requested
    ''' minus supplied; for example, 10 requested and 4 supplied allows at most 6, and entering 7
    ''' cancels the edit and moves the cursor to the start of the cell.
    ''' </summary>
    Sub trgItensRequisicao_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgItensRequisicao.CellValidate

        Try

            Select Case col
                Case 6
                    If CDec(locItensRequisicao(Row).qtPedida - locItensRequisicao(Row).qtFornecida) < TryParseDecimal(Value, 0) Then
                        supSMsgBox("Quantidade informada não pode ser maior que a quantidade pendente.", vbExclamation + vbOKOnly)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The old pending value is kept in qtPendenteAnterior before the accepted
                    ' value replaces it. cmdGrava_Click later sums the replaced values.
                    locItensRequisicao(Row).qtPendenteAnterior = locItensRequisicao(Row).qtPendente
                    locItensRequisicao(Row).qtPendente = TryParseDecimal(Value, 0)

            End Select
            trgItensRequisicao.Refresh(0)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub


#End Region

#Region "trgRequisicoesSelecionadas"

    ''' <summary>
    ''' Clicking a list row reloads the item panel for that row, provided the list is not empty.
    ''' </summary>
    Sub trgRequisicoesSelecionadas_Click()

        Try
            If UBound6(locRequisicaoSelecionada, 1) > 0 Then
                MostraItensDaRequisicao()
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try


    End Sub

    ''' <summary>
    ''' Supplies cell text for the requisition grid from the 1-based array built by MontaSQL; the
    ''' dates are already formatted strings.
    ''' </summary>
    Sub trgRequisicoesSelecionadas_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgRequisicoesSelecionadas.Fetch

        Try

            Select Case col
                Case 1
                    Value = locRequisicaoSelecionada(Row).nrRequisicao
                Case 2
                    Value = locRequisicaoSelecionada(Row).dsRequisitante
                Case 3
                    Value = locRequisicaoSelecionada(Row).dsProjeto
                Case 4
                    Value = locRequisicaoSelecionada(Row).dtMovimento
                Case 5
                    Value = locRequisicaoSelecionada(Row).dtEmissao
            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

#End Region

#Region "ISUds"

    ''' <summary>
    ''' Control references declared WithEvents, so the Handles clauses on the two grids' Fetch and
    ''' CellValidate events can bind to them.
    ''' </summary>
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskdtMovtoIni As ISUMask
    Public WithEvents mskdtMovtoFim As ISUMask
    Public WithEvents mskdtEmissaoIni As ISUMask
    Public WithEvents mskdtEmissaoFim As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents lbldsMaterial As ISULabel
    Public WithEvents mskcdOrgao As ISUMask
    Public WithEvents mskcdProjeto As ISUMask
    Public WithEvents chkRequisicao0 As ISUCheckBox
    Public WithEvents chkRequisicao1 As ISUCheckBox
    Public WithEvents lblAlmoxarifado As ISULabel
    Public WithEvents lblAlmoxarifadoReq As ISULabel
    Public WithEvents lblRequisicao As ISULabel
    Public WithEvents lblRequisitante As ISULabel
    Public WithEvents trgRequisicoesSelecionadas As ISUGrid
    Public WithEvents trgItensRequisicao As ISUGrid
    Public WithEvents cmdGrava As ISUCommandButton
    Public WithEvents tabPrincipal As ISUSSTab

#End Region

End Class
