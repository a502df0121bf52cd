' Drives an inventory form in which masked code fields are filled from lookup dialogs, a print
' panel lists inventory materials filtered by operation, and the Limpa action resets every tab and
' proposes the next inventory code. The lookup handlers share one pattern: open a selection
' dialog, read the shared glbItemSelect, put it into the field and send TAB so the field's own
' exit validation runs. Printing is a two-step flow: sbbButtonBar_Imprime saves and disables the
' Grava and Exclui buttons, and cmdImprimeCancela_Click restores them. Form_Load disables main
' menus and Form_Unload re-enables them, so the form keeps them locked while it is open.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.Support
Imports SULibrary
Imports SUControls
Imports SULibrary.SelecaoManual
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary.AutoServer
Imports VBLibrary.DataBase
Imports Torravo.Financeiro

Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Opens lookup 16 and copies the chosen code into the almoxarifado field. The TAB moves focus
    ''' on, so the field's exit logic runs as if the user had typed the code. If the dialog was
    ''' dismissed, glbItemSelect stays Null and the field is left unchanged.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        Try
            Call funConsultaTabela(16, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup 16 as the current almoxarifado field, but it fills the destination almoxarifado
    ''' field.
    ''' </summary>
    Sub mskcdAlmoxNovo_ButtonClick()
        Try
            Call funConsultaTabela(16, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdAlmoxNovo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup 46 fills the inventory code. The TAB triggers the field's exit handling, which may
    ''' load that inventory.
    ''' </summary>
    Sub mskcdInventario_ButtonClick()
        Try
            Call funConsultaTabela(46, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdInventario.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup 18 is shared with mskcdLocalFisicoNovo. This handler fills the current physical
    ''' location.
    ''' </summary>
    Sub mskcdLocalFisicoAtual_ButtonClick()
        Try
            Call funConsultaTabela(18, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdLocalFisicoAtual.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the destination physical location from the same lookup 18.
    ''' </summary>
    Sub mskcdLocalFisicoNovo_ButtonClick()
        Try
            Call funConsultaTabela(18, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdLocalFisicoNovo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the paginated lookup instead of funConsultaTabela. Because of that it tests
    ''' glbItemSelect against an empty string rather than Null.
    ''' </summary>
    Sub mskCdMaterial_ButtonClick()
        Try
            Call [AS].Comum.modXLIB.sugConsultaTabelaPaginada(Me.Form, 58, True)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub mskcdMotivo_ButtonClick()
        Try
            Call funConsultaTabela(3, "", False)
            If Not IsNull(glbItemSelect) Then
                mskcdMotivo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The prior Grava/Exclui states go into glfSalvaGrava/glfSalvaExclui so that
    ''' cmdImprimeCancela_Click can restore exactly what was enabled before printing. Limpa is
    ''' forced on so the user can still leave the print mode.
    ''' </summary>
    Sub sbbButtonBar_Imprime()
        Try
            glfSalvaGrava = sbbButtonBar.Buttons("Grava").Enabled
            glfSalvaExclui = sbbButtonBar.Buttons("Exclui").Enabled
            sbbButtonBar.Buttons("Exclui").Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False
            If Not sbbButtonBar.Buttons("Limpa").Enabled Then
                sbbButtonBar.Buttons("Limpa").Enabled = True
            End If
            ' -1 is True in VB, so this enables the print options panel.
            HabilitaImpressao(-1)
            supVoltaCampo(chkListar0)
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves print mode. Imprime is re-enabled unconditionally, while Grava/Exclui get the states
    ''' saved in sbbButtonBar_Imprime. Calling this without that call first would restore whatever
    ''' the glfSalva flags last held.
    ''' </summary>
    Sub cmdImprimeCancela_Click()
        Try
            HabilitaImpressao(0)

            sbbButtonBar.Buttons("Grava").Enabled = glfSalvaGrava
            sbbButtonBar.Buttons("Exclui").Enabled = glfSalvaExclui
            sbbButtonBar.Buttons("Imprime").Enabled = True
            supLimpaForm(Me.Form)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the listing query from the chkListar0..6 boxes, then hands snpRelatorio to
    ''' ImprimeInventario. Every normal exit goes through Sair, which unticks the opening/closing
    ''' term box.
    ''' </summary>
    Sub cmdImprimeOK_Click()
        On Error GoTo Trata_Erro
        ' This guard guarantees at least one box is ticked. The query below depends on that: the
        ' IN list later always gets at least one code, and the non-chkListar0 branch always gets
        ' its WHERE clause.
        If chkListar0.Value <> 1 And chkListar1.Value <> 1 And chkListar2.Value <> 1 And chkListar3.Value <> 1 And chkListar4.Value <> 1 And chkListar5.Value <> 1 And chkListar6.Value <> 1 Then
            Call supSMsgBox("Informe ao menos uma situação para a impressão.", vbExclamation)
            supVoltaCampo(chkListar0)
            GoTo Sair
        End If
        ' These two exits skip Sair, so chkUtilizaTermoAbertura keeps its ticked state.
        If Not supCampoPreenchido(msknrLivro) Then Exit Sub
        If Not supCampoPreenchido(msknrPaginaInicial) Then Exit Sub

        ' When the term is requested, a ParametrosInventario row must exist for this inventory.
        ' snpTermo is left open here and closed in Form_Unload.
        If chkUtilizaTermoAbertura.Value = 1 Then
            glbSQL = "select * from ParametrosInventario where cdInventario = " & Val(mskcdInventario.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoCursorSomenteLeitura, glbPlataforma, snpTermo) Then
                supVoltaCampo(cmdImprimeOK)
                Exit Sub
            End If
            If snpTermo.EOF Then
                supSMsgBox("Termo de Abertura/Encerramento não cadastrado.", vbExclamation)
                GoTo Sair
            End If
        End If

        ' chkListar0 selects operations 0–3 but reports them all as cdOperacao 0, so these rows
        ' sort first within each almoxarifado. If other boxes are ticked, a second SELECT is
        ' joined with UNION. That SELECT has no WHERE yet; the block at 172 adds it.
        If chkListar0.Value = 1 Then
            glbSQL = "SELECT cdInventario, cdAlmoxarifado, cdAlmoxarifadoNovo, cdMaterial, cdLocalFisico, cdLocalFisicoNovo, "
            glbSQL = glbSQL & " qtdeMaterial, 0 as cdOperacao, qtdeOperacao, vlCustoMedio "
            glbSQL = glbSQL & " FROM InventarioMaterial "
            glbSQL = glbSQL & " WHERE cdInventario = " & Val(mskcdInventario.Text)
            glbSQL = glbSQL & " AND cdOperacao IN (0, 1, 2, 3) "
            If (chkListar1.Value = 1) Or (chkListar2.Value = 1) Or (chkListar3.Value = 1) Or (chkListar4.Value = 1) Or (chkListar5.Value = 1) Or (chkListar6.Value = 1) Then
                glbSQL = glbSQL & " UNION "
                glbSQL = glbSQL & " SELECT cdInventario, cdAlmoxarifado, cdAlmoxarifadoNovo, cdMaterial, cdLocalFisico, cdLocalFisicoNovo, "
                glbSQL = glbSQL & " qtdeMaterial, cdOperacao, qtdeOperacao, vlCustoMedio "
                glbSQL = glbSQL & " FROM InventarioMaterial "
            End If
        Else
            glbSQL = "SELECT cdInventario, cdAlmoxarifado, cdAlmoxarifadoNovo, cdMaterial, cdLocalFisico, cdLocalFisicoNovo, "
            glbSQL = glbSQL & "qtdeMaterial, cdOperacao, qtdeOperacao, vlCustoMedio "
            glbSQL = glbSQL & " FROM InventarioMaterial "
        End If
        ' Appends the filter for the real operation codes 1–6. Example: boxes 0, 2 and 5 give "...
        ' IN (0, 1, 2, 3) UNION SELECT ... WHERE cdInventario = N AND cdOperacao IN (2,5)".
        If (chkListar1.Value = 1) Or (chkListar2.Value = 1) Or (chkListar3.Value = 1) Or (chkListar4.Value = 1) Or (chkListar5.Value = 1) Or (chkListar6.Value = 1) Then
            glbSQL = glbSQL & " WHERE cdInventario = " & Val(mskcdInventario.Text)
            glbSQL = glbSQL & " AND cdOperacao IN ("
            If chkListar1.Value = 1 Then
                glbSQL = glbSQL & "1,"
            End If
            If chkListar2.Value = 1 Then
                glbSQL = glbSQL & "2,"
            End If
            If chkListar3.Value = 1 Then
                glbSQL = glbSQL & "3,"
            End If
            If chkListar4.Value = 1 Then
                glbSQL = glbSQL & "4,"
            End If
            If chkListar5.Value = 1 Then
                glbSQL = glbSQL & "5,"
            End If
            If chkListar6.Value = 1 Then
                glbSQL = glbSQL & "6,"
            End If
            ' Removes the trailing comma left by the last appended code, turning "IN (2,5," into
            ' "IN (2,5" before the closing parenthesis.
            glbSQL = Left(glbSQL, Len(glbSQL) - 1)
            glbSQL = glbSQL & ")"
        End If
        glbSQL = glbSQL & " ORDER BY cdAlmoxarifado, cdOperacao, cdMaterial, cdLocalFisico"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoCursorSomenteLeitura, glbPlataforma, snpRelatorio) Then
            supVoltaCampo(cmdImprimeOK)
            Exit Sub
        End If

        ' The recordset is closed here and closed again at Sair. That is why Sair runs under On
        ' Error Resume Next.
        If snpRelatorio.EOF Then
            snpRelatorio.Close()
            supSMsgBox("Dentro dos parâmetros informados não há Materiais a serem listados.", vbExclamation)
            GoTo Sair
        End If

        Call ImprimeInventario()

Sair:
        chkUtilizaTermoAbertura.Value = 0

        ' snpRelatorio may already be closed or never opened when control arrives at Sair. Errors
        ' are ignored so the second Close cannot raise.
        On Error Resume Next
        snpRelatorio.Close()
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Resets the form to a new inventory. It clears the flags, the controls on the three tabs and
    ''' the working arrays, then proposes the next inventory code and puts focus on it in the first
    ''' tab.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        Dim snpAux As VBLibrary.DAORecordset

        On Error GoTo Trata_Erro
        Call supVoltaCampo(sbbButtonBar)
        glbInInventario = False
        glfEncerrado = False
        locBloqueado = False

        mskcdInventario.Clear()
        sbbButtonBar.Buttons("Exclui").Enabled = False
        glbVerificaFoco = True

        'Abertura
        mskdtInicio.Clear()
        mskcdAlmoxarifado.Clear()
        lbldsAlmoxarifado.Caption = ""
        txtnmResponsavel.Clear()
        txtdsObservacao.Clear()
        mskComissao.Clear()
        chkComissaoInventario.Value = 0
        txtnmResponsavel.Enabled = True
        txtdsObservacao.Enabled = True
        mskcdLocalFisicoAtual.Enabled = True
        ' The arrays are reset to a single slot. Index 0 is unused, because the search loops in
        ' this class start at 1, so after this they find nothing.
        ReDim glbLoteMaterial(0)
        ReDim locMaterialVencimento(0)

        'Movimentação
        trgInventarioMaterial.Rows = 0
        trgInventarioMaterial.Refresh(0)
        ReDim locInventarioMaterial(0)
        ReDim glbLoteLocal(0)
        ReDim locLoteLocal(0)
        mskcdAlmox.Clear()
        mskcdAlmoxNovo.Clear()
        lbldsAlmoxNovo.Caption = ""
        mskcdMaterial.Clear()
        mskcdLocalFisicoAtual.Clear()
        mskcdLocalFisicoNovo.Clear()
        txtqtdeMaterialAtual.Text = "0"
        txtqtdeMaterialOperacao.Text = "0"
        txtvlCustoMedio.Text = "0"
        mskcdAlmox.Enabled = True
        mskcdMaterial.Enabled = True
        mskcdLocalFisicoAtual.Enabled = True
        mskcdLocalFisicoNovo.Enabled = True
        txtqtdeMaterialAtual.Enabled = True
        txtqtdeMaterialOperacao.Mask = glbMascaraQtdeMaterial.Mascara
        txtqtdeMaterialOperacao.Enabled = True
        txtvlCustoMedio.Enabled = True
        txtvlCustoMedio.Clear()
        cboOperacao.ListIndex = -1
        cboOperacao.Enabled = True
        lblOperacao.Enabled = True

        ' Grid columns 4 and 6 take the decimal-limit variant of the quantity mask, while the
        ' operation textbox uses the default mask.
        trgInventarioMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.enuTipoMascaraLimiteDecimal)
        trgInventarioMaterial.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.enuTipoMascaraLimiteDecimal)

        'Encerramento
        mskdtFinal.Clear()
        mskcdMotivo.Clear()
        txtobsAcerto.Clear()
        chkListar0.Value = 0
        chkListar1.Value = 0
        chkListar2.Value = 0
        chkListar3.Value = 0
        chkListar4.Value = 0
        chkListar5.Value = 0
        chkListar6.Value = 0
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Imprime").Enabled = False
        picAbertura.Enabled = True
        picMovimentacao.Enabled = True
        picEncerramento.Enabled = True
        mskdtFinal.Enabled = True
        mskcdMotivo.Enabled = True
        txtobsAcerto.Enabled = True
        Call HabilitaImpressao(False)
        cmdExcluiAcerto.Visible = False

        ' Proposes max+1 as the next code. Example: if the highest cdInventario is 41, the field
        ' shows 42. An empty table makes MAX return Null, and that case, like no row, falls back
        ' to 1.
        glbSQL = "SELECT max(cdInventario)+1 as Proximo FROM Inventario"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoCursorSomenteLeitura, glbPlataforma, snpAux) Then
            Exit Sub
        End If
        If Not snpAux.EOF Then
            If IsNull(snpAux("Proximo")) Then
                mskcdInventario.Text = 1
            Else
                mskcdInventario.Text = snpAux("Proximo").Value
            End If
        Else
            mskcdInventario.Text = 1
        End If
        snpAux.Close()

        mskdtInicio.Enabled = True
        mskcdAlmoxarifado.Enabled = True
        mskcdInventario.Enabled = True
        Call supVoltaCampoComSSTab(SSTab, mskcdInventario, 0)
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

        ' Unreachable after Exit Sub. It only serves when stepping through the error handler in a
        ' debugger.
        Resume

    End Sub

    ''' <summary>
    ''' KeyAscii 27 is Escape, which closes the form.
    ''' </summary>
    Sub Form_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = 27 Then
                Call supFechaForm(Me.Form)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Disables four main menu entries while this form is open; Form_Unload turns them back on. The
    ''' three tab captions carry &amp; access keys.
    ''' </summary>
    Sub Form_Load()
        Try
            mdiPrincipal.mnuMovimento.Enabled = False
            mdiPrincipal.mnuRequisicao.Enabled = False
            mdiPrincipal.mnuSuporte.Enabled = False
            mdiPrincipal.mnuAjuda.Enabled = False

            Call funMudaHelp(Me.Form)

            ReDim loctabitens(3)
            loctabitens(1) = "A&bertura"
            loctabitens(2) = "&Movimentação"
            loctabitens(3) = "En&cerramento"

            Call supCentralizaForm(Me.Form)

            Call supTornaLabelTransparente(Me.Form)

            Call supAtribuiPermissaoBotoes(Me.Form)

            Call supTornaLabelTransparente(Me.Form)

            Call subInicializaTela()

            glbVerificaFoco = True

            glbItemSelect = VB6VariantMethods.Null6
            ' The marker makes the first Form_Paint clear the form once, after it has been shown.
            Me.Form.Tag = "#LIMPAR#"
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs supLimpaForm only on the first paint after load. Clearing the tag stops it from
    ''' repeating on later repaints.
    ''' </summary>
    Sub Form_Paint()
        Try
            If Me.Form.Tag = "#LIMPAR#" Then
                Me.Form.Tag = ""
                Call supLimpaForm(Me.Form)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset that was opened and clears glbInInventario. The menus are re-enabled
    ''' only when supAmbienteDesktop reports a desktop environment.
    ''' </summary>
    Sub Form_Unload(ByRef Cancel As Short)
        Try

            If snpRelatorio IsNot Nothing Then snpRelatorio.Close()
            If snpTermo IsNot Nothing Then snpTermo.Close()
            If dynInventario IsNot Nothing Then dynInventario.Close()
            glbInInventario = False
            If supAmbienteDesktop() Then
                mdiPrincipal.mnuMovimento.Enabled = True
                mdiPrincipal.mnuRequisicao.Enabled = True
                mdiPrincipal.mnuSuporte.Enabled = True
                mdiPrincipal.mnuAjuda.Enabled = True
            End If
        Catch
            Call supTrataErro(Err, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Finds the first locInventarioMaterial entry matching almoxarifado, material and location
    ''' that has a non-empty operation, and returns that operation as a number. Example: matches
    ''' with "" and then "3" return 3. No qualifying match returns 0.
    ''' </summary>
    Private Function funBuscaOperacaoArray(pcdAlmoxarifado As Integer, pcdMaterial As Integer, pcdLocalFisico As Integer) As Short
        Dim i As Integer

        On Error GoTo Trata_Erro
        funBuscaOperacaoArray = 0
        For i = 1 To UBound(locInventarioMaterial)
            If locInventarioMaterial(i).cdAlmoxarifado = pcdAlmoxarifado And _
                locInventarioMaterial(i).cdMaterial = pcdMaterial And _
                locInventarioMaterial(i).cdLocalFisico = pcdLocalFisico Then

                If locInventarioMaterial(i).cdOperacao <> "" Then
                    funBuscaOperacaoArray = Val(locInventarioMaterial(i).cdOperacao)
                    Exit Function
                End If
            End If
        Next
        Exit Function

Trata_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function

        Resume
    End Function

    ''' <summary>
    ''' Matches on material and location only, ignoring almoxarifado. Since the result is Short,
    ''' Return True yields -1 and False yields 0.
    ''' </summary>
    Private Function funExistenaArray(pcdMaterial As Integer, pcdLocalFisico As Integer) As Short
        Dim i As Integer

        Try
            For i = 1 To UBound(locInventarioMaterial)
                If locInventarioMaterial(i).cdMaterial = pcdMaterial And _
                    locInventarioMaterial(i).cdLocalFisico = pcdLocalFisico Then
                    Return True
                End If
            Next i

            funExistenaArray = False
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funExistenaArray = False
        End Try
    End Function

    ''' <summary>
    ''' Converts 1–12 to the Portuguese month name. Any other value matches no case, so the function
    ''' returns Nothing.
    ''' </summary>
    Private Function funMesExtenso(pMes As Short) As String
        Try
            Select Case pMes
                Case 1
                    Return "Janeiro"
                Case 2
                    Return "Fevereiro"
                Case 3
                    Return "Março"
                Case 4
                    Return "Abril"
                Case 5
                    Return "Maio"
                Case 6
                    Return "Junho"
                Case 7
                    Return "Julho"
                Case 8
                    Return "Agosto"
                Case 9
                    Return "Setembro"
                Case 10
                    Return "Outubro"
                Case 11
                    Return "Novembro"
                Case 12
                    Return "Dezembro"
            End Select
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Checks whether Movimento has any row with operation 0 for this almoxarifado and material,
    ''' returning True (-1) if so. A failed query or an error gives 0, the same as not found.
    ''' </summary>
    Private Function funProcuraImplantacao(pcdAlmoxarifado As Integer, pcdMaterial As Integer) As Short
        Dim snpImplantacao As VBLibrary.DAORecordset

        Try
            funProcuraImplantacao = False
            glbSQL = "SELECT cdALmoxarifado FROM Movimento WHERE cdALmoxarifado = " & pcdAlmoxarifado
            glbSQL = glbSQL & " AND cdMaterial = " & pcdMaterial
            glbSQL = glbSQL & " AND cdOperacao = 0"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, enuTipoCursorSomenteLeitura, glbPlataforma, snpImplantacao) Then
                funProcuraImplantacao = 0
                Exit Function
            End If
            If snpImplantacao.EOF = False Then
                funProcuraImplantacao = True
                snpImplantacao.Close()
                Exit Function
            End If
            snpImplantacao.Close()

            funProcuraImplantacao = False

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funProcuraImplantacao = 0
        End Try
    End Function

End Class
